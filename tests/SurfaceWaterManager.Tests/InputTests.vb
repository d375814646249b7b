Imports SurfaceWaterManager.My

''' <summary>Data (All Categories).</summary>
Public Class InputTests

    <Fact>
    Public Sub DataShowsATabPerCategoryWithRows()
        Dim Main As fMain = NewDatabase("Input")
        Execute("INSERT INTO Project VALUES (1, ""Lake A"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (1, 1, ""S1"")")
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (1, 1, " & DateToS(#3/5/2020#) & ", 0, 1, 8)")
        Execute("INSERT INTO Flow (ID, StationID, [Date], Flow) VALUES (1, 1, " & DateToS(#3/5/2020#) & ", 12)")
        ' Lake B's first station has the name of Lake A's last one.
        Execute("INSERT INTO Project VALUES (2, ""Lake B"", ""Lake"", """")")
        Execute("INSERT INTO Station (ID, ProjectID, Name) VALUES (2, 2, ""S1"")")
        Execute("INSERT INTO Field (ID, StationID, [Date], DepthF, DepthT, Temperature) VALUES (2, 2, " & DateToS(#4/5/2020#) & ", 0, 1, 9)")

        ' Data: one tab per category that has rows.
        CType(Main.rData.View, ToolStripSplitButton).PerformButtonClick()
        Dim A As fDataA = MyProject.Forms.fDataA
        Assert.Equal({"Field", "Flow"}, DirectCast(A.tData, TabControl).TabPages.Cast(Of TabPage).Select(Function(T) T.Text).ToArray())
        Assert.Equal("S2", A.TV.Nodes(1).Nodes(0).Name)
        A.Close()
    End Sub
End Class
