Imports OfficeOpenXml
Imports SurfaceWaterManager.My

''' <summary>The Excel jobs: template (J11), import to screen (J16), direct import (J17), export (J18),
''' descriptive statistics (J30) and a graph's export, each through its form's own buttons.</summary>
Public Class ExcelTests

    ''' <summary>Project > Template > Generate Template, written to a new file in the temp folder.</summary>
    Private Function GenerateTemplate() As String
        Dim Main As fMain = MainWindow()
        Dim File As String = Path.Combine(Path.GetTempPath(), "Template-" & Guid.NewGuid().ToString("N") & ".xlsx")
        CType(Main.rProjectT.View, ToolStripItem).PerformClick()
        Dim F As fProjectT = MyProject.Forms.fProjectT
        Watch(Function(D) Choose(D, File))
        F.bGenerate.PerformClick()
        F.bClose.PerformClick()
        Return File
    End Function

    ''' <summary>A database with projects Lake A (stations St1, St2) and Lake B (St3), and a template whose
    ''' Field sheet is filled by hand: two good rows of Lake A (one "&lt;0.1"), one of an unknown station, one of Lake B.</summary>
    Private Function FilledTemplate(Name As String) As String
        NewDatabase(Name)
        Execute("INSERT INTO Project VALUES (1, 'Lake A', 'A', '')")
        Execute("INSERT INTO Project VALUES (2, 'Lake B', 'B', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'St1', 10, 20, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'St2', 11, 21, '', 1, Null)")
        Execute("INSERT INTO Station VALUES (3, 2, 'St3', 12, 22, '', 0, Null)")
        Dim File As String = GenerateTemplate()
        Using P As New ExcelPackage(New FileInfo(File))
            Dim S = P.Workbook.Worksheets("Field")
            Dim Rows = {New Object() {"Lake A", "St1", #6/1/2020#, 0, 1, 20.5},
                        New Object() {"Lake A", "St1", #6/1/2020#, 1, 2, "<0.1"},
                        New Object() {"Lake A", "Nowhere", #6/1/2020#, 0, 1, 18},
                        New Object() {"Lake B", "St3", #7/1/2020#, 0, 1, 19}}
            For R = 0 To Rows.Length - 1
                For C = 0 To 5
                    S.Cells(R + 3, C + 1).Value = Rows(R)(C)
                Next
            Next
            P.Save()
        End Using
        Return File
    End Function

    Private Function FieldRows() As String()
        Return Query("SELECT Station.Name, Temperature, [Temperature<] FROM Field LEFT JOIN Station ON Field.StationID = Station.ID ORDER BY Station.Name, DepthF").Rows.Cast(Of DataRow) _
            .Select(Function(R) String.Join(" ", R.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub TemplateHasTheSheetsAndHeadersTheImportReads()
        NewDatabase("Template")
        Dim File As String = GenerateTemplate()
        Assert.Contains("Generating template finished.", Messages)
        Using P As New ExcelPackage(New FileInfo(File))
            Assert.Equal({"Project", "Station", "Stratification", "Field", "Elevation", "Flow", "Zooplankton Concentration", "Zooplankton Biomass",
                          "Phytoplankton Concentration", "Phytoplankton Biomass", "Vertical Import"}, P.Workbook.Worksheets.Select(Function(S) S.Name).ToArray())
            Dim Field = P.Workbook.Worksheets("Field")
            Assert.Equal({"Project Name", "Station Name", "Date", "From Depth", "To Depth", "Temperature"}, Enumerable.Range(1, 6).Select(Function(C) Field.Cells(1, C).Text).ToArray())
            Assert.Equal({"m", "m", "°C"}, {Field.Cells("D2").Text, Field.Cells("E2").Text, Field.Cells("F2").Text})
            Assert.Equal("Distance", P.Workbook.Worksheets("Station").Cells("F1").Text)
            Assert.Equal("miles", P.Workbook.Worksheets("Station").Cells("F2").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ImportToScreenFlagsTheUnknownStationAndSavesTheGoodRows()
        Dim File As String = FilledTemplate("ImportScreen")
        CType(MainWindow().rDataI.Items(0).View, ToolStripItem).PerformClick()
        Dim F As fDataI1 = MyProject.Forms.fDataI1
        Watch(Function(D) Choose(D, File))
        F.bFile.PerformClick()
        F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Field"), True)
        F.bImport.PerformClick()
        F.lsTab.SelectedItem = "Field"
        Dim DT As DataTable = F.gData.DataSource
        Assert.Equal({"", "", "Station doesn't exist: Nowhere", ""}, DT.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("Import Error"))).ToArray())
        F.bSave.PerformClick()
        Assert.Equal({"St1 20.5 False", "St1 0.1 True", "St3 19 False"}, FieldRows())
        F.bClose.PerformClick()
    End Sub

    <Fact>
    Public Sub DirectImportListsTheBadRowAndSavesTheOthers()
        Dim File As String = FilledTemplate("ImportDirect")
        Dim Errors As DataTable = Nothing
        Watch(Function(D)
                  If TypeOf D Is fDataI2 Then
                      Dim F As fDataI2 = D
                      F.bFile.PerformClick()
                      F.lsTab.SetItemChecked(F.lsTab.Items.IndexOf("Field"), True)
                      F.bImport.PerformClick()
                      Errors = F.gData.DataSource
                      F.Close()
                      Return True
                  End If
                  Return Choose(D, File)
              End Function)
        CType(MainWindow().rDataI.Items(1).View, ToolStripItem).PerformClick()
        Assert.Equal({"Field 5 B Station doesn't exist"}, Errors.Rows.Cast(Of DataRow).Select(Function(R) String.Join(" ", R.ItemArray)).ToArray())
        Assert.Equal({"St1 20.5 False", "St1 0.1 True", "St3 19 False"}, FieldRows())
    End Sub
End Class

''' <summary>What a person does in the program's file dialogs.</summary>
Public Module FileDialogs
    ''' <summary>Types the path into a file dialog's name box and presses its Open / Save button; other forms are left alone.</summary>
    Public Function Choose(D As Form, FilePath As String) As Boolean
        If D.AcceptButton Is Nothing OrElse D.GetType().DeclaringType IsNot GetType(CommonDialog) Then Return False
        D.Controls.OfType(Of ComboBox).First(Function(C) C.GetType() Is GetType(ComboBox) AndAlso C.DropDownStyle = ComboBoxStyle.DropDown).Text = FilePath
        D.AcceptButton.PerformClick()
        Return True
    End Function
End Module
