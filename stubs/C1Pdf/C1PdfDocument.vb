' Stand-in for the C1.C1Pdf PDF writer that the report forms (fReport*.vb) use: written from those
' callers alone. It keeps the pages in memory as a PDFsharp document, draws text and images on them
' in points (top-left origin), and writes the file on Save.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace C1.C1Pdf

    ''' <summary>How DrawImage fits an image into its rectangle; the reports use Scale (keep the aspect ratio).</summary>
    Public Enum ImageSizeModeEnum
        Scale
    End Enum

    ''' <summary>Document properties; the designer files set Producer.</summary>
    Public Class DocumentInfo
        Public Property Producer As String = ""
    End Class

    Public Class C1PdfDocument
        Inherits Component

        Private _doc As PdfDocument
        Private _page As PdfPage
        Private _gfx As XGraphics

        Shared Sub New()
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New MachineFonts()
        End Sub

        Public Sub New()
            Clear()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DocumentInfo As New DocumentInfo

        Public Property PaperKind As PaperKind = PaperKind.A4

        ''' <summary>The current page's bounds in points.</summary>
        Public ReadOnly Property PageRectangle As RectangleF
            Get
                Page()
                Return New RectangleF(0, 0, CSng(_page.Width.Point), CSng(_page.Height.Point))
            End Get
        End Property

        ''' <summary>Starts an empty document whose first page is made on the first drawing.</summary>
        Public Sub Clear()
            CloseGraphics()
            _doc = New PdfDocument()
            _page = Nothing
        End Sub

        ''' <summary>Ends the current page and starts a new one.</summary>
        Public Sub NewPage()
            Page()
            CloseGraphics()
            _page = Nothing
            Page()
        End Sub

        Public Sub DrawString(text As String, font As Font, brush As Brush, rect As RectangleF, format As StringFormat)
            Dim f As XStringFormat = ToXFormat(format)
            Dim g As XGraphics = Page()
            Dim xf As XFont = ToXFont(font)
            ' One line per text line, the box's alignment on each, from the top of the rectangle down.
            Dim y As Double = rect.Y
            For Each line As String In If(text, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
                g.DrawString(line, xf, ToXBrush(brush), New XRect(rect.X, y, rect.Width, xf.GetHeight()), f)
                y += xf.GetHeight()
            Next
        End Sub

        ''' <summary>Draws text at a point: the alignment puts it right of, around or left of X, its top at Y.</summary>
        Public Sub DrawString(text As String, font As Font, brush As Brush, point As PointF, format As StringFormat)
            DrawString(text, font, brush, New RectangleF(point, SizeF.Empty), format)
        End Sub

        ''' <summary>Draws an image fitted into the rectangle with its aspect ratio kept, placed by the alignment.</summary>
        Public Sub DrawImage(image As Image, rect As RectangleF, align As ContentAlignment, mode As ImageSizeModeEnum)
            Dim g As XGraphics = Page()
            Using ms As New MemoryStream()
                image.Save(ms, Imaging.ImageFormat.Png)
                ms.Position = 0
                Using xi As XImage = XImage.FromStream(ms)
                    Dim s As Double = Math.Min(rect.Width / image.Width, rect.Height / image.Height)
                    Dim w As Double = image.Width * s, h As Double = image.Height * s
                    Dim x As Double = rect.X, y As Double = rect.Y
                    Select Case align
                        Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                            x += (rect.Width - w) / 2
                        Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                            x += rect.Width - w
                    End Select
                    Select Case align
                        Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                            y += (rect.Height - h) / 2
                        Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                            y += rect.Height - h
                    End Select
                    g.DrawImage(xi, x, y, w, h)
                End Using
            End Using
        End Sub

        ''' <summary>Writes the pages held in memory to a PDF file.</summary>
        Public Sub Save(fileName As String)
            Page()
            CloseGraphics()
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                _doc.Save(fs, False)
            End Using
        End Sub

        ' The drawing surface of the current page, making the page (in PaperKind's size) when there is none.
        Private Function Page() As XGraphics
            If _page Is Nothing Then
                _page = _doc.AddPage()
                Dim size As PageSize
                If Not [Enum].TryParse(PaperKind.ToString(), size) Then size = PageSize.A4
                _page.Size = size
            End If
            If _gfx Is Nothing Then _gfx = XGraphics.FromPdfPage(_page)
            Return _gfx
        End Function

        Private Sub CloseGraphics()
            If _gfx IsNot Nothing Then _gfx.Dispose()
            _gfx = Nothing
        End Sub

        Private Shared Function ToXFont(font As Font) As XFont
            Return New XFont(font.Name, font.SizeInPoints, CType(font.Style, XFontStyle),
                             New XPdfFontOptions(PdfFontEncoding.Unicode))
        End Function

        Private Shared Function ToXBrush(brush As Brush) As XBrush
            Dim sb As SolidBrush = TryCast(brush, SolidBrush)
            Return New XSolidBrush(XColor.FromArgb(If(sb Is Nothing, Color.Black, sb.Color).ToArgb()))
        End Function

        ' Only the horizontal alignment is read; each line hangs from the top of its box.
        Private Shared Function ToXFormat(format As StringFormat) As XStringFormat
            Dim f As New XStringFormat With {.LineAlignment = XLineAlignment.Near}
            Select Case If(format Is Nothing, StringAlignment.Near, format.Alignment)
                Case StringAlignment.Center : f.Alignment = XStringAlignment.Center
                Case StringAlignment.Far : f.Alignment = XStringAlignment.Far
                Case Else : f.Alignment = XStringAlignment.Near
            End Select
            Return f
        End Function

    End Class

End Namespace
