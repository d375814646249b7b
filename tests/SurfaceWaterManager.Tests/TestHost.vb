Imports System.Reflection
Imports SurfaceWaterManager.My

''' <summary>
''' Starts the program's main window behind the licence check the way a test may (KeyD switched
''' off before the form is shown), answers the message boxes and dialogs that the jobs open, and
''' makes databases from the program's own template.
''' </summary>
Public Module TestHost
    ''' <summary>The texts of the message boxes shown since the last Watch().</summary>
    Public Messages As New List(Of String)
    ''' <summary>How the next message boxes are answered.</summary>
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>Called with each other modal form that opens; it returns True when it dealt with it.</summary>
    Public OnDialog As Func(Of Form, Boolean)
    Private WithEvents Ticker As Timer
    Private ReadOnly Handled As New HashSet(Of Form)

    Public ReadOnly Folder As String = Path.GetDirectoryName(GetType(TestHost).Assembly.Location) & "\"

    Public Sub Watch(Optional Dialog As Func(Of Form, Boolean) = Nothing)
        Messages.Clear()
        Handled.Clear()
        Answer = DialogResult.Yes
        OnDialog = Dialog
        If Ticker Is Nothing Then Ticker = New Timer With {.Interval = 50}
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            If F.GetType().Name = "MessageBoxForm" Then
                Messages.Add(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                F.DialogResult = Answer
            ElseIf F.Modal AndAlso OnDialog IsNot Nothing AndAlso Handled.Add(F) Then
                ' Run after this tick, so that a message box it opens is answered by later ticks.
                F.BeginInvoke(Sub() OnDialog(F))
            End If
        Next
    End Sub

    ''' <summary>The main window, shown with the licence detection switched off by the test.</summary>
    Public Function MainWindow() As fMain
        Dim F As fMain = MyProject.Forms.fMain
        If Not F.Visible Then
            F.KeyD.Active = False
            F.Show()
            Application.DoEvents()
            ApPath = Folder
        End If
        Return F
    End Function

    ''' <summary>A callback for Watch that answers the file dialogs with the file FileName.</summary>
    Public Function ChooseFile(FileName As String) As Func(Of Form, Boolean)
        Return Function(F) Choose(F, FileName)
    End Function

    ''' <summary>Types the path into a file dialog's name box and presses its Open / Save button; other forms are left alone.</summary>
    Public Function Choose(D As Form, FilePath As String) As Boolean
        If D.AcceptButton Is Nothing OrElse D.GetType().DeclaringType IsNot GetType(CommonDialog) Then Return False
        ' Mono lists the folder on a thread of its own that calls back into the dialog: the dialog is closed only after it ends.
        Dim View = D.Controls.Cast(Of Control).First(Function(C) C.GetType().Name = "MWFFileView")
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim Vfs = View.GetType().GetField("vfs", Flags).GetValue(View)
        Dim Worker = CType(Vfs.GetType().GetField("worker", Flags).GetValue(Vfs), Threading.Thread)
        If Worker IsNot Nothing Then Worker.Join(10000)
        D.Controls.OfType(Of ComboBox).First(Function(C) C.GetType() Is GetType(ComboBox) AndAlso C.DropDownStyle = ComboBoxStyle.DropDown).Text = FilePath
        D.AcceptButton.PerformClick()
        Return True
    End Function

    ''' <summary>Presses a file dialog's Cancel button; other forms are left alone.</summary>
    Public Function CancelFile(D As Form) As Boolean
        If D.CancelButton Is Nothing OrElse D.GetType().DeclaringType IsNot GetType(CommonDialog) Then Return False
        D.CancelButton.PerformClick()
        Return True
    End Function

    ''' <summary>Clicks a ribbon item, or an item of its menus given by their positions.</summary>
    Public Sub Click(Item As Object, ParamArray Path() As Integer)
        For Each I In Path : Item = Item.Items(I) : Next
        CType(Item, C1.Win.C1Ribbon.RibbonItem).View.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A new MS Access database through Database > New > Default Database > MS Access.</summary>
    Public Function NewDatabase(Name As String) As fMain
        Dim F As fMain = MainWindow()
        Dim DB As String = Path.Combine(Path.GetTempPath(), Name & "-" & Guid.NewGuid().ToString("N") & ".MDB")
        Watch(ChooseFile(DB))
        Click(F.rDatabaseN, 0, 0)
        Return F
    End Function

    ''' <summary>Runs a statement on the active database.</summary>
    Public Sub Execute(SQL As String)
        mProcedure.ConnectionOpen()
        mProcedure.ExecuteQuery(SQL)
        mProcedure.ConnectionClose()
    End Sub

    ''' <summary>Reads a table from the active database.</summary>
    Public Function Query(SQL As String) As DataTable
        Dim DT As New DataTable
        mFunction.GetData(DT, SQL)
        Return DT
    End Function
End Module
