' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): a chart sheet (Chart), its series,
' axes and titles. The chart is kept as set here and written into the workbook as an EPPlus chart
' sheet when the workbook is saved; its series refer to the data cells ("=Data!B3:B40").
Imports System.Xml
Imports OfficeOpenXml
Imports OfficeOpenXml.Drawing
Imports OfficeOpenXml.Drawing.Chart

Namespace Microsoft.Office.Interop.Excel

    Public Class Chart
        Private ReadOnly Book As Workbook
        Private _name As String
        ''' <summary>The chart sheet in the package, once written (or as read from a file).</summary>
        Friend Written As ExcelWorksheet
        Private ReadOnly _series As New SeriesCollection()
        Private ReadOnly _title As New ChartTitle()
        Private ReadOnly _axes As Axis() = {New Axis(), New Axis()}
        Private TitleShown As Boolean, CategoryLabels As Boolean = True

        Friend Sub New(Book As Workbook, Name As String)
            Me.Book = Book : _name = Name
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If value = _name Then Return
                Book.CheckName(value, Me)
                _name = value
                If Written IsNot Nothing Then Written.Name = value
            End Set
        End Property

        ''' <summary>An XlChartType value; a new chart is a clustered column chart (51).</summary>
        Public Property ChartType As Object = 51

        Public Property HasLegend As Boolean = True

        ''' <summary>SeriesCollection: the series; SeriesCollection(i): series i, from 1.</summary>
        Public Function SeriesCollection(Optional Index As Object = Nothing) As Object
            If Index Is Nothing Then Return _series
            Return _series(Index)
        End Function

        Public ReadOnly Property ChartTitle As ChartTitle
            Get
                Return _title
            End Get
        End Property

        ''' <summary>Axes(xlCategory) or Axes(xlValue).</summary>
        Public Function Axes(Type As Object) As Axis
            Select Case CInt(Type)
                Case XlAxisType.xlCategory : Return _axes(0)
                Case XlAxisType.xlValue : Return _axes(1)
            End Select
            Throw New ArgumentException("No axis of type " & CStr(Type) & ".")
        End Function

        ''' <summary>Shows a chart element (MsoChartElementType): 2 the title above the chart, 301 the category
        ''' axis title, 309 the value axis title (rotated), 350 the category axis without labels.
        ''' Other elements are taken without effect.</summary>
        Public Sub SetElement(Element As Object)
            Select Case CInt(Element)
                Case 2 : TitleShown = True
                Case 301 : _axes(0).TitleShown = True
                Case 309 : _axes(1).TitleShown = True
                Case 350 : CategoryLabels = False
            End Select
        End Sub

        Private Shared Function ToEPPlus(T As Integer, Markers As Boolean) As eChartType
            Select Case T
                Case XlChartType.xlLine : Return If(Markers, eChartType.LineMarkers, eChartType.Line)
                Case XlChartType.xlPie : Return eChartType.Pie
                Case XlChartType.xlColumnStacked : Return eChartType.ColumnStacked
                Case XlChartType.xlXYScatterLines : Return eChartType.XYScatterLines
                Case XlChartType.xlAreaStacked : Return eChartType.AreaStacked
                Case XlChartType.xlAreaStacked100 : Return eChartType.AreaStacked100
                Case 51 : Return eChartType.ColumnClustered
            End Select
            Throw New NotSupportedException("Chart type " & T & " is not handled.")
        End Function

        ''' <summary>A series formula "=Data!B3:B40" as an address "Data!B3:B40"; Nothing when unset.</summary>
        Private Shared Function Ref(F As Object) As String
            If F Is Nothing OrElse CStr(F) = "" Then Return Nothing
            Dim A = CStr(F).TrimStart("="c).Replace(" ", "")
            ' A union of areas is written in parentheses, as Excel writes it in a chart.
            Return If(A.Contains(",") AndAlso Not A.StartsWith("("), "(" & A & ")", A)
        End Function

        ''' <summary>Adds this chart to the package as a chart sheet.</summary>
        Private Const ChartNs = "http://schemas.openxmlformats.org/drawingml/2006/chart"

        Friend Sub Write(Pkg As ExcelPackage)
            Dim Markers = _series.Items.Any(Function(S) S.MarkerStyle IsNot Nothing AndAlso CInt(S.MarkerStyle) = XlMarkerStyle.xlMarkerStyleCircle)
            Dim Sheet = Pkg.Workbook.Worksheets.AddChart(_name, ToEPPlus(CInt(ChartType), Markers))
            Dim C = Sheet.Chart
            Dim Scatter = TypeOf C Is ExcelScatterChart
            ' Series after the first take its categories, as Excel's category axis does.
            Dim FirstX = If(_series.Items.Count > 0, Ref(_series.Items(0).XValues), Nothing)
            Dim NoX As New List(Of Integer), TextX As New List(Of Integer)
            For Each S In _series.Items
                Dim V = Ref(S.Values)
                If V Is Nothing Then Continue For
                Dim XV = Ref(S.XValues)
                If XV Is Nothing AndAlso Not Scatter Then XV = FirstX
                ' With no X values Excel numbers the points 1, 2, ...: the series is added with its own
                ' values as X values, and those are taken out again below.
                If XV Is Nothing Then NoX.Add(C.Series.Count) : XV = V
                If Not Scatter AndAlso IsText(Pkg, XV) Then TextX.Add(C.Series.Count)
                Dim E = C.Series.Add(V, XV)
                If S.Name IsNot Nothing Then
                    Dim N = CStr(S.Name)
                    If N.StartsWith("=") Then E.HeaderAddress = New ExcelAddressBase(N.Substring(1)) Else E.Header = N
                End If
                If S.MarkerStyle IsNot Nothing Then
                    Dim M = If(CInt(S.MarkerStyle) = XlMarkerStyle.xlMarkerStyleCircle, eMarkerStyle.Circle, eMarkerStyle.None)
                    If TypeOf E Is ExcelScatterChartSerie Then DirectCast(E, ExcelScatterChartSerie).Marker = M
                    If TypeOf E Is ExcelLineChartSerie Then DirectCast(E, ExcelLineChartSerie).Marker = M
                End If
                If S.Interior.Fill.HasValue Then
                    E.Fill.Style = eFillStyle.SolidFill : E.Fill.Color = S.Interior.Fill.Value
                End If
                If S.Border.Line.HasValue Then
                    E.Border.Fill.Style = eFillStyle.SolidFill : E.Border.Fill.Color = S.Border.Line.Value
                End If
                If S.Border.LineStyle IsNot Nothing AndAlso CInt(S.Border.LineStyle) = XlLineStyle.xlContinuous Then E.Border.LineStyle = eLineStyle.Solid
            Next
            If NoX.Count > 0 OrElse TextX.Count > 0 Then
                Dim Ns As New XmlNamespaceManager(C.ChartXml.NameTable)
                Ns.AddNamespace("c", ChartNs)
                Dim Sers = C.ChartXml.SelectNodes("//c:plotArea/*/c:ser", Ns)
                For Each K In NoX
                    For Each X In Sers(K).SelectNodes("c:cat|c:xVal", Ns).Cast(Of XmlNode)().ToList()
                        X.ParentNode.RemoveChild(X)
                    Next
                Next
                ' Text categories are a string reference.
                For Each K In TextX.Except(NoX)
                    Dim NumRef = Sers(K).SelectSingleNode("c:cat/c:numRef", Ns)
                    If NumRef Is Nothing Then Continue For
                    Dim StrRef = C.ChartXml.CreateElement("c", "strRef", ChartNs)
                    Do While NumRef.HasChildNodes : StrRef.AppendChild(NumRef.FirstChild) : Loop
                    NumRef.ParentNode.ReplaceChild(StrRef, NumRef)
                Next
            End If
            If Not HasLegend Then C.Legend.Remove()
            If TitleShown OrElse _title.Text <> "" Then C.Title.Text = If(_title.Text <> "", _title.Text, "Chart Title")
            If C.XAxis IsNot Nothing Then
                If _axes(0).Shown Then C.XAxis.Title.Text = _axes(0).TitleText
                If Not CategoryLabels Then C.XAxis.TickLabelPosition = eTickLabelPosition.None
            End If
            If C.YAxis IsNot Nothing AndAlso _axes(1).Shown Then
                C.YAxis.Title.Text = _axes(1).TitleText
                C.YAxis.Title.Rotation = 270
            End If
            If _axes(0).CategoryType IsNot Nothing AndAlso CInt(_axes(0).CategoryType) = XlCategoryType.xlTimeScale Then ToDateAxis(C.ChartXml)
            LineBreaks(C.ChartXml)
            Written = Sheet
        End Sub

        ''' <summary>True when the first cell of a reference such as "Data!B1:C1" holds text.</summary>
        Private Shared Function IsText(Pkg As ExcelPackage, Address As String) As Boolean
            Dim P = Address.Trim("("c, ")"c).Split(","c)(0).Split("!"c)
            If P.Length <> 2 Then Return False
            Dim A As New ExcelAddress(P(1))
            Dim WS = Pkg.Workbook.Worksheets(P(0).Trim("'"c))
            Return WS IsNot Nothing AndAlso TypeOf WS.Cells(A.Start.Row, A.Start.Column).Value Is String
        End Function

        ''' <summary>A title with Chr(13) or Chr(10) in it gets one paragraph per line, as Excel shows it.</summary>
        Private Shared Sub LineBreaks(Xml As XmlDocument)
            Const A = "http://schemas.openxmlformats.org/drawingml/2006/main"
            For Each T In Xml.GetElementsByTagName("t", A).Cast(Of XmlElement)().ToList()
                Dim Lines = T.InnerText.Replace(vbCrLf, vbCr).Split(ChrW(13), ChrW(10))
                Dim P = T.ParentNode?.ParentNode
                If Lines.Length < 2 OrElse P Is Nothing OrElse P.LocalName <> "p" Then Continue For
                T.InnerText = Lines(0)
                Dim After = P
                For Each L In Lines.Skip(1)
                    Dim Copy = P.CloneNode(True)
                    DirectCast(Copy, XmlElement).GetElementsByTagName("t", A)(0).InnerText = L
                    After = P.ParentNode.InsertAfter(Copy, After)
                Next
            Next
        End Sub

        ''' <summary>Makes the category axis a date axis (time scale): c:catAx becomes c:dateAx.</summary>
        Private Shared Sub ToDateAxis(Xml As XmlDocument)
            Const CNs = ChartNs
            Dim Ns As New XmlNamespaceManager(Xml.NameTable)
            Ns.AddNamespace("c", CNs)
            Dim Cat = Xml.SelectSingleNode("//c:plotArea/c:catAx", Ns)
            If Cat Is Nothing Then Return
            Dim D = Xml.CreateElement("c", "dateAx", CNs)
            For Each Child In Cat.ChildNodes.Cast(Of XmlNode)().ToList()
                If Child.LocalName = "lblAlgn" OrElse Child.LocalName = "noMultiLvlLbl" Then Continue For
                If Child.LocalName = "auto" Then DirectCast(Child, XmlElement).SetAttribute("val", "0")
                D.AppendChild(Child)
            Next
            Cat.ParentNode.ReplaceChild(D, Cat)
        End Sub
    End Class

    ''' <summary>Chart.SeriesCollection: NewSeries, Count and Item(i) from 1.</summary>
    Public Class SeriesCollection
        Friend ReadOnly Items As New List(Of Series)

        Public Function NewSeries() As Series
            Dim S As New Series()
            Items.Add(S)
            Return S
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Series
            Get
                Dim I = CInt(Index)
                If I < 1 OrElse I > Items.Count Then Throw New IndexOutOfRangeException("No series " & I & ".")
                Return Items(I - 1)
            End Get
        End Property
    End Class

    ''' <summary>A chart series: Name, Values and XValues are formulas such as "=Data!B3:B40" (or a plain name).</summary>
    Public Class Series
        Public Property Name As Object
        Public Property Values As Object
        Public Property XValues As Object
        Public Property MarkerStyle As Object
        Public ReadOnly Property Interior As New Interior(Nothing)
        Public ReadOnly Property Border As New Border()
    End Class

    ''' <summary>The line of a chart series.</summary>
    Public Class Border
        Friend Line As System.Drawing.Color?
        Public Property LineStyle As Object

        ''' <summary>An Excel colour number (RGB()).</summary>
        Public WriteOnly Property Color As Object
            Set(value As Object)
                Line = Interior.ToColor(value)
            End Set
        End Property
    End Class

    Public Class ChartTitle
        Public Property Text As String = ""
    End Class

    Public Class AxisTitle
        Public Property Text As String = ""
    End Class

    Public Class Axis
        Friend TitleShown As Boolean
        Private ReadOnly _title As New AxisTitle()

        ''' <summary>An XlCategoryType value; xlTimeScale makes a date axis.</summary>
        Public Property CategoryType As Object

        Public ReadOnly Property AxisTitle As AxisTitle
            Get
                Return _title
            End Get
        End Property

        Friend ReadOnly Property Shown As Boolean
            Get
                Return TitleShown OrElse _title.Text <> ""
            End Get
        End Property

        Friend ReadOnly Property TitleText As String
            Get
                Return If(_title.Text <> "", _title.Text, "Axis Title")
            End Get
        End Property
    End Class

End Namespace
