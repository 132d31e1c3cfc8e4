Option Explicit On
Option Infer On
Imports System.IO
Imports System.Xml
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim NewFileSpec As String
        ' True when any option needs a shooting date: the file date, or a name with date and
        ' number or date and time.
        Dim Changing As Boolean = chkChangeFileDate.Checked Or rbAddDateNr.Checked Or rbAddDateTime.Checked
        Dim EW As ExifWorks = Nothing
        Dim DateTimeOrg As DateTime
        Dim DateTimeChanged As DateTime
        Dim DatumTijdOpNaam As Boolean
        Dim DatumTijdOpNaamGeprobeerd As Boolean = False
        Dim ExpDatumTijdStr As String = ""
        Dim MsgStr As String = ""
        Dim NewFileName As String = ""
        Dim ScreenMsg As String
        Dim InitNr As Integer = CInt(edtInitNr.Text)
        Dim FileNr As Integer
        Dim HuidigeInitNr As Integer
        Dim AantalCijfers As Integer
        Dim HuidigeInitNrString As String = ""
        Dim IsJPG As Boolean
        Dim CanSave As Boolean
        Dim ValidExifData As Boolean = False
        Dim HasChanged As Boolean
        Dim ExtStr As String = ""
        ' Metadata edits that need no date; together with the date options they decide whether
        ' there is anything to do.
        Dim ChangingAux As Boolean = chkRemoveUnwantedText.Checked Or chkChangeAuthor.Checked Or chkChangeCopyright.Checked
        Dim LogStr As String = ""
        Dim Fail As Boolean = False
        Dim DescrLength As Integer = 0
        '___________________________begin van code
        If _Busy Then
            ' A click during a running batch is ignored.
            Exit Sub
        End If

        If rbAddNothing.Checked And Not chkChangeFileDate.Checked And Not ChangingAux Then
            MsgBox(RM.GetString("vtxNothingToDo"),
                   MsgBoxStyle.Information)
            Exit Sub
        End If
        ' LogStr is built from resource phrases only for the confirmation shown for large batches;
        ' it is reused later for file-date errors.
        If rbAddNothing.Checked And chkChangeFileDate.Checked Then
            LogStr = RM.GetString("vtxDatumOnly")
        ElseIf chkChangeFileDate.Checked And Not rbAddNothing.Checked Then
            LogStr = RM.GetString("vtxDatumAndFilename")
        ElseIf Not rbAddNothing.Checked And Not chkChangeFileDate.Checked Then
            LogStr = RM.GetString("vtxFileNameOnly")
        End If

        If ChangingAux Then
            If LogStr.Length > 0 Then
                LogStr = String.Format("{0}{1}{2}", LogStr, RM.GetString("vtxAnd"), RM.GetString("vtxAux"))
            Else
                LogStr = RM.GetString("vtxAux")
            End If
        End If

        ' UBound is the last index, so the confirmation appears from 52 files on, and UBound + 1
        ' is the file count shown.
        If UBound(_Files) > 50 Then
            LogStr = String.Format(RM.GetString("vtxCorrectAllFiles"), LogStr, UBound(_Files) + 1)
            If MsgBox(LogStr, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information) <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If
        btnStop.Enabled = True
        ' _Busy blocks a second start, and _EscKey is cleared so an old stop request does not end
        ' this run at once.
        _Busy = True
        _EscKey = False
        If SrcFolderHasImages(_WorkingDir) Then
            txtMemo.Clear()
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Sets the width all numbers are zero-padded to, taken from the highest number the batch
        ' can reach: start 1 with 120 files gives 120, so width 3 and the first name uses "001".
        HuidigeInitNr = InitNr + UBound(_Files)
        AantalCijfers = HuidigeInitNr.ToString.Length

        For FileNr = 0 To UBound(_Files)
            ScreenMsg = "File " & Path.GetFileName(_Files(FileNr))
            NewFileSpec = ""
            ExtStr = Path.GetExtension(_Files(FileNr)).ToLower
            IsJPG = (ExtStr = ".jpg" Or ExtStr = ".jpeg")
            DatumTijdOpNaam = False
            HasChanged = False
            ' Files with extension .db are skipped entirely: no metadata read, no date, no rename.
            CanSave = ExtStr <> ".db"
            If CanSave Then
                Try
                    ' A file that cannot be opened as an image is logged, and CanSave = False
                    ' skips the rest of its steps.
                    EW = New ExifWorks(_Files(FileNr))
                Catch ex As Exception
                    LogLine(String.Format(RM.GetString("vtxInvFormat"), Path.GetFileName(_Files(FileNr))))
                    CanSave = False
                    If EW IsNot Nothing Then
                        EW.Dispose()
                    End If
                End Try
            End If

            If CanSave Then
                If IsJPG Then
                    If chkRemoveUnwantedText.Checked Then
                        ' The length is taken before cleanup, so a removed control character or
                        ' trimmed space counts as a change to save.
                        DescrLength = EW.Description.Length
                        Dim NewDescr As String = ""
                        Dim i As Integer
                        Dim c As Char
                        For i = 0 To EW.Description.Length - 1
                            c = EW.Description.Chars(i)
                            If Not Char.IsControl(c) Then
                                NewDescr += c
                            End If
                        Next
                        EW.Description = Trim$(NewDescr)
                        If EW.Description.Length <> DescrLength Then
                            HasChanged = True
                        End If
                        ' An empty search text removes nothing; it would be found in every string.
                        If edtRemoveInDescr.Text.Length > 0 AndAlso EW.Description.IndexOf(edtRemoveInDescr.Text) >= 0 Then
                            ' The whole description is cleared, not only the matched text.
                            EW.Description = ""
                            LogLine(String.Format(RM.GetString("vtxTextRemoved"), ScreenMsg, edtRemoveInDescr.Text))
                            HasChanged = True
                        End If
                    End If
                    If chkChangeAuthor.Checked And EW.Artist <> edtAuthor.Text Then
                        LogLine(String.Format(RM.GetString("vtxAuthorChanged"), ScreenMsg, EW.Artist, edtAuthor.Text))
                        EW.Artist = edtAuthor.Text
                        HasChanged = True
                    End If
                    If chkChangeCopyright.Checked And EW.Copyright <> edtCopyright.Text Then
                        LogLine(String.Format(RM.GetString("vtxCopyrightChanged"), ScreenMsg, EW.Copyright, edtCopyright.Text))
                        EW.Copyright = edtCopyright.Text
                        HasChanged = True
                    End If
                End If
                If Changing Then
                    ' An EXIF date that is present and converts is used as is; otherwise
                    ' DateTimeEntered is asked for one.
                    ValidExifData = EW.DateTimeOrgStr.Length > 0
                    If ValidExifData And ExifWorks.ValidDateTimeStringConverted(EW.DateTimeOrgStr, DateTimeOrg) Then
                        ExpDatumTijdStr = EW.DateTimeOrgStr
                    ElseIf DateTimeEntered(_Files(FileNr), EW.Image, ExpDatumTijdStr, DatumTijdOpNaamGeprobeerd) Then
                        If IsJPG Then
                            EW.DateTimeOrgStr = ExpDatumTijdStr
                            HasChanged = True
                        End If
                        LogLine(String.Format(RM.GetString("vtxExpDateEntered"), ScreenMsg, ExpDatumTijdStr))
                        ValidExifData = True
                        ' Converts the entered string into DateTimeOrg for the file-date step; the
                        ' Boolean result is not used.
                        ExifWorks.ValidDateTimeStringConverted(ExpDatumTijdStr, DateTimeOrg)
                    Else
                        ' Once DateTimeEntered has set DatumTijdOpNaamGeprobeerd, a missing date
                        ' ends the whole batch; before that, only this file goes without a date.
                        If DatumTijdOpNaamGeprobeerd Then
                            LogLine(String.Format(RM.GetString("vtxNoExpDateEnteredStopped"), ScreenMsg))
                            EW.Dispose()
                            Exit For
                        Else
                            LogLine(String.Format(RM.GetString("vtxNoExpDateEntered"), ScreenMsg))
                        End If
                        HasChanged = False
                        ' A malformed date is no date: neither file date nor name takes one.
                        ValidExifData = False
                    End If
                End If
                If HasChanged Then
                    ' A failed save is logged; when ExifDataSaved also sets Fail, the batch stops,
                    ' and otherwise it moves on.
                    If Not ExifDataSaved(EW, _Files(FileNr), Fail) Then
                        LogLine(String.Format(RM.GetString("vtxSaveError"), ScreenMsg))
                        If Fail Then
                            LogLine(RM.GetString("vtxAborted"))
                            Exit For
                        End If
                    End If
                Else
                    ' Only this unchanged path disposes EW in this method.
                    EW.Dispose()
                End If

                ' The file date is set only with a valid date, and only when it differs, so equal
                ' files are neither touched nor logged.
                If chkChangeFileDate.Checked And ValidExifData Then
                    DateTimeChanged = File.GetLastWriteTime(_Files(FileNr))
                    If DateTimeOrg <> DateTimeChanged Then
                        LogStr = ""
                        Try
                            ' On failure the error is shown in a box and logged in place of the
                            ' success line.
                            File.SetLastWriteTime(_Files(FileNr), DateTimeOrg)
                        Catch ex As Exception
                            LogStr = String.Format(RM.GetString("vtxErrorLastWriteTime"), ScreenMsg, DateTimeOrg) & vbNewLine & ex.Message
                            MsgBox(LogStr, MsgBoxStyle.OkOnly)
                        End Try
                        If LogStr.Length > 0 Then
                            LogLine(LogStr)
                        Else
                            LogLine(String.Format(RM.GetString("vtxLastWriteDate"), ScreenMsg, DateTimeChanged, DateTimeOrg))
                        End If
                    End If
                End If

                If rbAddDateTime.Checked And ValidExifData Then
                    ' Slices an EXIF date of the form "YYYY:MM:DD HH:MM:SS" into "YYMMDD_HHMM" by
                    ' fixed positions.
                    NewFileSpec = ExpDatumTijdStr.Substring(2, 2) & ExpDatumTijdStr.Substring(5, 2) _
                        & ExpDatumTijdStr.Substring(8, 2) & "_" & ExpDatumTijdStr.Substring(11, 2) & ExpDatumTijdStr.Substring(14, 2)
                Else
                    ' Zero-pads the current counter to the batch width, for example 7 with width 3
                    ' gives "007". This also runs when date-time naming is chosen but the date is
                    ' invalid.
                    HuidigeInitNrString = InitNr.ToString
                    While HuidigeInitNrString.Length < AantalCijfers
                        HuidigeInitNrString = "0" & HuidigeInitNrString
                    End While
                End If
                ' Date plus number: the name starts as "YYMMDD_" and the number part depends on
                ' the options below.
                If rbAddDateNr.Checked And ValidExifData Then
                    NewFileSpec = ExpDatumTijdStr.Substring(2, 2) & ExpDatumTijdStr.Substring(5, 2) _
                        & ExpDatumTijdStr.Substring(8, 2) & "_"
                    ' The counter is appended and advanced, and the box shows the next start value
                    ' so a later run can continue from it.
                    If chkRaiseInitNr.Checked Then
                        NewFileSpec &= HuidigeInitNrString
                        InitNr += 1
                        edtInitNr.Text = InitNr.ToString
                    Else
                        ' Without raising, replace mode lets ValidSeqNr rewrite NewFileSpec from
                        ' the old name. On failure the name is cleared so no rename happens.
                        ' DatumTijdOpNaam then skips prefix, postfix and position.
                        If rbReplace.Checked Then
                            Dim AlteredFileName As String = NewFileSpec
                            If Not ValidSeqNr(_Files(FileNr), InitNr, AantalCijfers, AlteredFileName,
                                              NewFileSpec, MsgStr) Then
                                LogLine(String.Format(RM.GetString("vtxRenameError") & vbNewLine & "{2}",
                                                      ScreenMsg, AlteredFileName, MsgStr))
                                NewFileSpec = ""
                            End If
                            DatumTijdOpNaam = True
                        End If
                    End If
                End If
                ' Number only: InitNr advances for every file so each gets the next number, but
                ' the box is updated only when raising is checked.
                If rbAddNr.Checked Then

                    NewFileSpec = HuidigeInitNrString
                    InitNr += 1
                    If chkRaiseInitNr.Checked Then
                        edtInitNr.Text = InitNr.ToString
                    End If
                End If

                ' An empty spec means no rename, for example a file without a valid date or a
                ' failed replace.
                If NewFileSpec.Length > 0 Then
                    If Not DatumTijdOpNaam Then
                        ' Postfix is added before prefix, then the old base name goes after or
                        ' before. Prefix "A", number "001", postfix "B", old name "img" with front
                        ' placement gives "A001Bimg".
                        If Trim(edtPostFix.Text).Length > 0 Then
                            NewFileSpec += Trim(edtPostFix.Text)
                        End If
                        If Trim(edtPreFix.Text).Length > 0 Then
                            NewFileSpec = Trim(edtPreFix.Text) & NewFileSpec
                        End If
                        If rbFront.Checked Then
                            NewFileSpec += Path.GetFileNameWithoutExtension(_Files(FileNr))
                        ElseIf rbBehind.Checked Then
                            NewFileSpec = Path.GetFileNameWithoutExtension(_Files(FileNr)) & NewFileSpec
                        End If
                    End If

                    ' FileReNamedAutomatically returns the final name in NewFileName and any error
                    ' text in MsgStr.
                    If FileReNamedAutomatically(_Files(FileNr), NewFileSpec, NewFileName, MsgStr) Then
                        LogLine(String.Format(txtRenamed, ScreenMsg, NewFileName))
                    Else
                        LogLine(String.Format(RM.GetString("vtxRenameError") & vbNewLine & "{2}", ScreenMsg, NewFileSpec, MsgStr))
                    End If
                End If
            End If

            ' DoEvents lets a stop click or Esc key set _EscKey between files. Clearing it keeps
            ' the next run from stopping at once.
            My.Application.DoEvents()
            If _EscKey Then
                _EscKey = False
                LogLine(RM.GetString("vtxAborted"))
                Exit For
            End If
        Next

        txtMemo.AppendText("_______________________________________")
        txtMemo.AppendText(vbNewLine)


        ' Every Exit For above ends here, so the cursor, stop button and _Busy are restored
        ' whichever way the loop ended.
        Me.Cursor = Cursors.Default
        btnStop.Enabled = False
        ' Refreshes with the folder from settings rather than _WorkingDir.
        SrcFolderHasImages(My.Settings.WorkingDir)
        _Busy = False

    End Sub

    Private Sub edtFileMask_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtFileMask.Validated
        ' Applies an edited file mask to the source folder.
        SrcFolderHasImages(_WorkingDir)
    End Sub


    Private Sub puLogExifData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles puLogExifData.Click
        ' Logs the full EXIF text of the selected photo between start and end markers, then
        ' releases the file.
        Dim EW As New ExifWorks(_Files(_Index))
        LogLine(String.Format(RM.GetString("vtxStartExifLog"), My.Computer.FileSystem.GetName(_Files(_Index))))
        LogLine(EW.ToString)
        LogLine(txtEndExifLog)
        EW.Dispose()
    End Sub

    Private Sub OpenFileDialog1_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenFileDialog1.HelpRequest
        ShowHelpfile("DataBronFolder")
    End Sub

    ''' <summary>
    ''' Opens MakePanoramaForm for the selected photo. It fills the form with the album page name,
    ''' resource path and previous/next slide links, and returns True only when the dialog ends with
    ''' OK. Without a valid album it may make a stand-alone test page beside the photo.
    ''' </summary>
    Private Function WebPageMade() As Boolean
        Dim HtmlFileSpec As String = ""
        Dim ResPath As String = ""
        Dim imgFileSpec As String = ""
        Dim PhotoName As String = Path.GetFileName(_Files(_Index))
        Dim SlideImgNames As New Specialized.StringCollection
        Dim SlideShowScriptFile As String = ""
        Dim MakeSlideShowPage As Boolean = True
        Dim MakeFile As New MakePanoramaForm

        MakeFile.Description = edtDescr.Text
        MakeFile.AspectRatio = _AspectRatio

        If Not ValidAlbumFolder(PhotoName, imgFileSpec, HtmlFileSpec) Then
            ' imgFileSpec equals the current photo when the user picked that photo itself outside
            ' a slides folder. Yes then makes a stand-alone page; No and Cancel both end without a
            ' page.
            If imgFileSpec = _Files(_Index) Then
                If MsgBox(RM.GetString("vtxTestpanorama"), MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    MakeSlideShowPage = False
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End If
        If MakeSlideShowPage Then
            ' The album page has the photo's name with the index-page extension found by
            ' ValidAlbumFolder.
            imgFileSpec = Path.ChangeExtension(imgFileSpec, _AlbumFileExtension)
            ResPath = GetResFolder(HtmlFileSpec)
        Else
            imgFileSpec = Path.ChangeExtension(_Files(_Index), ".html")
            ResPath = ""
        End If
        MakeFile.FileSpec = imgFileSpec
        MakeFile.PictureFileSpec = _Files(_Index)
        MakeFile.PreviousImg = ""
        MakeFile.NextImg = ""
        MakeFile.ImgCount = _Files.Length
        MakeFile.UseSlidesFolder = MakeSlideShowPage

        If MakeSlideShowPage Then
            MakeFile.OneSlidePageURL = HtmlFileSpec
            ' Slide links take the form "page?N", where N is the zero-based position of the photo
            ' in the slide list.
            Dim OneSlideBaseName As String = Path.GetFileName(HtmlFileSpec) & "?"

            SlideShowScriptFile = Path.GetDirectoryName(HtmlFileSpec) & "\" & slidePageParSS4

            ' If the slide list cannot be read, no page is made.
            If GetSlideImageNames(SlideShowScriptFile, SlideImgNames) Then
                Dim FileIdsIndex As Integer = SlideImgNames.IndexOf(PhotoName)
                If FileIdsIndex < 0 Then
                    ' Names in the list may hold spaces encoded as %20, so the encoded form is
                    ' tried next. The encoded name is also used for the "slides/" search.
                    PhotoName = PhotoName.Replace(" ", "%20")
                    FileIdsIndex = SlideImgNames.IndexOf(PhotoName)
                End If
                If FileIdsIndex < 0 Then
                    FileIdsIndex = SlideImgNames.IndexOf("slides/" & PhotoName)
                    If Not (ResPath.IndexOf("http://") = 0 Or ResPath.IndexOf("/") = 0) Then
                        ResPath = "../" & ResPath
                    End If
                    OneSlideBaseName = "../" & OneSlideBaseName
                    MakeFile.ClosePage = OneSlideBaseName & "-1"
                End If

                If FileIdsIndex < 0 Then
                    ShowAndLogLine("WebPageMade error, not found: " & PhotoName)
                    Return False
                Else
                    MakeFile.PhotoIndex = _Index
                    ' With 5 slides and the photo at index 4, there is no next link and the
                    ' previous link is "page?3"; index 0 gets no previous link.
                    If FileIdsIndex < SlideImgNames.Count - 1 Then
                        MakeFile.NextImg = OneSlideBaseName & (FileIdsIndex + 1).ToString
                    Else
                        MakeFile.NextImg = ""
                    End If
                    If FileIdsIndex > 0 Then
                        MakeFile.PreviousImg = OneSlideBaseName & (FileIdsIndex - 1).ToString
                    Else
                        MakeFile.PreviousImg = ""
                    End If
                End If
            Else
                Return False
            End If
        End If
        MakeFile.resPath = ResPath
        ' The Google Earth option is offered only when the photo shows a GPS position and the site
        ' map folder exists.
        MakeFile.GoogleEarthPossible = lblGPS.Text.Length > 0 And My.Computer.FileSystem.DirectoryExists(My.Settings.SiteMap)

        Dim Result As DialogResult = MakeFile.ShowDialog()
        ' The form is disposed as soon as its result is read.
        MakeFile.Dispose()
        If Result = System.Windows.Forms.DialogResult.OK Then
            If MakeSlideShowPage Then
                ' After a slide-show page, _FirstTime is False, so ValidAlbumFolder later reuses
                ' the saved album folder without a dialog.
                _FirstTime = False
            End If
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub puWebpage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles puWebpage.Click
        WebPageMade()
    End Sub

    ''' <summary>
    ''' Finds the album slides folder and its index page. It returns the chosen image in imgFileSpec
    ''' and the index page in htmlFileSpec, and saves the folder in settings and the page extension
    ''' in _AlbumFileExtension. It reuses the saved folder when the default file exists there after
    ''' the first page; otherwise it asks through the dialog.
    ''' </summary>
    Public Function ValidAlbumFolder(DefaultFileName As String, ByRef imgFileSpec As String, ByRef htmlFileSpec As String) As Boolean
        Dim Foldername As String = ""
        Dim BaseOfFileName As String = ""
        Dim FileNr As Integer
        Dim ValidFile As Boolean = False
        Dim HtmlFileExt As String = "html"
        Dim DefFileExist As Boolean = False
        '______________________________________
        If DefaultFileName.Length > 0 And Not _FirstTime Then
            ' Reuse requires a default name, a page made earlier in this session, and the file
            ' already present in the saved folder.
            imgFileSpec = Path.Combine(My.Settings.AlbumFolder, DefaultFileName)
            DefFileExist = My.Computer.FileSystem.FileExists(imgFileSpec)
        End If

        If DefFileExist Then
            Foldername = My.Settings.AlbumFolder
        Else
            imgFileSpec = ""
            With OpenFileDialog1
                If DefaultFileName.Length > 0 Then
                    ' With a default name the filter shows only that file, so the user can pick
                    ' just the matching slide.
                    .Filter = String.Format(RM.GetString("vtxAlbumPhotoFilter"),
                                            DefaultFileName, DefaultFileName)
                Else
                    .Filter = String.Format(RM.GetString("vtxAlbumPhotoFilter"),
                                            "*.jpg", "*.jpg")
                End If
                .Title = RM.GetString("vtxAlbumfolder")

                ' Starts browsing in the saved album folder when it exists, otherwise in the
                ' working folder.
                If My.Settings.AlbumFolder.Length = 0 Or Not My.Computer.FileSystem.DirectoryExists(My.Settings.AlbumFolder) Then
                    .InitialDirectory = _WorkingDir
                Else
                    .InitialDirectory = My.Settings.AlbumFolder
                End If
                .FileName = ""
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Foldername = Path.GetDirectoryName(.FileName)
                    imgFileSpec = .FileName
                    ' The chosen file must sit in a folder whose path contains a separator and "slides"
                    ' after the first character, such as "\slides" on Windows.
                    ValidFile = Foldername.LastIndexOf(Path.DirectorySeparatorChar & "slides") > 0
                    If Not ValidFile Then
                        MsgBox(String.Format(RM.GetString("vtxInvalidSlidesFolder"), Foldername), MsgBoxStyle.Exclamation)
                        Return ValidFile
                    End If

                    ' The picked file must share its base name with a loaded file. Extensions are
                    ' ignored, so an album copy in another format still matches.
                    BaseOfFileName = Path.GetFileNameWithoutExtension(.FileName)
                    For FileNr = 0 To UBound(_Files)
                        If BaseOfFileName = Path.GetFileNameWithoutExtension(_Files(FileNr)) Then
                            ValidFile = True
                            Exit For
                        End If
                    Next
                    If Not ValidFile Then
                        MsgBox(String.Format(RM.GetString("vtxMissingJPEGfile"), .FileName), MsgBoxStyle.Exclamation)
                        Return ValidFile
                    End If
                Else
                    Return False
                End If

            End With
        End If

        ' This default page spec is kept only when the folder path holds no "slides" after its
        ' first character.
        htmlFileSpec = Path.ChangeExtension(imgFileSpec, "html")

        ' FileNr is reused as a string index. A folder "Web\album\slides" gives "Web\album\" plus
        ' slidePageParSS4, which the next line turns into "Web\album\index.html".
        FileNr = Foldername.LastIndexOf("slides")
        If FileNr > 0 Then
            htmlFileSpec = Foldername.Substring(0, FileNr) & slidePageParSS4
        End If
        htmlFileSpec = htmlFileSpec.Replace(slidePageParSS4, "index.html")
        If My.Computer.FileSystem.FileExists(htmlFileSpec) Then
            HtmlFileExt = "html"
            ValidFile = True
        Else
            ' Falls back to .htm. The replace acts on every ".html" in the path.
            htmlFileSpec = htmlFileSpec.Replace(".html", ".htm")
            If My.Computer.FileSystem.FileExists(htmlFileSpec) Then
                HtmlFileExt = "htm"
                ValidFile = True
            Else
                ' Without an index page the extension becomes empty. ValidFile stays True after a
                ' dialog pick that matched a loaded file, and stays False on the reuse path.
                ShowAndLogLine("Unknown / Onbekende SS4 index file " & htmlFileSpec)
                HtmlFileExt = ""
            End If
        End If

        ' The folder is saved even when the result is False.
        My.Settings.AlbumFolder = Foldername
        _AlbumFileExtension = HtmlFileExt
        Return ValidFile
    End Function

    ''' <summary>
    ''' Reads an album page and returns the folder between its first "&lt;link href=" and
    ''' "/common.css". A missing file or pattern gives an empty string, which callers accept.
    ''' </summary>
    Public Function GetResFolder(FileSpec As String) As String
        Dim htmlStr As String = ""
        Dim ResStart As Integer
        Dim imgResFolder As String = ""
        Dim ResEndIndex As Integer

        If My.Computer.FileSystem.FileExists(FileSpec) Then
            Dim sr As New StreamReader(FileSpec)
            htmlStr = sr.ReadToEnd()
            sr.Close()

            ResStart = htmlStr.IndexOf("<link href=")
            ' A match at position 0 is treated as not found.
            If ResStart > 0 Then
                ' The extra 1 skips the opening quote: '<link href="res/common.css"' gives "res".
                ResStart = ResStart + "<link href=".Length + 1
                ResEndIndex = htmlStr.IndexOf("/common.css")
                If ResEndIndex > 0 Then
                    imgResFolder = htmlStr.Substring(ResStart, ResEndIndex - ResStart)
                End If

            End If
        End If
        If imgResFolder.Length = 0 Then
            ShowAndLogLine(String.Format("File {0} is not made with the Slide Show 4 skin, but that is no problem!", FileSpec))
        End If
        Return imgResFolder
    End Function

    ''' <summary>
    ''' Asks for an album folder through ValidAlbumFolder and, unless stopped or invalid, writes the
    ''' album map with MakeMapKMLFile, using the index page and its resource folder.
    ''' </summary>
    Private Sub btnMakeFiles_Click(sender As Object, e As EventArgs) Handles btnMakeFiles.Click
        Dim FileIndex As Integer
        Dim ResStartIndex As Integer
        Dim ResEndIndex As Integer
        Dim LogStr As String
        Dim ExtStr As String
        Dim ImgFileName As String
        Dim alBuMFilespec As String
        Dim htmlStr As String
        Dim LinkAddionStr As String
        Dim htmlFileName As String = ""
        Dim GoogleEarthPossible As Boolean = False
        Dim SelectAlbum As Boolean = True
        Dim ResFolder As String = ""
        Dim OneResPath As String
        Dim CanContinue As Boolean = True
        Dim ResPath As String = ""
        '_________________________________________
        If _Busy Then
            Exit Sub
        End If

        ' The site map folder must exist before anything else happens.
        If Not My.Computer.FileSystem.DirectoryExists(My.Settings.SiteMap) Then
            MsgBox(String.Format(RM.GetString("vtxInvalidWebBaseFolder"), My.Settings.SiteMap), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        OneResPath = ""
        ' A server option that cannot be used is unchecked.
        If Not chkUseServer.Enabled And chkUseServer.Checked Then
            chkUseServer.Checked = False
        End If

        If SelectAlbum Then
            Dim dummy As String = ""
            ' An empty default name makes ValidAlbumFolder show the dialog every time;
            ' htmlFileName receives the album's index page.
            CanContinue = ValidAlbumFolder("", dummy, htmlFileName)
            If CanContinue Then
                ResPath = htmlFileName

                btnStop.Enabled = True
                _Busy = True
                _EscKey = False

                Me.Cursor = Cursors.WaitCursor
                txtMemo.Clear()

                If OneResPath.Length > 0 And Not GoogleEarthPossible Then
                    LogLine(String.Format(RM.GetString("vtxStartLinkAdding"), OneResPath, My.Settings.AlbumFolder))
                    txtMemo.AppendText(vbNewLine)
                    For FileIndex = 0 To UBound(_Files)
                        ImgFileName = Path.GetFileName(_Files(FileIndex))
                        LogStr = ""
                        _KMLURL = ""
                        ExtStr = Path.GetExtension(_Files(FileIndex)).ToLower
                        If ExtStr = ".jpg" Or ExtStr = ".jpeg" Then
                            Dim EW As ExifWorks = New ExifWorks(_Files(FileIndex))
                            If EW.GetGpsCoord(True, ExifWorks.enGpsFormat.DecDegrees).Length > 0 Then
                                LogStr = Path.ChangeExtension(ImgFileName, _AlbumFileExtension)
                                alBuMFilespec = Path.Combine(My.Settings.AlbumFolder, LogStr)

                                If My.Computer.FileSystem.FileExists(alBuMFilespec) Then
                                    If ResFolder.Length = 0 Then
                                        ResFolder = GetResFolder(alBuMFilespec)
                                    End If
                                    Dim sr As New StreamReader(alBuMFilespec)
                                    htmlStr = sr.ReadToEnd()
                                    sr.Close()


                                    ResStartIndex = htmlStr.IndexOf("<link href=")
                                    If ResStartIndex > 0 Then
                                        ResStartIndex = ResStartIndex + "<link href=".Length + 1
                                        ResEndIndex = htmlStr.IndexOf("/common.css")
                                        If ResEndIndex > 0 Then
                                            ResFolder = htmlStr.Substring(ResStartIndex, ResEndIndex - ResStartIndex)
                                        End If
                                    End If

                                    ResStartIndex = htmlStr.IndexOf(GoogleComment)
                                    If ResStartIndex > 0 And ResFolder.Length > 0 Then
                                        LinkAddionStr = ""
                                        Dim sw As New StreamWriter(alBuMFilespec)
                                        htmlStr = htmlStr.Replace(GoogleComment, LinkAddionStr)
                                        sw.Write(htmlStr)
                                        sw.Close()
                                        LogLine(String.Format(txtLinkAdded, LogStr))
                                    ElseIf ResFolder.Length <> 0 Then
                                        ShowAndLogLine(String.Format(RM.GetString("vtxMissingPlaceholder"), GoogleComment, LogStr))
                                    End If
                                Else
                                    ShowAndLogLine(String.Format(RM.GetString("vtxMissingAlbumFile"), LogStr))
                                End If
                            Else
                                LogLine(String.Format(RM.GetString("vtxNoGPS"), ImgFileName))
                            End If
                            EW.Dispose()
                        End If
                        My.Application.DoEvents()
                        If _EscKey Then
                            LogLine(RM.GetString("vtxAborted"))
                            Exit For
                        End If
                    Next
                End If
            End If

        End If
        ' The map is made only when the album was valid and no stop was requested; a missing
        ' resource folder is taken from the index page.
        If Not _EscKey And CanContinue Then
            If ResFolder.Length = 0 Then
                ResFolder = GetResFolder(ResPath)
            End If

            MakeMapKMLFile(ResFolder, ResPath)
        End If

        txtMemo.AppendText("_______________________________________")
        txtMemo.AppendText(vbNewLine)

        ' This cleanup runs even when no album was chosen, and leaves _EscKey cleared for the next
        ' run.
        Me.Cursor = Cursors.Default
        btnStop.Enabled = False
        _EscKey = False
        _Busy = False

    End Sub

    ''' <summary>
    ''' Finds the position on the GPX track at the photo's time and writes it into the photo. It
    ''' returns True only when the time lies within the track and both coordinates are set and
    ''' saved; Abort carries the save failure flag from ExifDataSaved.
    ''' </summary>
    Private Function GpsLocationAdded(ByVal EW As ExifWorks, ByVal ExpDateTime As Date, ByRef Abort As Boolean) As Boolean
        Dim Lat As Double
        Dim Lon As Double
        Dim i As Integer = 0
        Dim TimeDiff As TimeSpan
        Dim PointTime As Date
        Dim Fraction As Double

        '-------------------------------
        ExpDateTime = ExpDateTime.AddSeconds(-CInt(edtGpsOffset.Text))

        ' The offset box, in seconds, is subtracted from the photo time before the search: 3600
        ' moves it back an hour. Times outside the first and last track point get no position.
        If ExpDateTime >= _TrackPoints(0).Time AndAlso
            ExpDateTime <= _TrackPoints(_NrTrackPoints - 1).Time Then
            ' Finds the first point not earlier than the photo time; the range check above keeps
            ' the search within the track.
            While ExpDateTime > _TrackPoints(i).Time
                i += 1
            End While
            ' A photo at the time of the first point lies in the gap that this point begins.
            If i = 0 Then i = 1
            ' PointTime is taken before any skipping of equal times and is used only in the log
            ' line.
            PointTime = _TrackPoints(i).Time
            TimeDiff = _TrackPoints(i).Time.Subtract(_TrackPoints(i - 1).Time)
            ' Points with the same time give no gap to divide by, so the search moves on to the
            ' next nonzero gap. If none is left, the earlier point's position is kept as is.
            If TimeDiff.TotalSeconds = 0 Then
                While TimeDiff.TotalSeconds = 0 And i < _NrTrackPoints - 1
                    i += 1
                    TimeDiff = _TrackPoints(i).Time.Subtract(_TrackPoints(i - 1).Time)
                End While
                Lat = _TrackPoints(i - 1).Lat
                Lon = _TrackPoints(i - 1).Lon
            End If
            If Not TimeDiff.TotalSeconds = 0 Then
                ' Linear interpolation: points at 100 s and 160 s with latitudes 50.0 and 50.6,
                ' and a photo at 130 s, give fraction 0.5 and latitude 50.3.
                Fraction = ExpDateTime.Subtract(_TrackPoints(i - 1).Time).TotalSeconds / TimeDiff.TotalSeconds
                Lat = _TrackPoints(i - 1).Lat + Fraction * (_TrackPoints(i).Lat - _TrackPoints(i - 1).Lat)
                Lon = _TrackPoints(i - 1).Lon + Fraction * (_TrackPoints(i).Lon - _TrackPoints(i - 1).Lon)
            End If

            ' And evaluates both calls, so latitude and longitude are both set before the result
            ' is checked. The file is saved only when both succeed; else False is returned.
            If Not (EW.SetGpsCoord(True, Lat) And EW.SetGpsCoord(False, Lon) AndAlso ExifDataSaved(EW, EW.FileSpec, Abort)) Then
                Return False
            End If
            ' Logs the file, the corrected photo time, the track point time and the new position.
            LogLine(String.Format(RM.GetString("vtxGpsAddedExt"),
                                  Path.GetFileName(EW.FileSpec),
                                  ExpDateTime.ToString,
                                  PointTime, Lat, Lon))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds GPS positions to every loaded file from track points read earlier by TrackpointsRead.
    ''' It logs files without a valid EXIF date or outside the track, and stops on a stop request or
    ''' a save failure.
    ''' </summary>
    Private Sub InsertGpsLocations()
        Dim FileIndex As Integer
        Dim ExpDateTimeStr As String
        Dim ExpDateTimeVal As Date
        Dim Abort As Boolean
        '__________________________________
        Abort = False
        txtMemo.Clear()
        LogLine(String.Format(RM.GetString("vtxStartGpsAdding"), My.Settings.GpxFilePath, _WorkingDir, edtGpsOffset.Text))
        txtMemo.AppendText(vbNewLine)

        For FileIndex = 0 To UBound(_Files)
            Dim EW As ExifWorks
            Try
                EW = New ExifWorks(_Files(FileIndex))
            Catch ex As Exception
                ' A file that is no image is logged and skipped.
                LogLine(String.Format(RM.GetString("vtxInvFormat"), Path.GetFileName(_Files(FileIndex))))
                Continue For
            End Try
            ExpDateTimeStr = EW.DateTimeOrgStr
            ' Only files with an EXIF date that converts can be placed on the track.
            If ExpDateTimeStr.Length > 0 And ExifWorks.ValidDateTimeStringConverted(ExpDateTimeStr, ExpDateTimeVal) Then
                If Not GpsLocationAdded(EW, ExpDateTimeVal, Abort) Then
                    LogLine(String.Format(RM.GetString("vtxGpsNotAdded"), ExpDateTimeStr, Path.GetFileName(_Files(FileIndex))))
                End If
                ' A save failure is turned into a stop request so it ends the loop through the
                ' same path as the stop button.
                If Abort Then
                    _EscKey = True
                End If
            Else
                LogLine(String.Format(RM.GetString("vtxMissingExpDate"), Path.GetFileName(_Files(FileIndex))))
            End If
            ' Each image is disposed before the next is opened.
            EW.Dispose()
            My.Application.DoEvents()
            If _EscKey Then
                _EscKey = False
                LogLine(RM.GetString("vtxAborted"))
                Exit For
            End If
        Next
        txtMemo.AppendText("_______________________________________")
        txtMemo.AppendText(vbNewLine)

    End Sub

    ''' <summary>
    ''' Reads the trkpt elements of a GPX file into _TrackPoints and returns how many have a time. A
    ''' point without time is overwritten by the next trkpt or dropped at the end.
    ''' </summary>
    Public Function TrackpointsRead(gpxFileSpec As String) As Integer
        Dim gpxReader As New XmlTextReader(gpxFileSpec)
        Dim CoordStr As String = ""
        Dim TimeFound As Boolean = False
        Dim InTrkPt As Boolean = False
        Dim newTrackPoint As Boolean = True
        Dim nfi As System.Globalization.NumberFormatInfo

        ' With no resolver, external resources referenced by the file are not fetched.
        gpxReader.XmlResolver = Nothing
        _TrackPoints = Nothing
        _NrTrackPoints = 0
        nfi = System.Globalization.NumberFormatInfo.CurrentInfo
        With gpxReader
            While .Read
                Select Case .NodeType
                    Case XmlNodeType.Element
                        If .Name = "trkpt" Then
                            ' A new slot is opened only after the previous point got its time, so
                            ' a trkpt without time reuses its slot.
                            If newTrackPoint Then
                                _NrTrackPoints += 1
                                ' The upper bound equals the count, so the array keeps one spare
                                ' slot beyond the last point.
                                ReDim Preserve _TrackPoints(_NrTrackPoints)
                                newTrackPoint = False
                            End If


                            ' Latitude and longitude are read as the first and second attributes.
                            ' The GPX "." is swapped for the current culture's decimal separator
                            ' because CDbl parses by culture: "52.1" becomes "52,1" in a culture
                            ' that uses commas.
                            CoordStr = .GetAttribute(0).Replace(".", nfi.NumberDecimalSeparator)
                            _TrackPoints(_NrTrackPoints - 1).Lat = CDbl(CoordStr)
                            CoordStr = .GetAttribute(1).Replace(".", nfi.NumberDecimalSeparator)
                            _TrackPoints(_NrTrackPoints - 1).Lon = CDbl(CoordStr)
                            InTrkPt = True
                        ' A time element counts only inside a trkpt, so other times in the file
                        ' are ignored.
                        ElseIf .Name = "time" And InTrkPt Then
                            TimeFound = True
                        End If
                    Case XmlNodeType.Text
                        If TimeFound Then
                            TimeFound = False
                            InTrkPt = False
                            ' The text of the time element completes the point and allows the next
                            ' trkpt to open a new slot.
                            _TrackPoints(_NrTrackPoints - 1).Time = CDate(.Value)
                            newTrackPoint = True
                        End If
                End Select
            End While
            .Close()
        End With
        ' A last point that never got a time is removed from the count.
        If newTrackPoint = False Then
            _NrTrackPoints -= 1
        End If
        Return _NrTrackPoints
    End Function

End Class
