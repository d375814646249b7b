' Stand-in for the ComponentOne C1.Win.C1Chart library: the C1Chart control. It lays out and paints
' the chart itself with System.Drawing (XY lines and symbols, area and stacked area, bar, pie, trend
' lines, alarm zones, value labels, chart labels, legend, header), on screen and off screen
' (GetImage / SaveImage), and reads its designer state from PropBag in the XML form described below.
'
' PropBag (all elements and attributes optional; colours as #RRGGBB or names):
'   <Chart>
'     <Header Text="" Visible="True" />
'     <Legend Visible="True" Text="" X="" Y="" />
'     <Area X="" Y="" Width="" Height="" Margins="left,top,right,bottom" />
'     <AxisX Min="" Max="" Reversed="False" Grid="False" Text="" />   (AxisY alike)
'     <Group Type="XYPlot|Bar|Area|Pie" Stacked="False" Percent="False" Series="0" Trends="0" NumTerms="2" TrendColor="" />
'     <Label Name="" Text="" X="" Y="" Width="" Height="" Compass="East|West|North|South|Center"
'            Rotation="Rotate0|Rotate270|Rotate90" ForeColor="" BackColor="" Border="" Bold="False" Size="" Visible="True" />
'     <Series Label="" Color="" Pattern="Solid" Shape="Box" Thickness="1" />   (one per designer series)
'     <Zone Name="" BackColor="" Visible="False" />
'     <ValueLabel Value="" Text="" />   (annotations of the X axis)
'   </Chart>
Imports System.Drawing.Drawing2D

