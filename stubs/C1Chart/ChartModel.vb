' Stand-in for the ComponentOne C1.Win.C1Chart library (the 2D chart control): the chart model.
' Written from the program's callers only: series, trends, axes, value labels, chart labels, legend,
' header and alarm zones, with the members the forms use. C1Chart.vb lays it out and draws it.

Namespace C1.Win.C1Chart

    Public Enum Chart2DTypeEnum
        XYPlot = 0
        Bar = 1
        Area = 2
        Pie = 3
    End Enum

    Public Enum FitTypeEnum
        Line = 0
        Spline = 1
    End Enum

    Public Enum LinePatternEnum
        Solid = 0
        Dash = 1
        Dot = 2
        DashDot = 3
        DashDotDot = 4
        None = 5
    End Enum

    Public Enum SymbolShapeEnum
        None = 0
        Dot = 1
        Box = 2
        Tri = 3
        Diamond = 4
        Cross = 5
        Circle = 6
    End Enum

    Public Enum RotationEnum
        Rotate0 = 0
        Rotate90 = 1
        Rotate180 = 2
        Rotate270 = 3
    End Enum

    Public Enum ValueLabelAppearanceEnum
        Standard = 0
        SquareMarker = 1
        BottomPoint = 2
    End Enum

    Public Enum CompassEnum
        East = 0
        West = 1
        North = 2
        South = 3
        Center = 4
    End Enum

    ' A part of the chart that has it repainted when the callers change it.
    Public MustInherit Class ChartPart
        Friend Notify As Action

        Protected Sub Changed()
            If Notify IsNot Nothing Then Notify()
        End Sub
    End Class

    '---------------------------------------------------------------- styles
    Public Class ChartLineStyle
        Inherits ChartPart
        Friend ColorSet As Boolean
        Private mColor As Color = Color.Black, mPattern As LinePatternEnum = LinePatternEnum.Solid, mThickness As Integer = 1

        Public Property Pattern As LinePatternEnum
            Get
                Return mPattern
            End Get
            Set(value As LinePatternEnum)
                mPattern = value : Changed()
            End Set
        End Property

        Public Property Thickness As Integer
            Get
                Return mThickness
            End Get
            Set(value As Integer)
                mThickness = value : Changed()
            End Set
        End Property

        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(value As Color)
                mColor = value : ColorSet = True : Changed()
            End Set
        End Property
    End Class

    Public Class ChartSymbolStyle
        Inherits ChartPart
        Private mShape As SymbolShapeEnum = SymbolShapeEnum.Box, mColor As Color = Color.Black
        Public Property Size As Integer = 5
        Public Property OutlineColor As Color = Color.Empty

        Public Property Shape As SymbolShapeEnum
            Get
                Return mShape
            End Get
            Set(value As SymbolShapeEnum)
                mShape = value : Changed()
            End Set
        End Property

        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(value As Color)
                mColor = value : Changed()
            End Set
        End Property
    End Class

    Public Class ChartFillStyle
        Inherits ChartPart
        Private mColor1 As Color = Color.Gray

        Public Property Color1 As Color
            Get
                Return mColor1
            End Get
            Set(value As Color)
                mColor1 = value : Changed()
            End Set
        End Property
    End Class

    Public Class Style
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property Rotation As RotationEnum = RotationEnum.Rotate0
        Public Property Font As Font
    End Class

    '---------------------------------------------------------------- data
    Public Class PointDataCollection
        Inherits System.Collections.ObjectModel.Collection(Of PointF)
    End Class

    Public Class ChartDataSeries
        Inherits ChartPart
        Private mFitType As FitTypeEnum = FitTypeEnum.Line
        Public ReadOnly Property PointData As New PointDataCollection
        Public ReadOnly Property LineStyle As New ChartLineStyle
        Public ReadOnly Property SymbolStyle As New ChartSymbolStyle
        Public ReadOnly Property FillStyle As New ChartFillStyle
        Public Property Label As String = ""
        Public Property Tag As Object
        Public Property Visible As Boolean = True

        Friend Sub New(N As Action)
            Notify = N : LineStyle.Notify = N : SymbolStyle.Notify = N : FillStyle.Notify = N
        End Sub

        Public Property FitType As FitTypeEnum
            Get
                Return mFitType
            End Get
            Set(value As FitTypeEnum)
                mFitType = value : Changed()
            End Set
        End Property

        ' Line colour: the line's own colour when one was given, otherwise the series colour.
        Friend ReadOnly Property DrawColor As Color
            Get
                Return If(LineStyle.ColorSet, LineStyle.Color, FillStyle.Color1)
            End Get
        End Property
    End Class

    Public Class ChartDataSeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of ChartDataSeries)
        Friend Notify As Action

        ' Default colours a new series takes, by its index.
        Friend Shared ReadOnly Palette As Color() = {
            Color.FromArgb(0, 91, 173), Color.FromArgb(222, 48, 48), Color.FromArgb(34, 150, 60), Color.FromArgb(236, 140, 0),
            Color.FromArgb(130, 60, 170), Color.FromArgb(0, 160, 170), Color.FromArgb(170, 110, 40), Color.FromArgb(230, 90, 160),
            Color.FromArgb(100, 100, 100), Color.FromArgb(150, 180, 20), Color.FromArgb(60, 130, 220), Color.FromArgb(250, 110, 90),
            Color.FromArgb(100, 200, 120), Color.FromArgb(250, 200, 40), Color.FromArgb(180, 140, 220), Color.FromArgb(100, 220, 230)}

        Public Function AddNewSeries() As ChartDataSeries
            Dim S As New ChartDataSeries(Notify)
            Dim C As Color = Palette(Count Mod Palette.Length)
            S.FillStyle.Color1 = C
            S.SymbolStyle.Color = C
            Add(S)
            Return S
        End Function

        ' While the designer builds the chart, series its state holds are made when first asked for.
        Friend Growing As Func(Of Boolean) = Function() True

        Default Public Overloads ReadOnly Property Item(index As Integer) As ChartDataSeries
            Get
                While index >= Count AndAlso index < 1000 AndAlso Growing()
                    AddNewSeries()
                End While
                Return MyBase.Item(index)
            End Get
        End Property
    End Class

    Public Class RegressionOptions
        Public Property NumTerms As Integer = 2
    End Class

    Public Class RegressionStatistics
        Public Property Coeffs As Double()
        Public Property Rsq As Double
    End Class

    ' A least-squares polynomial trend over one series (NumTerms 2 is the straight line).
    Public Class TrendLine
        Friend Owner As ChartData
        Public Property SeriesIndex As Integer = 0
        Public Property Visible As Boolean = True
        Public Property Label As String = ""
        Public ReadOnly Property LineStyle As New ChartLineStyle With {.Thickness = 2}
        Public ReadOnly Property RegressionOptions As New RegressionOptions

        ' Computed from the series' points each time it is read; Nothing when there are too few points.
        Public ReadOnly Property RegressionStatistics As RegressionStatistics
            Get
                If Owner Is Nothing OrElse SeriesIndex >= Owner.SeriesList.Count Then Return Nothing
                Dim P = Owner.SeriesList(SeriesIndex).PointData
                Return Regression.Fit(P, Math.Max(1, RegressionOptions.NumTerms))
            End Get
        End Property
    End Class

    Public Class TrendsCollection
        Inherits System.Collections.ObjectModel.Collection(Of TrendLine)
        Friend Owner As ChartData

        Public Function AddNewTrendLine() As TrendLine
            Dim T As New TrendLine With {.Owner = Owner}
            Add(T)
            Return T
        End Function

        ' While the designer builds the chart, trends its state holds are made when first asked for.
        Friend Growing As Func(Of Boolean) = Function() True

        Default Public Overloads ReadOnly Property Item(index As Integer) As TrendLine
            Get
                While index >= Count AndAlso index < 100 AndAlso Growing()
                    AddNewTrendLine()
                End While
                Return MyBase.Item(index)
            End Get
        End Property
    End Class

    Public Class ChartData
        Public ReadOnly Property SeriesList As New ChartDataSeriesCollection
        Public ReadOnly Property TrendsList As New TrendsCollection

        Public Sub New()
            TrendsList.Owner = Me
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As ChartDataSeries
            Get
                Return SeriesList(index)
            End Get
        End Property
    End Class

    Public Class ChartGroup
        Friend Chart As C1Chart
        Private mChartType As Chart2DTypeEnum = Chart2DTypeEnum.XYPlot
        Public Property Stacked As Boolean
        Friend Percent As Boolean
        Public ReadOnly Property ChartData As New ChartData

        Public Sub New()
            ChartData.SeriesList.Notify = Sub()
                                              If Chart IsNot Nothing Then Chart.Invalidate()
                                          End Sub
            ChartData.SeriesList.Growing = Function() Chart Is Nothing OrElse Chart.Initializing
            ChartData.TrendsList.Growing = ChartData.SeriesList.Growing
        End Sub

        Public Property ChartType As Chart2DTypeEnum
            Get
                Return mChartType
            End Get
            Set(value As Chart2DTypeEnum)
                mChartType = value
                If Chart IsNot Nothing Then Chart.Invalidate()
            End Set
        End Property

        ' Pixel position (in the control) of a data point, from the last layout.
        Public Sub DataCoordToCoord(x As Double, y As Double, ByRef px As Integer, ByRef py As Integer)
            Chart.EnsureLayout()
            Dim P As PointF = Chart.ToPixel(x, y)
            px = CInt(Math.Round(P.X)) : py = CInt(Math.Round(P.Y))
        End Sub
    End Class

    Public Class ChartGroupsCollection
        Friend ReadOnly Groups As ChartGroup() = {New ChartGroup, New ChartGroup}

        Default Public ReadOnly Property Item(index As Integer) As ChartGroup
            Get
                Return Groups(index)
            End Get
        End Property
    End Class

    '---------------------------------------------------------------- axes
    Public Class ValueLabel
        Public Property NumericValue As Double
        Public Property Text As String = ""
        Public Property Appearance As ValueLabelAppearanceEnum = ValueLabelAppearanceEnum.Standard
        Public Property Color As Color = Color.Black
        Public Property GridLine As Boolean
    End Class

    Public Class ValueLabelsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueLabel)

        Public Overloads Function Add(value As Double, text As String) As ValueLabel
            Dim V As New ValueLabel With {.NumericValue = value, .Text = text}
            Add(V)
            Return V
        End Function

        Public Function AddNewLabel() As ValueLabel
            Dim V As New ValueLabel
            Add(V)
            Return V
        End Function
    End Class

    Public Class ChartGridStyle
        Public Property Visible As Boolean = True
        Public Property Color As Color = Color.FromArgb(220, 220, 220)
        Public Property Pattern As LinePatternEnum = LinePatternEnum.Dot
    End Class

    Public Class Axis
        Friend ShownMin As Double, ShownMax As Double, ShownUnit As Double = 1
        Friend Chart As C1Chart, IsX As Boolean
        Private mMin As Double, mMax As Double = 1
        Public Property AutoMin As Boolean = True
        Public Property AutoMax As Boolean = True
        Public Property Reversed As Boolean
        Public Property Text As String = ""
        Public Property AnnotationRotation As Integer
        Public Property Visible As Boolean = True
        Public ReadOnly Property ValueLabels As New ValueLabelsCollection
        Public ReadOnly Property GridMajor As New ChartGridStyle

        ' Reading gives the limit in force: the set one, or the automatic one from the data.
        Public Property Min As Double
            Get
                If Not AutoMin Then Return mMin
                Chart.ComputeRange(Me)
                Return ShownMin
            End Get
            Set(value As Double)
                mMin = value : AutoMin = False : Chart.Invalidate()
            End Set
        End Property

        Public Property Max As Double
            Get
                If Not AutoMax Then Return mMax
                Chart.ComputeRange(Me)
                Return ShownMax
            End Get
            Set(value As Double)
                mMax = value : AutoMax = False : Chart.Invalidate()
            End Set
        End Property

        Friend ReadOnly Property SetMin As Double
            Get
                Return mMin
            End Get
        End Property

        Friend ReadOnly Property SetMax As Double
            Get
                Return mMax
            End Get
        End Property
    End Class

    Public Class AlarmZone
        Public Property Name As String = ""
        Public Property NearExtent As Double
        Public Property FarExtent As Double
        Public Property UpperExtent As Double
        Public Property LowerExtent As Double
        Public Property BackColor As Color = Color.LightGray
        Public Property Visible As Boolean
    End Class

    Public Class AlarmZonesCollection
        Inherits System.Collections.ObjectModel.Collection(Of AlarmZone)

        ' While the designer builds the chart, zones its state holds are made when first asked for.
        Friend Growing As Func(Of Boolean) = Function() True

        Default Public Overloads ReadOnly Property Item(index As Integer) As AlarmZone
            Get
                While index >= Count AndAlso index < 100 AndAlso Growing()
                    Add(New AlarmZone With {.Name = "Zone" & Count})
                End While
                Return MyBase.Item(index)
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(name As String) As AlarmZone
            Get
                For Each Z In Me
                    If String.Equals(Z.Name, name, StringComparison.OrdinalIgnoreCase) Then Return Z
                Next
                If Not Growing() Then Return Nothing
                Dim N As New AlarmZone With {.Name = name}
                Add(N)
                Return N
            End Get
        End Property
    End Class

    Public Class PlotArea
        Friend Rect As Rectangle, Chart As C1Chart
        Public ReadOnly Property AlarmZones As New AlarmZonesCollection

        Public ReadOnly Property Location As Point
            Get
                Chart.EnsureLayout()
                Return Rect.Location
            End Get
        End Property

        Public ReadOnly Property Size As Size
            Get
                Chart.EnsureLayout()
                Return Rect.Size
            End Get
        End Property
    End Class

    Public Class Area
        Friend Chart As C1Chart
        Friend LocationSet As Boolean, SizeSet As Boolean, Rect As Rectangle
        ' Space kept inside the area around the plot for the axis annotations and the axis titles.
        Friend Margins As New System.Windows.Forms.Padding(34, 20, 12, 26)
        Private mLocation As Point, mSize As Size
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property PlotArea As New PlotArea

        Friend Sub New(C As C1Chart)
            Chart = C
            AxisX = New Axis With {.Chart = C, .IsX = True}
            AxisY = New Axis With {.Chart = C, .IsX = False}
            AxisX.GridMajor.Visible = False
            PlotArea.Chart = C
            PlotArea.AlarmZones.Growing = Function() C.Initializing
        End Sub

        Public Property Location As Point
            Get
                Chart.EnsureLayout()
                Return Rect.Location
            End Get
            Set(value As Point)
                mLocation = value : LocationSet = True : Chart.Invalidate()
            End Set
        End Property

        Public Property Size As Size
            Get
                Chart.EnsureLayout()
                Return Rect.Size
            End Get
            Set(value As Size)
                mSize = value : SizeSet = value.Width >= 0 AndAlso value.Height >= 0 : Chart.Invalidate()
            End Set
        End Property

        Friend ReadOnly Property SetLocation As Point
            Get
                Return mLocation
            End Get
        End Property

        Friend ReadOnly Property SetSize As Size
            Get
                Return mSize
            End Get
        End Property
    End Class

    '---------------------------------------------------------------- labels, legend, header
    Public Class AttachMethodData
        Public Property X As Double
        Public Property Y As Double
    End Class

    Public Class Label
        Friend Chart As C1Chart
        Friend SizeSet As Boolean
        Private mSize As Size
        Private mText As String = "", mVisible As Boolean = True
        Public Property Name As String = ""
        ' Labels made by code sit above their point; the designer state gives its own labels a side.
        Public Property Compass As CompassEnum = CompassEnum.North
        Friend Border As Color = Color.Empty
        Public ReadOnly Property AttachMethodData As New AttachMethodData
        Public ReadOnly Property Style As New Style

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = If(value, "") : If Chart IsNot Nothing Then Chart.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value : If Chart IsNot Nothing Then Chart.Invalidate()
            End Set
        End Property

        ' The size given, or else the size of the text (unrotated) in the label's font.
        Public Property Size As Size
            Get
                If SizeSet Then Return mSize
                Return Chart.MeasureLabel(Me)
            End Get
            Set(value As Size)
                mSize = value : SizeSet = value.Width >= 0 AndAlso value.Height >= 0
            End Set
        End Property
    End Class

    Public Class LabelsCollection
        Inherits System.Collections.ObjectModel.Collection(Of Label)
        Friend Chart As C1Chart

        Public Function AddNewLabel() As Label
            Dim L As New Label With {.Chart = Chart}
            Add(L)
            Return L
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As Label
            Get
                For Each L In Me
                    If String.Equals(L.Name, name, StringComparison.OrdinalIgnoreCase) Then Return L
                Next
                ' A named label the designer state did not hold is made, ahead of the unnamed ones.
                Dim N As New Label With {.Chart = Chart, .Name = name, .Compass = CompassEnum.East}
                Dim I As Integer = 0
                While I < Count AndAlso MyBase.Item(I).Name <> ""
                    I += 1
                End While
                Insert(I, N)
                Return N
            End Get
        End Property
    End Class

    Public Class ChartLabelsCollection
        Public ReadOnly Property LabelsCollection As New LabelsCollection

        Friend Sub New(C As C1Chart)
            LabelsCollection.Chart = C
        End Sub

        Default Public ReadOnly Property Item(name As String) As Label
            Get
                Return LabelsCollection(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Label
            Get
                Return LabelsCollection(index)
            End Get
        End Property
    End Class

    Public Class Title
        Friend Chart As C1Chart
        Private mText As String = ""
        Public Property Visible As Boolean = True
        Public ReadOnly Property Style As New Style

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = If(value, "") : If Chart IsNot Nothing Then Chart.Invalidate()
            End Set
        End Property
    End Class

    Public Class Legend
        Friend Chart As C1Chart
        Friend LocationSet As Boolean, SizeSet As Boolean, Rect As Rectangle
        Friend Rows As New List(Of Rectangle)
        Private mLocation As Point, mSize As Size
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
        Public Property SizeDefault As Size = New Size(-1, -1)

        Public Property Location As Point
            Get
                Chart.EnsureLayout()
                Return Rect.Location
            End Get
            Set(value As Point)
                mLocation = value : LocationSet = value.X >= 0 OrElse value.Y >= 0 : Chart.Invalidate()
            End Set
        End Property

        ' Setting (-1, -1) sizes the legend to its entries; reading gives the size drawn.
        Public Property Size As Size
            Get
                Chart.EnsureLayout()
                Return Rect.Size
            End Get
            Set(value As Size)
                mSize = value : SizeSet = value.Width >= 0 AndAlso value.Height >= 0 : Chart.Invalidate()
            End Set
        End Property

        Friend ReadOnly Property SetLocation As Point
            Get
                Return mLocation
            End Get
        End Property

        Friend ReadOnly Property SetSize As Size
            Get
                Return mSize
            End Get
        End Property

        ' The series whose legend entry holds the point (control pixels), or -1.
        Public Function SeriesFromCoord(x As Integer, y As Integer, ByRef group As Integer, ByRef series As Integer) As Boolean
            Chart.EnsureLayout()
            series = -1
            If Not Visible Then Return False
            For I As Integer = 0 To Rows.Count - 1
                If Rows(I).Contains(x, y) Then
                    ' Group is always reported as 0 and the row index is taken as the series,
                    ' unlike C1Chart, whose legend can also list the series of the second chart
                    ' group and reports which group the entry belongs to.
                    group = 0 : series = I
                    Return True
                End If
            Next
            Return False
        End Function

        ' The rectangle (control pixels) of a series' legend entry.
        Public Function RectFromSeries(group As Integer, series As Integer) As Rectangle
            Chart.EnsureLayout()
            ' The group argument is ignored and the series index is looked up among the rows
            ' alone, unlike C1Chart, which finds the entry for the series within the group it is
            ' given.
            If series < 0 OrElse series >= Rows.Count Then Return Rectangle.Empty
            Return Rows(series)
        End Function
    End Class

End Namespace
