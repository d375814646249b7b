Imports System.Reflection

''' <summary>Help > About, Help > Help and EULA, Activation > Purchase and Home Page and Google Earth >
''' View Map / View Satellite.</summary>
Public Class HelpTests

    <Fact>
    Public Sub AboutShowsNameVersionAndNotRegistered()
        Dim Main As fMain = MainWindow()
        Dim Texts As String() = Nothing
        Watch(Function(F)
                  If TypeOf F IsNot fHelpA Then Return False
                  Dim A As fHelpA = F
                  Texts = {A.lName.Text, A.lVersion.Text, A.lCopyright.Text, A.lRegistered.Text}
                  A.bClose.PerformClick()
                  Return True
              End Function)
        Click(Main.rHelpA)
        Dim Program = GetType(fMain).Assembly
        Assert.Equal({Program.GetCustomAttribute(Of AssemblyProductAttribute)().Product, "Version " & Program.GetName().Version.ToString(),
                      Program.GetCustomAttribute(Of AssemblyCopyrightAttribute)().Copyright, "This copy is not registered."}, Texts)
    End Sub

    ''' <summary>The help guide and the EULA are not shipped: each says its file in the start-up folder cannot be found.</summary>
    <Fact>
    Public Sub HelpAndEulaSayTheirFileCannotBeFound()
        Dim Main As fMain = MainWindow()
        Watch()
        Click(Main.rHelpH)
        Click(Main.rHelpE)
        Assert.Equal({"File '" & Folder & "Help Guide.CHM' cannot be found", "File '" & Folder & "EULA.RTF' cannot be found"}, Messages)
    End Sub

    ''' <summary>A browser window each, at the page's address; a second click brings it back. (Mono's browser control has no
    ''' engine here: nothing is fetched.)</summary>
    <Fact>
    Public Sub PurchaseAndHomePageOpenTheirPageInABrowser()
        Dim Main As fMain = MainWindow()
        Click(Main.rActivationP)
        Click(Main.rActivationH)
        Click(Main.rActivationP)
        Dim B = Main.MdiChildren.OfType(Of fBrowser).ToArray()
        Assert.Equal({"Purchase http://www.product-site.example/purchase/purchase.htm", "Home Page http://www.product-site.example"},
                     B.Select(Function(F) F.Text & " " & F.URL).ToArray())
        ' Switching the keyboard language leaves the window open.
        GetType(Form).GetMethod("OnInputLanguageChanging", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B(0), {New InputLanguageChangingEventArgs(Globalization.CultureInfo.CurrentCulture, False)})
        Assert.False(B(0).IsDisposed)
        For Each F In B : F.bClose.PerformClick() : Next
    End Sub

    <Fact>
    Public Sub MapAndSatelliteShowTheStationsAtTheirCoordinates()
        Dim Main As fMain = NewDatabase("Google")
        Execute("INSERT INTO Project VALUES (1, 'Lake', 'L', '')")
        Execute("INSERT INTO Station VALUES (1, 1, 'North', 46, -122, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (2, 1, 'Middle', 45.75, -122.25, '', 0, Null)")
        Execute("INSERT INTO Station VALUES (3, 1, 'South', 45.5, -122.5, '', 0, Null)")
        For Each B In {Main.rGoogleM, Main.rGoogleS}
            Click(B)
            Dim F As fGoogle = Main.MdiChildren.OfType(Of fGoogle).Single(Function(G) G.Text = B.Text)
            Dim HTML As String = File.ReadAllText(F.HTML)
            Assert.Contains("LatLng(46, -122), title: ""North""", HTML)
            Assert.Contains("LatLng(45.75, -122.25), title: ""Middle""", HTML)
            Assert.Contains("LatLng(45.5, -122.5), title: ""South""", HTML)
            Assert.Contains("map.setCenter(new google.maps.LatLng(45.75, -122.25))", HTML)
            Assert.Contains(If(B Is Main.rGoogleM, "MapTypeId.ROADMAP", "MapTypeId.SATELLITE"), HTML)
        Next
        ' A second click brings the open window back.
        Click(Main.rGoogleM)
        Assert.Equal(2, Main.MdiChildren.OfType(Of fGoogle).Count())
    End Sub
End Class
