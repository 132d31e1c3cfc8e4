Imports System.Drawing.Imaging
Imports EditPhotoInfo

''' <summary>The jobs on a web album: index.html, slides/ with the photos, slidePage.js.</summary>
<Collection("UI")>
Public Class AlbumTests
    Inherits UiTest

    ''' <summary>A site folder holding an album with the given photos as slides.</summary>
    Private Shared Function Album(ByVal Photos As String, ParamArray Names() As String) As String
        ' Builds a site folder with one album, "trip", below it. The slides folder is made first
        ' because File.Copy does not create folders, and File.Copy throws if a name is listed
        ' twice in Names.
        Dim Site As String = PhotoFolder()
        Dim AlbumDir As String = Path.Combine(Site, "trip")
        Directory.CreateDirectory(Path.Combine(AlbumDir, "slides"))
        For Each Name As String In Names
            File.Copy(Path.Combine(Photos, Name), Path.Combine(AlbumDir, "slides", Name))
        Next
        ' index.html refers to res/common.css relative to the album folder. A page written one
        ' level deeper, in slides, has to reach it as ../res/common.css, which the panorama test
        ' checks.
        File.WriteAllText(Path.Combine(AlbumDir, "index.html"), "<html><head>" & vbLf & "<link href=""res/common.css"" rel=""stylesheet"">" & vbLf & "</head><body></body></html>")
        ' Each slide is one line, 'slides/name' with a trailing comma, and "];" closes the array
        ' on its own line. For "a.jpg" and "b.jpg" this gives: var srcImg = [, 'slides/a.jpg',,
        ' 'slides/b.jpg',, ]; on four lines, the same opening and closing text as frmMain's srcImg
        ' constants.
        File.WriteAllText(Path.Combine(AlbumDir, "slidePage.js"), "var srcImg = [" & vbLf &
            String.Join(vbLf, Names.Select(Function(N) "'slides/" & N & "',")) & vbLf & "];" & vbLf)
        Settings.SiteMap = Site
        Settings.SiteURL = "http://www.photosite.example"
        Return AlbumDir
    End Function

    <Fact>
    Public Sub M7_MapKmlHoldsAWaypointPerPhotoWithGpsAndTheMapPageIsWritten()
        ' Both photos come from the same sample, so each carries a position and each gives the kml
        ' one placemark.
        Dim Photos As String = PhotoFolder("a.jpg", "b.jpg")
        Dim AlbumDir As String = Album(Photos, "a.jpg", "b.jpg")
        Dim F As frmMain = Start(Photos)
        ' With the server option on, the links in the kml use SiteURL instead of local file paths.
        F.chkUseServer.Checked = True
        F.chkMakeGoogleMapPage.Checked = True
        ' The file dialog is answered with a slide inside the album, which is how the run finds
        ' the album.
        AnswerWith(Sub(D) ChooseFile(D, Path.Combine(AlbumDir, "slides", "a.jpg")))
        F.btnMakeFiles.PerformClick()
        Pump()
        Assert.True(F.btnShowWPs.Enabled)
        ' A run that ends early, the album not below the site folder, leaves no waypoints to show.
        Settings.SiteMap = PhotoFolder()
        AnswerWith(Sub(D) ChooseFile(D, Path.Combine(AlbumDir, "slides", "a.jpg")))
        ' A second answer, OK, is queued for the notice the stopped run shows.
        Answer(DialogResult.OK)
        F.btnMakeFiles.PerformClick()
        Pump()
        Assert.False(F.btnShowWPs.Enabled)
        Quit(F)
        Dim Kml As String = File.ReadAllText(Path.Combine(AlbumDir, "map.kml"))
        ' Splitting on "<Placemark>" gives one more part than there are matches, so 3 parts minus
        ' 1 means exactly 2 placemarks.
        Assert.Equal(2, Kml.Split({"<Placemark>"}, StringSplitOptions.None).Length - 1)
        ' Longitude comes before latitude, each with six decimals: the sample's -4.25 and 52.5
        ' become -4.250000,52.500000.
        Assert.Contains("<coordinates>-4.250000,52.500000</coordinates>", Kml)
        Assert.Contains("http://www.photosite.example/trip/slides/a.jpg", Kml)
        ' a.jpg is entry 0 in srcImg, and its placemark links to the album index with ?M0.
        Assert.Contains("http://www.photosite.example/trip/index.html?M0", Kml)
        Assert.EndsWith("</kml>", Kml.Trim)
        Dim Page As String = File.ReadAllText(Path.Combine(AlbumDir, "GoogleMap.html"))
        Assert.Contains("url: 'http://www.photosite.example/trip/map.kml'", Page)
        Assert.Contains("MapTypeId.ROADMAP", Page)
        Assert.DoesNotContain("@", Page)
    End Sub

    <Fact>
    Public Sub M7_WithoutTheServerAPhotoWithoutSlidePageLinksToItsOwnFileInItsOwnCase()
        ' The upper-case file name checks that the link keeps the name's case instead of lowering
        ' it.
        Dim Photos As String = PhotoFolder("IMG_A.jpg")
        Dim AlbumDir As String = Album(Photos, "IMG_A.jpg")
        ' Without the one-page slide script, each photo links to its own slide page.
        File.Delete(Path.Combine(AlbumDir, "slidePage.js"))
        Dim F As frmMain = Start(Photos)
        F.chkUseServer.Checked = False
        F.chkMakeGoogleMapPage.Checked = False
        ' The waypoint button stays off until a run has written waypoints.
        Assert.False(F.btnShowWPs.Enabled)
        AnswerWith(Sub(D) ChooseFile(D, Path.Combine(AlbumDir, "slides", "IMG_A.jpg")))
        F.btnMakeFiles.PerformClick()
        Pump()
        Assert.True(F.btnShowWPs.Enabled)
        Quit(F)
        ' Without the server, both the anchor and the image in the kml point at the slide's own
        ' file URL.
        Dim Local As String = "file:///" & Path.Combine(AlbumDir, "slides", "IMG_A.jpg")
        Dim Kml As String = File.ReadAllText(Path.Combine(AlbumDir, "map.kml"))
        Assert.Contains("<a href='" & Local & "'>", Kml)
        Assert.Contains("<img src='" & Local & "'", Kml)
    End Sub

    <Fact>
    Public Sub V14_ThePanoramaPageIsWrittenFromTheTemplateAndTheSlideScriptGetsItsEntry()
        ' A 300 by 100 picture is needed so that the panorama's width-to-height ratio of 3 can be
        ' checked after it is shrunk.
        Dim Photos As String = PhotoFolder("a.jpg")
        Using Wide As New Bitmap(300, 100)
            Wide.Save(Path.Combine(Photos, "pan.tmp"), ImageFormat.Jpeg)
        End Using
        ' The panorama has a position: its Google Earth file goes beside the page, in a folder
        ' whose name has a space, on a site without a URL.
        Dim EW As New ExifWorks(Path.Combine(Photos, "pan.tmp"))
        ' ExifWorks reads pan.tmp and writes the copy with GPS data to pan.jpg. Latitude 52.5 and
        ' an east longitude of 4.25 reappear later as 4.250000,52.500000 in panp.kml.
        EW.SetGpsCoord(True, 52.5)
        EW.SetGpsCoord(False, 4.25)
        EW.ExifDataSaved(Path.Combine(Photos, "pan.jpg"))
        EW.Dispose()
        Dim AlbumDir As String = Album(Photos, "a.jpg", "pan.jpg")
        ' The album folder now has a space in its name ("trip 2"). The page's links are relative,
        ' so the checks below still expect ../ paths.
        Directory.Move(AlbumDir, AlbumDir & " 2")
        AlbumDir &= " 2"
        Settings.SiteURL = ""
        Dim F As frmMain = Start(Photos)
        F.btnViewer.PerformClick()
        Pump()
        ' edtFile shows the name without its extension. If the viewer opens on a.jpg, one Next
        ' moves it to pan.
        If F.edtFile.Text <> "pan" Then F.btnNext.PerformClick()
        Pump()
        Assert.True(F.puWebpage.Enabled)
        AnswerWith(Sub(D) ChooseFile(D, Path.Combine(AlbumDir, "slides", "pan.jpg")))
        AnswerWith(Sub(D)
                       Dim P As MakePanoramaForm = CType(D, MakePanoramaForm)
                       P.chkNoPanWebPage.Checked = False
                       P.chkShowInBrowser.Checked = False
                       P.chkGoogleLink.Checked = True
                       ' A height of 150 scales the 300 by 100 picture by 1.5, so it becomes 450
                       ' wide, as the img tag and the shrunken bitmap below confirm.
                       Type(P.edtHeight, "150")
                       P.OK_Button.PerformClick()
                   End Sub)
        F.puWebpage.PerformClick()
        Pump()
        Quit(F)
        Dim Page As String = File.ReadAllText(Path.Combine(AlbumDir, "slides", "panp.html"))
        Assert.Contains("<img id=""panimg"" src=""pan.jpg"" width=""450"" height=""150""", Page)
        Assert.Contains("href=""../res/common.css""", Page)
        ' pan.jpg is slide 1, so Previous goes to index 0. Closing the page goes to ?-1.
        Assert.Contains("var closePage = '../index.html?-1'", Page)
        Assert.Contains("javascript:closeSlide()", Page)
        Assert.Contains("href=""../index.html?0"" title=""Previous"">Previous</a>", Page)
        ' Apart from the literal "[W], [H]", no '[' may remain. Any template placeholder left
        ' unfilled fails here.
        Assert.DoesNotContain("[", Page.Replace("[W], [H]", ""))
        Assert.Contains("javascript:OpenGoogleEarth()", Page)
        Assert.Contains("<coordinates>4.250000,52.500000", File.ReadAllText(Path.Combine(AlbumDir, "slides", "panp.kml")))
        Assert.True(File.Exists(Path.Combine(AlbumDir, "slides", "panoramascripts.js")))
        Using Shrunken As New Bitmap(Path.Combine(AlbumDir, "slides", "pan.jpg"))
            Assert.Equal(150, Shrunken.Height)
        End Using
        ' panFiles follows srcImg order: '' for a.jpg, which has no panorama page, then
        ' 'slides/panp.html' for pan.jpg. Carriage returns are removed so the check holds with
        ' either line ending.
        Assert.Contains("var panFiles = [" & vbLf & "''," & vbLf & "'slides/panp.html'," & vbLf & "];", File.ReadAllText(Path.Combine(AlbumDir, "slidePage.js")).Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub V14_OnlyTheShrunkenPictureIsMadeAndShownAndTheSlideSizesUpdated()
        Dim Photos As String = PhotoFolder()
        Using Wide As New Bitmap(300, 100)
            Wide.Save(Path.Combine(Photos, "pan.jpg"), ImageFormat.Jpeg)
        End Using
        Dim AlbumDir As String = Album(Photos, "pan.jpg")
        Dim Script As String = Path.Combine(AlbumDir, "slidePage.js")
        ' The closing line of a block may be indented.
        File.AppendAllText(Script, "var wImg = [" & vbLf & "300," & vbLf & "  ];" & vbLf & "var hImg = [" & vbLf & "100," & vbLf & "];" & vbLf)
        ' With show-in-browser on, a third dialog opens, and the third queued answer closes it.
        Settings.PanShowInBrowser = True
        Dim F As frmMain = Start(Photos)
        F.btnViewer.PerformClick()
        Pump()
        AnswerWith(Sub(D) ChooseFile(D, Path.Combine(AlbumDir, "slides", "pan.jpg")))
        AnswerWith(Sub(D)
                       Dim P As MakePanoramaForm = CType(D, MakePanoramaForm)
                       Type(P.edtHeight, "150")
                       P.OK_Button.PerformClick()
                   End Sub)
        AnswerWith(Sub(D) D.Close())
        F.puWebpage.PerformClick()
        Pump()
        Quit(F)
        Dim Shrunken As String = Path.Combine(AlbumDir, "slides", "pan.jpg")
        ' The last seen entry, up to its first colon, must be the shrunken slide's path, so that
        ' is the file that was shown.
        Assert.Equal(Shrunken, Seen.Last.Split(":"c)(0))
        Using Picture As New Bitmap(Shrunken)
            Assert.Equal(New Size(450, 150), Picture.Size)
        End Using
        ' The slide's entries go from 300 and 100 to 450 and 150. The indented "  ];" is rewritten
        ' as a plain "];".
        Assert.Contains("var wImg = [" & vbLf & "450," & vbLf & "];" & vbLf & "var hImg = [" & vbLf & "150," & vbLf & "];", File.ReadAllText(Script).Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub V14_AnExternalPageForASlideTheScriptDoesNotNameIsRefused()
        Dim Photos As String = PhotoFolder()
        Using Wide As New Bitmap(300, 100)
            Wide.Save(Path.Combine(Photos, "pan.jpg"), ImageFormat.Jpeg)
        End Using
        Dim AlbumDir As String = Album(Photos, "pan.jpg")
        ' The slide show finds the photo by its bare name; the external page looks under slides/.
        Dim Script As String = Path.Combine(AlbumDir, "slidePage.js")
        ' srcImg now lists the bare name 'pan.jpg'. The external page looks for 'slides/pan.jpg',
        ' finds no matching entry, and is refused.
        File.WriteAllText(Script, "var srcImg = [" & vbLf & "'pan.jpg'," & vbLf & "];" & vbLf)
        Dim F As frmMain = Start(Photos)
        F.btnViewer.PerformClick()
        Pump()
        AnswerWith(Sub(D) ChooseFile(D, Path.Combine(AlbumDir, "slides", "pan.jpg")))
        AnswerWith(Sub(D)
                       Dim P As MakePanoramaForm = CType(D, MakePanoramaForm)
                       P.chkNoPanWebPage.Checked = False
                       P.chkShowInBrowser.Checked = False
                       P.edtExtPanPage.Text = "http://pages.example/pan.html"
                       P.chkExtPanPage.Checked = True
                       ' An OK answer is queued before the button is pressed, for the refusal
                       ' message it causes.
                       Answer(DialogResult.OK)
                       P.OK_Button.PerformClick()
                   End Sub)
        F.puWebpage.PerformClick()
        Pump()
        Quit(F)
        Assert.Contains("can't find the slide", Seen.Last)
        ' After a refusal, the script gets no panFiles array at all.
        Assert.DoesNotContain("panFiles", File.ReadAllText(Script))
    End Sub

    <Fact>
    Public Sub M8_TheGoogleMapsLinkInTheAlbumIndexIsReplacedByTheMapPage()
        ' The index holds a window.open call to a Google Maps address. map.kml must exist for the
        ' link to be replaced with the local GoogleMap.html.
        Dim Photos As String = PhotoFolder("a.jpg")
        Dim AlbumDir As String = Album(Photos, "a.jpg")
        Dim Index As String = Path.Combine(AlbumDir, "index.html")
        File.WriteAllText(Index, "<html><body><a href=""javascript:window.open('http://maps.google.com/maps?q=trip')"">Map</a></body></html>")
        File.WriteAllText(Path.Combine(AlbumDir, "map.kml"), "<kml/>")
        Dim F As frmMain = Start(Photos)
        AnswerWith(Sub(D) ChooseFile(D, Index))
        F.btnLink.PerformClick()
        Pump()
        Quit(F)
        Assert.Contains("window.open('GoogleMap.html')", File.ReadAllText(Index))
        ' The map page written alongside points to the kml through SiteURL and the album folder.
        Assert.Contains("url: 'http://www.photosite.example/trip/map.kml'", File.ReadAllText(Path.Combine(AlbumDir, "GoogleMap.html")))
    End Sub

    <Fact>
    Public Sub M9_TheAlbumSlidesGetThePhotosGpsPositionAndDate()
        Dim Photos As String = PhotoFolder("a.jpg")
        ' The album has no slides yet. The small 32 by 24 bitmap saved as slides/a.jpg has no EXIF
        ' data, so its position and date can only come from the photo with the same name in the
        ' photo folder.
        Dim AlbumDir As String = Album(Photos)
        Dim Slide As String = Path.Combine(AlbumDir, "slides", "a.jpg")
        Using Small As New Bitmap(32, 24)
            Small.Save(Slide, ImageFormat.Jpeg)
        End Using
        Dim F As frmMain = Start(Photos)
        AnswerWith(Sub(D) ChooseFile(D, Slide))
        F.btnAddExifData.PerformClick()
        Pump()
        Quit(F)
        Dim EW As New ExifWorks(Slide)
        ' The values match the sample photo: 52.5 north, 4.25 west and its recording date.
        Assert.Equal({"52.500000", "-4.250000", "2015:07:04 13:45:10"},
                     {EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat), EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat), EW.DateTimeOrgStr})
        EW.Dispose()
    End Sub

End Class
