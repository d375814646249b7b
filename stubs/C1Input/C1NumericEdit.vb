' Stand-in for the numeric edit box of the ComponentOne input library (C1.Win.C1Input.C1NumericEdit),
' written from its callers in src/: Value is a Decimal, or DBNull when the box is empty and
' EmptyAsNull is set; ValidateText takes the typed text (the forms call it on Enter) and raises
' ValueChanged; Up and Down step the value by Increment. The look the designer files set is accepted.
Namespace C1.Win.C1Input

    Public Class C1NumericEdit
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private mValue As Object = DBNull.Value
        Private ReadOnly mCalculator As New DropDownCalculator

        Public Property BorderColor As Color
        Public Property DisabledForeColor As Color
        Public Property VisualStyleBaseStyle As VisualStyle
        Public Property EmptyAsNull As Boolean
        Public Property Increment As Decimal = 1D

        Public ReadOnly Property Calculator As DropDownCalculator
            Get
                Return mCalculator
            End Get
        End Property

        ''' <summary>A Decimal, or DBNull for an empty box. Nothing, DBNull or an empty string clear
        ''' it (to 0 unless EmptyAsNull); anything else is converted to a Decimal.</summary>
        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                Dim NewValue As Object
                If value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso Trim(CStr(value)) = "") Then
                    NewValue = If(EmptyAsNull, CObj(DBNull.Value), CObj(0D))
                Else
                    NewValue = CDec(value)
                End If
                Dim Changed As Boolean = Not Object.Equals(NewValue, mValue)
                mValue = NewValue
                MyBase.Text = If(IsDBNull(mValue), "", CDec(mValue).ToString())
                If Changed Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Takes the typed text as the value; text that is not a number is rejected and the
        ''' previous value shown again. Returns whether the text was taken.</summary>
        Public Function ValidateText() As Boolean
            Dim T As String = Trim(MyBase.Text)
            Dim D As Decimal
            If T = "" Then
                Value = DBNull.Value
            ElseIf Decimal.TryParse(T, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, D) Then
                Value = D
            Else
                Value = mValue
                Return False
            End If
            Return True
        End Function

        Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            ValidateText()
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso Not [ReadOnly] Then
                e.Handled = True
                ValidateText()
                Dim V As Decimal = If(IsDBNull(mValue), 0D, CDec(mValue))
                Value = V + If(e.KeyCode = Keys.Up, Increment, -Increment)
                SelectAll()
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
