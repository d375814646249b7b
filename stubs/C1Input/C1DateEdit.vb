' Stand-in for the date edit box of the ComponentOne input library (C1.Win.C1Input.C1DateEdit),
' written from its callers in src/: Value is a Date or DBNull (empty as the designer files leave it;
' mFunction.DateRange leaves a DBNull side open), ValueIsDbNull, FormatType with the DisplayFormat /
' EditFormat objects, ValueChanged and Validated. The user types a date, clears the box for DBNull, or
' picks a day from the calendar that the drop-down button, Alt+Down or F4 opens.
Namespace C1.Win.C1Input

    Public Class C1DateEdit
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private mValue As Object = DBNull.Value
        Private mFormatType As FormatTypeEnum
        Private mEditing As Boolean
        Private ReadOnly mDisplayFormat As FormatInfo
        Private ReadOnly mEditFormat As FormatInfo
        Private ReadOnly mCalendar As New DropDownCalendar
        Private WithEvents DropButton As Button
        Private WithEvents Month As MonthCalendar
        Private DropDown As ToolStripDropDown

        Public Sub New()
            mDisplayFormat = New FormatInfo(Me)
            mEditFormat = New FormatInfo(Me)
            DropButton = New Button With {.Dock = DockStyle.Right, .Width = 16, .Text = "", .TabStop = False,
                                          .FlatStyle = FlatStyle.Flat, .Cursor = Cursors.Default}
            DropButton.FlatAppearance.BorderSize = 0
            Controls.Add(DropButton)
        End Sub

        Public Property BorderColor As Color
        Public Property VerticalAlign As VerticalAlignEnum
        Public Property VisualStyleBaseStyle As VisualStyle

        Public ReadOnly Property Calendar As DropDownCalendar
            Get
                Return mCalendar
            End Get
        End Property

        Public ReadOnly Property DisplayFormat As FormatInfo
            Get
                Return mDisplayFormat
            End Get
        End Property

        Public ReadOnly Property EditFormat As FormatInfo
            Get
                Return mEditFormat
            End Get
        End Property

        ''' <summary>The format of both DisplayFormat and EditFormat unless they set their own.</summary>
        Public Property FormatType As FormatTypeEnum
            Get
                Return mFormatType
            End Get
            Set(value As FormatTypeEnum)
                mFormatType = value
                ShowValue()
            End Set
        End Property

        ''' <summary>A Date, or DBNull when the box is empty. Nothing, DBNull or an empty string
        ''' clear it; anything else is converted to a Date.</summary>
        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                Dim NewValue As Object = DBNull.Value
                If Not (value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso Trim(CStr(value)) = "")) Then
                    NewValue = CDate(value)
                End If
                Dim Changed As Boolean = Not Object.Equals(NewValue, mValue)
                mValue = NewValue
                ShowValue()
                If Changed Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ValueIsDbNull As Boolean
            Get
                Return IsDBNull(mValue)
            End Get
            Set(value As Boolean)
                If value Then Me.Value = DBNull.Value
            End Set
        End Property

        ''' <summary>Shows the value in the edit format while the box has the focus, else in the
        ''' display format.</summary>
        Friend Sub ShowValue()
            If mDisplayFormat Is Nothing Then Exit Sub
            Dim F As FormatInfo = If(mEditing, mEditFormat, mDisplayFormat)
            MyBase.Text = If(IsDBNull(mValue), "", CDate(mValue).ToString(F.Pattern))
        End Sub

        ''' <summary>Takes the typed text as the value: empty clears it, a date sets it, anything else
        ''' is rejected and the previous value shown again.</summary>
        Private Sub Commit()
            Dim T As String = Trim(MyBase.Text)
            If T = "" Then
                Value = DBNull.Value
            ElseIf IsDate(T) Then
                Value = CDate(T)
            Else
                ShowValue()
            End If
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            mEditing = True
            ShowValue()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            mEditing = False
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            Commit()
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso e.KeyCode = Keys.Down) Then
                e.Handled = True
                OpenCalendar()
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.KeyChar = ChrW(13) AndAlso Not e.Handled Then
                e.Handled = True
                Commit()
                SelectAll()
            End If
        End Sub

        Private Sub DropButton_Paint(sender As Object, e As PaintEventArgs) Handles DropButton.Paint
            Dim X As Integer = DropButton.Width \ 2, Y As Integer = DropButton.Height \ 2
            Using B As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                e.Graphics.FillPolygon(B, {New Point(X - 4, Y - 2), New Point(X + 4, Y - 2), New Point(X, Y + 2)})
            End Using
        End Sub

        Private Sub DropButton_Click(sender As Object, e As EventArgs) Handles DropButton.Click
            Focus()
            OpenCalendar()
        End Sub

        ''' <summary>Drops a month calendar below the box; the picked day becomes the value.</summary>
        Private Sub OpenCalendar()
            If Not Enabled OrElse [ReadOnly] Then Exit Sub
            Commit()
            Month = New MonthCalendar With {.MaxSelectionCount = 1, .ShowToday = mCalendar.ShowToday}
            If mCalendar.Font IsNot Nothing Then Month.Font = mCalendar.Font
            If Not IsDBNull(mValue) Then Month.SetDate(CDate(mValue))
            DropDown = New ToolStripDropDown With {.Padding = Padding.Empty}
            DropDown.Items.Add(New ToolStripControlHost(Month) With {.Margin = Padding.Empty, .Padding = Padding.Empty})
            DropDown.Show(Me, New Point(0, Height))
        End Sub

        Private Sub Month_DateSelected(sender As Object, e As DateRangeEventArgs) Handles Month.DateSelected
            DropDown.Close()
            Value = e.Start.Date
            SelectAll()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
