Imports SurfaceWaterManager.My

''' <summary>The filter panels, combos and tabs that the data, graph and report jobs rest on.</summary>
Public Class InputTests

    <Fact>
    Public Sub FilterPanelsCombosAndTabs()
        Dim Main As fMain = NewDatabase("Input")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (1, 1, " & DateToS(#3/5/2020#) & ", 0, 1, 8)")
        Execute("INSERT INTO Flow (ID, StationID, [Date], Flow) VALUES (1, 1, " & DateToS(#3/5/2020#) & ", 12)")

        ' Data: one tab per category that has rows.
        CType(Main.rData.View, ToolStripSplitButton).PerformButtonClick()
        Dim A As fDataA = MyProject.Forms.fDataA
        Assert.Equal({"Field", "Flow"}, DirectCast(A.tData, TabControl).TabPages.Cast(Of TabPage).Select(Function(T) T.Text).ToArray())
        A.Close()

        ' Distance Plot: the date edits start empty, and View with nothing ticked says so.
        GraphTests2.OpenGraph(Main, "Distance Plot")
        Dim D As fGraphD = MyProject.Forms.fGraphD
        Assert.IsType(Of DBNull)(D.lsDate1.Value)
        D.tvP.SelectedNode = D.tvP.Nodes(0).Nodes(0)
        Watch()
        D.bView.PerformClick()
        Assert.Equal({"Please select project or station."}, Messages)
        D.Close()

        ' Daily Profile report: the sample parameter's unit column follows the selected row.
        CType(Main.rReportD.View, ToolStripDropDownItem).ShowDropDown()
        Click(Main.rReportD, 0)
        Dim P As fReportP = MyProject.Forms.fReportP
        Dim Units As DataTable = P.lsParameter3.DataSource
        For I = 1 To Units.Rows.Count - 1
            P.lsParameter3.SelectedIndex = I
            Assert.Equal(CStr(Units.Rows(I)(4)), P.lsParameter3.Columns(4).Text)
        Next
        P.Close()
    End Sub
End Class
