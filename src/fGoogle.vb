Option Compare Text
''' <summary>
''' Load fits the browser and Close button to the window size, builds the page path from the title
''' and writes the page before navigating to it.
''' </summary>
Public Class fGoogle

    ''' <summary>
    ''' The page Load writes for this window, one per title, so "View Map" and "View Satellite"
    ''' do not overwrite each other.
    ''' </summary>
    Public HTML As String

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        Me.Close()
    End Sub

    Private Sub fGoogle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The browser is sized to the form's own width and height, and the Close button is kept 14
        ' pixels in from the right edge and 9 up from the bottom.
        sBrowser.Width = Me.Width + 2
        sBrowser.Height = Me.Height - sBrowser.Top - 44
        wBrowser.Width = Me.Width + 1
        wBrowser.Height = Me.Height - 43
        bClose.Top = (Me.Height - bClose.Height) - 9
        bClose.Left = (Me.Width - bClose.Width) - 14
        ' This must come before WritePage, which writes to this path; for example, a window titled
        ' "View Map" gets ADPath & "ViewMap.HTML".
        HTML = ADPath & Replace(Me.Text, " ", "") & ".HTML"
        WritePage()
        wBrowser.Navigate(HTML)
    End Sub

    ''' <summary>
    ''' Writes the stations of the active database as ViewSatellite writes them for the reports
    ''' (X latitude, Y longitude, a station with no coordinates at 0, centred on the mean), on a
    ''' road map for "View Map" and on satellite imagery for "View Satellite".
    ''' </summary>
    Sub WritePage()
        Dim DTS As New DataTable, SW As IO.StreamWriter
        Dim X, Y As String, TS As Integer, XT, YT As Double

        ' Markers are written in station-name order.
        GetData(DTS, "SELECT * FROM Station ORDER BY Name")

        ' The page is written again on every Load, so it always shows the stations now in the
        ' database.
        If IO.File.Exists(HTML) Then IO.File.Delete(HTML)

        SW = New IO.StreamWriter(HTML)

        SW.WriteLine("<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.0 Transitional//EN' 'http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd'>")
        SW.WriteLine("<html>")
        SW.WriteLine()
        SW.WriteLine("<meta name='viewport' content='initial-scale=1.0, user-scalable=no' />")
        SW.WriteLine()
        SW.WriteLine("<style type='text/css'>")
        SW.WriteLine(vbTab & "html {height: 100%}")
        SW.WriteLine(vbTab & "body {height: 100%; margin: 0px; padding: 0px}")
        SW.WriteLine(vbTab & "#map_canvas {height: 100%}")
        SW.WriteLine("</style>")
        SW.WriteLine()
        SW.WriteLine("<head>")
        SW.WriteLine(vbTab & "<script src='http://www.google.com/jsapi?key=YOUR_GOOGLE_API_KEY'></script>")
        SW.WriteLine(vbTab & "<script>")
        SW.WriteLine(vbTab & vbTab & "google.load('maps', '3', {other_params: 'sensor=false'});")
        SW.WriteLine()
        SW.WriteLine(vbTab & vbTab & "function init() {")
        ' Only the exact title "View Satellite" gives satellite imagery; any other title gives the
        ' road map.
        SW.WriteLine(vbTab & vbTab & vbTab & "var map = new google.maps.Map(document.getElementById('map_canvas'), {zoom: 11, mapTypeId: google.maps." & IIf(Me.Text = "View Satellite", "MapTypeId.SATELLITE", "MapTypeId.ROADMAP") & "});")
        SW.WriteLine(vbTab & vbTab & vbTab & "var marker;")

        For I As Integer = 0 To DTS.Rows.Count - 1
            ' Coordinates written with a decimal comma, such as "45,5", become "45.5" so the
            ' script reads them as numbers.
            X = Replace(DTS.Rows(I)("X") & "", ",", ".")
            Y = Replace(DTS.Rows(I)("Y") & "", ",", ".")

            ' A station with no X or Y still gets a marker at 0 and still counts towards the
            ' centre.
            If X = "" Then X = CStr(0)
            If Y = "" Then Y = CStr(0)

            ' TS counts the markers and XT and YT sum their coordinates. For example, (10, 20) and
            ' (12, blank) give a centre of (11, 10).
            TS += 1
            XT += Val(X)
            YT += Val(Y)

            SW.WriteLine()
            SW.WriteLine(vbTab & vbTab & vbTab & "marker = new google.maps.Marker({map: map, position: new google.maps.LatLng(" & X & ", " & Y & "), title: """ & DTS.Rows(I)("Name") & """, label: """ & DTS.Rows(I)("Name") & """});")
        Next

        SW.WriteLine()
        ' With no stations the centre is 0, 0, which avoids dividing by zero; the means are also
        ' turned into dot-decimal form.
        SW.WriteLine(vbTab & vbTab & vbTab & "map.setCenter(new google.maps.LatLng(" & IIf(TS = 0, 0, Replace(XT / TS, ",", ".")) & ", " & IIf(TS = 0, 0, Replace(YT / TS, ",", ".")) & "));")
        SW.WriteLine(vbTab & vbTab & "}")
        SW.WriteLine(vbTab & "</script>")
        SW.WriteLine("</head>")
        SW.WriteLine()
        SW.WriteLine("<body onload='init()'>")
        SW.WriteLine(vbTab & "<div id='map_canvas' style='height: 100%; width: 100%'></div>")
        SW.WriteLine("</body>")
        SW.WriteLine()
        SW.WriteLine("</html>")

        ' The file is closed here, before Load navigates to it.
        SW.Close()
        DTS.Dispose()
    End Sub

End Class
