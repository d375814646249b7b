' Stand-in for the text box of the ComponentOne input library (C1.Win.C1Input.C1TextBox), written
' from its callers in src/ (Text, Tag, KeyPress, Select, Width/Left): a Windows Forms text box that
' raises ValueChanged when its text changes. The look the designer files set is accepted.
Namespace C1.Win.C1Input

    Public Class C1TextBox
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Event ValueChanged As EventHandler

        Public Property BorderColor As Color
        Public Property DisabledForeColor As Color
        Public Property TextDetached As Boolean
        Public Property VisualStyleBaseStyle As VisualStyle

        ''' <summary>0, as the designer files set it, keeps the default limit of a text box.</summary>
        Public Overrides Property MaxLength As Integer
            Get
                Return MyBase.MaxLength
            End Get
            Set(value As Integer)
                MyBase.MaxLength = If(value <= 0, 32767, value)
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
