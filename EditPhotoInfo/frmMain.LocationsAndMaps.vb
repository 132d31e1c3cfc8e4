' Handles the GPS and map features for the photos in _Files. It reads GPX tracks into photo
' locations, and copies, pastes and enters coordinates between photos. It pans the picture panel,
' builds a KML waypoint file and a Google Maps HTML page for a web album, rotates images to match
' their EXIF orientation, and copies GPS data onto album copies. The copy, enter and paste
' routines share _CopiedLatStr, _CopiedLonStr and _CopiedExpDateStr, so CopyLocation or
' EnterLocation must fill them before PasteLocation runs. The long loops share _Busy, _EscKey and
' btnStop: they call DoEvents on each pass and stop once _EscKey is set.
Imports System.Drawing
Imports System.IO

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Ignored while another batch job has _Busy set. The folder the dialog opens in is chosen from
    ''' the current working folder and the last GPX file that was read successfully.
    ''' </summary>
    Private Sub btnAddLocations_Click(sender As Object, e As EventArgs) Handles btnAddLocations.Click
        Dim GpxDir As String = ""
        If Not _Busy Then
            ' With no saved GPX path, GpxDir stays empty, DirectoryExists fails on it, and the
            ' working folder is used below.
            If My.Settings.GpxFilePath.Length > 0 Then
                GpxDir = IO.Path.GetDirectoryName(My.Settings.GpxFilePath)
            End If
            With OpenFileDialog1
                .Filter = txtGpxFilter
                .Title = RM.GetString("vtxGPSfolder")
                .FileName = ""
                Dim GpxFiles() As String = Directory.GetFiles(_WorkingDir, "*.gpx")
                ' The working folder wins when it holds any .gpx file, when no GPX file was used
                ' before, or when the last GPX folder is gone; otherwise the dialog reopens in the
                ' last GPX folder.
                If GpxFiles.Length > 0 Or My.Settings.GpxFilePath.Length = 0 Or Not My.Computer.FileSystem.DirectoryExists(GpxDir) Then
                    .InitialDirectory = _WorkingDir
                    ' Exactly one track in the working folder is preselected; with two or more the
                    ' user must pick one.
                    If GpxFiles.Length = 1 Then
                        .FileName = GpxFiles(0)
                    End If
                Else
                    .InitialDirectory = GpxDir
                End If
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' TrackpointsRead returns a count, and zero counts as failure. The path is
                    ' stored in settings only on success, so the next click opens where a usable
                    ' track was found.
                    If TrackpointsRead(.FileName) > 0 Then
                        My.Settings.GpxFilePath = .FileName
                        ' The busy state and stop button cover the whole of InsertGpsLocations,
                        ' which runs on the UI thread and returns only when done or stopped.
                        btnStop.Enabled = True
                        _Busy = True
                        _EscKey = False
                        Me.Cursor = Windows.Forms.Cursors.WaitCursor
                        InsertGpsLocations()
                        Me.Cursor = Windows.Forms.Cursors.Default
                        btnStop.Enabled = False
                        _Busy = False
                    Else
                        MsgBox(RM.GetString("vtxErrorNoTime"), MsgBoxStyle.Exclamation)
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The AutoScrollPosition getter returns negated offsets but the setter takes positive
        ' ones, so adding the delta to the negated X moves the view by _DeltaAutoScrolPosition per
        ' tick. Scrolled 200 px with delta 5 gives 205. The vertical offset is kept as it is.
        pnlPicture.AutoScrollPosition = New Point(_DeltaAutoScrolPosition - pnlPicture.AutoScrollPosition.X, -pnlPicture.AutoScrollPosition.Y)
    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        ' A left-button drag pans the picture by the distance from _PanStartPoint. Moving more
        ' than 4 px left or up marks the picture as moved.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim dX As Integer = _PanStartPoint.X - e.X
            Dim dY As Integer = _PanStartPoint.Y - e.Y
            If dX > 4 Or dY > 4 Then
                _PictureMoved = True
            End If
            pnlPicture.AutoScrollPosition = New Point(dX - pnlPicture.AutoScrollPosition.X, -pnlPicture.AutoScrollPosition.Y)
        Else
            Dim X As Integer = e.X + PictureBox1.Location.X
            ' Without the button, the pointer's distance from the panel centre sets the timer's
            ' scroll speed at one tenth of that distance. With a panel 800 wide, X = 700 gives
            ' (700 - 400) / 10 = 30 and X = 100 gives -30, so right of centre scrolls right.
            _DeltaAutoScrolPosition = CInt((X - pnlPicture.Width / 2) / 10)
        End If
    End Sub

    Private Sub CopyLocation()
        ' Stores the current photo's exposure date and its coordinates in GoogleFormat for
        ' PasteLocation and EnterLocation, and also puts "lat°, lon°" on the clipboard.
        Dim EW As New ExifWorks(_Files(_Index))
        _CopiedExpDateStr = EW.DateTimeOrgStr
        _CopiedLatStr = EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat)
        _CopiedLonStr = EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat)
        puPasteLocation.Enabled = True
        Dim Location As String = _CopiedLatStr & "°, " & _CopiedLonStr & "°"
        My.Computer.Clipboard.SetText(Location)
        EW.Dispose()
    End Sub

    Private Sub puCopyLocation_Click(sender As Object, e As EventArgs) Handles puCopyLocation.Click
        CopyLocation()
    End Sub

    Private Sub PasteLocation()
        ' Writes the copied coordinates, and optionally the copied date, into the current photo,
        ' then refreshes the GPS label and the map menu items.
        Dim nfi As Globalization.NumberFormatInfo = Globalization.NumberFormatInfo.CurrentInfo
        Dim OK As Boolean = False
        Dim Cancel As Boolean = False
        Dim db_lat, db_lon As Double
        Dim EW As New ExifWorks(_Files(_Index))
        ' GoogleFormat text uses "." as its decimal point. Swapping it for the culture's separator
        ' lets CDbl parse it, so "52.37" becomes "52,37" under a comma culture. Text that is not
        ' numeric makes CDbl throw.
        db_lat = CDbl(_CopiedLatStr.Replace(".", nfi.NumberDecimalSeparator))
        db_lon = CDbl(_CopiedLonStr.Replace(".", nfi.NumberDecimalSeparator))
        ' Longitude is written only if latitude succeeded. Either failure shows the paste error
        ' and discards EW unsaved.
        OK = EW.SetGpsCoord(True, db_lat)
        If OK Then OK = EW.SetGpsCoord(False, db_lon)
        If OK Then
            Dim Answer As MsgBoxResult
            ' The date question is asked only for a copied date longer than one character, so the
            ' "0" from EnterLocation skips it and keeps the photo's own date.
            If _CopiedExpDateStr.Length > 1 Then
                Answer = MsgBox(RM.GetString("vtxPasteExpDate"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
            Else
                Answer = MsgBoxResult.No
            End If
            If Answer = MsgBoxResult.Yes Then
                mtbExpDate.Text = _CopiedExpDateStr
                EW.DateTimeOrgStr = mtbExpDate.Text
            ElseIf Answer = MsgBoxResult.Cancel Then
                EW.Dispose()
                Exit Sub
            End If
            ' The label and menus are rebuilt from what EW now holds. The Google Earth, Maps and
            ' copy items are enabled only if a latitude can be read back.
            lblGPS.Text = EW.GetGpsCoord(True, ExifWorks.enGpsFormat.DecDegrees)
            If lblGPS.Text.Length > 0 Then
                lblGPS.Text = lblGPS.Text & ", " & EW.GetGpsCoord(False, ExifWorks.enGpsFormat.DecDegrees)
                puGoogleEarth.Enabled = True
                puGoogleMaps.Enabled = True
                puCopyLocation.Enabled = True
            Else
                puGoogleEarth.Enabled = False
                puGoogleMaps.Enabled = False
                puCopyLocation.Enabled = False
            End If
            ' EW is handed on for saving and is not disposed on this path.
            ExifDataSavedWhilePictureDisplayed(EW, EW.FileSpec, True, Cancel)
        Else
            MsgBox(RM.GetString("vtxErrorPasteLocation"), MsgBoxStyle.Critical)
            EW.Dispose()
        End If
    End Sub

    Private Sub puPasteLocation_Click(sender As Object, e As EventArgs) Handles puPasteLocation.Click
        PasteLocation()
    End Sub

    Private Sub EditPhoto()
        ' The path is captured first because DoAction moves _Index. The viewer steps back one
        ' photo, or closes at the first photo, and then the file opens in its associated program.
        Dim PhotoFile As String = _Files(_Index)
        If _Index > 0 Then
            DoAction(enuAction.actPrevious)
        Else
            DoAction(enuAction.actCloseViewer)
        End If
        Process.Start(PhotoFile)
    End Sub

    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        EditPhoto()
    End Sub

    Private Sub btnOptions_Click(sender As Object, e As EventArgs) Handles btnOptions.Click
        ' The log file is closed while the Options dialog is open and reopened afterwards,
        ' whatever the result. The server checkbox is usable only when a SiteURL is set.
        _LogFileObj.Closed()
        If My.Forms.Options.ShowDialog() = Windows.Forms.DialogResult.OK Then
            chkUseServer.Enabled = My.Settings.SiteURL.Length > 0
        End If
        OpenLogFile()
    End Sub

    Private Sub EnterLocation()
        Dim frm As New AskLocationForm
        ' The dialog is prefilled with the copied coordinates only when something was copied,
        ' which is what enables puPasteLocation.
        If puPasteLocation.Enabled Then
            frm.LonStr = _CopiedLonStr
            frm.LatStr = _CopiedLatStr
        Else
            frm.LonStr = ""
            frm.LatStr = ""
        End If
        Dim Result As Windows.Forms.DialogResult = frm.ShowDialog()
        ' Both OK and Yes keep the entered values for later pastes, but only OK pastes them into
        ' the current photo at once.
        If Result = Windows.Forms.DialogResult.OK Or Result = Windows.Forms.DialogResult.Yes Then
            _CopiedLonStr = frm.LonStr
            _CopiedLatStr = frm.LatStr
            ' "0" has length 1, which PasteLocation treats as no exposure date.
            _CopiedExpDateStr = "0"
            puPasteLocation.Enabled = True
            If Result = Windows.Forms.DialogResult.OK Then
                PasteLocation()
            End If
        End If
    End Sub

    Private Sub puEnterLocation_Click(sender As Object, e As EventArgs) Handles puEnterLocation.Click
        EnterLocation()
    End Sub

    Private Function MakeWP(EW As ExifWorks, WpName As String, PictURL As String, SlidePageURL As String) As String
        Dim sLat, sLon As String
        ' Builds one KML Placemark from a template with @WpName, @PictURL, @SlideURL, @Width and
        ' @Coord placeholders, which are replaced after the optional link parts are added.
        Dim WP As String = "<Placemark>" & vbCrLf & " <name>@WpName</name>" & vbCrLf & " <Snippet maxLines=""0""></Snippet>" & vbCrLf & " <description><![CDATA[<br/><div style=""text-align:center"">"
        Dim WpEnd As String = "</div>]]></description>" & vbCrLf & " <styleUrl>#Photo1</styleUrl>" & vbCrLf & " <Point>" & vbCrLf & "     <coordinates>@Coord</coordinates>" & vbCrLf & " </Point>" & vbCrLf & "</Placemark>" & vbCrLf
        ' With PictLink, the image is wrapped in a link to the slide page and LinkText becomes its
        ' alt text. UseLinkText adds a separate text link below.
        If My.Settings.PictLink Then
            WP = WP & "<a href='@SlideURL'>" & vbCrLf & "<img src='@PictURL' alt='" & My.Settings.LinkText & "' width='@Width'></a>"
        Else
            WP &= "<img src='@PictURL' alt='' width='@Width'>"
        End If
        If My.Settings.UseLinkText Then
            WP = WP & vbCrLf & "<br/><a href='@SlideURL'>" & My.Settings.LinkText & "</a>"
        End If
        WP &= WpEnd
        sLat = EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat)
        sLon = EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat)
        WP = WP.Replace("@WpName", WpName)
        WP = WP.Replace("@PictURL", PictURL)
        WP = WP.Replace("@SlideURL", SlidePageURL)
        ' Landscape images use the width setting unchanged. Portrait and square images scale it by
        ' width/height: "400" with a 3000x4000 photo gives 300, and "50%" gives 37.5, rounded to
        ' "38%".
        If EW.Width > EW.Height Then
            WP = WP.Replace("@Width", My.Settings.WpImgWidthStr)
        Else
            Dim W As Integer
            Dim WidthStr As String
            ' The percent form is recognised only when "%" is not the first character.
            If My.Settings.WpImgWidthStr.LastIndexOf("%") > 0 Then
                W = CInt(CInt(My.Settings.WpImgWidthStr.Substring(0, My.Settings.WpImgWidthStr.Length - 1)) * EW.Width / EW.Height)
                WidthStr = W.ToString & "%"
            Else
                W = CInt(CInt(My.Settings.WpImgWidthStr) * EW.Width / EW.Height)
                WidthStr = W.ToString
            End If
            WP = WP.Replace("@Width", WidthStr)
        End If
        ' KML expects longitude before latitude in coordinates.
        WP = WP.Replace("@Coord", sLon & "," & sLat)
        Return WP
    End Function

    Private Function ConvPathToURL(PictPath As String) As String
        ' Every occurrence of the local SiteMap folder text is replaced with SiteURL, then
        ' backslashes become slashes and spaces become %20.
        Return PictPath.Replace(My.Settings.SiteMap, My.Settings.SiteURL).Replace("\", "/").Replace(" ", "%20")
    End Function

    Private Function ConvPathToLocalURL(PictPath As String) As String
        Return ("file:///" & PictPath.Replace("\", "/")).Replace(" ", "%20")
    End Function

    ''' <summary>
    ''' Reads the slide show's data script and fills srcImg with image names in slide order, so a
    ''' name's index is its slide number. It returns False and logs when neither list marker is
    ''' found or when anything throws. Names added before a failure stay in srcImg.
    ''' </summary>
    Public Function GetSlideImageNames(jsDataFile As String, srcImg As Specialized.StringCollection) As Boolean
        Dim Line As String
        Dim P As Integer
        Dim Found As Boolean = False
        Dim IsSrcImg As Boolean = False
        Dim IsItems As Boolean = False
        Try
            Using SR As New StreamReader(jsDataFile)
                While Not SR.EndOfStream And Not Found
                    ' Only the first line that equals either marker after trimming is used, and
                    ' which marker it was decides how the following lines are parsed.
                    Line = Trim(SR.ReadLine)
                    IsSrcImg = Line = txt_var_srcImg
                    IsItems = Line = txt_var_items
                    Found = IsSrcImg Or IsItems
                End While
                If Found Then
                    Line = SR.ReadLine
                    ' A file that ends before txt_end_var makes ReadLine return Nothing, the next
                    ' string call throws, and the Catch returns False.
                    While Line <> txt_end_var
                        If IsSrcImg Then
                            ' In a srcImg line the first character is dropped and the text runs up
                            ' to the next apostrophe, so "'slides/a.jpg'," gives "slides/a.jpg".
                            Line = Line.Substring(1)
                            P = Line.IndexOf("'")
                            Line = Line.Substring(0, P)
                            srcImg.Add(Line)
                            Line = SR.ReadLine
                        Else
                            ' An items line needs "src: '" after its first character. The name
                            ' starts 6 characters later and its last 2 characters are cut, so "
                            ' src: 'a.jpg'," (P = 2, length 15) gives "a.jpg". Other lines are
                            ' skipped.
                            P = Line.IndexOf("src: '")
                            If P > 0 Then
                                Line = Line.Substring(P + 6, Line.Length - (5 + P + 3))
                                srcImg.Add(Line)
                            End If
                            Line = SR.ReadLine
                        End If
                    End While
                Else
                    ShowAndLogLine(String.Format("GetSlideImageNames process failed: '{0}' or '{1}' not found.", txt_var_srcImg, txt_var_items))
                    Return False
                End If
            End Using
            Return True
        Catch ex As Exception
            ShowAndLogLine(String.Format("GetSlideImageNames process failed: {0}", ex.ToString))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Needs the album index file and a map.kml beside it. The index's Google Maps link is pointed
    ''' at a newly written GoogleMap.html in the same folder.
    ''' </summary>
    Private Sub UpdateGoogleMapLink(ResDir As String)
        Dim IndexFile As String = GetAlbumIndexFilePath()
        If IndexFile.Length > 0 Then
            Dim Html As String
            Dim P1, P2 As Integer
            Dim IndexDir As String = IO.Path.GetDirectoryName(IndexFile)
            Dim KmlFile As String = IO.Path.Combine(IndexDir, "map.kml")
            If My.Computer.FileSystem.FileExists(KmlFile) Then
                Dim SR As New StreamReader(IndexFile)
                Html = SR.ReadToEnd
                SR.Close()
                P1 = Html.IndexOf(txtGoogleMaps)
                ' A match at position 0 is treated like no match.
                If P1 > 0 Then
                    P2 = Html.IndexOf(")", P1 + 1)
                    If P2 > 0 Then
                        ' Removes the text from the marker up to, but not including, the character
                        ' just before ")". "GoogleMap.html" goes in its place, and that character
                        ' and the ")" stay.
                        Html = Html.Remove(P1, P2 - P1 - 1)
                        Html = Html.Insert(P1, "GoogleMap.html")
                        Dim KmlURL As String = ConvPathToURL(KmlFile)
                        ' The map page is written before the index is rewritten. If no ")" follows
                        ' the marker, nothing is written.
                        MakeGoogleMapPage(ResDir, KmlURL, IndexDir)
                        Dim SW As New StreamWriter(IndexFile)
                        SW.Write(Html)
                        SW.Close()
                    End If
                Else
                    ShowAndLogLine(String.Format("No old Google Maps search link found in file {0}", IndexFile))
                End If
            Else
                ShowAndLogLine(String.Format("No map.kml file in directory {0}", IndexDir))
            End If
        End If
    End Sub

    Private Sub MakeGoogleMapPage(ResDir As String, KMLPath As String, KMLDir As String)
        Dim Page, PagePath As String
        Dim SR As StreamReader
        ' A resource folder selects the skinned template, and no folder selects the any-skin one.
        If ResDir.Length > 0 Then
            SR = New StreamReader(IO.Path.Combine(_StartupDir, "GoogleMap.dat"))
        Else
            SR = New StreamReader(IO.Path.Combine(_StartupDir, "GoogleMapAnySkin.dat"))
        End If
        Dim MapTypes() As String = {"ROADMAP", "SATELLITE", "HYBRID", "TERRAIN"}
        Page = SR.ReadToEnd
        SR.Close()
        If chkBackCloseWindow.Checked Then
            Page = Page.Replace("@BACK", "back()")
        Else
            Page = Page.Replace("@BACK", "history.back()")
        End If
        Page = Page.Replace("@URL", KMLPath)
        ' GoogleMapType indexes the four map types 0 to 3; any other value throws.
        Page = Page.Replace("@MAP", MapTypes(My.Settings.GoogleMapType))
        If My.Settings.APIkey.Length > 0 Then
            Page = Page.Replace("@API", "key=" & My.Settings.APIkey)
        Else
            Page = Page.Replace("@API", "v=3.exp")
        End If
        ' @res is filled only when a resource folder is given, so the any-skin template must work
        ' without it.
        If ResDir.Length > 0 Then
            Page = Page.Replace("@res", ResDir)
        End If
        PagePath = IO.Path.Combine(KMLDir, "GoogleMap.html")
        Dim SW As New StreamWriter(PagePath)
        SW.Write(Page)
        SW.Close()
    End Sub

    ''' <summary>
    ''' Builds map.kml in the album folder's parent, with one waypoint per album photo that has GPS
    ''' data. Each waypoint links to either a slide number on a single slide-show page or the
    ''' photo's own slide page.
    ''' </summary>
    Private Sub MakeMapKMLFile(ResDir As String, OnePageSlidePageURL As String)
        Dim I As Integer
        Dim FileExists As Boolean = False
        Dim fName, PictPath, Ext, Kml, AlbumDir, HtmlPath, SlideURL As String
        Dim OnePage As Boolean = OnePageSlidePageURL.Length > 0
        Dim jsFile As String
        Dim SlideImages As New Specialized.StringCollection
        Dim KmlURL As String = ""
        Dim KmlDir As String = ""

        ' One-page links need both a slide page URL and a resource folder.
        If ResDir.Length = 0 Then
            OnePage = False
        End If
        _LastMapKmlFile = ""
        ' Without a map file there are no waypoints to show, until this run has written one.
        btnShowWPs.Enabled = False
        LogLine(String.Format(RM.GetString("vtxStartWPs"), My.Settings.AlbumFolder))
        txtMemo.AppendText(vbCrLf)
        ' PreMap.dat holds the KML header, with @Name filled from the trip name. The closing tags
        ' are appended when the file is written.
        Dim SR As New StreamReader(IO.Path.Combine(_StartupDir, "PreMap.dat"))
        Kml = SR.ReadToEnd
        SR.Close()
        Kml = Kml.Replace("@Name", txtTripName.Text)
        I = My.Settings.AlbumFolder.LastIndexOf(IO.Path.DirectorySeparatorChar)
        ' KmlDir is the text before the last folder separator of AlbumFolder, so map.kml goes in its
        ' parent folder. AlbumFolder must contain a separator, or Substring throws.
        KmlDir = My.Settings.AlbumFolder.Substring(0, I)
        AlbumDir = My.Settings.AlbumFolder
        ' With the server option, the album folder must lie under SiteMap, or ConvPathToURL could
        ' not turn its paths into site URLs.
        If chkUseServer.Checked AndAlso AlbumDir.IndexOf(My.Settings.SiteMap) < 0 Then
            MsgBox(String.Format(RM.GetString("vtxErrorMapRoot"), AlbumDir, My.Settings.SiteMap), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If OnePage Then
            ' The slide data script must sit beside the slide page. If it is missing, the run
            ' falls back to per-photo pages and clears ResDir, so the any-skin map page is used. A
            ' failed read also falls back, but keeps ResDir.
            jsFile = IO.Path.GetDirectoryName(OnePageSlidePageURL) & "\" & slidePageParSS4
            OnePage = My.Computer.FileSystem.FileExists(jsFile)
            If OnePage Then
                OnePage = GetSlideImageNames(jsFile, SlideImages)
                If chkUseServer.Checked Then
                    OnePageSlidePageURL = ConvPathToURL(OnePageSlidePageURL)
                End If
            Else
                ResDir = ""
            End If
        End If

        ' Only .jpg and .jpeg files, in any letter case, are examined. A file whose latitude reads
        ' back empty is logged and skipped.
        For I = 0 To UBound(_Files)
            fName = IO.Path.GetFileName(_Files(I))
            Ext = IO.Path.GetExtension(_Files(I)).ToLower
            If Ext = ".jpg" Or Ext = ".jpeg" Then
                Dim EW As New ExifWorks(_Files(I))
                If EW.GetGpsCoord(True, ExifWorks.enGpsFormat.DecDegrees).Length > 0 Then
                    PictPath = IO.Path.Combine(AlbumDir, fName)
                    ' The album copy is looked for under the same name, then with "p" added before
                    ' the extension, so "IMG_1.jpg" falls back to "IMG_1p.jpg".
                    FileExists = My.Computer.FileSystem.FileExists(PictPath)
                    If Not FileExists Then
                        fName = IO.Path.GetFileNameWithoutExtension(_Files(I)) & "p" & Ext
                        PictPath = IO.Path.Combine(AlbumDir, fName)
                        FileExists = My.Computer.FileSystem.FileExists(PictPath)
                    End If
                    If FileExists Then
                        If chkUseServer.Checked Then
                            PictPath = ConvPathToURL(PictPath)
                        End If
                        If OnePage Then
                            ' Spaces are encoded so the name matches the form stored in the slide
                            ' data.
                            Do While fName.IndexOf(" ") >= 0
                                fName = fName.Replace(" ", "%20")
                            Loop
                            ' The slide number is the name's position in SlideImages, tried bare
                            ' and then with "slides/". A photo found in neither form stops the
                            ' whole run before map.kml is written.
                            Dim SlideNr As Integer = SlideImages.IndexOf(fName)
                            If SlideNr < 0 Then
                                SlideNr = SlideImages.IndexOf("slides/" & fName)
                            End If
                            If SlideNr < 0 Then
                                ShowAndLogLine("MakeMapKMLFile error, not found: " & fName)
                                EW.Dispose()
                                Exit Sub
                            End If
                            ' Slide 3 links to the slide page URL with "?M3" appended.
                            SlideURL = OnePageSlidePageURL & "?M" & SlideNr.ToString
                        Else
                            ' Per-photo mode looks for an .html and then an .htm page named after
                            ' the original photo in the album folder. When one is found, the link
                            ' is PictPath, already server-mapped if chosen, with that extension.
                            SlideURL = IO.Path.GetFileName(_Files(I))
                            HtmlPath = IO.Path.Combine(AlbumDir, SlideURL)
                            SlideURL = IO.Path.ChangeExtension(HtmlPath, "html")
                            If Not My.Computer.FileSystem.FileExists(SlideURL) Then
                                SlideURL = IO.Path.ChangeExtension(SlideURL, "htm")
                                If Not My.Computer.FileSystem.FileExists(SlideURL) Then
                                    ' With no .html or .htm slide page, the link points to the
                                    ' image's own URL (its path without the server). ResDir is
                                    ' cleared, so the any-skin map template is used.
                                    SlideURL = If(chkUseServer.Checked, ConvPathToURL(HtmlPath), HtmlPath)
                                    ResDir = ""
                                Else
                                    SlideURL = IO.Path.ChangeExtension(PictPath, "htm")
                                End If
                            Else
                                SlideURL = IO.Path.ChangeExtension(PictPath, "html")
                            End If
                        End If
                        If Not chkUseServer.Checked Then
                            PictPath = ConvPathToLocalURL(PictPath)
                            SlideURL = ConvPathToLocalURL(SlideURL)
                        End If
                        ' The waypoint name is the photo's index in _Files.
                        Kml &= MakeWP(EW, I.ToString, PictPath, SlideURL)
                        LogLine(PictPath)
                    Else
                        LogLine(String.Format(RM.GetString("vtxMissingAlbumFile"), PictPath))
                    End If
                Else
                    LogLine(String.Format(RM.GetString("vtxNoGPS"), fName))
                End If
                EW.Dispose()
            End If
            ' Lets pending input be handled, so the loop can see _EscKey set and stop.
            My.Application.DoEvents()
            If _EscKey Then
                LogLine(RM.GetString("vtxAborted"))
                Exit For
            End If
        Next

        ' After an abort, no map.kml is written, _LastMapKmlFile stays empty and btnShowWPs stays
        ' disabled.
        If Not _EscKey Then
            ' The KML URL is always made with ConvPathToURL and passed to the map page, whether or
            ' not the server option is checked.
            _LastMapKmlFile = IO.Path.Combine(KmlDir, "map.kml")
            Dim SW As New StreamWriter(_LastMapKmlFile)
            KmlURL = ConvPathToURL(_LastMapKmlFile)
            SW.Write(Kml)
            SW.Write("  </Folder>" & vbCrLf & "</Document>" & vbCrLf & "</kml>" & vbCrLf)
            SW.Close()
            If chkMakeGoogleMapPage.Checked Then
                MakeGoogleMapPage(ResDir, KmlURL, KmlDir)
            End If
            btnShowWPs.Enabled = True
        End If
    End Sub

    Private Sub btnShowWPs_Click(sender As Object, e As EventArgs) Handles btnShowWPs.Click
        ' Opens map.kml in its associated program. The button is enabled only after a run has
        ' written that file.
        Process.Start(_LastMapKmlFile)
    End Sub

    Private Sub btnWebsite_Click(sender As Object, e As EventArgs) Handles btnWebsite.Click
        Dim P As Integer
        Dim IndexDir As String = ""
        ' Does nothing unless AlbumFolder is set and exists.
        If Not (My.Settings.AlbumFolder.Length = 0 Or Not My.Computer.FileSystem.DirectoryExists(My.Settings.AlbumFolder)) Then
            ' A Ctrl-click is a one-shot: the flag is cleared here and the click opens the folder
            ' above the last "\slides" segment, so "D:\Album\slides" opens "D:\Album". Failing
            ' that it opens IndexFolder if it exists, and otherwise nothing.
            If _CtrlKeyDown Then
                _CtrlKeyDown = False
                P = My.Settings.AlbumFolder.LastIndexOf(IO.Path.DirectorySeparatorChar & "slides")
                If P > 0 Then
                    IndexDir = My.Settings.AlbumFolder.Substring(0, P)
                    Process.Start("explorer.exe", IndexDir)
                ElseIf My.Settings.IndexFolder.Length > 0 And My.Computer.FileSystem.DirectoryExists(My.Settings.IndexFolder) Then
                    Process.Start("explorer.exe", My.Settings.IndexFolder)
                End If
            Else
                Process.Start("explorer.exe", My.Settings.AlbumFolder)
            End If
        End If
    End Sub

    Private Sub btnLink_Click(sender As Object, e As EventArgs) Handles btnLink.Click
        ' The site root must exist. An empty ResDir makes UpdateGoogleMapLink use the any-skin map
        ' template.
        If Not My.Computer.FileSystem.DirectoryExists(My.Settings.SiteMap) Then
            MsgBox(String.Format(RM.GetString("vtxInvalidWebBaseFolder"), My.Settings.SiteMap), MsgBoxStyle.Exclamation)
        Else
            UpdateGoogleMapLink("")
        End If
    End Sub

    Private Sub btnCheckOrientations_Click(sender As Object, e As EventArgs) Handles btnCheckOrientations.Click
        Dim I As Integer
        Dim nr As Integer = 0
        Dim Cancel As Boolean = False

        If Not _Busy Then
            btnStop.Enabled = True
            _Busy = True
            _EscKey = False
            ' The memo is cleared only when the working folder has images; the loop over _Files
            ' runs either way.
            If SrcFolderHasImages(_WorkingDir) Then
                txtMemo.Clear()
            End If
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            Dim Rotated As Boolean
            For I = 0 To UBound(_Files)
                Dim EW As New ExifWorks(_Files(I))
                Dim Orient As ExifWorks.Orientations = EW.Orientation
                ' The orientation is read and EW is disposed before the file is rotated. EW2 then
                ' reopens the rotated file to reset the tag.
                EW.Dispose()
                Rotated = True
                ' Only RightTop, BottomRight and LeftBottom are rotated, by 90, 180 and 270.
                ' TopLeft and every other orientation leaves the file unchanged.
                Select Case Orient
                    Case ExifWorks.Orientations.RightTop
                        ImageLosslessRotated(_Files(I), Drawing.Imaging.EncoderValue.TransformRotate90, Cancel)
                    Case ExifWorks.Orientations.BottomRight
                        ImageLosslessRotated(_Files(I), Drawing.Imaging.EncoderValue.TransformRotate180, Cancel)
                    Case ExifWorks.Orientations.LeftBottom
                        ImageLosslessRotated(_Files(I), Drawing.Imaging.EncoderValue.TransformRotate270, Cancel)
                    Case Else
                        Rotated = False
                End Select
                If Rotated Then
                    nr += 1
                    Dim EW2 As New ExifWorks(_Files(I))
                    ' After a lossless rotation the pixels are upright, so the tag is set to
                    ' TopLeft to stop viewers rotating the image a second time.
                    EW2.Orientation = ExifWorks.Orientations.TopLeft
                    ExifDataSaved(EW2, _Files(I), Cancel)
                    EW2.Dispose()
                End If
                My.Application.DoEvents()
                ' A Cancel from a rotation or a save stops the loop just like Esc, and _EscKey is
                ' reset so the next job starts clean.
                If _EscKey Or Cancel Then
                    _EscKey = False
                    LogLine(RM.GetString("vtxAborted"))
                    Exit For
                End If
            Next
            LogLine(String.Format(RM.GetString("vtxNrRotated"), nr))

            Me.Cursor = Windows.Forms.Cursors.Default
            btnStop.Enabled = False
            _Busy = False
        End If
    End Sub

    Private Sub AddExifDataToSlides()
        ' Get GPS data from "middle" size and apply to lowest size
        Dim nfi As Globalization.NumberFormatInfo = Globalization.NumberFormatInfo.CurrentInfo
        Dim db_lat As Double
        Dim db_lon As Double
        Dim I As Integer
        Dim C As Integer
        Dim Cancel As Boolean = False
        Dim FileExists As Boolean = False
        Dim fName As String = ""
        Dim MedResDir As String = ""
        Dim Ext As String = ""
        Dim nr As Integer = 0

        ' Nothing happens unless the working folder has images.
        If SrcFolderHasImages(_WorkingDir) Then
            txtMemo.Clear()

            With OpenFileDialog1
                .Filter = String.Format(RM.GetString("vtxFilter"), edtFileMask.Text, edtFileMask.Text)
                .Title = RM.GetString("vtxLowResFolder")
                ' The dialog opens in AlbumFolder when it exists. The chosen file only identifies
                ' the album folder.
                If My.Settings.AlbumFolder.Length = 0 Or Not My.Computer.FileSystem.DirectoryExists(My.Settings.AlbumFolder) Then
                    .InitialDirectory = _WorkingDir
                Else
                    .InitialDirectory = My.Settings.AlbumFolder
                End If
                .FileName = ""
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    MedResDir = IO.Path.GetDirectoryName(.FileName)
                    ' The album folder must differ from the working folder, with letter case
                    ' ignored, so the originals are never picked as targets.
                    If MedResDir.ToLower = _WorkingDir.ToLower Then
                        ShowAndLogLine(RM.GetString("vtxWrongLowResFolder"))
                        Exit Sub
                    Else
                        fName = IO.Path.GetFileNameWithoutExtension(.FileName).ToLower
                        For C = 0 To UBound(_Files)
                            ' The folder is accepted only if the chosen file's base name, ignoring
                            ' case, matches one of the originals. That match saves AlbumFolder and
                            ' sets the extension used to list album files.
                            If fName = IO.Path.GetFileNameWithoutExtension(_Files(C)).ToLower Then
                                FileExists = True
                                My.Settings.AlbumFolder = MedResDir
                                Ext = IO.Path.GetExtension(_Files(C))
                                Exit For
                            End If
                        Next
                    End If
                    If Not FileExists Then
                        ShowAndLogLine(RM.GetString("vtxWrongWebpageFolder"))
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End With

            btnStop.Enabled = True
            _Busy = True
            _EscKey = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            ' Album copies are matched to originals by exact file name, so renamed or "p"-suffixed
            ' copies get no data.
            Dim MedResFiles() As String = Directory.GetFiles(MedResDir, "*" & Ext)
            LogLine(String.Format(RM.GetString("vtxProcSlideMap"), MedResDir))
            For C = 0 To UBound(_Files)
                Dim EW As New ExifWorks(_Files(C))
                Dim ExpDate As String = EW.DateTimeOrgStr
                Dim sLat As String = EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat)
                Dim sLon As String = EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat)
                EW.Dispose()

                ' Originals whose latitude reads back empty are logged and skipped.
                If sLat.Length > 0 Then 'OK, get this GPS data
                    FileExists = False
                    For I = 0 To UBound(MedResFiles)
                        FileExists = IO.Path.GetFileName(_Files(C)) = IO.Path.GetFileName(MedResFiles(I))
                        If FileExists Then
                            fName = MedResFiles(I)
                            Exit For
                        End If
                    Next
                    If FileExists Then
                        Dim EW2 As New ExifWorks(fName)
                        ' Converts the GoogleFormat strings to the culture's decimal separator
                        ' before CDbl, as PasteLocation does.
                        db_lat = CDbl(sLat.Replace(".", nfi.NumberDecimalSeparator))
                        db_lon = CDbl(sLon.Replace(".", nfi.NumberDecimalSeparator))
                        FileExists = EW2.SetGpsCoord(True, db_lat)
                        If FileExists Then FileExists = EW2.SetGpsCoord(False, db_lon)
                        ' A date of one character or less is not copied.
                        If ExpDate.Length > 1 Then
                            EW2.DateTimeOrgStr = ExpDate
                        End If
                        ' Only saves that succeed are counted and logged.
                        If ExifDataSaved(EW2, fName, Cancel) Then
                            nr += 1
                            LogLine(String.Format(txtRenamed, nr, IO.Path.GetFileName(fName)))
                        End If
                    End If
                Else
                    LogLine(String.Format(RM.GetString("vtxNoGPS"), IO.Path.GetFileName(_Files(C))))
                End If
                My.Application.DoEvents()
                If _EscKey Or Cancel Then
                    _EscKey = False
                    LogLine(RM.GetString("vtxAborted"))
                    Exit For
                End If
            Next
            LogLine(String.Format(RM.GetString("vtxExifAdded"), nr))

            Me.Cursor = Windows.Forms.Cursors.Default
            btnStop.Enabled = False
            _Busy = False
        End If

    End Sub

End Class
