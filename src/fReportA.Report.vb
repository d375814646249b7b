' Builds a PDF report for the selected parameter. After the selections are checked and the date
' bounds are set, each chart is rendered in turn to a JPG under ADPath. Those images are loaded
' and laid out with a title, the project name and the station list, and the document is saved to
' Report and shown in wReport. After each stage, ViewProgress is called with the next step number,
' and a True result jumps to the Finishing block, which disposes the loaded images and re-enables
' the form. Runtime errors show a message and then go through the same block, and Option Compare
' Text makes the string comparisons here case-insensitive.
Option Compare Text

#Region "Imports"
Imports System.IO
Imports C1.C1Pdf
#End Region

Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region

#Region "Report"
    Public Sub ViewReport()
        ' Any runtime error from here on jumps to ErrorHandler, which shows the message and then
        ' runs the Finishing cleanup, so the form is re-enabled even when a step fails.
        On Error GoTo ErrorHandler

        ' Leaving here, before Enable(False), needs no cleanup, so a plain Exit Sub is enough.
        If MainProgress(True) Then Exit Sub

        ' A False result from HasID also ends the method before the form is disabled. Parameter,
        ' Project, IDS and Table given to this call are used again further down.
        If Not HasID(TV, tvP, cGroup, lsGroup, cRangeD, lsDate1, lsDate2, cStratification, lsStratification, _
                     Table, _
                     Nothing, Parameter, ParameterQ, Nothing, HasS, Project, Station, FromQ, "", IDS, True) Then Exit Sub

        ' IU is the selected index of lsTimeU, and together with Table it decides the two date
        ' bounds below.
        IU = lsTimeU.SelectedIndex

        DF1 = DateF1(IU, Table)
        DF2 = DateF2(IU, Table)

        ' Disabled until Finishing calls Enable(True). Every exit after this line therefore has to
        ' pass through Finishing.
        Enable(False)

        'Report Map
        ViewSatellite(DTS, wReport, IDS)
        ' Steps are numbered 1 to 15 in call order, and a True result from any of them skips the
        ' remaining work.
        If ViewProgress(1) Then GoTo Finishing

        'Report Ordinary
        ViewGraphT()
        If ViewProgress(2) Then GoTo Finishing

        'Report Ordinary (Time Series)
        ViewGraphTS()
        If ViewProgress(3) Then GoTo Finishing

        'Report Surface (Distance)
        ViewGraphD()
        If ViewProgress(4) Then GoTo Finishing

        'Report Surface (Range)
        ViewGraphR()
        If ViewProgress(5) Then GoTo Finishing

        'Report Comparison
        ViewGraphC()
        If ViewProgress(6) Then GoTo Finishing

        'Report Elevation
        ViewGraphEF("Elevation")
        If ViewProgress(7) Then GoTo Finishing

        'Report Flow
        ViewGraphEF("Flow")
        If ViewProgress(8) Then GoTo Finishing

        'Report Stratification
        ViewGraphS()
        If ViewProgress(9) Then GoTo Finishing

        'Report Zooplankton Concentration
        ViewGraphPZ("Zooplankton Concentration")
        If ViewProgress(10) Then GoTo Finishing

        'Report Zooplankton Biomass
        ViewGraphPZ("Zooplankton Biomass")
        If ViewProgress(11) Then GoTo Finishing

        'Report Phytoplankton Concentration
        ViewGraphPZ("Phytoplankton Concentration")
        If ViewProgress(12) Then GoTo Finishing

        'Report Phytoplankton Biomass
        ViewGraphPZ("Phytoplankton Biomass")
        If ViewProgress(13) Then GoTo Finishing

        'Save Picture
        SaveGraph()
        If ViewProgress(14) Then GoTo Finishing

        'Report View
        Dim Center As New StringFormat() With {.Alignment = StringAlignment.Center}

        ' Each file here is read from ADPath under the name a chart step above is expected to have
        ' written. A missing file raises an error, which goes to ErrorHandler. Images not yet
        ' loaded stay Nothing, since local variables start as Nothing, and that is why Finishing
        ' checks IsNot Nothing.
        Dim S1 As Image = Image.FromFile(ADPath & "Satellite.JPG")

        Dim G1 As Image = Image.FromFile(ADPath & "Trend.JPG")
        Dim G2 As Image = Image.FromFile(ADPath & "Seasonal Trend.JPG")

        Dim G3 As Image = Image.FromFile(ADPath & "Distance Plot.JPG")
        Dim G4 As Image = Image.FromFile(ADPath & "Average Plot.JPG")
        Dim G5 As Image = Image.FromFile(ADPath & "Range Plot.JPG")
        Dim G6 As Image = Image.FromFile(ADPath & "Comparison.JPG")

        Dim G7 As Image = Image.FromFile(ADPath & "Elevation.JPG")
        Dim G8 As Image = Image.FromFile(ADPath & "Flow.JPG")

        Dim G9 As Image = Image.FromFile(ADPath & "Stratification.JPG")
        Dim G10 As Image = Image.FromFile(ADPath & "Stratification Mid Point.JPG")

        Dim G11 As Image = Image.FromFile(ADPath & "Zooplankton Concentration.JPG")
        Dim G12 As Image = Image.FromFile(ADPath & "Zooplankton Concentration Percentage.JPG")
        Dim G13 As Image = Image.FromFile(ADPath & "Zooplankton Biomass.JPG")
        Dim G14 As Image = Image.FromFile(ADPath & "Zooplankton Biomass Percentage.JPG")

        Dim G15 As Image = Image.FromFile(ADPath & "Phytoplankton Concentration.JPG")
        Dim G16 As Image = Image.FromFile(ADPath & "Phytoplankton Concentration Percentage.JPG")
        Dim G17 As Image = Image.FromFile(ADPath & "Phytoplankton Biomass.JPG")
        Dim G18 As Image = Image.FromFile(ADPath & "Phytoplankton Biomass Percentage.JPG")

        ' Clear empties the document, so each run starts from a blank first page.
        PDF.Clear()

        'Title
        PDF.DrawString("Surface Water Manager", New Font("Tahoma", 12, FontStyle.Bold), Brushes.DarkSlateGray, _
                       New RectangleF(0, 40, 594, 36), Center)
        PDF.DrawString(Parameter & " Report", New Font("Tahoma", 16), Brushes.DarkSlateGray, _
                       New RectangleF(0, 60, 594, 36), Center)


        ' The same StringFormat object is reused left-aligned for the rest of the text, so its
        ' name no longer matches its alignment.
        Center.Alignment = StringAlignment.Near

        PDF.DrawString("Project Name :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, _
                       New PointF(50, 120), Center)
        PDF.DrawString(Project, New Font("Tahoma", 9), Brushes.DarkSlateGray, New PointF(125, 120), Center)

        PDF.DrawString("Station List :", New Font("Tahoma", 9, FontStyle.Bold), Brushes.DarkSlateGray, _
                       New PointF(50, 140), Center)
        ' Each station takes one line, 15 units apart from y = 155; the third station (I = 2) is
        ' drawn at y = 185. Appending "" turns each field into a string so Replace can change
        ' decimal commas in X and Y to dots.
        For I = 0 To DTS.Rows.Count - 1
            PDF.DrawString((I + 1) & ". " & DTS.Rows(I).Item("Name") & " (" & Replace(DTS.Rows(I).Item("X") & "", ",", ".") _
                           & ", " & Replace(DTS.Rows(I).Item("Y") & "", ",", ".") & ")", New Font("Tahoma", 9), _
                           Brushes.DarkSlateGray, New PointF(50, I * 15 + 155), Center)
        Next
        PDF.DrawImage(S1, New RectangleF(50, MapTop(PDF, I * 15 + 200), 500, 500), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        ' Each following page holds two charts in boxes 500 by 325, at y = 75 and y = 450, scaled
        ' to fit and placed in the order the charts were produced.
        PDF.NewPage()
        PDF.DrawImage(G1, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G2, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G3, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G4, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G5, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G6, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G7, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G8, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G9, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G10, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G11, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G12, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G13, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G14, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G15, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G16, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        PDF.NewPage()
        PDF.DrawImage(G17, New RectangleF(50, 75, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)
        PDF.DrawImage(G18, New RectangleF(50, 450, 500, 325), ContentAlignment.TopCenter, ImageSizeModeEnum.Scale)

        ' Lets the form handle pending messages before the file is written.
        My.Application.DoEvents()

        'If File Report is Exists, then delete it from folder
        If File.Exists(Report) Then File.Delete(Report)

        ' A failed delete or save raises an error, so the viewer is never sent to a partly written
        ' file.
        PDF.Save(Report)
        If ViewProgress(15) Then GoTo Finishing

        'Report Open
        wReport.Navigate(Report)

' Reached on normal completion, on a True ViewProgress result, or from ErrorHandler. Disposing
' each image releases the file that Image.FromFile keeps locked while the image is alive.
Finishing:
        If S1 IsNot Nothing Then S1.Dispose()
        If G1 IsNot Nothing Then G1.Dispose()
        If G2 IsNot Nothing Then G2.Dispose()
        If G3 IsNot Nothing Then G3.Dispose()
        If G4 IsNot Nothing Then G4.Dispose()
        If G5 IsNot Nothing Then G5.Dispose()
        If G6 IsNot Nothing Then G6.Dispose()
        If G7 IsNot Nothing Then G7.Dispose()
        If G8 IsNot Nothing Then G8.Dispose()
        If G9 IsNot Nothing Then G9.Dispose()
        If G10 IsNot Nothing Then G10.Dispose()
        If G11 IsNot Nothing Then G11.Dispose()
        If G12 IsNot Nothing Then G12.Dispose()
        If G13 IsNot Nothing Then G13.Dispose()
        If G14 IsNot Nothing Then G14.Dispose()
        If G15 IsNot Nothing Then G15.Dispose()
        If G16 IsNot Nothing Then G16.Dispose()
        If G17 IsNot Nothing Then G17.Dispose()
        If G18 IsNot Nothing Then G18.Dispose()

        ' When Cancel is set, the viewer reloads Report if it was already showing that path and
        ' otherwise navigates to an empty address. The path comparison is case-insensitive because
        ' of Option Compare Text.
        If Cancel Then wReport.Navigate(IIf(wReport.Url.LocalPath = Report, Report, ""))

        Enable(True)
        Exit Sub

ErrorHandler:
        ' Only the error text is shown. Control then rejoins the normal cleanup, so the images are
        ' released and the form is re-enabled.
        MsgBox(Err.Description)
        GoTo Finishing

    End Sub

#End Region

End Class
