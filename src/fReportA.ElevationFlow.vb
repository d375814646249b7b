' Draws a line chart of one category's readings, averaged per day, month or year, and saves it as
' a JPEG. ViewGraphEF looks up the category, has HasID build the filter, reads the unit for the Y
' label, then runs a grouped average query and plots each non-null average against days elapsed
' since the first row's period. The shared DataTable DT is reused for three queries in turn, so
' each value must be read from it before the next GetData replaces it.
Option Compare Text

Imports System.Drawing.Imaging
Imports C1.Win.C1Chart

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

    'Graphic ***********************************************************************************************

    Public Sub ViewGraphEF(ByVal Table As String)
        Dim SQL, Y As String
        Dim C As Color
        Dim Group As Byte

        ' At least one Category row named Table must exist, because the first row supplies both
        ' the group ID and the station flag.
        GetData(DT, QSQL("SELECT * FROM Category WHERE Name = """ & Table & """"))
        Group = CByte(DT.Rows(0).Item("ID"))
        ' Appending "" turns a DBNull ColumnS into an empty string, so a missing column value
        ' leaves HasS false.
        HasS = CBool(DT.Rows(0).Item("ColumnS") & "" <> "")

        HasID(TV, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, 0, Table, Y, C, HasS, Project, Station, SQL, "", "")
        GetData(DT, QSQL("SELECT" & IIfQ("UnitID = 0", "Unit", "Unit.Name", "Unit") & ", Color FROM CategoryD LEFT JOIN Unit ON CategoryD.UnitID = Unit.ID WHERE CategoryD.Name = """ & Table & """ AND CategoryID = " & Group))

        With GraphEF
            .Header.Text = Table
            ' The unit comes from the CategoryD query and must be read here, before the next
            ' GetData overwrites DT.
            .ChartLabels("Y").Text = Table & " (" & DT.Rows(0).Item("Unit") & ")"
            RC = GetData(DT, QSQL2("SELECT " & DateF1(IU) & ", Round(Avg(" & Y & "), 4) AS [" &
                                   Table & "]" & SQL & " GROUP BY" & DateF2(IU) & "ORDER BY" & DateF2(IU)))
            With .ChartGroups(0).ChartData(0)
                .FitType = CType(lsLine.SelectedIndex, FitTypeEnum)
                .LineStyle.Pattern = CType(IIf(cViewL.Checked, LinePatternEnum.Solid, LinePatternEnum.None), LinePatternEnum)
                .FillStyle.Color1 = ParameterC
                .SymbolStyle.Shape = CType(IIf(cViewP.Checked, SymbolShapeEnum.Box, SymbolShapeEnum.None), SymbolShapeEnum)
                .SymbolStyle.Color = ParameterC
                .PointData.Clear()
                Select Case IU
                    Case 0 'Ngày
                        For I = 0 To RC
                            If Not IsDBNull(DT.Rows(I).Item(Table)) Then
                                ' X is the number of days since the first row's date, so rows
                                ' dated on the 1st and the 15th of a month give 0 and 14.
                                .PointData.Add(New PointF(DateDiff("d", DT.Rows(0).Item("Date"), DT.Rows(I).Item("Date")), CSng(DT.Rows(I).Item(Table))))
                            End If
                        Next
                    Case 1 'Tháng
                        For I = 0 To RC
                            If Not IsDBNull(DT.Rows(I).Item(Table)) Then
                                ' Each month is placed at its first day, so a first row in March
                                ' and a row in May give X = 61.
                                .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), DT.Rows(0).Item("Month"), 1), DateSerial(DT.Rows(I).Item("Year"), DT.Rows(I).Item("Month"), 1)), CSng(DT.Rows(I).Item(Table))))
                            End If
                        Next
                    Case 2 'Năm
                        For I = 0 To RC
                            If Not IsDBNull(DT.Rows(I).Item(Table)) Then
                                ' Each year is placed at 1 January, so consecutive years are 365
                                ' or 366 days apart on the X axis.
                                .PointData.Add(New PointF(DateDiff("d", DateSerial(DT.Rows(0).Item("Year"), 1, 1), DateSerial(DT.Rows(I).Item("Year"), 1, 1)), CSng(DT.Rows(I).Item(Table))))
                            End If
                        Next
                End Select
            End With
            With .ChartLabels
                .Item("ProjectV").Text = Project
                .Item("Station").Visible = HasS
                .Item("StationV").Text = Station
                .Item("StationV").Visible = HasS
            End With
        End With

        ViewTime(GraphEF, DT, lsTimeU, lsTimeI)
        GraphEF.SaveImage(ADPath & Table & ".JPG", ImageFormat.Jpeg)
    End Sub
End Class
