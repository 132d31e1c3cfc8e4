''' <summary>
''' Makes a panorama from one photo of an album in one of three ways: it writes a panorama HTML page
''' from a template, it writes only a resized picture, or it records a link to an external panorama
''' page. In each case it also patches the album's HTML page or JavaScript data file so that they
''' point at the result. Callers set the public properties before showing the form, and the Load
''' handler turns them and the saved settings into control states and a destination file name.
''' OK_Button_Click checks the input, takes one of the three paths (AddExtPanPage,
''' MakeOnlyPanPicture or MakeHtmlFile), stores the settings and closes the form. The JS data file
''' is edited by reading its lines, rebuilding the whole text in a string and rewriting the file, so
''' the readers and the writers depend on the same whole-line array headers and "];" terminators.
''' </summary>
Public Class MakePanoramaForm
    ''' <summary>
    ''' Localized message and title texts are read from the WinFormStrings resources of the running
    ''' assembly.
    ''' </summary>
    Dim RM As New Resources.ResourceManager(My.Application.Info.AssemblyName & ".WinFormStrings", System.Reflection.Assembly.GetExecutingAssembly())
    ''' <summary>
    ''' Set once in the constructor from the UI culture; it chooses between the Dutch and the
    ''' English page templates in MakeHtmlFile.
    ''' </summary>
    Dim _Dutch As Boolean = False
    Dim _GoogleEarthPossible As Boolean = True
    ''' <summary>
    ''' _FileSpec is the existing album page for the photo. GetPreviousAndNext and AddPanLink read
    ''' it, and the destination name in lblDstFile is derived from it.
    ''' </summary>
    Dim _FileSpec As String = "", _UseSlidesFolder As Boolean = True
    ''' <summary>
    ''' An empty _OneSlidePageURL selects the per-page path. Otherwise the directory of this URL is
    ''' where slidePage.js is looked for.
    ''' </summary>
    Dim _OneSlidePageURL As String = "", _Description As String = ""
    Dim _StartupReady As Boolean = False
    ''' <summary>
    ''' _resPath is the relative resource folder inserted into image links. MakeHtmlFile overwrites
    ''' it with "res" when no slides folder is used.
    ''' </summary>
    Dim _NextImg As String = "", _resPath As String = "", _PictureFileSpec As String = ""
    Dim _PictureFile As String = "", _PreviousImg As String = "", _ClosePage As String = ""
    Dim _AspectRatio As Single
    Dim _PhotoIndex As Integer = 0, _ImgCount As Integer = 0
    ''' <summary>
    ''' Data file that sits next to the one-slide page; it holds the slide, size and panorama
    ''' arrays.
    ''' </summary>
    Const slidePageParSS4 As String = "slidePage.js"
    ''' <summary>
    ''' These header and terminator constants are compared with whole trimmed lines. A header with
    ''' other spacing in the file is not recognized.
    ''' </summary>
    Const txt_var_panFiles = "var panFiles = ["
    Const txt_end_var = "];"
    Const txt_var_wImg = "var wImg = ["
    Const txt_var_hImg = "var hImg = ["

    ''' <summary>
    ''' Width-to-height ratio that MakeHtmlFile uses for the panorama width. MakeOnlyPanPicture
    ''' takes the ratio from the picture's own width and height instead.
    ''' </summary>
    Public Property AspectRatio() As Single
        Get
            Return _AspectRatio
        End Get

        Set(ByVal value As Single)
            _AspectRatio = value
        End Set
    End Property

    Public Property ImgCount() As Integer
        Get
            Return _ImgCount
        End Get

        Set(ByVal value As Integer)
            _ImgCount = value
        End Set
    End Property


    ''' <summary>
    ''' Used as the slide index only on the per-page path of MakeHtmlFile; the one-slide path looks
    ''' the index up in the JS file.
    ''' </summary>
    Public Property PhotoIndex() As Integer
        Get
            Return _PhotoIndex
        End Get

        Set(ByVal value As Integer)
            _PhotoIndex = value
        End Set
    End Property

    Public Property NextImg() As String
        Get
            Return _NextImg
        End Get

        Set(ByVal value As String)
            _NextImg = value
        End Set
    End Property

    Public Property PreviousImg() As String
        Get
            Return _PreviousImg
        End Get

        Set(ByVal value As String)
            _PreviousImg = value
        End Set
    End Property

    Public Property ClosePage() As String
        Get
            Return _ClosePage
        End Get

        Set(ByVal value As String)
            _ClosePage = value
        End Set
    End Property

    Public Property OneSlidePageURL() As String
        Get
            Return _OneSlidePageURL
        End Get

        Set(ByVal value As String)
            _OneSlidePageURL = value
        End Set
    End Property

    Public Property resPath() As String
        Get
            Return _resPath
        End Get

        Set(ByVal value As String)
            _resPath = value
        End Set
    End Property

    Public Property FileSpec() As String
        Get
            Return _FileSpec
        End Get

        Set(ByVal value As String)
            _FileSpec = value
        End Set
    End Property

    Public Property PictureFileSpec() As String
        Get
            Return _PictureFileSpec
        End Get

        Set(ByVal value As String)
            _PictureFileSpec = value
        End Set
    End Property

    Public Property UseSlidesFolder() As Boolean
        Get
            Return _UseSlidesFolder
        End Get

        Set(ByVal value As Boolean)
            _UseSlidesFolder = value
        End Set
    End Property

    Public Property GoogleEarthPossible() As Boolean
        Get
            Return _GoogleEarthPossible
        End Get

        Set(ByVal value As Boolean)
            _GoogleEarthPossible = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get

        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    ''' <summary>
    ''' Saves a resized copy of the picture next to the destination page and then corrects that
    ''' slide's width and height entries in slidePage.js. No panorama page is written on this path.
    ''' It returns False when the resize fails, and otherwise returns the result of the JS lookup
    ''' and update chain. Each failure shows its own message.
    ''' </summary>
    Private Function MakeOnlyPanPicture() As Boolean
        Dim Success As Boolean = True
        Dim Exif As New ExifWorks(_PictureFileSpec)
        ' The picture keeps its own file name and goes into the folder of the destination page.
        Dim DstFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(lblDstFile.Text), _PictureFile)
        Dim jsFile As String
        Dim ImgFiles As New Specialized.StringCollection
        Dim wImg As New Specialized.StringCollection
        Dim hImg As New Specialized.StringCollection
        Dim ImgNr As Integer = 0
        Dim PanImgWidth As Integer

        ' The returned Boolean and ErrorMsg are all that this method uses from the resize call.
        If Exif.SmallerImageDataSaved(DstFile, edtQuality.Text, edtHeight.Text) = False Then
            MsgBox(Exif.ErrorMsg)
            Return False
        Else
            ' slidePage.js is expected in the same directory as the one-slide page.
            jsFile = IO.Path.GetDirectoryName(_OneSlidePageURL)
            jsFile = IO.Path.Combine(jsFile, slidePageParSS4)
            If IO.File.Exists(jsFile) Then
                Success = frmMain.GetSlideImageNames(jsFile, ImgFiles)
                If Success Then
                    Dim ImgFileSpec As String = IO.Path.GetFileName(PictureFileSpec)
                    ' Slide names are stored as relative "slides/" paths with URL-encoded spaces.
                    ' For example, "My Pan.jpg" is looked up as "slides/My%20Pan.jpg".
                    ImgFileSpec = "slides/" & ImgFileSpec
                    ImgFileSpec = ImgFileSpec.Replace(" ", "%20")
                    ' The index found here selects the matching entry in the wImg and hImg arrays.
                    ' This only works if both arrays list the slides in the same order as the
                    ' slide names.
                    ImgNr = ImgFiles.IndexOf(ImgFileSpec)
                    Success = (ImgNr >= 0)
                    If Success Then
                        Success = GetDimensions(jsFile, wImg, hImg)
                        If Success Then
                            ' Each array line keeps a trailing comma.
                            hImg.Item(ImgNr) = edtHeight.Text & ","
                            ' The width keeps the picture's aspect ratio at the new height. A
                            ' height of 600 with an 8000 x 2000 picture gives 600 * 8000 / 2000 =
                            ' 2400. The Double result is rounded when it is stored in the Integer.
                            PanImgWidth = CInt(edtHeight.Text) * Exif.Width / Exif.Height
                            wImg.Item(ImgNr) = PanImgWidth.ToString & ","
                            Success = UpdateDimensionsInJsFile(jsFile, wImg, hImg)
                            If Success Then
                                If chkShowInBrowser.Checked Then
                                    ' This branch always runs here, because OK_Button_Click calls
                                    ' this method only while chkNoPanWebPage is checked. The
                                    ' built-in browser form gets the image path as its title.
                                    If chkNoPanWebPage.Checked Then
                                        With New frmWebBrowser()
                                            .Text = DstFile
                                            .ShowDialog()
                                        End With
                                    Else
                                        Process.Start(edtExtPanPage.Text)
                                    End If
                                End If
                            Else
                                MsgBox("MakeOnlyPanPicture:  Problem with UpdateDimensionsInJsFile")
                            End If
                        Else
                            MsgBox("MakeOnlyPanPicture: Can't GetDimensions in " & jsFile)
                        End If
                    Else
                        MsgBox("MakeOnlyPanPicture: Can't find the slide in " & jsFile)
                    End If
                Else
                    MsgBox("MakeOnlyPanPicture: Problem with GetSlideImageNames")
                End If
            Else
                MsgBox("MakeOnlyPanPicture: The js file does not exist: " & jsFile)
            End If
            Return Success
        End If
    End Function

    Private Sub CleanUp()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Takes the external-link path, the picture-only path or the full page path. For the last two,
    ''' an empty height or (with a slides folder) an empty quality asks the user first: Yes keeps
    ''' the dialog open with focus on the field, and No cancels and closes it. Only
    ''' MakeOnlyPanPicture reports failure, so the other two paths always end with DialogResult.OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim ProcessingOK As Boolean = True

        If chkExtPanPage.Checked Then
            AddExtPanPage()
        Else
            With edtHeight
                If .Text.Length = 0 Then
                    If MsgBox(RM.GetString("vtxInvalidHeight"), MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        CleanUp()
                        Exit Sub
                    Else
                        .Focus()
                        Exit Sub
                    End If
                End If
            End With
            If _UseSlidesFolder Then
                With edtQuality
                    If .Text.Length = 0 Then
                        If MsgBox(RM.GetString("vtxInvalidpictureQuality"), MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            CleanUp()
                            Exit Sub
                        Else
                            .Focus()
                            Exit Sub
                        End If
                    End If
                End With
            End If
            If chkNoPanWebPage.Checked Then
                ProcessingOK = MakeOnlyPanPicture()
            Else
                MakeHtmlFile()
            End If
        End If
        If ProcessingOK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' Settings are saved only after a successful run with a slides folder and no external
            ' link. The no-page choice is saved separately, as soon as its checkbox changes.
            If _UseSlidesFolder And Not chkExtPanPage.Checked Then
                ' If you change these settings -> Project properties -> Settings!!!
                My.Settings.PanScriptURL = edtPanoramascriptsURL.Text
                My.Settings.PanUseScriptURL = rbPanoramascriptsURL.Checked
                My.Settings.PanHeight = edtHeight.Text
                My.Settings.PanQuality = edtQuality.Text
                My.Settings.PanGoogleLink = chkGoogleLink.Checked
                My.Settings.PanShowInBrowser = chkShowInBrowser.Checked
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        CleanUp()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns off the controls that only matter when a panorama page is written. The link checkbox
    ''' also stays off while GoogleEarthPossible is False.
    ''' </summary>
    Private Sub CheckNoPanWebpageSetting()
        Dim EnableControls As Boolean

        EnableControls = Not chkNoPanWebPage.Checked
        gbScriptFile.Enabled = EnableControls
        lblDstFile.Enabled = EnableControls
        chkExtPanPage.Enabled = EnableControls
        edtExtPanPage.Enabled = EnableControls
        chk360DegreesPanorama.Enabled = EnableControls
        edtDescription.Enabled = EnableControls
        chkGoogleLink.Enabled = EnableControls And GoogleEarthPossible
    End Sub
    ''' <summary>
    ''' Runs after the caller has set the properties. It fills the controls from those properties
    ''' and the saved settings, derives the destination page name, and on the per-page path with a
    ''' slides folder reads the previous and next links from the existing page.
    ''' </summary>
    Private Sub MakePanorama_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PreviousNextPageCount As Integer

        _PictureFile = IO.Path.GetFileName(_PictureFileSpec)
        Me.Text = RM.GetString("vtxTitle") & _PictureFile
        edtPanoramascriptsURL.Text = My.Settings.PanScriptURL
        chkShowInBrowser.Checked = My.Settings.PanShowInBrowser
        ' Setting Checked can raise chkNoPanWebPage_CheckStateChanged. The explicit call below
        ' makes sure the control states are set even when the value does not change.
        chkNoPanWebPage.Checked = My.Settings.NoPanWebPage
        CheckNoPanWebpageSetting()

        ' The URL option is chosen only if it was saved as chosen and a URL is stored. The URL
        ' text was filled in first, so the radio button handler does not reject it.
        If My.Settings.PanUseScriptURL And My.Settings.PanScriptURL.Length > 0 Then
            rbPanoramascriptsURL.Checked = True
        Else
            rbCopyScriptFile.Checked = True
        End If
        lblDstFile.Text = _FileSpec
        ' Every ".htm" in the path, in any case, becomes "p.htm". For example, page12.htm becomes
        ' page12p.htm, and page12.html becomes page12p.html.
        lblDstFile.Text = Replace(lblDstFile.Text, ".htm", "p.htm", Compare:=CompareMethod.Text)
        ' External panorama links are possible only on the one-slide path, which has a JS data
        ' file to record them in.
        If _OneSlidePageURL.Length = 0 Then
            chkExtPanPage.Enabled = False
            edtExtPanPage.Enabled = False
            If _UseSlidesFolder Then
                GetPreviousAndNext(PreviousNextPageCount)
            End If
        End If
        ' The tooltip shows the destination and the links found. Both links are empty when
        ' GetPreviousAndNext did not run or found nothing.
        ToolTip1.SetToolTip(lblDstFile, lblDstFile.Text & vbCrLf & "Previous page: " & _PreviousImg & vbCrLf & "Next page: " & _NextImg)
        edtDescription.Text = _Description
        edtHeight.Text = My.Settings.PanHeight.ToString
        edtQuality.Text = My.Settings.PanQuality.ToString
        chkGoogleLink.Checked = My.Settings.PanGoogleLink
        ' The saved checkbox value is kept, but the checkbox stays disabled when Google Earth is
        ' not possible or the no-page setting turned it off.
        chkGoogleLink.Enabled = chkGoogleLink.Enabled And GoogleEarthPossible
        _StartupReady = True
    End Sub

    Private Sub rbPanoramascriptsURL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPanoramascriptsURL.CheckedChanged
        ' An empty URL cannot be used, so the selection falls back to copying the script file.
        If rbPanoramascriptsURL.Checked Then
            If edtPanoramascriptsURL.Text.Length = 0 Then
                MsgBox(String.Format(RM.GetString("vtxNoURLFile")), MsgBoxStyle.Exclamation)
                rbCopyScriptFile.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the album page in _FileSpec and takes the previous and next page targets from its
    ''' "prevURL = '...';" and "nextURL = '...';" assignments. NrofPagesFound ends as 0, 1 or 2 for
    ''' the number of targets accepted, or -1 when the page contains "EditPhotoInfo" beyond its
    ''' first character, in which case both targets stay empty.
    ''' </summary>
    Sub GetPreviousAndNext(ByRef NrofPagesFound As Integer)
        Dim PageText As String, sr As IO.StreamReader
        Dim firstpos As Integer, nextpos As Integer, EndPos As Integer, FoundStr As String

        sr = New IO.StreamReader(_FileSpec)
        PageText = sr.ReadToEnd
        sr.Close()
        NrofPagesFound = 0
        _PreviousImg = ""
        _NextImg = ""

        If PageText.IndexOf("EditPhotoInfo") > 0 Then
            NrofPagesFound = -1
            Exit Sub
        End If

        firstpos = PageText.IndexOf("prevURL = '")
        ' Match positions are tested with "> 0", so a match at the very first character of the
        ' page is not used. The 11 skipped characters are the length of "prevURL = '".
        If firstpos > 0 Then
            firstpos = firstpos + 11
            EndPos = PageText.IndexOf("';", firstpos)
            If EndPos > 0 Then
                FoundStr = PageText.Substring(firstpos, EndPos - firstpos)
                ' A value is accepted only if it ends in ".html" or ".htm" or is empty. For
                ' example, prevURL = 'page4.htm'; gives "page4.htm" and counts one page found.
                If FoundStr.EndsWith(".html") Or FoundStr.EndsWith(".htm") Or FoundStr.Length = 0 Then
                    _PreviousImg = FoundStr
                    NrofPagesFound = NrofPagesFound + 1
                End If
            End If
        End If
        firstpos = PageText.IndexOf("nextURL = '")
        If firstpos > 0 Then
            firstpos = firstpos + 11
            ' When the page assigns nextURL twice, the second assignment is the one read.
            nextpos = PageText.IndexOf("nextURL = '", firstpos)
            If nextpos > firstpos Then firstpos = nextpos + 11
            EndPos = PageText.IndexOf("';", firstpos)
            If EndPos > 0 Then
                FoundStr = PageText.Substring(firstpos, EndPos - firstpos)
                If FoundStr.EndsWith(".html") Or FoundStr.EndsWith(".htm") Or FoundStr.Length = 0 Then
                    _NextImg = FoundStr
                    NrofPagesFound = NrofPagesFound + 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts an expand button and its ExpandPanorama script into the original page at the
    ''' "&lt;!-- PL --&gt;" marker, and sets the first two arguments of the page's sizeImg call to
    ''' the panorama size. Nothing is written if the marker is missing or is the first text of the
    ''' page. If the marker is found but sizeImg is missing, a message is shown and the link is
    ''' still saved.
    ''' </summary>
    Private Sub AddPanLink(ByVal OrgHtmlPath As String, ByVal PanHtmlFile As String, ByVal Hstr As String, ByVal Wstr As String)
        Const MarkPANLINK As String = "<!-- PL -->"
        Const RestoreSPanLink As String = vbCrLf & "<script type=""text/javascript""> function ExpandPanorama() { window.location="""
        Const RestoreEPanLink As String = """ } </script>"
        Dim fs As IO.StreamReader, PageText As String, nrPos As Integer
        Dim EndPos As Integer, SearchStr As String, FoundStr As String
        Dim NewStr As String, fw As IO.StreamWriter

        If My.Computer.FileSystem.FileExists(OrgHtmlPath) Then
            fs = New IO.StreamReader(OrgHtmlPath)
            PageText = fs.ReadToEnd()
            fs.Close()
            nrPos = PageText.IndexOf(MarkPANLINK)
            If nrPos > 0 Then
                NewStr = "<a href=""javascript:ExpandPanorama()"" id=""expand""><img src=""[R]/expand.png"" alt=""Expand panorama"" title=""Expand panorama "">" _
                         & "</a>" & RestoreSPanLink
                ' The "[R]" in the image path becomes the resource folder, so the button image
                ' resolves relative to the page.
                NewStr = NewStr.Replace("[R]", _resPath)
                NewStr = NewStr & PanHtmlFile
                NewStr = NewStr & RestoreEPanLink
                PageText = PageText.Replace(MarkPANLINK, NewStr)
                ' sizeImg( 800,600,'x') style calls are handled. For "sizeImg(800,600,'x')", the
                ' second comma is at index 15, so FoundStr is ",'x')". With width 2400 and height
                ' 600 the call becomes "sizeImg(2400,600,'x')".
                nrPos = PageText.IndexOf("sizeImg(")
                If nrPos > 0 Then
                    EndPos = PageText.IndexOf(")", nrPos)
                    SearchStr = PageText.Substring(nrPos, EndPos - nrPos + 1)
                    EndPos = SearchStr.IndexOf(",")
                    EndPos = SearchStr.IndexOf(",", EndPos + 1)
                    FoundStr = SearchStr.Substring(EndPos, SearchStr.Length - EndPos)
                    NewStr = "sizeImg(" & Wstr & "," & Hstr & FoundStr
                    ' Every occurrence of the exact old call text is replaced, not only the first
                    ' one.
                    PageText = PageText.Replace(SearchStr, NewStr)
                Else
                    MsgBox(RM.GetString("vtxNoSetVal"), MsgBoxStyle.Critical)
                End If
                ' The reader on the same path was closed above. Opening the writer truncates the
                ' file, so it is opened only now that the new text is whole.
                fw = New IO.StreamWriter(OrgHtmlPath)
                fw.Write(PageText)
                fw.Close()
            End If
        Else
            MsgBox("File" & OrgHtmlPath & RM.GetString("vtxDoesNotExist"), MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Reads the entries of the panFiles block in the "'name'," form that AddPanFileLinkToJsFile
    ''' writes. With no panFiles header it returns True and an empty collection. A block with no
    ''' "];" runs past the end of the file and ends up in the Catch, returning False; the file is
    ''' closed on every path.
    ''' </summary>
    Private Function GetPanFiles(ByVal jsDataFile As String, ByVal panFiles As Specialized.StringCollection) As Boolean
        ' CurrentSlideFound here only means that the panFiles header has been found.
        Dim fileline As String, CurrentSlideFound As Boolean = False
        Dim msgStr As String
        Dim i As Integer

        Try
            Using jsReader As New IO.StreamReader(jsDataFile)
                ' Vind panFiles
                Do Until jsReader.EndOfStream Or CurrentSlideFound
                    fileline = Trim(jsReader.ReadLine)
                    CurrentSlideFound = (fileline = txt_var_panFiles)
                Loop
                If CurrentSlideFound Then
                    fileline = jsReader.ReadLine
                    Do Until fileline = txt_end_var
                        ' Each entry is assumed to start with the quote in its first column. The
                        ' quote is dropped and the text up to the next quote is kept, so
                        ' "'page3p.htm'," gives "page3p.htm" and "''," gives an empty string.
                        fileline = fileline.Substring(1)
                        i = fileline.IndexOf("'")
                        fileline = fileline.Substring(0, i)
                        panFiles.Add(fileline)
                        fileline = jsReader.ReadLine
                    Loop
                End If
            End Using
            Return True
        Catch ex As Exception
            msgStr = String.Format("GetPanFiles process failed: {0}", ex.ToString)
            frmMain.ShowAndLogLine(msgStr)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The wImg block must come before the hImg block, because the second search continues where
    ''' the first stopped. Entry lines are stored untrimmed, including their trailing commas. A
    ''' closing "];" may be indented; a block without one runs past the end of the file and ends up
    ''' in the Catch, returning False.
    ''' </summary>
    Private Function GetDimensions(ByVal jsDataFile As String, ByVal wImg As Specialized.StringCollection, ByVal hImg As Specialized.StringCollection) As Boolean
        Dim fileline As String, CurrentSlideFound As Boolean = False
        Dim msgStr As String

        Try
            Using jsReader As New IO.StreamReader(jsDataFile)
                Do Until jsReader.EndOfStream Or CurrentSlideFound
                    fileline = Trim(jsReader.ReadLine)
                    CurrentSlideFound = (fileline = txt_var_wImg)
                Loop
                If CurrentSlideFound Then
                    fileline = jsReader.ReadLine
                    ' The closing line is compared trimmed, but each entry is kept as read so that
                    ' UpdateDimensionsInJsFile can write it back unchanged.
                    Do Until fileline.Trim = txt_end_var
                        wImg.Add(fileline)
                        fileline = jsReader.ReadLine
                    Loop
                End If
                CurrentSlideFound = False
                ' The search for hImg goes on from the point where the wImg block ended; the
                ' reader is not rewound.
                Do Until jsReader.EndOfStream Or CurrentSlideFound
                    fileline = Trim(jsReader.ReadLine)
                    CurrentSlideFound = (fileline = txt_var_hImg)
                Loop
                If CurrentSlideFound Then
                    fileline = jsReader.ReadLine
                    Do Until fileline.Trim = txt_end_var
                        hImg.Add(fileline)
                        fileline = jsReader.ReadLine
                    Loop
                End If
                CurrentSlideFound = False
            End Using
            Return True
        Catch ex As Exception
            msgStr = String.Format("GetDimensions process failed: {0}", ex.ToString)
            frmMain.ShowAndLogLine(msgStr)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the JS data file with new wImg and hImg blocks. Lines before the wImg header are
    ''' copied. Everything from that header to the "];" after the hImg header is replaced by the two
    ''' blocks, and the remaining lines are copied after them. All copied lines are trimmed. Lines
    ''' that lay between the two original blocks are not carried over.
    ''' </summary>
    Private Function UpdateDimensionsInJsFile(ByVal jsDataFile As String, ByVal wImg As Specialized.StringCollection, ByVal hImg As Specialized.StringCollection) As Boolean
        Dim fileline As String, NewJsDat As String = ""
        Dim foundStart As Boolean = False
        Dim msgStr As String

        Try
            Dim jsReader As New IO.StreamReader(jsDataFile)
            ' Vind wImg
            Do Until jsReader.EndOfStream Or foundStart
                fileline = Trim(jsReader.ReadLine)
                foundStart = (fileline = txt_var_wImg)
                If foundStart = False Then
                    NewJsDat = NewJsDat & fileline & vbCrLf
                End If
            Loop
            ' Vind wImg, nu eigenlijk het eind er van
            foundStart = False
            Do Until jsReader.EndOfStream Or foundStart
                fileline = Trim(jsReader.ReadLine)
                foundStart = (fileline = txt_var_hImg)
            Loop
            foundStart = False
            Do Until jsReader.EndOfStream Or foundStart
                fileline = Trim(jsReader.ReadLine)
                foundStart = (fileline = txt_end_var)
            Loop
            ' Schrijf de nieuwe gegevens
            NewJsDat = NewJsDat & txt_var_wImg & vbCrLf
            Dim enumVariable As Specialized.StringEnumerator
            enumVariable = wImg.GetEnumerator()
            Do While (enumVariable.MoveNext() = True)
                NewJsDat = NewJsDat & enumVariable.Current & vbCrLf
            Loop
            NewJsDat = NewJsDat & txt_end_var & vbCrLf
            NewJsDat = NewJsDat & txt_var_hImg & vbCrLf
            enumVariable = hImg.GetEnumerator()
            Do While (enumVariable.MoveNext() = True)
                NewJsDat = NewJsDat & enumVariable.Current & vbCrLf
            Loop
            NewJsDat = NewJsDat & txt_end_var & vbCrLf
            ' Lees de overige gegevens die verder nog in jsDatafile staan
            Do While Not jsReader.EndOfStream
                fileline = Trim(jsReader.ReadLine)
                NewJsDat = NewJsDat & fileline & vbCrLf
            Loop
            jsReader.Close()
            ' The reader was closed first because this writer truncates the same file. The text is
            ' then written in a single step.
            Dim jsWriter As New IO.StreamWriter(jsDataFile)
            jsWriter.Write(NewJsDat)
            jsWriter.WriteLine()
            jsWriter.Close()
            Return True
        Catch ex As Exception
            msgStr = String.Format("AddPanFileLinkToJsFile process failed: {0}", ex.ToString)
            frmMain.ShowAndLogLine(msgStr)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps the file up to and including the panFiles header and replaces everything after it with
    ''' the given entries, each written as 'name', followed by "];" and an empty line. So the
    ''' panFiles block has to be the last thing in the file. Without a header, the whole file is
    ''' kept and a new block is added at the end.
    ''' </summary>
    Private Function AddPanFileLinkToJsFile(ByVal jsDataFile As String, ByVal panFiles As Specialized.StringCollection) As Boolean
        Dim fileline As String, NewJsDat As String = ""
        Dim panFilesFound As Boolean = False
        Dim msgStr As String

        Try
            Dim jsReader As New IO.StreamReader(jsDataFile)
            ' Copied lines are trimmed, so any indentation before the header is lost.
            Do Until jsReader.EndOfStream Or panFilesFound
                fileline = Trim(jsReader.ReadLine)
                NewJsDat = NewJsDat & fileline & vbCrLf
                panFilesFound = (fileline = txt_var_panFiles)
            Loop
            jsReader.Close()

            Dim jsWriter As New IO.StreamWriter(jsDataFile)
            If panFilesFound = False Then NewJsDat = NewJsDat & txt_var_panFiles & vbCrLf
            jsWriter.Write(NewJsDat)
            Dim enumVariable As Specialized.StringEnumerator
            enumVariable = panFiles.GetEnumerator()
            Do While (enumVariable.MoveNext() = True)
                jsWriter.WriteLine("'" & enumVariable.Current & "',")
            Loop
            jsWriter.WriteLine(txt_end_var)

            jsWriter.WriteLine()
            jsWriter.Close()
            Return True
        Catch ex As Exception
            msgStr = String.Format("AddPanFileLinkToJsFile process failed: {0}", ex.ToString)
            frmMain.ShowAndLogLine(msgStr)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records edtExtPanPage's URL as the panorama link of the current slide in slidePage.js, and
    ''' opens that URL afterwards when chkShowInBrowser is checked. It uses the same slide-name
    ''' lookup as MakeOnlyPanPicture and reports each failed step with a message.
    ''' </summary>
    Public Sub AddExtPanPage()
        Dim ImgNameFound As Boolean, ImgNr As Integer, PanNr As Integer
        Dim ImgFiles As New Specialized.StringCollection, panFiles As New Specialized.StringCollection
        Dim ImgFileSpec As String, jsFile As String

        jsFile = IO.Path.GetDirectoryName(_OneSlidePageURL)
        ImgNr = 0
        jsFile = IO.Path.Combine(jsFile, slidePageParSS4)
        If IO.File.Exists(jsFile) Then
            ImgNameFound = frmMain.GetSlideImageNames(jsFile, ImgFiles)
            If ImgNameFound = True Then
                ImgFileSpec = IO.Path.GetFileName(PictureFileSpec)
                ImgFileSpec = "slides/" & ImgFileSpec
                ImgFileSpec = ImgFileSpec.Replace(" ", "%20")
                ImgNr = ImgFiles.IndexOf(ImgFileSpec)
                If ImgNr < 0 Then
                    MsgBox("AddEXtPanPage: can't find the slide in " & jsFile)
                ElseIf GetPanFiles(jsFile, panFiles) Then
                    ' A file without a panFiles block gets one empty entry per slide, so the slide
                    ' index below can be written directly into the list.
                    If panFiles.Count = 0 Then
                        For PanNr = 0 To ImgFiles.Count - 1
                            panFiles.Add("")
                        Next
                    End If
                    panFiles.Item(ImgNr) = edtExtPanPage.Text
                    If AddPanFileLinkToJsFile(jsFile, panFiles) Then
                        If chkShowInBrowser.Checked Then
                            Process.Start(edtExtPanPage.Text)
                        End If
                    Else
                        MsgBox("AddEXtPanPage: problem with AddPanFileLinkToJsFile")
                    End If
                Else
                    MsgBox("AddEXtPanPage: problem with GetPanFiles")
                End If
            Else
                MsgBox("AddEXtPanPage: problem with GetSlideImageNames")
            End If
        Else
            MsgBox("AddEXtPanPage, js file does not exist: " & jsFile)
        End If
    End Sub

    ''' <summary>
    ''' Builds the panorama page in lblDstFile from a template, after first linking it from the
    ''' album. On the per-page path it patches the original page (or copies the res folder when no
    ''' slides folder is used). On the one-slide path it records the page in the panFiles array of
    ''' the JS data file and returns early if that fails. It then fills the template placeholders,
    ''' optionally copies the script, and saves the resized picture when a slides folder is used.
    ''' </summary>
    Public Sub MakeHtmlFile()
        Dim Exif As New ExifWorks(_PictureFileSpec)
        Dim PageText As String, DirPath As String
        Dim fr As IO.StreamReader, fw As IO.StreamWriter
        Dim Lval As Integer, NewStr As String
        Dim ImgFiles As New Specialized.StringCollection, ImgNameFound As Boolean
        Dim JsFileUpdated As Boolean, ImgNr As Integer, jsFile As String
        Dim panFiles As New Specialized.StringCollection
        Dim OneSlidePage As Boolean = False, DstFile As String
        Dim KmlFileName As String
        Dim PanImgWidth As Integer

        Me.Cursor = Cursors.WaitCursor

        ' For example, an AspectRatio of 4.0 at a height of 600 gives a width of 2400. Both
        ' AddPanLink and the [W] placeholder use this value.
        PanImgWidth = _AspectRatio * CInt(edtHeight.Text)

        DstFile = lblDstFile.Text
        If OneSlidePageURL.Length = 0 Then
            If _UseSlidesFolder Then
                AddPanLink(_FileSpec, IO.Path.GetFileName(DstFile), edtHeight.Text, PanImgWidth.ToString)
            Else
                _resPath = "res"
                Dim sourcePath As String
                Dim tPath As String
                ' Without a slides folder, the program's own res folder is copied next to the page
                ' (overwriting files already there), so "res" links resolve.
                sourcePath = IO.Path.Combine(Application.StartupPath, "res")
                tPath = IO.Path.Combine(IO.Path.GetDirectoryName(DstFile), "res")
                My.Computer.FileSystem.CopyDirectory(sourcePath, tPath, True)
            End If
            ImgNr = _PhotoIndex
        Else
            ' By default the data file has the page's own name with a .js extension.
            jsFile = IO.Path.ChangeExtension(_OneSlidePageURL, "js")
            If IO.Path.GetFileNameWithoutExtension(_OneSlidePageURL) = "index" Then
                'SS4 is in use
                OneSlidePage = True
                jsFile = IO.Path.GetDirectoryName(DstFile)
                ' The path is cut at the last "slides" and slidePage.js is appended. For
                ' "C:\album\slides" the index is 9, which gives "C:\album\slidePage.js".
                Lval = jsFile.LastIndexOf("slides")       ' Find last occurance of "slides"
                If Lval > 0 Then
                    jsFile = jsFile.Substring(0, Lval) & slidePageParSS4
                Else
                    MsgBox("MakeHtmlFile: problem with SS4 skin")
                    Exit Sub
                End If
            End If
            ImgNameFound = frmMain.GetSlideImageNames(jsFile, ImgFiles)
            If ImgNameFound = True Then
                Dim ImgFileSpec As String = IO.Path.GetFileName(PictureFileSpec)
                If OneSlidePage Then
                    ImgFileSpec = "slides/" & ImgFileSpec
                End If
                ' The name is tried as it is first, then with spaces encoded as %20.
                ImgNr = ImgFiles.IndexOf(ImgFileSpec)
                If ImgNr < 0 Then
                    ImgFileSpec = ImgFileSpec.Replace(" ", "%20")
                    ImgNr = ImgFiles.IndexOf(ImgFileSpec)
                End If
                If ImgNr < 0 Then
                    MsgBox("MakeHtmlFile: cannot find the slide")
                    Exit Sub
                End If
            Else
                MsgBox("MakeHtmlFile: problem with GetSlideImageNames")
                Exit Sub
            End If
            If GetPanFiles(jsFile, panFiles) Then
                If panFiles.Count = 0 Then
                    For Lval = 0 To ImgFiles.Count - 1
                        panFiles.Add("")
                    Next
                End If
                ' On the one-slide path, the entry is written relative to the folder that holds
                ' slidePage.js, so it gets the "slides/" prefix.
                If OneSlidePage Then
                    panFiles.Item(ImgNr) = "slides/" & IO.Path.GetFileName(DstFile)
                Else
                    panFiles.Item(ImgNr) = IO.Path.GetFileName(DstFile)
                End If
                JsFileUpdated = AddPanFileLinkToJsFile(jsFile, panFiles)
            End If
            ' JsFileUpdated stays False when GetPanFiles fails.
            If JsFileUpdated = False Then
                Exit Sub
            End If
        End If

        DirPath = IO.Path.GetDirectoryName(DstFile)
        My.Settings.AlbumFolder = DirPath

        ' The template is chosen by the 360-degree checkbox and the UI language. All four template
        ' files are read from the program folder.
        If chk360DegreesPanorama.Checked Then
            If _Dutch Then
                fr = New IO.StreamReader(IO.Path.Combine(Windows.Forms.Application.StartupPath, "Pan360.htm"))
            Else
                fr = New IO.StreamReader(IO.Path.Combine(Windows.Forms.Application.StartupPath, "Pan360En.htm"))
            End If
        Else
            If _Dutch Then
                fr = New IO.StreamReader(IO.Path.Combine(Windows.Forms.Application.StartupPath, "Pan.htm"))
            Else
                fr = New IO.StreamReader(IO.Path.Combine(Windows.Forms.Application.StartupPath, "PanEn.htm"))
            End If
        End If
        ' The destination file is created or emptied before the template is read.
        fw = New IO.StreamWriter(DstFile)
        PageText = fr.ReadToEnd()
        fr.Close()

        ' Placeholders: [D] description, [N]/[P] next and previous page, [S] picture file, [H]
        ' height, [W] width, [G] link cell, [J] script file or URL, [R] resource folder. The NEXT
        ' and PREV markers get a localized label only when the matching link exists.
        PageText = PageText.Replace("[D]", edtDescription.Text)
        PageText = PageText.Replace("[N]", _NextImg)
        If _NextImg.Length > 0 Then
            PageText = PageText.Replace("<!-- NEXT -->", RM.GetString("vtxNextPH"))
        Else
            PageText = PageText.Replace("<!-- NEXT -->", "&nbsp;")
        End If
        PageText = PageText.Replace("[P]", _PreviousImg)
        If _PreviousImg.Length > 0 Then
            PageText = PageText.Replace("<!-- PREV -->", RM.GetString("vtxPrevPH"))
        Else
            PageText = PageText.Replace("<!-- PREV -->", "&nbsp;")
        End If
        ' A one-slide page is closed through the album's closeSlide function instead of closing
        ' the browser window.
        If OneSlidePage Then
            PageText = PageText.Replace("[C]", _ClosePage)
            PageText = PageText.Replace("window.close()", "closeSlide()")
        End If

        PageText = PageText.Replace("[S]", _PictureFile)
        PageText = PageText.Replace("[H]", edtHeight.Text)
        If GoogleEarthPossible And chkGoogleLink.Checked Then
            KmlFileName = ""
            ' The KML name is built from the page name. "pano3p.htm" becomes "pano3p.kml", and an
            ' ".html" page has its ".html" replaced. The link opens the file name that is
            ' returned.
            If IO.Path.GetExtension(DstFile).ToLower = ".htm" Then
                KmlFileName = frmMain.MakeGoogleEarthFile(Exif, DstFile.Replace(".htm", ".kml"))
            Else
                KmlFileName = frmMain.MakeGoogleEarthFile(Exif, DstFile.Replace(".html", ".kml"))
            End If
            Dim HtmlLink As String
            HtmlLink = "<a href=""javascript:OpenGoogleEarth()""><img src="""
            HtmlLink = HtmlLink & _resPath & "/google-earth.png"" alt=""" & RM.GetString("vtxShowInGoogleEarth") & """ title=""" & RM.GetString("vtxShowInGoogleEarth") & """></a>"
            HtmlLink = HtmlLink & vbCrLf & "<script type=""text/javascript""> function OpenGoogleEarth() { window.open(""@1"", """",""""); } </script>"
            NewStr = HtmlLink.Replace("@1", KmlFileName)
            ' The replacement closes the current table cell and opens a 60-pixel one for the
            ' second map link, so the [G] placeholder has to sit inside a table cell of the
            ' template.
            NewStr = NewStr & "</td>" & vbCrLf & "<td style=""width:60px"">" & frmMain.MakeGoogleMapsLink(_resPath, PictureFileSpec, False)
            PageText = PageText.Replace("[G]", NewStr)
        Else
            PageText = PageText.Replace("[G]", "&nbsp;")
        End If
        PageText = PageText.Replace("[W]", PanImgWidth.ToString)
        If rbCopyScriptFile.Checked Then
            ' The page refers to a local copy of the script. A copy cancelled in the file dialog
            ' shows its message, and the page is still written.
            PageText = PageText.Replace("[J]", "panoramascripts.js")        ' "J"= javascript (file or URL)
            ' Copy the JS file else it won't automatically be placed into the Synchronization Folder
            Try
                My.Computer.FileSystem.CopyFile(IO.Path.Combine(Windows.Forms.Application.StartupPath, "panoramascripts.js"),
                                                IO.Path.Combine(DirPath, "panoramascripts.js"),
                                                Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs)
            Catch ex As OperationCanceledException
                MsgBox(ex.Message)
            End Try
        Else
            PageText = PageText.Replace("[J]", edtPanoramascriptsURL.Text)
        End If
        PageText = PageText.Replace("[R]", _resPath)

        fw.Write(PageText)
        fw.Close()

        If _UseSlidesFolder Then
            ' The resized picture keeps its name and is saved in the page folder, next to the page
            ' that refers to it through [S].
            If Exif.SmallerImageDataSaved(IO.Path.Combine(DirPath, _PictureFile), edtQuality.Text, edtHeight.Text) = False Then
                MsgBox(Exif.ErrorMsg)
            End If
        End If

        If chkShowInBrowser.Checked Then
            Process.Start(DstFile)
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnHelpMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpMain.Click
        frmMain.ShowHelpfile("Panorama")
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Only the two-letter code "nl" selects the Dutch templates; every other culture uses the
        ' English ones.
        _Dutch = (Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName = "nl")
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Refuses to turn on the external link while no URL is entered. While it is on, the picture,
    ''' script and link options are disabled. Setting Checked to False raises this handler again,
    ''' which turns them back on.
    ''' </summary>
    Private Sub chkExtPanPage_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExtPanPage.CheckStateChanged
        If chkExtPanPage.Checked Then
            If edtExtPanPage.Text.Length = 0 Then
                MsgBox(String.Format(RM.GetString("vtxNoURLPan")), MsgBoxStyle.Exclamation)
                chkExtPanPage.Checked = False
            Else
                gbJpegFile.Enabled = False
                gbScriptFile.Enabled = False
                chkGoogleLink.Enabled = False
            End If
        Else
            gbJpegFile.Enabled = True
            gbScriptFile.Enabled = True
            chkGoogleLink.Enabled = GoogleEarthPossible
        End If
    End Sub

    Private Sub chkNoPanWebPage_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNoPanWebPage.CheckStateChanged
        CheckNoPanWebpageSetting()
        ' Stored immediately, unlike the settings that OK_Button_Click saves, so the choice is
        ' kept even when the dialog is cancelled.
        My.Settings.NoPanWebPage = chkNoPanWebPage.Checked
    End Sub
End Class
