' Lets the user tick projects, stations or single sampling dates in a three-level tree, then
' recalculates the Metalimnion depth range of each station and date from averaged field
' temperatures. Load fills the tree, and Calculate turns the ticks into SQL filters, deletes the
' matching Metalimnion rows and scans temperature profiles by depth to insert new top and bottom
' depths. DT is reused by both handlers. Cancel is set by Escape or by an error, and Enable(False)
' clears it before each run.
Option Compare Text
Imports System.Windows.Forms

Public Class fGraphCS
    Dim DT As New DataTable
    Dim Project As String
    Dim Station As String
    Dim Cancel As Boolean
    Dim I, I2 As Integer
    Private Sub bCalculate_Click(sender As System.Object, e As System.EventArgs) Handles bCalculate.Click
        Dim V1, V2, V3 As String
        If MsgBox("Warning!!!" & ControlChars.NewLine & _
                  "All adjusted stratification for selected Project / Station / Date" & ControlChars.NewLine & _
                  "will be replaced with automatic calculated depth." & ControlChars.NewLine & _
                  "Are you sure to continue?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        On Error GoTo Err_
        ' V1 filters the field data and may use Station.ProjectID through the join. V2 filters the
        ' DELETE, which has no join, so a ticked project adds each of its stations by ID. V3
        ' collects station-and-date terms for stations that are not fully ticked.
        For I = 0 To TV.Nodes.Count - 1
            If TV.Nodes(I).Checked Then
                ' Mid(...,2) strips the one-letter P, S or D prefix that Load put on each node
                ' key.
                V1 &= " OR Station.ProjectID = " & Mid(TV.Nodes(I).Name, 2)
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    V2 &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                Next
            Else
                For I2 = 0 To TV.Nodes(I).Nodes.Count - 1
                    If TV.Nodes(I).Nodes(I2).Checked Then
                        V1 &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                        V2 &= " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2)
                    Else
                        ' AND binds tighter than OR, so "OR StationID = 5 AND (...)" stays one
                        ' station-and-date term when appended.
                        Dim Q As String = " OR StationID = " & Mid(TV.Nodes(I).Nodes(I2).Name, 2) & " AND ("
                        Dim Q2 As String = ""
                        For J As Integer = 0 To TV.Nodes(I).Nodes(I2).Nodes.Count - 1
                            If TV.Nodes(I).Nodes(I2).Nodes(J).Checked Then
                                Q2 &= " OR [Date] =" & DateToS(TV.Nodes(I).Nodes(I2).Nodes(J).Text)
                            End If
                        Next
                        If Q2 <> "" Then
                            ' Mid(...,5) removes the leading " OR " so the dates inside the
                            ' brackets start cleanly.
                            V3 &= Q & Mid(Q2, 5) & ")"
                        End If
                    End If
                Next
            End If
        Next
        V1 = Mid(V1, 5)
        V2 = Mid(V2, 5)
        ' The date range only wraps V1 and V2. V3 is appended afterwards and keeps its own
        ' explicit dates.
        If cRangeD.Checked Then
            Dim V As String = DateRange(lsDate1.Value, lsDate2.Value)
            If V <> "" Then
                V1 = "(" & V1 & ") AND" & V
                V2 = "(" & V2 & ") AND" & V
            End If
        End If
        ' When only dates were ticked, V1 is empty and V3 loses its leading " OR ". For example,
        ' V1 "StationID = 3" plus V3 " OR StationID = 5 AND ([Date] =...)" becomes one OR chain.
        V1 &= IIf(V1 = "", Mid(V3, 5), V3)
        V2 &= IIf(V2 = "", Mid(V3, 5), V3)
        If V1 = "" Then
            MsgBox("Please select project or station.", vbExclamation)
            TV.Select()
            Exit Sub
        End If
        ConnectionOpen()
        ' Existing rows are deleted before any are recalculated, so rows of groups that are never
        ' reached stay deleted.
        ExecuteQuery("DELETE * FROM Metalimnion WHERE " & V2)
        ' Temperature is averaged per station, date and mid-depth, (DepthF + DepthT) / 2. The scan
        ' below expects the rows of one station and date to arrive together and in depth order.
        GetData(DT, QSQL2("SELECT StationID, [Date], (DepthF + DepthT) / 2 AS Depth, " & _
                          "Round(Avg(" & IIfQ("[Temperature<] <> 0", "[Temperature] / 2", "[Temperature]", "") & "), 4) AS [Temperature] " & _
                          "FROM [Field] LEFT JOIN Station ON [Field].StationID = Station.ID " & _
                          "WHERE (" & V1 & ") AND [Temperature] IS NOT Null " & _
                          "GROUP BY StationID, [Date], (DepthF + DepthT) / 2"), False)
        ' With no data the code still runs Exit_ and shows the finished message.
        If DT.Rows.Count = 0 Then GoTo Exit_
        ' Start calculation
        Dim iProject, iStation As String
        Dim iDate As Date
        Dim iDepthF, iDepthT As Single
        Dim iTemperature As Double
        ' iProject holds a StationID despite its name.
        iProject = DT.Rows(0)("StationID")
        iDate = DT.Rows(0)("Date")
        iDepthF = 0
        iDepthT = 0
        iTemperature = DT.Rows(0)("Temperature")
        My.Application.DoEvents()
        lStatus.Text = "Calculating ..."
        rProgress.Value = 0
        Enable(False)
        ' The loop runs one past the last index so that I = Count flushes the final group. OrElse
        ' stops Rows(I) from being read there.
        For I = 1 To DT.Rows.Count
            ' A station/date group is written out when the station or date changes, or after the
            ' final row.
            If I = DT.Rows.Count OrElse iProject <> DT.Rows(I)("StationID") OrElse iDate <> DT.Rows(I)("Date") Then
                ' If a top was found but no bottom, the bottom becomes the group's last depth, and
                ' at least the top plus 1.
                If iDepthF > 0 And iDepthT = 0 Then
                    iDepthT = DT.Rows(I - 1)("Depth")
                    If iDepthT < iDepthF + 1 Then iDepthT = iDepthF + 1
                End If
                ' Groups with no detected jump are still inserted, with 0 and 0. Replace turns a
                ' culture decimal comma into a period for SQL.
                ExecuteQuery("INSERT INTO Metalimnion VALUES (Null, " & _
                                iProject & "," & DateToS(iDate) & ", " & _
                                Replace(CStr(iDepthF), ",", ".") & ", " & _
                                Replace(CStr(iDepthT), ",", ".") & ")")
                If I = DT.Rows.Count Then Exit For
                iProject = DT.Rows(I)("StationID")
                iDate = DT.Rows(I)("Date")
                iDepthF = 0
                iDepthT = 0
                iTemperature = DT.Rows(I)("Temperature")
            Else
                If iDepthF > 0 And iDepthT > 0 Then
                Else
                    ' A jump of more than 1 from the previous row marks the top. For example, 20.0
                    ' then 18.5 at depth 4 gives a top of 4.
                    If iDepthF = 0 And Math.Abs(DT.Rows(I)("Temperature") - iTemperature) > 1 Then
                        iDepthF = DT.Rows(I)("Depth")
                    Else
                        ' A later step under 0.25 marks the bottom as the previous row's depth,
                        ' raised to at least top + 1. With a top of 4 and a previous depth of 4.5,
                        ' the bottom is 5.
                        If iDepthF > 0 And iDepthT = 0 And Math.Abs(DT.Rows(I)("Temperature") - iTemperature) < 0.25 Then
                            iDepthT = DT.Rows(I - 1)("Depth")
                            If iDepthT < iDepthF + 1 Then iDepthT = iDepthF + 1
                        End If
                    End If
                End If
                ' Each row is compared with the row just before it, not with the group's first
                ' row.
                iTemperature = DT.Rows(I)("Temperature")
            End If
            ' DoEvents lets an Escape keypress set Cancel during the scan. Groups already inserted
            ' stay written.
            My.Application.DoEvents()
            If Cancel Then Exit For
            rProgress.Value = I / DT.Rows.Count * rProgress.Maximum
        Next
Exit_:
        ConnectionClose()
        lStatus.Text = ""
        rProgress.Value = 0
        Enable(True)
        If Not Cancel Then _
            MsgBox("Calculating stratification finished.", MsgBoxStyle.Information)
        Exit Sub
Err_:
        MsgBox(Err.Description)
        ' Setting Cancel suppresses the finished message for a failed run.
        Cancel = True
        GoTo Exit_
    End Sub
    Private Sub fGraphCS_FormClosed1(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DT.Dispose()
        Me.Dispose()
    End Sub
    Private Sub fGraphCS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Cancel = True
            Exit Sub
        End If
    End Sub
    Private Sub fGraphCS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Node1, Node2 As TreeNode
        ' The left joins keep projects without stations and stations without dates, and the
        ' ordering lets the loop detect new nodes by a change of name.
        GetData(DT, "SELECT Project.ID, Project.Name, Station.ID AS StationID, Station.Name AS StationN, [Date] " & _
                    "FROM (Project LEFT JOIN Station ON Project.ID = Station.ProjectID) LEFT JOIN [Field] ON Station.ID = [Field].StationID " & _
                    "GROUP BY Project.ID, Project.Name, Station.ID, Station.Name, [Date] " & _
                    "ORDER BY Project.Name, Station.Name, [Date] DESC", True)
        For I = 0 To DT.Rows.Count - 1
            With DT.Rows(I)
                ' Under Option Compare Text this name check ignores case. Station is reset so that
                ' the same station name in the next project still gets its own node.
                If Project <> .Item("Name") Then
                    Project = .Item("Name")
                    Station = Nothing
                    Node1 = TV.Nodes.Add("P" & .Item("ID"), .Item("Name"), 0, 0)
                End If
                If Not IsDBNull(.Item("StationN")) Then
                    If Station <> .Item("StationN") Then
                        Station = .Item("StationN")
                        Node2 = Node1.Nodes.Add("S" & .Item("StationID"), .Item("StationN"), 1, 1)
                    End If
                End If
                If Not IsDBNull(.Item("Date")) Then
                    Node2.Nodes.Add("D" & .Item("Date"), .Item("Date"), 2, 2)
                End If
            End With
        Next
        ' Reset clears rows and columns so that Calculate can refill DT with a different schema.
        DT.Reset()
        Node1 = Nothing
        Node2 = Nothing
    End Sub
    ''' <summary>
    ''' Flag False locks the inputs, shows the progress controls and clears Cancel, so an earlier
    ''' Escape does not stop the next run.
    ''' </summary>
    Sub Enable(ByVal Flag As Boolean)
        TV.Enabled = Flag
        cRangeD.Enabled = Flag
        lsDate1.Enabled = Flag
        lsDate2.Enabled = Flag
        bCalculate.Enabled = Flag
        rProgress.Visible = Not Flag
        rProgressL1.Visible = Not Flag
        rProgressL2.Visible = Not Flag
        If Not Flag Then Cancel = False
    End Sub
End Class
