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

        ' Esc during a save stops it at the row it reached: the rows after it stay unsaved, and the
        ' next save writes them.
        For I = 3 To 12
            Execute("INSERT INTO Field (ID, StationID, [Date], Temperature) VALUES (" & I & ", 1, " & DateToS(DateSerial(2020, 4, I)) & ", 10)")
        Next
        A.TV.Nodes(0).Checked = True
        A.TV.Nodes(1).Checked = True
        A.bView.PerformClick()
        For R = 0 To 11 : GridTests.TypeIn(A.gData, R, "Temperature", "20") : Next
        GridTests.Leave(A.gData, 0)
        Dim Esc As New Timer With {.Interval = 1}
        AddHandler Esc.Tick, Sub() If Main.lStatus.Text.StartsWith("Saving") Then mVariable.Cancel = True : Esc.Stop()
        Esc.Start()
        A.bSave.PerformClick()
        Assert.Contains(Query("SELECT Temperature FROM Field").Rows.Cast(Of DataRow), Function(R) CDbl(R(0)) <> 20)
        A.bSave.PerformClick()
        Assert.All(Query("SELECT Temperature FROM Field").Rows.Cast(Of DataRow).Select(Function(R) CDbl(R(0))), Sub(V) Assert.Equal(20.0, V))
        A.Close()
    End Sub
End Class
