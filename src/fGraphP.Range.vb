' Lays out a chart form's axes, the tick labels of up to two extra X scales, and coloured
' depth-stratification bands. ViewStratification drives the sequence. It resizes the chart area
' and renders once to capture the plot area's location and size in PL and PS. It then calls
' ViewRangeD to set the depth (Y) limits, uses those limits to build the band legend and alarm
' zones, and finally calls ViewRange to fix the X range and place the extra-scale labels. Label
' placement depends on PL and PS, and the bands depend on the Y limits, so the call order matters.
Imports C1.Win.C1Chart

Partial Public Class fGraphP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the X axis range from the range controls and places five tick labels for each extra
    ''' scale.
    ''' </summary>
    Sub ViewRange(Optional ByVal Stratification As Boolean = True)

        '
        ' For Stratification Plot
        '
        Dim Value1 As Double
        Dim ValueScale As Double

        With Graph.ChartArea.AxisX
            '.AutoMin And .AutoMax below is used to avoid axis auto scalling when changing value1 and/or value2 in the user interface.
            .AutoMin = (Not cRangeV.Checked Or IsDBNull(tValue1.Value)) And (Not cRangeV2.Checked Or IsDBNull(tValue21.Value)) And (Not cRangeV3.Checked Or IsDBNull(tValue31.Value))
            ' Automatic scaling stays on only when none of the three range checkboxes is checked
            ' with a value. For example, cRangeV2 checked with tValue21 set while cRangeV is off
            ' makes Min fall back to XMin(0).
            If Not .AutoMin Then
                If cRangeV.Checked AndAlso Not IsDBNull(tValue1.Value) Then
                    .Min = tValue1.Value
                Else
                    .Min = XMin(0)
                End If
            End If
            .AutoMax = (Not cRangeV.Checked Or IsDBNull(tValue2.Value)) And (Not cRangeV2.Checked Or IsDBNull(tValue22.Value)) And (Not cRangeV3.Checked Or IsDBNull(tValue32.Value))
            If Not .AutoMax Then
                If cRangeV.Checked AndAlso Not IsDBNull(tValue2.Value) Then
                    .Max = tValue2.Value
                Else
                    ' The default maximum treats X(0) as the span of the primary scale, starting
                    ' at XMin(0).
                    .Max = XMin(0) + X(0)
                End If
            End If

            ' The axis is read back after setting, so under automatic scaling these are the
            ' chart's own computed limits.
            Value1 = .Min
            ValueScale = .Max - .Min
        End With
        With Graph.ChartLabels
            Dim Value2 As Double
            Dim ValueScale2 As Double
            If HasP2 Then
                ' Maps the primary start onto the second scale linearly. With XMin(0)=0, X(0)=10,
                ' XMin(1)=100, X(1)=50 and Value1=2, Value2 is 110. A ValueScale of 4 gives
                ' ValueScale2=20, so the labels read 110, 115, 120, 125 and 130. When cRangeV2 is
                ' checked, the start is XMin(1) itself.
                Value2 = IIf(cRangeV2.Checked, XMin(1), (Value1 - XMin(0)) * X(1) / X(0) + XMin(1))
                ValueScale2 = ValueScale * X(1) / X(0)
                ' Each label sits at 0, 1/4, 1/2, 3/4 or the full plot width, shifted left by half
                ' its width to centre it, and 55 px below the plot bottom.
                .Item("X20").Text = Math.Round(Value2, 2)
                .Item("X20").AttachMethodData.X = PL.X - .Item("X20").Size.Width / 2
                .Item("X20").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X21").Text = Math.Round(Value2 + ValueScale2 / 4, 2)
                .Item("X21").AttachMethodData.X = PL.X + PS.Width / 4 - .Item("X21").Size.Width / 2
                .Item("X21").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X22").Text = Math.Round(Value2 + ValueScale2 / 2, 2)
                .Item("X22").AttachMethodData.X = PL.X + PS.Width / 2 - .Item("X22").Size.Width / 2
                .Item("X22").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X23").Text = Math.Round(Value2 + ValueScale2 * 0.75, 2)
                .Item("X23").AttachMethodData.X = PL.X + PS.Width * 0.75 - .Item("X23").Size.Width / 2
                .Item("X23").AttachMethodData.Y = PL.Y + PS.Height + 55
                .Item("X24").Text = Math.Round(Value2 + ValueScale2, 2)
                .Item("X24").AttachMethodData.X = PL.X + PS.Width - .Item("X24").Size.Width / 2
                .Item("X24").AttachMethodData.Y = PL.Y + PS.Height + 55
            End If
            If HasP3 Then
                Dim Value3 As Double
                Dim ValueScale3 As Double
                ' Uses the same linear mapping for the third scale but always derives it from
                ' Value1. Its labels round to three decimals.
                Value3 = (Value1 - XMin(0)) * X(2) / X(0) + XMin(2)
                ValueScale3 = ValueScale * X(2) / X(0)
                .Item("X30").Text = Math.Round(Value3, 3)
                .Item("X30").AttachMethodData.X = PL.X - .Item("X30").Size.Width / 2
                ' The third row drops to 92 px when a second-scale row occupies 55.
                .Item("X30").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X31").Text = Math.Round(Value3 + ValueScale3 / 4, 3)
                .Item("X31").AttachMethodData.X = PL.X + PS.Width / 4 - .Item("X31").Size.Width / 2
                .Item("X31").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X32").Text = Math.Round(Value3 + ValueScale3 / 2, 3)
                .Item("X32").AttachMethodData.X = PL.X + PS.Width / 2 - .Item("X32").Size.Width / 2
                .Item("X32").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X33").Text = Math.Round(Value3 + ValueScale3 * 0.75, 3)
                .Item("X33").AttachMethodData.X = PL.X + PS.Width * 0.75 - .Item("X33").Size.Width / 2
                .Item("X33").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
                .Item("X34").Text = Math.Round(Value3 + ValueScale3, 3)
                .Item("X34").AttachMethodData.X = PL.X + PS.Width - .Item("X34").Size.Width / 2
                .Item("X34").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 92, 55)
            End If
        End With
    End Sub

    Sub ViewRangeD()

        ' Both charts start from zero depth, and both take the user depth range.
        Graph.ChartArea.AxisY.Min = 0
        Graph2.ChartArea.AxisY.Min = 0
        ' Resetting AutoMax keeps a manual Max from an earlier call when the depth range is
        ' unchecked or empty.
        Graph.ChartArea.AxisY.AutoMax = True
        Graph2.ChartArea.AxisY.AutoMax = True

        ' For Depth-Time
        If cRangeD.Checked And Not IsDBNull(tValueD1.Value) Then
            ' Applying the same limits to Graph and Graph2 keeps the two depth axes aligned.
            Graph.ChartArea.AxisY.Min = tValueD1.Value
            Graph2.ChartArea.AxisY.Min = tValueD1.Value
        End If

        If cRangeD.Checked And Not IsDBNull(tValueD2.Value) Then
            Graph.ChartArea.AxisY.Max = tValueD2.Value
            Graph2.ChartArea.AxisY.Max = tValueD2.Value
        End If

    End Sub

    Sub ViewStratification()

        ' Skips all layout while LoadingGraph is set.
        If LoadingGraph Then Exit Sub

        Dim Area As Area = Graph.ChartArea
        With Area
            ' A top offset of 57 instead of 40 leaves room for the stratification legend row.
            .Location = New Point(.Location.X, IIf(cViewS.Checked, 57, 40))
            ' Width gives up LS.Width+30 when an extra scale exists. Height gives up 39 px per
            ' extra scale row, plus a 12 px margin with extra scales or 6 px without.
            .Size = New Size(Graph.Width - .Location.X - IIf(HasP2 Or HasP3, LS.Width + 30, 0), ((Graph.Height - .Location.Y) - IIf(HasP2, 39, 0) - IIf(HasP3, 39, 0)) - IIf(HasP2 Or HasP3, 12, 6))
            ' Rendering forces the chart to recompute its layout, so the PlotArea location and
            ' size read next match the new area size.
            Graph.GetImage()
            PL = .PlotArea.Location
            PS = .PlotArea.Size
        End With

        ' Display Range for Depth-Time
        Call ViewRangeD()

        ' Loading points for Stratification

        If IsDBNull(tDepth1.Value) Then tDepth1.Value = 0
        ' Empty depth fields are written back as 0 before use.
        If IsDBNull(tDepth2.Value) Then tDepth2.Value = 0

        ' These limits come from ViewRangeD, just called, so the bands follow the user's depth
        ' range.
        Dim MinValue As Single = Graph.ChartArea.AxisY.Min
        Dim Depth1 As Single = tDepth1.Value
        Dim Depth2 As Single = tDepth2.Value
        Dim MaxValue As Single = Graph.ChartArea.AxisY.Max
        Dim DepthT As Single

        ' Orders and clamps the boundaries. With depths 8 and 3 on a 0–20 axis, Depth1=3 and
        ' Depth2=8. A Depth2 of 0 is taken as unset and moved to the axis bottom. A Depth1 of 0
        ' switches the legend and zones to the single isothermal band.
        If Depth1 > Depth2 Then DepthT = Depth1 : Depth1 = Depth2 : Depth2 = DepthT
        If Depth1 < MinValue Then Depth1 = MinValue
        If Depth2 = 0 Or Depth2 > MaxValue Then Depth2 = MaxValue

        With Graph.ChartLabels
            ' Display default value
            .Item("S").Visible = cViewS.Checked
            .Item("SC1").Style.BackColor = MiscColor(1)
            .Item("SC1").Visible = cViewS.Checked And Depth1 > 0
            ' The range end is omitted when both ends are equal. MinValue 0 and Depth1 3 give
            ' "Epilimnion (0 - 3 m)", while MinValue 3 and Depth1 3 give "Epilimnion (3 m)".
            .Item("SC1V").Text = "Epilimnion (" & MinValue & IIf(MinValue = Depth1, "", (" - " & Depth1)) & " m)"
            .Item("SC1V").Visible = cViewS.Checked And Depth1 > 0
            ' Legend entries chain left to right: each swatch sits 5 px after the preceding text,
            ' and each text 30 px after that text.
            .Item("SC2").AttachMethodData.X = .Item("SC1V").AttachMethodData.X + .Item("SC1V").Size.Width + 5
            .Item("SC2").Style.BackColor = MiscColor(2)
            .Item("SC2").Visible = cViewS.Checked And Depth1 > 0
            .Item("SC2V").Text = "Metalimnion (" & Depth1 & IIf(Depth1 = Depth2, "", (" - " & Depth2)) & " m)"
            .Item("SC2V").AttachMethodData.X = .Item("SC1V").AttachMethodData.X + .Item("SC1V").Size.Width + 30
            .Item("SC2V").Visible = cViewS.Checked And Depth1 > 0
            .Item("SC3").AttachMethodData.X = .Item("SC2V").AttachMethodData.X + .Item("SC2V").Size.Width + 5
            .Item("SC3").Style.BackColor = MiscColor(3)
            .Item("SC3").Visible = cViewS.Checked And Depth1 > 0
            .Item("SC3V").Text = "Hypolimnion (" & Depth2 & IIf(Depth2 = MaxValue, "", (" - " & MaxValue)) & " m)"
            .Item("SC3V").AttachMethodData.X = .Item("SC2V").AttachMethodData.X + .Item("SC2V").Size.Width + 30
            .Item("SC3V").Visible = cViewS.Checked And Depth1 > 0
            .Item("SC4").Style.BackColor = MiscColor(4)
            .Item("SC4").Visible = cViewS.Checked And Depth1 = 0
            .Item("SC4V").Text = "Isothermal (0" & IIf(MaxValue = 0, "", (" - " & MaxValue)) & " m)"
            .Item("SC4V").Visible = cViewS.Checked And Depth1 = 0

            ' Centres the Y title along the plot height using the label's Size.Width.
            .Item("Y").AttachMethodData.Y = PL.Y + (PS.Height - .Item("Y").Size.Width) / 2
            .Item("X").AttachMethodData.X = PL.X + (PS.Width - .Item("X").Size.Width) / 2
            .Item("X").AttachMethodData.Y = PL.Y + PS.Height + 30
            If HasP2 Then
                .Item("X2").AttachMethodData.X = PL.X + (PS.Width - .Item("X2").Size.Width) / 2
                .Item("X2").AttachMethodData.Y = PL.Y + PS.Height + 67
                ' X2L is a 2 px rule spanning the plot width, in C(1), between the second scale's
                ' labels and title.
                .Item("X2L").AttachMethodData.X = PL.X
                .Item("X2L").AttachMethodData.Y = PL.Y + PS.Height + 45
                .Item("X2L").Size = New Size(PS.Width, 2)
                .Item("X2L").Style.BackColor = C(1)
            End If
            If HasP3 Then
                .Item("X3").AttachMethodData.X = PL.X + (PS.Width - .Item("X3").Size.Width) / 2
                ' As with the tick labels, the third scale's title and rule shift down 37 px when
                ' the second scale is shown.
                .Item("X3").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 104, 67)
                .Item("X3L").AttachMethodData.X = PL.X
                .Item("X3L").AttachMethodData.Y = PL.Y + PS.Height + IIf(HasP2, 82, 45)
                .Item("X3L").Size = New Size(PS.Width, 2)
                .Item("X3L").Style.BackColor = C(IP)
            End If
        End With

        ' Initialize 
        With Graph.ChartArea
            ' The first four alarm zones span the whole X axis; their vertical extents are set
            ' below.
            For I = 0 To 3
                .PlotArea.AlarmZones.Item(I).NearExtent = .AxisX.Min
                .PlotArea.AlarmZones.Item(I).FarExtent = .AxisX.Max
            Next
        End With

        With Graph.ChartArea.PlotArea.AlarmZones
            ' E, M and H stack from MinValue to Depth1, Depth1 to Depth2, and Depth2 to MaxValue.
            ' They show only when Depth1 > 0, exactly the condition on their legend entries.
            .Item("E").UpperExtent = MinValue
            .Item("E").LowerExtent = Depth1
            .Item("E").BackColor = MiscColor(1)
            .Item("E").Visible = cViewS.Checked And Depth1 > 0

            .Item("M").UpperExtent = Depth1
            .Item("M").LowerExtent = Depth2
            .Item("M").BackColor = MiscColor(2)
            .Item("M").Visible = cViewS.Checked And Depth1 > 0

            .Item("H").UpperExtent = Depth2
            .Item("H").LowerExtent = MaxValue
            .Item("H").BackColor = MiscColor(3)
            .Item("H").Visible = cViewS.Checked And Depth1 > 0

            ' The isothermal zone covers 0 to MaxValue and shows only when the three layered zones
            ' are hidden.
            .Item("I").UpperExtent = 0
            .Item("I").LowerExtent = MaxValue
            .Item("I").BackColor = MiscColor(4)
            .Item("I").Visible = cViewS.Checked And Depth1 = 0
        End With

        ' Also View CHART Range.
        Call ViewRange()

    End Sub


End Class