Namespace C1.Win.C1Chart

    Public Class C1Chart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private mPropBag As String = ""
        Private ReadOnly Measure As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Private InLayout As Boolean

        Public ReadOnly Property ChartArea As Area
        Public ReadOnly Property ChartGroups As New ChartGroupsCollection
        Public ReadOnly Property ChartLabels As ChartLabelsCollection
        Public ReadOnly Property Header As New Title
        Public ReadOnly Property Legend As New Legend

        Public Sub New()
            ChartArea = New Area(Me)
            ChartLabels = New ChartLabelsCollection(Me)
            Header.Chart = Me
            Legend.Chart = Me
            For Each G In ChartGroups.Groups
                G.Chart = Me
            Next
            ' Painted through its own bitmap (GetImage), so no double buffer of the toolkit is needed.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Opaque, True)
            BackColor = Color.White
        End Sub

        ' Between BeginInit and EndInit the designer builds the chart (see the collections' Item).
        Friend Initializing As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            Initializing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Initializing = False
        End Sub

        ' The designer state of the chart (see the top of this file).
        Public Property PropBag As String
            Get
                Return mPropBag
            End Get
            Set(value As String)
                mPropBag = If(value, "")
                If mPropBag.TrimStart().StartsWith("<") Then LoadPropBag(mPropBag)
            End Set
        End Property

        '------------------------------------------------------------ images
        ' The chart drawn at its current size into a new bitmap; it need not be shown.
        Public Function GetImage() As Image
            Dim B As New Bitmap(Math.Max(1, Width), Math.Max(1, Height), Imaging.PixelFormat.Format24bppRgb)
            Using G As Graphics = Graphics.FromImage(B)
                Render(G)
            End Using
            ' The callers mostly drop the image at once; its pixel memory is told to the collector.
            B.Tag = New Pressure(CLng(B.Width) * B.Height * 3)
            Invalidate()
            Return B
        End Function

        Private Class Pressure
            Private ReadOnly Bytes As Long
            Sub New(N As Long)
                Bytes = N : GC.AddMemoryPressure(N)
            End Sub
            Protected Overrides Sub Finalize()
                GC.RemoveMemoryPressure(Bytes)
            End Sub
        End Class

        ' Written through a managed stream, so the path is mapped as every other file the program opens.
        Public Sub SaveImage(fileName As String, format As Imaging.ImageFormat)
            Using B As Image = GetImage(), S As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
                B.Save(S, format)
            End Using
        End Sub

        ' Hover and click handlers change labels and colours; show what they did.
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim B As New Bitmap(Math.Max(1, Width), Math.Max(1, Height), Imaging.PixelFormat.Format24bppRgb)
            Using G As Graphics = Graphics.FromImage(B)
                Render(G)
            End Using
            e.Graphics.DrawImageUnscaled(B, 0, 0)
            B.Dispose()
            MyBase.OnPaint(e)
        End Sub

        '------------------------------------------------------------ PropBag
        ' Parts that handlers running earlier in InitializeComponent already made are taken over in place.
        Private Sub LoadPropBag(Xml As String)
            Dim Was As Boolean = Initializing
            Initializing = True
            Try
                LoadPropBagParts(Xml)
            Finally
                Initializing = Was
            End Try
        End Sub

        Private Sub LoadPropBagParts(Xml As String)
            Dim D As New System.Xml.XmlDocument
            D.LoadXml(Xml)
            Dim NSeries As Integer = 0, NTrends As Integer = 0
            For Each E As System.Xml.XmlElement In D.DocumentElement.ChildNodes.OfType(Of System.Xml.XmlElement)()
                Select Case E.Name
                    Case "Header"
                        If E.HasAttribute("Text") Then Header.Text = E.GetAttribute("Text")
                        If E.HasAttribute("Visible") Then Header.Visible = CBool(E.GetAttribute("Visible"))
                    Case "Legend"
                        If E.HasAttribute("Visible") Then Legend.Visible = CBool(E.GetAttribute("Visible"))
                        If E.HasAttribute("Text") Then Legend.Text = E.GetAttribute("Text")
                        If E.HasAttribute("X") Then Legend.Location = New Point(Num(E, "X"), Num(E, "Y"))
                    Case "Area"
                        If E.HasAttribute("X") Then ChartArea.Location = New Point(Num(E, "X"), Num(E, "Y"))
                        If E.HasAttribute("Width") Then ChartArea.Size = New Size(Num(E, "Width"), Num(E, "Height"))
                        If E.HasAttribute("Margins") Then
                            Dim M = E.GetAttribute("Margins").Split(","c)
                            ChartArea.Margins = New Padding(CInt(M(0)), CInt(M(1)), CInt(M(2)), CInt(M(3)))
                        End If
                    Case "AxisX", "AxisY"
                        Dim A As Axis = If(E.Name = "AxisX", ChartArea.AxisX, ChartArea.AxisY)
                        If E.HasAttribute("Min") Then A.Min = Val(E.GetAttribute("Min"))
                        If E.HasAttribute("Max") Then A.Max = Val(E.GetAttribute("Max"))
                        If E.HasAttribute("Reversed") Then A.Reversed = CBool(E.GetAttribute("Reversed"))
                        If E.HasAttribute("Grid") Then A.GridMajor.Visible = CBool(E.GetAttribute("Grid"))
                        If E.HasAttribute("Text") Then A.Text = E.GetAttribute("Text")
                    Case "Group"
                        Dim G As ChartGroup = ChartGroups(0)
                        If E.HasAttribute("Type") Then G.ChartType = CType([Enum].Parse(GetType(Chart2DTypeEnum), E.GetAttribute("Type")), Chart2DTypeEnum)
                        If E.HasAttribute("Stacked") Then G.Stacked = CBool(E.GetAttribute("Stacked"))
                        If E.HasAttribute("Percent") Then G.Percent = CBool(E.GetAttribute("Percent"))
                        If Num(E, "Series") > 0 Then NSeries = Num(E, "Series") : Dim S0 = G.ChartData.SeriesList(NSeries - 1)
                        For I As Integer = 1 To Num(E, "Trends")
                            Dim T = G.ChartData.TrendsList(NTrends) : NTrends += 1
                            If E.HasAttribute("NumTerms") Then T.RegressionOptions.NumTerms = Num(E, "NumTerms")
                            If E.HasAttribute("TrendColor") Then T.LineStyle.Color = ColorTranslator.FromHtml(E.GetAttribute("TrendColor"))
                        Next
                    Case "Label"
                        Dim L As Label = ChartLabels.LabelsCollection.FirstOrDefault(Function(X) X.Name <> "" AndAlso String.Equals(X.Name, E.GetAttribute("Name"), StringComparison.OrdinalIgnoreCase))
                        If L IsNot Nothing Then ChartLabels.LabelsCollection.Remove(L) : ChartLabels.LabelsCollection.Add(L) Else L = ChartLabels.LabelsCollection.AddNewLabel()
                        L.Name = E.GetAttribute("Name")
                        L.Compass = CompassEnum.East
                        If E.HasAttribute("Border") Then L.Border = ColorTranslator.FromHtml(E.GetAttribute("Border"))
                        L.Text = E.GetAttribute("Text")
                        L.AttachMethodData.X = Num(E, "X")
                        L.AttachMethodData.Y = Num(E, "Y")
                        If E.HasAttribute("Width") Then L.Size = New Size(Num(E, "Width"), Num(E, "Height"))
                        If E.HasAttribute("Compass") Then L.Compass = CType([Enum].Parse(GetType(CompassEnum), E.GetAttribute("Compass")), CompassEnum)
                        If E.HasAttribute("Rotation") Then L.Style.Rotation = CType([Enum].Parse(GetType(RotationEnum), E.GetAttribute("Rotation")), RotationEnum)
                        If E.HasAttribute("ForeColor") Then L.Style.ForeColor = ColorTranslator.FromHtml(E.GetAttribute("ForeColor"))
                        If E.HasAttribute("BackColor") Then L.Style.BackColor = ColorTranslator.FromHtml(E.GetAttribute("BackColor"))
                        If E.HasAttribute("Bold") OrElse E.HasAttribute("Size") Then
                            Dim Sz As Single = If(E.HasAttribute("Size"), CSng(Val(E.GetAttribute("Size"))), Font.Size)
                            L.Style.Font = New Font(Font.FontFamily, Sz, If(E.GetAttribute("Bold") = "True", FontStyle.Bold, FontStyle.Regular))
                        End If
                        If E.HasAttribute("Visible") Then L.Visible = CBool(E.GetAttribute("Visible"))
                    Case "Series"
                        Dim S As ChartDataSeries = ChartGroups(0).ChartData.SeriesList(NSeries) : NSeries += 1
                        S.Label = E.GetAttribute("Label")
                        If E.HasAttribute("Color") Then
                            S.FillStyle.Color1 = ColorTranslator.FromHtml(E.GetAttribute("Color"))
                            S.SymbolStyle.Color = S.FillStyle.Color1
                        End If
                        If E.HasAttribute("Pattern") Then S.LineStyle.Pattern = CType([Enum].Parse(GetType(LinePatternEnum), E.GetAttribute("Pattern")), LinePatternEnum)
                        If E.HasAttribute("Shape") Then S.SymbolStyle.Shape = CType([Enum].Parse(GetType(SymbolShapeEnum), E.GetAttribute("Shape")), SymbolShapeEnum)
                        If E.HasAttribute("Thickness") Then S.LineStyle.Thickness = Num(E, "Thickness")
                    Case "ValueLabel"
                        ChartArea.AxisX.ValueLabels.Add(Val(E.GetAttribute("Value")), E.GetAttribute("Text"))
                    Case "Zone"
                        Dim Z As AlarmZone = ChartArea.PlotArea.AlarmZones.FirstOrDefault(Function(X) String.Equals(X.Name, E.GetAttribute("Name"), StringComparison.OrdinalIgnoreCase))
                        If Z IsNot Nothing Then ChartArea.PlotArea.AlarmZones.Remove(Z) Else Z = New AlarmZone With {.Name = E.GetAttribute("Name")}
                        If E.HasAttribute("BackColor") Then Z.BackColor = ColorTranslator.FromHtml(E.GetAttribute("BackColor"))
                        If E.HasAttribute("Visible") Then Z.Visible = CBool(E.GetAttribute("Visible"))
                        ChartArea.PlotArea.AlarmZones.Add(Z)
                End Select
            Next
        End Sub

        Private Shared Function Num(E As System.Xml.XmlElement, Name As String) As Integer
            Return If(E.HasAttribute(Name), CInt(Val(E.GetAttribute(Name))), 0)
        End Function

        '------------------------------------------------------------ layout
        Private ReadOnly Property Group As ChartGroup
            Get
                ' Only the first chart group is laid out and drawn in this stub. The library also
                ' draws its second group (ChartGroups.Group1) against the Y2 axis.
                Return ChartGroups(0)
            End Get
        End Property

        Private ReadOnly Property IsPie As Boolean
            Get
                Return Group.ChartType = Chart2DTypeEnum.Pie
            End Get
        End Property

        Private mHeaderFont As Font

        Private ReadOnly Property HeaderFont As Font
            Get
                If Header.Style.Font IsNot Nothing Then Return Header.Style.Font
                If mHeaderFont Is Nothing Then mHeaderFont = New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold)
                Return mHeaderFont
            End Get
        End Property

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            mHeaderFont = Nothing
            MyBase.OnFontChanged(e)
        End Sub

        Friend Function MeasureLabel(L As Label) As Size
            Dim F As SizeF = Measure.MeasureString(If(L.Text = "", " ", L.Text), If(L.Style.Font, Font))
            Return New Size(If(L.Text = "", 0, CInt(Math.Ceiling(F.Width)) + 2), CInt(Math.Ceiling(F.Height)) + 2)
        End Function

        Friend Sub EnsureLayout()
            If InLayout Then Return
            InLayout = True
            Try
                DoLayout()
            Finally
                InLayout = False
            End Try
        End Sub

        ' The series shown in the legend and drawn.
        Private Function Shown() As List(Of ChartDataSeries)
            Return Group.ChartData.SeriesList.Where(Function(S) S.Visible).ToList()
        End Function

        Private Sub DoLayout()
            Dim W As Integer = Math.Max(1, Width), H As Integer = Math.Max(1, Height)
            Dim HeaderH As Integer = 0
            If Header.Visible AndAlso Header.Text <> "" Then HeaderH = CInt(Measure.MeasureString(Header.Text, HeaderFont).Height) + 10

            ' Legend: one row per series.
            Dim Series = Group.ChartData.SeriesList
            Dim LegendOn As Boolean = Legend.Visible AndAlso Series.Count > 0
            Legend.Rows.Clear()
            If LegendOn Then
                Dim RowH As Integer = CInt(Measure.MeasureString("Ag", Font).Height) + 4
                Dim TextW As Integer = 0
                For Each S In Series
                    TextW = Math.Max(TextW, CInt(Measure.MeasureString(If(S.Label, "") & " ", Font).Width))
                Next
                Dim TitleH As Integer = If(Legend.Text = "", 0, RowH)
                Dim LW As Integer = 8 + 26 + TextW + 6, LH As Integer = 6 + TitleH + RowH * Series.Count + 6
                If Legend.SizeSet Then LW = Legend.SetSize.Width : LH = Legend.SetSize.Height
                Dim LP As New Point(W - LW - 10, HeaderH + 30)
                If Legend.LocationSet Then LP = Legend.SetLocation
                Legend.Rect = New Rectangle(LP, New Size(LW, LH))
                For I As Integer = 0 To Series.Count - 1
                    Legend.Rows.Add(New Rectangle(LP.X + 4, LP.Y + 6 + TitleH + I * RowH, LW - 8, RowH))
                Next
            Else
                Legend.Rect = New Rectangle(If(Legend.LocationSet, Legend.SetLocation, New Point(W, HeaderH + 30)), Size.Empty)
            End If

            ' Chart area, then the plot inside it.
            Dim AL As Point = If(ChartArea.LocationSet, ChartArea.SetLocation, New Point(0, HeaderH))
            Dim AS2 As Size = If(ChartArea.SizeSet, ChartArea.SetSize, New Size(W - AL.X - If(LegendOn, Legend.Rect.Width + 20, 0), H - AL.Y))
            ChartArea.Rect = New Rectangle(AL, AS2)
            Dim M As Padding = ChartArea.Margins
            ' The inner margins are kept inside the control when the area runs past it.
            Dim Inner As New Rectangle(AL.X + M.Left, AL.Y + M.Top, Math.Max(10, Math.Min(AS2.Width, W - AL.X) - M.Horizontal), Math.Max(10, Math.Min(AS2.Height, H - AL.Y) - M.Vertical))

            If IsPie Then
                Dim D As Integer = Math.Max(10, Math.Min(Inner.Width, Inner.Height) - 10)
                ChartArea.PlotArea.Rect = New Rectangle(Inner.X + (Inner.Width - D) \ 2, Inner.Y + (Inner.Height - D) \ 2, D, D)
                Return
            End If

            ' Two passes: the tick step depends on the plot length, the margins on the tick texts.
            Dim Plot As Rectangle = Inner
            For Pass As Integer = 1 To 2
                ComputeRange(ChartArea.AxisX, Plot.Width)
                ComputeRange(ChartArea.AxisY, Plot.Height)
                Dim YW As Integer = 0
                For Each T In Ticks(ChartArea.AxisY)
                    YW = Math.Max(YW, CInt(Measure.MeasureString(T.Value, Font).Width))
                Next
                Dim XH As Integer = AnnoHeight(ChartArea.AxisX)
                Dim TitleY As Integer = If(ChartArea.AxisY.Text = "", 0, CInt(Font.Height) + 4)
                Dim TitleX As Integer = If(ChartArea.AxisX.Text = "", 0, CInt(Font.Height) + 4)
                Plot = New Rectangle(Inner.X + YW + 6 + TitleY, Inner.Y + 6, 0, 0)
                ' Room on the right for half the last X annotation, which is centred on its tick.
                Dim XT = Ticks(ChartArea.AxisX), XR As Integer = If(XT.Count = 0, 0, CInt(Measure.MeasureString(XT(XT.Count - 1).Value, Font).Width) \ 2)
                Plot.Width = Math.Max(10, Inner.Right - Plot.X - Math.Max(6, XR))
                Plot.Height = Math.Max(10, Inner.Bottom - XH - 6 - TitleX - Plot.Y)
            Next
            ChartArea.PlotArea.Rect = Plot
        End Sub

        ' Height the X annotations take below the plot (rotated ones take more).
        Private Function AnnoHeight(A As Axis) As Integer
            Dim Hgt As Integer = CInt(Font.Height)
            Dim Wd As Integer = 0
            For Each T In Ticks(A)
                Wd = Math.Max(Wd, CInt(Measure.MeasureString(T.Value, Font).Width))
            Next
            Dim R As Double = Math.Abs(A.AnnotationRotation) * Math.PI / 180
            Return CInt(Wd * Math.Sin(R) + Hgt * Math.Cos(R)) + 4
        End Function

        Private LastLength As New Dictionary(Of Axis, Integer)

        Friend Sub ComputeRange(A As Axis)
            Dim L As Integer = 0
            If Not LastLength.TryGetValue(A, L) Then L = If(A.IsX, Math.Max(100, Width - 80), Math.Max(100, Height - 100))
            ComputeRange(A, L)
        End Sub

        ' The limits and the tick step in force: the set limits, or nice ones around the data.
        Private Sub ComputeRange(A As Axis, Length As Integer)
            LastLength(A) = Length
            Dim DMin As Double = Double.MaxValue, DMax As Double = Double.MinValue
            DataExtent(A, DMin, DMax)
            If DMin > DMax Then DMin = 0 : DMax = 1
            If Not A.AutoMin Then DMin = A.SetMin
            If Not A.AutoMax Then DMax = A.SetMax
            If DMin = DMax Then
                Dim E As Double = If(DMin = 0, 1, Math.Abs(DMin) * 0.1)
                If A.AutoMin Then DMin -= E
                If A.AutoMax OrElse DMin = DMax Then DMax += E
            End If
            If DMin > DMax Then Dim T As Double = DMin : DMin = DMax : DMax = T
            Dim Unit As Double = NiceStep((DMax - DMin) / Math.Max(2, Math.Min(10, Length \ 50)))
            ' A time axis annotated by value labels keeps the data extent; others round out to the step.
            Dim Exact As Boolean = A.ValueLabels.Any(Function(V) V.Appearance = ValueLabelAppearanceEnum.Standard AndAlso V.Text <> "")
            If A.AutoMin AndAlso Not Exact Then DMin = Math.Floor(DMin / Unit + 0.000000001) * Unit
            If A.AutoMax AndAlso Not Exact Then DMax = Math.Ceiling(DMax / Unit - 0.000000001) * Unit
            If DMax <= DMin Then DMax = DMin + Unit
            A.ShownMin = DMin : A.ShownMax = DMax : A.ShownUnit = Unit
        End Sub

        Private Shared Function NiceStep(Raw As Double) As Double
            If Raw <= 0 OrElse Double.IsNaN(Raw) OrElse Double.IsInfinity(Raw) Then Return 1
            Dim Mag As Double = 10 ^ Math.Floor(Math.Log10(Raw))
            Dim N As Double = Raw / Mag
            Return Mag * If(N <= 1, 1, If(N <= 2, 2, If(N <= 2.5, 2.5, If(N <= 5, 5, 10))))
        End Function

        ' Data extent along an axis over the shown series (stacked sums for stacked charts).
        Private Sub DataExtent(A As Axis, ByRef DMin As Double, ByRef DMax As Double)
            Dim List = Shown()
            If Not A.IsX AndAlso Group.ChartType <> Chart2DTypeEnum.XYPlot AndAlso List.Count > 0 Then DMin = 0 : DMax = 0
            If Not A.IsX AndAlso Group.Stacked AndAlso Group.ChartType = Chart2DTypeEnum.Bar Then
                For Each Sum In List.SelectMany(Function(S) S.PointData).GroupBy(Function(P) P.X).Select(Function(Gr) Gr.Sum(Function(P) CDbl(P.Y)))
                    DMin = Math.Min(DMin, Sum) : DMax = Math.Max(DMax, Sum)
                Next
                Return
            End If
            If Not A.IsX AndAlso Group.Stacked AndAlso Group.ChartType <> Chart2DTypeEnum.XYPlot Then
                For Each Tp In StackedTops(List)
                    For Each P In Tp
                        DMin = Math.Min(DMin, P.Y) : DMax = Math.Max(DMax, P.Y)
                    Next
                Next
                Return
            End If
            For Each S In List
                For Each P In S.PointData
                    Dim V As Double = If(A.IsX, P.X, P.Y)
                    If Single.IsNaN(CSng(V)) Then Continue For
                    DMin = Math.Min(DMin, V) : DMax = Math.Max(DMax, V)
                Next
            Next
            If A.IsX AndAlso Group.ChartType = Chart2DTypeEnum.Bar AndAlso DMin <= DMax Then
                ' Room for half a bar at each end: half the closest spacing of the X values.
                Dim Xs = List.SelectMany(Function(S) S.PointData.Select(Function(P) CDbl(P.X))).Distinct().OrderBy(Function(X) X).ToArray()
                Dim Pad As Double = Double.MaxValue
                For I As Integer = 1 To Xs.Length - 1
                    Pad = Math.Min(Pad, (Xs(I) - Xs(I - 1)) / 2)
                Next
                If Pad = Double.MaxValue Then Pad = 0.5
                DMin -= Pad : DMax += Pad
            End If
        End Sub

        ' Cumulative tops of stacked series: each point sits on the previous top at its X.
        Private Function StackedTops(List As List(Of ChartDataSeries)) As List(Of PointF())
            Dim R As New List(Of PointF())
            Dim Prev As PointF() = Nothing
            For Each S In List
                Dim Pts = S.PointData.OrderBy(Function(P) P.X).ToArray()
                Dim Top(Pts.Length - 1) As PointF
                For I As Integer = 0 To Pts.Length - 1
                    Top(I) = New PointF(Pts(I).X, Pts(I).Y + If(Prev Is Nothing, 0, Interp(Prev, Pts(I).X)))
                Next
                If Prev IsNot Nothing Then
                    ' The new top also passes over the previous top where this series has no point.
                    Dim Xs = Top.Select(Function(P) P.X).Union(Prev.Select(Function(P) P.X)).OrderBy(Function(X) X).ToArray()
                    Top = Xs.Select(Function(X) New PointF(X, Interp(Prev, X) + If(Pts.Length = 0, 0, Interp(Pts, X)))).ToArray()
                End If
                R.Add(Top)
                Prev = Top
            Next
            ' A 100 % stack shows each top as its share of the whole stack at that X.
            If Group.Percent AndAlso R.Count > 0 Then
                Dim Whole = R(R.Count - 1)
                For K As Integer = 0 To R.Count - 1
                    R(K) = R(K).Select(Function(P) New PointF(P.X, If(Interp(Whole, P.X) = 0, 0, P.Y / Interp(Whole, P.X) * 100))).ToArray()
                Next
            End If
            Return R
        End Function

        Private Shared Function Interp(P As PointF(), X As Single) As Single
            If P.Length = 0 Then Return 0
            If X <= P(0).X Then Return If(X = P(0).X, P(0).Y, 0)
            If X >= P(P.Length - 1).X Then Return If(X = P(P.Length - 1).X, P(P.Length - 1).Y, 0)
            For I As Integer = 1 To P.Length - 1
                If X <= P(I).X Then
                    Dim T As Single = (X - P(I - 1).X) / Math.Max(0.000001F, P(I).X - P(I - 1).X)
                    Return P(I - 1).Y + T * (P(I).Y - P(I - 1).Y)
                End If
            Next
            Return 0
        End Function

        ' Tick positions and texts: the value labels with text when there are any, otherwise numbers.
        Private Function Ticks(A As Axis) As List(Of KeyValuePair(Of Double, String))
            Dim R As New List(Of KeyValuePair(Of Double, String))
            Dim Named = A.ValueLabels.Where(Function(V) V.Appearance = ValueLabelAppearanceEnum.Standard AndAlso V.Text <> "").ToList()
            If Named.Count > 0 Then
                For Each V In Named
                    If V.NumericValue >= A.ShownMin - 0.000001 AndAlso V.NumericValue <= A.ShownMax + 0.000001 Then R.Add(New KeyValuePair(Of Double, String)(V.NumericValue, V.Text))
                Next
                Return R
            End If
            Dim U As Double = A.ShownUnit
            If U <= 0 Then Return R
            Dim Dec As Integer = Math.Max(0, CInt(-Math.Floor(Math.Log10(U) + 0.000001)))
            If Math.Abs(U / 10 ^ Math.Floor(Math.Log10(U)) - 2.5) < 0.001 Then Dec += 1
            Dim First As Double = Math.Ceiling(A.ShownMin / U - 0.000001) * U
            Dim K As Integer = 0
            Do
                Dim V As Double = First + K * U
                If V > A.ShownMax + U * 0.000001 OrElse K > 200 Then Exit Do
                If Math.Abs(V) < U * 0.000001 Then V = 0
                R.Add(New KeyValuePair(Of Double, String)(V, V.ToString("F" & Dec)))
                K += 1
            Loop
            Return R
        End Function

        Friend Function ToPixel(X As Double, Y As Double) As PointF
            Dim P As Rectangle = ChartArea.PlotArea.Rect
            Dim AX = ChartArea.AxisX, AY = ChartArea.AxisY
            Dim FX As Double = (X - AX.ShownMin) / (AX.ShownMax - AX.ShownMin)
            Dim FY As Double = (Y - AY.ShownMin) / (AY.ShownMax - AY.ShownMin)
            If AX.Reversed Then FX = 1 - FX
            If AY.Reversed Then FY = 1 - FY
            Return New PointF(CSng(P.X + FX * P.Width), CSng(P.Bottom - FY * P.Height))
        End Function

        '------------------------------------------------------------ drawing
        Private Sub Render(G As Graphics)
            EnsureLayout()
            G.SmoothingMode = SmoothingMode.AntiAlias
            G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            G.Clear(If(BackColor.A = 0, Color.White, BackColor))
            Dim Fore As Color = ForeColor

            If Header.Visible AndAlso Header.Text <> "" Then
                Using B As New SolidBrush(If(Header.Style.ForeColor.IsEmpty, Fore, Header.Style.ForeColor))
                    Dim S = G.MeasureString(Header.Text, HeaderFont)
                    G.DrawString(Header.Text, HeaderFont, B, (Width - S.Width) / 2, 5)
                End Using
            End If

            Dim Plot As Rectangle = ChartArea.PlotArea.Rect
            If IsPie Then
                DrawPie(G, Plot)
            Else
                G.FillRectangle(Brushes.White, Plot)
                DrawZones(G, Plot)
                DrawGrid(G, Plot)
                Dim Old = G.Clip
                G.SetClip(Rectangle.Inflate(Plot, 1, 1))
                ' This stub draws every chart type other than Area, Bar and Pie as XY lines with
                ' symbols. The library draws types such as HiLo, Candle, Polar, Radar and Step in
                ' their own forms.
                Select Case Group.ChartType
                    Case Chart2DTypeEnum.Area : DrawAreas(G)
                    Case Chart2DTypeEnum.Bar : DrawBars(G, Plot)
                    Case Else : DrawLines(G)
                End Select
                DrawTrends(G, Plot)
                G.Clip = Old
                DrawAxes(G, Plot, Fore)
            End If
            DrawLegend(G, Fore)
            DrawLabels(G, Fore)
        End Sub

        Private Shared Function MakePen(C As Color, Width As Single, Pattern As LinePatternEnum) As Pen
            Dim P As New Pen(C, Math.Max(1, Width))
            Select Case Pattern
                Case LinePatternEnum.Dash : P.DashStyle = DashStyle.Dash
                Case LinePatternEnum.Dot : P.DashStyle = DashStyle.Dot
                Case LinePatternEnum.DashDot : P.DashStyle = DashStyle.DashDot
                Case LinePatternEnum.DashDotDot : P.DashStyle = DashStyle.DashDotDot
            End Select
            Return P
        End Function

        Private Sub DrawZones(G As Graphics, Plot As Rectangle)
            For Each Z In ChartArea.PlotArea.AlarmZones
                If Not Z.Visible Then Continue For
                Dim A = ToPixel(Z.NearExtent, Z.UpperExtent), B = ToPixel(Z.FarExtent, Z.LowerExtent)
                Dim R = RectangleF.FromLTRB(Math.Min(A.X, B.X), Math.Min(A.Y, B.Y), Math.Max(A.X, B.X), Math.Max(A.Y, B.Y))
                R.Intersect(Plot)
                Using Br As New SolidBrush(Z.BackColor)
                    If R.Width > 0 AndAlso R.Height > 0 Then G.FillRectangle(Br, R)
                End Using
            Next
        End Sub

        Private Sub DrawGrid(G As Graphics, Plot As Rectangle)
            For Each A In {ChartArea.AxisX, ChartArea.AxisY}
                If A.GridMajor.Visible Then
                    Using P = MakePen(A.GridMajor.Color, 1, A.GridMajor.Pattern)
                        For Each T In Ticks(A)
                            Dim Q = If(A.IsX, ToPixel(T.Key, A.ShownMin), ToPixel(ChartArea.AxisX.ShownMin, T.Key))
                            If A.IsX Then G.DrawLine(P, Q.X, Plot.Top, Q.X, Plot.Bottom) Else G.DrawLine(P, Plot.Left, Q.Y, Plot.Right, Q.Y)
                        Next
                    End Using
                End If
                For Each V In A.ValueLabels
                    If Not V.GridLine Then Continue For
                    Using P As New Pen(V.Color)
                        P.DashStyle = DashStyle.Dash
                        Dim Q = ToPixel(If(A.IsX, V.NumericValue, 0), If(A.IsX, 0, V.NumericValue))
                        If A.IsX Then
                            If Q.X >= Plot.Left AndAlso Q.X <= Plot.Right Then G.DrawLine(P, Q.X, Plot.Top, Q.X, Plot.Bottom)
                        ElseIf Q.Y >= Plot.Top AndAlso Q.Y <= Plot.Bottom Then
                            G.DrawLine(P, Plot.Left, Q.Y, Plot.Right, Q.Y)
                        End If
                    End Using
                Next
            Next
        End Sub

        Private Function Pixels(Pts As IEnumerable(Of PointF)) As PointF()
            Return Pts.Where(Function(P) Not Single.IsNaN(P.X) AndAlso Not Single.IsNaN(P.Y)).Select(Function(P) ToPixel(P.X, P.Y)).ToArray()
        End Function

        Private Sub DrawLines(G As Graphics)
            For Each S In Shown()
                Dim Pts = Pixels(S.PointData)
                If Pts.Length > 1 AndAlso S.LineStyle.Pattern <> LinePatternEnum.None Then
                    Using P = MakePen(S.DrawColor, S.LineStyle.Thickness, S.LineStyle.Pattern)
                        If S.FitType = FitTypeEnum.Spline AndAlso Pts.Length > 2 Then G.DrawCurve(P, Pts, 0.5F) Else G.DrawLines(P, Pts)
                    End Using
                End If
                ' Symbols of points on the plot's edges are drawn whole.
                Dim Clip = G.Clip : G.ResetClip()
                For Each Q In Pts.Where(Function(P) RectangleF.Inflate(ChartArea.PlotArea.Rect, 1, 1).Contains(P))
                    DrawSymbol(G, S.SymbolStyle, Q)
                Next
                G.Clip = Clip
            Next
        End Sub

        Private Shared Sub DrawSymbol(G As Graphics, St As ChartSymbolStyle, Q As PointF)
            If St.Shape = SymbolShapeEnum.None Then Return
            Dim R As Single = Math.Max(2, St.Size) / 2.0F
            Dim Rect As New RectangleF(Q.X - R, Q.Y - R, 2 * R, 2 * R)
            Using B As New SolidBrush(St.Color), P As New Pen(If(St.OutlineColor.IsEmpty, St.Color, St.OutlineColor))
                Select Case St.Shape
                    Case SymbolShapeEnum.Dot, SymbolShapeEnum.Circle
                        If St.Shape = SymbolShapeEnum.Dot Then G.FillEllipse(B, Rect)
                        G.DrawEllipse(P, Rect)
                    Case SymbolShapeEnum.Tri
                        Dim T = {New PointF(Q.X, Q.Y - R), New PointF(Q.X + R, Q.Y + R), New PointF(Q.X - R, Q.Y + R)}
                        G.FillPolygon(B, T) : G.DrawPolygon(P, T)
                    Case SymbolShapeEnum.Diamond
                        Dim T = {New PointF(Q.X, Q.Y - R), New PointF(Q.X + R, Q.Y), New PointF(Q.X, Q.Y + R), New PointF(Q.X - R, Q.Y)}
                        G.FillPolygon(B, T) : G.DrawPolygon(P, T)
                    Case SymbolShapeEnum.Cross
                        G.DrawLine(P, Q.X - R, Q.Y - R, Q.X + R, Q.Y + R) : G.DrawLine(P, Q.X - R, Q.Y + R, Q.X + R, Q.Y - R)
                    Case Else
                        G.FillRectangle(B, Rect) : G.DrawRectangle(P, Rect.X, Rect.Y, Rect.Width, Rect.Height)
                End Select
            End Using
        End Sub

        Private Sub DrawAreas(G As Graphics)
            Dim List = Shown()
            Dim Tops As List(Of PointF())
            If Group.Stacked Then
                Tops = StackedTops(List)
            Else
                Tops = List.Select(Function(S) S.PointData.OrderBy(Function(P) P.X).ToArray()).ToList()
            End If
            Dim Base As Double = Math.Max(ChartArea.AxisY.ShownMin, Math.Min(0, ChartArea.AxisY.ShownMax))
            For I As Integer = 0 To List.Count - 1
                Dim Top = Tops(I)
                If Top.Length = 0 Then Continue For
                Dim Poly As New List(Of PointF)(Pixels(Top))
                If Group.Stacked AndAlso I > 0 Then
                    Dim Prev = Tops(I - 1)
                    Poly.AddRange(Pixels(Top.Reverse().Select(Function(P) New PointF(P.X, Interp(Prev, P.X)))))
                Else
                    Poly.Add(ToPixel(Top(Top.Length - 1).X, Base)) : Poly.Add(ToPixel(Top(0).X, Base))
                End If
                Using B As New SolidBrush(List(I).FillStyle.Color1), P As New Pen(ControlPaint.Dark(List(I).FillStyle.Color1))
                    If Poly.Count > 2 Then G.FillPolygon(B, Poly.ToArray()) : G.DrawPolygon(P, Poly.ToArray())
                End Using
            Next
        End Sub

        Private Sub DrawBars(G As Graphics, Plot As Rectangle)
            Dim List = Shown()
            If List.Count = 0 Then Return
            ' A bar slot is 80 % of the closest spacing of the X values.
            Dim Xs = List.SelectMany(Function(S) S.PointData.Select(Function(P) ToPixel(P.X, 0).X)).Distinct().OrderBy(Function(X) X).ToArray()
            Dim Gap As Single = Plot.Width / 10.0F
            For I As Integer = 1 To Xs.Length - 1
                If Xs(I) - Xs(I - 1) > 0.5F Then Gap = Math.Min(Gap, Xs(I) - Xs(I - 1))
            Next
            Dim Slot As Single = Math.Max(2, Gap * 0.8F)
            Dim BW As Single = If(Group.Stacked, Slot, Math.Max(1, Slot / List.Count))
            Dim Base As Double = Math.Max(ChartArea.AxisY.ShownMin, Math.Min(0, ChartArea.AxisY.ShownMax))
            Dim Level As New Dictionary(Of Single, Double)
            For I As Integer = 0 To List.Count - 1
                Using B As New SolidBrush(List(I).FillStyle.Color1)
                    For Each Q In List(I).PointData
                        Dim Y0 As Double = Base
                        If Group.Stacked AndAlso Level.ContainsKey(Q.X) Then Y0 = Level(Q.X)
                        Dim Y1 As Double = If(Group.Stacked, Y0 + Q.Y, Q.Y)
                        If Group.Stacked Then Level(Q.X) = Y1
                        Dim A = ToPixel(Q.X, Y1), Z = ToPixel(Q.X, Y0)
                        Dim X As Single = If(Group.Stacked, A.X - Slot / 2, A.X - Slot / 2 + I * BW)
                        G.FillRectangle(B, X, Math.Min(A.Y, Z.Y), Math.Max(1, BW - 1), Math.Abs(Z.Y - A.Y))
                    Next
                End Using
            Next
        End Sub

        Private Sub DrawPie(G As Graphics, Plot As Rectangle)
            Dim List = Shown()
            Dim Total As Double = List.Sum(Function(S) If(S.PointData.Count > 0, Math.Max(0, CDbl(S.PointData(0).Y)), 0))
            If Total <= 0 Then Return
            Dim Angle As Single = -90
            For Each S In List
                If S.PointData.Count = 0 Then Continue For
                Dim Sweep As Single = CSng(Math.Max(0, S.PointData(0).Y) / Total * 360)
                Using B As New SolidBrush(S.FillStyle.Color1)
                    If Sweep > 0 Then G.FillPie(B, Plot, Angle, Sweep) : G.DrawPie(Pens.White, Plot, Angle, Sweep)
                End Using
                Angle += Sweep
            Next
        End Sub

        Private Sub DrawTrends(G As Graphics, Plot As Rectangle)
            Dim List = Group.ChartData.SeriesList
            For Each T In Group.ChartData.TrendsList
                If Not T.Visible OrElse T.SeriesIndex >= List.Count Then Continue For
                Dim RS = T.RegressionStatistics
                If RS Is Nothing Then Continue For
                Dim Pts = List(T.SeriesIndex).PointData
                Dim X0 As Double = Pts.Min(Function(P) P.X), X1 As Double = Pts.Max(Function(P) P.X)
                Dim Line As New List(Of PointF)
                For K As Integer = 0 To 100
                    Dim X As Double = X0 + (X1 - X0) * K / 100, Y As Double = 0
                    For J As Integer = RS.Coeffs.Length - 1 To 0 Step -1
                        Y = Y * X + RS.Coeffs(J)
                    Next
                    Line.Add(ToPixel(X, Y))
                Next
                Using P = MakePen(If(T.LineStyle.ColorSet, T.LineStyle.Color, Color.Red), T.LineStyle.Thickness, T.LineStyle.Pattern)
                    G.DrawLines(P, Line.ToArray())
                End Using
            Next
        End Sub

        Private Sub DrawAxes(G As Graphics, Plot As Rectangle, Fore As Color)
            Using P As New Pen(Fore), B As New SolidBrush(Fore)
                G.DrawRectangle(P, Plot)
                ' Y annotations.
                For Each T In Ticks(ChartArea.AxisY)
                    Dim Q = ToPixel(ChartArea.AxisX.ShownMin, T.Key)
                    Dim S = G.MeasureString(T.Value, Font)
                    G.DrawLine(P, Plot.Left - 4, Q.Y, Plot.Left, Q.Y)
                    G.DrawString(T.Value, Font, B, Plot.Left - 5 - S.Width, Q.Y - S.Height / 2)
                Next
                ' X annotations, rotated about their end when asked.
                Dim Rot As Integer = ChartArea.AxisX.AnnotationRotation
                For Each T In Ticks(ChartArea.AxisX)
                    Dim Q = ToPixel(T.Key, ChartArea.AxisY.ShownMin)
                    Dim S = G.MeasureString(T.Value, Font)
                    G.DrawLine(P, Q.X, Plot.Bottom, Q.X, Plot.Bottom + 4)
                    If Rot = 0 Then
                        G.DrawString(T.Value, Font, B, Q.X - S.Width / 2, Plot.Bottom + 5)
                    Else
                        Dim St = G.Save()
                        G.TranslateTransform(Q.X, Plot.Bottom + 5)
                        G.RotateTransform(-Rot)
                        G.DrawString(T.Value, Font, B, If(Rot < 0, -S.Width, 0), 0)
                        G.Restore(St)
                    End If
                Next
                ' Marker value labels sit on the X axis.
                For Each V In ChartArea.AxisX.ValueLabels
                    If V.Appearance = ValueLabelAppearanceEnum.Standard Then Continue For
                    Dim Q = ToPixel(V.NumericValue, ChartArea.AxisY.ShownMin)
                    If Q.X < Plot.Left - 1 OrElse Q.X > Plot.Right + 1 Then Continue For
                    Using MB As New SolidBrush(V.Color)
                        If V.Appearance = ValueLabelAppearanceEnum.SquareMarker Then
                            G.FillRectangle(MB, Q.X - 3, Plot.Bottom - 3, 6, 6)
                        Else
                            G.FillPolygon(MB, {New PointF(Q.X, Plot.Bottom), New PointF(Q.X - 4, Plot.Bottom + 7), New PointF(Q.X + 4, Plot.Bottom + 7)})
                        End If
                    End Using
                Next
                ' Axis titles.
                If ChartArea.AxisX.Text <> "" Then
                    Dim S = G.MeasureString(ChartArea.AxisX.Text, Font)
                    G.DrawString(ChartArea.AxisX.Text, Font, B, Plot.X + (Plot.Width - S.Width) / 2, ChartArea.Rect.Bottom - ChartArea.Margins.Bottom - S.Height)
                End If
                If ChartArea.AxisY.Text <> "" Then
                    Dim S = G.MeasureString(ChartArea.AxisY.Text, Font)
                    Dim St = G.Save()
                    G.TranslateTransform(ChartArea.Rect.X + ChartArea.Margins.Left, Plot.Y + (Plot.Height + S.Width) / 2)
                    G.RotateTransform(-90)
                    G.DrawString(ChartArea.AxisY.Text, Font, B, 0, 0)
                    G.Restore(St)
                End If
            End Using
        End Sub

        Private Sub DrawLegend(G As Graphics, Fore As Color)
            If Not Legend.Visible OrElse Legend.Rows.Count = 0 Then Return
            Dim List = Group.ChartData.SeriesList
            Using B As New SolidBrush(Fore)
                If Legend.Text <> "" Then G.DrawString(Legend.Text, Font, B, Legend.Rect.X + 4, Legend.Rect.Y + 4)
                For I As Integer = 0 To Math.Min(List.Count, Legend.Rows.Count) - 1
                    Dim S = List(I), R = Legend.Rows(I)
                    Dim Cy As Single = R.Y + R.Height / 2.0F
                    If Group.ChartType = Chart2DTypeEnum.XYPlot Then
                        If S.LineStyle.Pattern <> LinePatternEnum.None Then
                            Using P = MakePen(S.DrawColor, Math.Min(3, S.LineStyle.Thickness), S.LineStyle.Pattern)
                                G.DrawLine(P, R.X + 2, Cy, R.X + 22, Cy)
                            End Using
                        End If
                        DrawSymbol(G, S.SymbolStyle, New PointF(R.X + 12, Cy))
                    Else
                        Using FB As New SolidBrush(S.FillStyle.Color1)
                            G.FillRectangle(FB, R.X + 5, Cy - 5, 14, 10)
                        End Using
                    End If
                    G.DrawString(S.Label, Font, B, R.X + 26, R.Y + 2)
                Next
            End Using
        End Sub

        ' The label's box on the control: AttachMethodData is the anchor, Compass the side it sits on.
        Private Function LabelRect(L As Label) As RectangleF
            Dim S As Size = L.Size
            Dim Rotated As Boolean = L.Style.Rotation = RotationEnum.Rotate90 OrElse L.Style.Rotation = RotationEnum.Rotate270
            Dim W As Single = If(Rotated AndAlso Not L.SizeSet, S.Height, S.Width), H As Single = If(Rotated AndAlso Not L.SizeSet, S.Width, S.Height)
            Dim X As Single = CSng(L.AttachMethodData.X), Y As Single = CSng(L.AttachMethodData.Y)
            Select Case L.Compass
                Case CompassEnum.East : Return New RectangleF(X, Y - H / 2, W, H)
                Case CompassEnum.West : Return New RectangleF(X - W, Y - H / 2, W, H)
                Case CompassEnum.North : Return New RectangleF(X - W / 2, Y - H, W, H)
                Case CompassEnum.South : Return New RectangleF(X - W / 2, Y, W, H)
                Case Else : Return New RectangleF(X - W / 2, Y - H / 2, W, H)
            End Select
        End Function

        Private Sub DrawLabels(G As Graphics, Fore As Color)
            For Each L In ChartLabels.LabelsCollection
                If Not L.Visible Then Continue For
                Dim R = LabelRect(L)
                If Not L.Style.BackColor.IsEmpty AndAlso L.Style.BackColor.A > 0 Then
                    Using BB As New SolidBrush(L.Style.BackColor)
                        G.FillRectangle(BB, R)
                    End Using
                End If
                If Not L.Border.IsEmpty Then
                    Using BP As New Pen(L.Border)
                        G.DrawRectangle(BP, R.X, R.Y, R.Width, R.Height)
                    End Using
                End If
                If L.Text = "" Then Continue For
                Dim F As Font = If(L.Style.Font, Font)
                Using B As New SolidBrush(If(L.Style.ForeColor.IsEmpty, Fore, L.Style.ForeColor))
                    Dim St = G.Save()
                    Select Case L.Style.Rotation
                        Case RotationEnum.Rotate270
                            G.TranslateTransform(R.X + 1, R.Bottom - 1) : G.RotateTransform(-90)
                        Case RotationEnum.Rotate90
                            G.TranslateTransform(R.Right - 1, R.Y + 1) : G.RotateTransform(90)
                        Case RotationEnum.Rotate180
                            G.TranslateTransform(R.Right, R.Bottom) : G.RotateTransform(180)
                        Case Else
                            G.TranslateTransform(R.X + 1, R.Y + 1)
                    End Select
                    G.DrawString(L.Text, F, B, 0, 0)
                    G.Restore(St)
                End Using
            Next
        End Sub

    End Class

End Namespace
