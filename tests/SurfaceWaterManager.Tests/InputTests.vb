Imports SurfaceWaterManager.My

''' <summary>Data (All Categories) (J13).</summary>
Public Class InputTests

    <Fact>
    Public Sub DataShowsATabPerCategoryWithRows()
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
    End Sub
End Class
