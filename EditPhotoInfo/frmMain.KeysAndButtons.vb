' Serves the main form's keyboard shortcuts, buttons, popup-menu items and viewer option
' checkboxes, plus scanning the photo folder and building map links and KML files for a photo's
' GPS position. Most handlers only pick an enuAction and pass it to DoAction, so the buttons,
' popup items and keys for one task end up in the same code. KeyDown records Ctrl in _CtrlKeyDown
' and KeyUp clears it, and several click handlers read that flag to choose another action.
' SrcFolderHasImages fills _Files, resets _Index and sets _WorkingDir and _DstFolder, so it must
' run before any navigation. Each option checkbox copies its state to a popup item and to
' My.Settings, then calls ResizeImage.
Imports System.IO
Imports System.Environment
Imports System.ComponentModel
Imports System.Text


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles keys at form level, so the form must receive key events before its child controls.
    ''' The date-box and Enter cases are checked first; only when neither applies does the key reach
    ''' the Select Case.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Later mouse clicks read this flag, so it must reflect the last key pressed. Ctrl held on
        ' its own sets it, because e.Control is True for the Ctrl key itself.
        _CtrlKeyDown = e.Control
        _EscKey = (e.KeyCode = Keys.Escape)

        ' Enter in one of the edit fields moves focus to the button panel instead of inserting
        ' anything. When the date box loses focus this way, its Validating handler runs and can
        ' keep focus there.
        If (mtbExpDate.Focused Or edtDescr.Focused Or edtFile.Focused) AndAlso e.KeyCode = Keys.Enter Then
            pnlButtons.Focus()
        ElseIf mtbExpDate.Focused And (e.KeyCode = Keys.Z) And e.Control Then
            ' Ctrl+Z in the date box puts back _LastDateTimeText instead of the control's own
            ' undo.
            mtbExpDate.Text = _LastDateTimeText
        Else
            ' Nearly every shortcut acts only while the viewer panel is shown. The letter keys,
            ' Delete, Home and End also need Ctrl.
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape steps back one level per press: from full screen first, and from
                    ' hidden buttons on the next press.
                    If pnlViewer.Visible = True Then
                        If chkFullScreen.Checked = True Then
                            chkFullScreen.Checked = False
                        ElseIf chkHideButtons.Checked = True Then
                            chkHideButtons.Checked = False
                        End If
                    End If
                Case Keys.Delete
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actDelete)
                    End If
                Case Keys.Right
                    If pnlViewer.Visible Then
                        DoAction(enuAction.actNext)
                    End If
                Case Keys.Left
                    If pnlViewer.Visible Then
                        DoAction(enuAction.actPrevious)
                    End If
                ' PageUp moves to the next photo and PageDown to the previous one, unlike the
                ' usual document order.
                Case Keys.PageUp
                    If pnlViewer.Visible Then
                        DoAction(enuAction.actNext)
                    End If
                Case Keys.PageDown
                    If pnlViewer.Visible Then
                        DoAction(enuAction.actPrevious)
                    End If
                Case Keys.Home
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actFirst)
                    End If
                Case Keys.End
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actLast)
                    End If
                ' Only the checkbox is flipped here; its CheckedChanged handler then updates the
                ' panel, the popup item and the setting.
                Case Keys.B
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        If chkHideButtons.Checked Then
                            chkHideButtons.Checked = False
                        Else
                            chkHideButtons.Checked = True
                        End If
                    End If
                Case Keys.E
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        EnterLocation()
                    End If
                Case Keys.G
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        If chkShowExif.Checked Then
                            chkShowExif.Checked = False
                        Else
                            chkShowExif.Checked = True
                        End If
                    End If
                Case Keys.H
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        If chkShowScrollbar.Checked Then
                            chkShowScrollbar.Checked = False
                        Else
                            chkShowScrollbar.Checked = True
                        End If
                    End If
                Case Keys.I
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        PasteLocation()
                    End If
                Case Keys.K
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actCopy)
                    End If
                Case Keys.L
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actRotateL)
                    End If
                Case Keys.M
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actMove)
                    End If
                Case Keys.O
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actBrowse)
                    End If
                Case Keys.Y
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        CopyLocation()
                    End If
                Case Keys.R
                    If pnlViewer.Visible And _CtrlKeyDown Then
                        DoAction(enuAction.actRotateR)
                    End If
                ' F4, F10 and F11 need no Ctrl, so they also work while an edit field has focus in
                ' the viewer.
                Case Keys.F4
                    If pnlViewer.Visible = True Then
                        DoAction(enuAction.actCloseViewer)
                    End If
                Case Keys.F10
                    If pnlViewer.Visible = True Then
                        puMenuViewer.Show()
                    End If
                Case Keys.F11
                    If pnlViewer.Visible = True Then
                        chkFullScreen.Checked = Not chkFullScreen.Checked
                    End If
                ' Chooses a help topic from context. Ctrl+F1 always opens the index, the viewer
                ' has its own topic, and otherwise the focused button decides. The empty topic is
                ' the fallback.
                Case Keys.F1
                    If e.Control Then
                        ShowHelpfile("Index")
                    ElseIf pnlViewer.Visible Then
                        ShowHelpfile("Viewer")
                    ElseIf btnAddLocations.Focused Or edtGpsOffset.Focused Then
                        ShowHelpfile("GPS_tracklog")
                    ElseIf btnMakeFiles.Focused Then
                        ShowHelpfile("JAlbum_links")
                    ElseIf btnCheckOrientations.Focused Then
                        ShowHelpfile("btnCheckOrientations")
                    Else
                        ShowHelpfile("")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Releasing any key clears the Ctrl flag, not just Ctrl. A click after releasing some other
    ''' key while Ctrl is still held therefore counts as a plain click.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        _CtrlKeyDown = False
    End Sub

    ''' <summary>
    ''' Keeps the checkbox, popup item, EXIF panel and saved setting in step. The image is laid out
    ''' again because the panel's visibility changes the space left for the picture.
    ''' </summary>
    Private Sub chkShowExif_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowExif.CheckedChanged
        puShowExifData.Checked = chkShowExif.Checked
        pnlExif.Visible = chkShowExif.Checked
        My.Settings.ShowExifData = chkShowExif.Checked
        ResizeImage()
    End Sub

    Private Sub puShowExifData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puShowExifData.Click
        ' Flipping the checkbox already raises its CheckedChanged handler, and the explicit call
        ' then runs it a second time with the same state.
        chkShowExif.Checked = Not chkShowExif.Checked
        chkShowExif_CheckedChanged(sender, e)
    End Sub

    Private Sub PnlViewer_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlViewer.MouseClick

    End Sub

    ''' <summary>
    ''' Hiding the button panel gives the picture more room, so ResizeImage must follow the
    ''' visibility change.
    ''' </summary>
    Private Sub chkHideButtons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideButtons.CheckedChanged
        puHideButtons.Checked = chkHideButtons.Checked
        My.Settings.HideButtons = chkHideButtons.Checked
        pnlButtons.Visible = Not chkHideButtons.Checked
        ResizeImage()
    End Sub

    Private Sub puHideButtons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puHideButtons.Click
        ' As with the EXIF item, the handler runs once from the event and once more from this
        ' direct call.
        chkHideButtons.Checked = Not chkHideButtons.Checked
        chkHideButtons_CheckedChanged(sender, e)
    End Sub

    Private Sub chkShowScrollbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowScrollbar.CheckedChanged
        ' This one has an inverted meaning: If -FitInWindow- is true then you'll have NO scrollbar; and vice versa
        puShowScrollbar.Checked = chkShowScrollbar.Checked
        My.Settings.UseFullHeight = chkShowScrollbar.Checked
        ' _FitInWindow is the inverse of the checkbox, and ResizeImage and the pan code read it.
        _FitInWindow = Not chkShowScrollbar.Checked
        If _FitInWindow Then
            HScrollBar1.Visible = False
            PictureBox1.Dock = DockStyle.Fill
        Else
            ' With the scrollbar shown, the picture is undocked and stretched, so its size is no
            ' longer bound to the panel and can be scrolled.
            HScrollBar1.Visible = True
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            PictureBox1.Dock = DockStyle.None
        End If

        ResizeImage()
    End Sub

    Private Sub puShowScrollbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puShowScrollbar.Click
        chkShowScrollbar.Checked = Not chkShowScrollbar.Checked
        chkShowScrollbar_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Changes made while the form is still starting up are ignored, so loading the saved setting
    ''' neither writes it back nor resizes the window.
    ''' </summary>
    Private Sub chkFullScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFullScreen.CheckedChanged
        If _StartUpReady Then
            puFullScreen.Checked = chkFullScreen.Checked
            My.Settings.FullScreen = chkFullScreen.Checked
            If chkFullScreen.Checked Then
                ' The window state is remembered before it is forced to Maximized, so that leaving
                ' full screen can restore it.
                _FormWasMaximized = (Me.WindowState = FormWindowState.Maximized)
                Me.FormBorderStyle = FormBorderStyle.None
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.FormBorderStyle = FormBorderStyle.Sizable
                ' A window that was already maximized stays maximized after full screen. Only a
                ' normal window is restored to Normal.
                If Not _FormWasMaximized Then Me.WindowState = FormWindowState.Normal
                ResizeImage()
            End If
        End If
    End Sub

    Private Sub puFullScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puFullScreen.Click
        ' Only toggles the checkbox; the CheckedChanged event then does all the work.
        chkFullScreen.Checked = Not chkFullScreen.Checked
    End Sub

    ''' <summary>
    ''' Scans NewFolder with the file mask and makes it the working folder when photos remain. The
    ''' viewer and action buttons are enabled from the result, and _Index is always reset to 0. The
    ''' result is True whenever the mask is non-empty and the folder exists, even if no files match.
    ''' </summary>
    Private Function SrcFolderHasImages(ByVal NewFolder As String) As Boolean
        Dim Result As Boolean = False
        Dim i As Integer

        ' An empty mask or a missing folder leaves _Files untouched, so the picture count below
        ' still comes from the previous scan.
        If edtFileMask.Text.Length > 0 And Directory.Exists(NewFolder) Then

            ' First delete all *.db files (Thumbs.db files best...)
            _Files = Directory.GetFiles(NewFolder, edtFileMask.Text)
            ' Every matched file with the extension ".db" is deleted. A failed delete is reported
            ' and the loop goes on.
            If _Files.Length > 0 Then
                ' Only files the mask matches can be deleted. With a mask like "*.jpg" no .db file
                ' is ever matched, so nothing is deleted.
                For i = 0 To UBound(_Files)
                    If Path.GetExtension(_Files(i)).ToLower = ".db" Then
                        Try
                            My.Computer.FileSystem.DeleteFile(_Files(i))
                        Catch Ex As Exception
                            MsgBox(Ex.ToString)
                        End Try
                    End If
                Next i
            End If
            ' Next check if there are pictures left
            _Files = Directory.GetFiles(NewFolder, edtFileMask.Text)
            ' Mono returns the directory's own order; the photos are walked by name, as Windows lists them.
            Array.Sort(_Files, StringComparer.OrdinalIgnoreCase)
            ' _WorkingDir, the saved setting and the destination change only when photos were
            ' found; otherwise the previous folder stays in use for the title and tooltip.
            If _Files.Length > 0 Then
                _WorkingDir = NewFolder
                My.Settings.WorkingDir = _WorkingDir
                ' The destination is either a subfolder of the photo folder or the saved
                ' independent folder. Example: working folder "D:\Trip" with subfolder text "Sel"
                ' gives "D:\Trip\Sel".
                If rbSubFolder.Checked Then
                    _DstFolder = My.Computer.FileSystem.CombinePath(_WorkingDir, edtSubFolder.Text)
                Else
                    _DstFolder = My.Settings.DstFolder
                End If
                lblSrcFolder.Text = _WorkingDir
                ' The trip name is the last path segment. Example: "C:\Photos\Rome" has its last
                ' separator at 9, so Substring(10, 4) gives "Rome".
                i = _WorkingDir.LastIndexOf(Path.DirectorySeparatorChar) + 1
                txtTripName.Text = _WorkingDir.Substring(i, _WorkingDir.Length - i)
            End If
            ToolTip1.SetToolTip(lblSrcFolder, RM.GetString("vtxFotoFolderTip") & _WorkingDir)
            Me.Text = My.Application.Info.AssemblyName & txtIn & _WorkingDir
            ' Set inside the folder check but outside the file-count check, so an existing folder
            ' with zero matches still returns True.
            Result = True
        End If
        btnViewer.Enabled = Result
        btnExecute.Enabled = Result
        btnMakeFiles.Enabled = Result
        btnAddLocations.Enabled = Result
        lblNrofPictures.Text = _Files.Length.ToString
        ' Navigation always starts over at the first file after a scan.
        _Index = 0
        Return Result
    End Function

    ''' <summary>
    ''' Opens the viewer unless an operation is running.
    ''' </summary>
    Private Sub btnViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewer.Click
        Dim Result As Boolean = False

        If Not _Busy Then
            ' A non-zero _Index counts as "already positioned", so the folder is not rescanned and
            ' the viewer resumes at that photo. At index 0 the folder is rescanned and navigation
            ' restarts with Previous disabled.
            Result = CBool(_Index)
            If Not Result Then
                Result = SrcFolderHasImages(_WorkingDir)
                btnPrevious.Enabled = False
                btnNext.Enabled = True
            End If
            If Result Then
                ' reuse some settings
                _NewPicture = True
                puPrevious.Enabled = btnPrevious.Enabled
                puNext.Enabled = btnNext.Enabled
                txtMemo.Clear()
                ' switch panels
                _FormWasMaximized = (Me.WindowState = FormWindowState.Maximized)
                pnlMain.Visible = False
                pnlViewer.Visible = True
                ' first set form properties
                If chkFullScreen.Checked Then
                    Me.FormBorderStyle = FormBorderStyle.None
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.FormBorderStyle = FormBorderStyle.Sizable
                End If
                ' Re-derived here because the checkbox may have been set without its handler
                ' running, for example while starting up.
                _FitInWindow = Not chkShowScrollbar.Checked
                ' and if form-properties were already set, just display next photo; difference: showing current one (if it was changed) or next one

                If Not ImageShowed() Then DoAction(enuAction.actNext)
            End If
        End If
    End Sub

    Private Sub btnCloseViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseViewer.Click
        DoAction(enuAction.actCloseViewer)
    End Sub

    Private Sub puCloseViewer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puCloseViewer.Click
        btnCloseViewer_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Uses the file name saved in My.Settings.CmdLineArg, not the parameter's incoming value. On
    ''' success the ByRef parameter receives that name.
    ''' </summary>
    Private Function ValidCommandLineArg(ByRef CommandLineArg As String) As Boolean
        Dim Result As Boolean = False
        Dim LastArg As String = My.Settings.CmdLineArg

        ' Cleared at once, so the stored argument is used only once even when it turns out to be
        ' invalid.
        My.Settings.CmdLineArg = ""

        ' Only the ".jpg" extension is accepted, in any case. "IMG_1.JPG" passes, but "a.jpeg"
        ' gets the wrong-extension message.
        If Path.GetExtension(LastArg).ToLower = ".jpg" Then
            Result = ValidJpegFile(LastArg)
        Else : MsgBox(String.Format(RM.GetString("vtxWrongExt"), LastArg), , My.Application.Info.AssemblyName)
        End If
        If Result Then
            CommandLineArg = LastArg
        End If
        Return Result
    End Function

    Private Function ValidJpegFile(ByVal JpegFile As String) As Boolean
        Dim SrcFolder As String
        Dim i As Integer
        Dim Result As Boolean = False

        ' When the photo's folder equals the independent destination, the option is switched back
        ' to subfolder mode, so copies do not land in the folder being scanned.
        SrcFolder = Path.GetDirectoryName(JpegFile)
        ' check for equality of dest and source folders
        If String.Compare(SrcFolder, lblDstFolder.Text, True) = 0 Then
            MsgBox(String.Format(RM.GetString("vtxWrongDstOrSrcFolder")), MsgBoxStyle.Exclamation)
            rbSubFolder.Checked = True
        End If
        ' then re-use SrcFolderHasImages with this folder
        If Not SrcFolderHasImages(SrcFolder) Then MsgBox("De gekozen map bevat geen foto's", MsgBoxStyle.Exclamation, "Ongeldige map")

        ' The scan resets _Index; it is set again here so that a file not found in the list leaves
        ' the viewer at the first photo.
        _Index = 0
        ' The photo found is shown as a new picture (ShowSelectedImage).
        _NewPicture = True
        ' The match is an exact, case-sensitive string comparison with the scanned paths. With an
        ' empty list, UBound is -1 and the loop does not run, so the result stays False.
        For i = 0 To UBound(_Files)
            If JpegFile = _Files(i) Then
                _Index = i
                Result = True
                Exit For
            End If
        Next i

        ' Example: five files with the match at index 4 disable Next (4 < 4 is False) and enable
        ' Previous.
        btnNext.Enabled = (_Index < UBound(_Files))
        btnPrevious.Enabled = (_Index > 0)
        LogLine(String.Format(RM.GetString("vtxFotoFolder"), _WorkingDir, edtFileMask.Text))
        Return Result
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With OpenFileDialog1
            ' Select jpeg images
            If Not _Busy Then
                ' Ctrl+click opens the photo folder in Explorer instead of the file dialog. The
                ' flag is cleared so the next click is not taken as another Ctrl+click.
                If _CtrlKeyDown Then
                    _CtrlKeyDown = False
                    Process.Start("explorer.exe", _WorkingDir)
                Else
                    ' The file mask fills both placeholders of the localized filter string, so the
                    ' dialog shows the same files the scan uses.
                    .Filter = String.Format(RM.GetString("vtxFilter"), edtFileMask.Text, edtFileMask.Text)
                    .Title = RM.GetString("vtxSrcFotoFolder")
                    .InitialDirectory = _WorkingDir
                    .FileName = ""
                    If .ShowDialog = DialogResult.OK Then
                        ' The return value is not used: a file that is not found still leaves the
                        ' folder loaded at index 0.
                        ValidJpegFile(.FileName)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Ctrl turns Next into Last, and below Previous into First. The popup items have no such
    ''' variant.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If _CtrlKeyDown Then
            DoAction(enuAction.actLast)
        Else
            DoAction(enuAction.actNext)
        End If
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        If _CtrlKeyDown Then
            DoAction(enuAction.actFirst)
        Else
            DoAction(enuAction.actPrevious)
        End If
    End Sub

    Private Sub btnRotateR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotateR.Click
        DoAction(enuAction.actRotateR)
    End Sub

    Private Sub btnRotateL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotateL.Click
        DoAction(enuAction.actRotateL)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DoAction(enuAction.actDelete)
    End Sub

    ''' <summary>
    ''' Ctrl turns Move into Copy.
    ''' </summary>
    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove.Click
        If _CtrlKeyDown Then
            DoAction(enuAction.actCopy)
        Else
            DoAction(enuAction.actMove)
        End If
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the date box until the input is valid or unchanged.
    ''' </summary>
    Private Sub mtbExpDate_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtbExpDate.Validating
        If Not ValidOrUnChangedDateTimeInput(True) Then
            e.Cancel = True
        End If
    End Sub

    Private Function GoogleMapsLink(ByVal PictureFileSpec As String) As String
        Dim CurrExf As ExifWorks
        Dim SouthCoord As String
        Dim WestCoord As String
        Dim Result As String
        CurrExf = New ExifWorks(PictureFileSpec)
        SouthCoord = CurrExf.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat)
        WestCoord = CurrExf.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat)
        ' Example: "IMG_0012.jpg" gives txtGoogleMaps, the label, "+IMG_0012@", the two
        ' coordinates separated by a comma, and then "&t=" plus the map type and "&z=16".
        Result = txtGoogleMaps & RM.GetString("vtxPhoto") & "+" & Path.GetFileNameWithoutExtension(PictureFileSpec) & _
            "@" & SouthCoord & "," & WestCoord & _
            "&t=" & My.Settings.mapType & _
            "&z=16"
        CurrExf.Dispose()
        Return Result
    End Function

    ''' <summary>
    ''' Returns HTML: an image link that calls OpenGoogleMaps(), and a script that defines that
    ''' function to open the map URL in a new window. The image is loaded from ResPath.
    ''' </summary>
    Public Function MakeGoogleMapsLink(ByVal ResPath As String, ByVal PictureFileSpec As String, ByVal WithPauseButton As Boolean) As String
        Dim linkstring As String = "<a href=" & ControlChars.Quote & "javascript:OpenGoogleMaps()" & ControlChars.Quote & _
        "><img src=" & ControlChars.Quote & ResPath & "/google-maps.png" & ControlChars.Quote & _
        " alt=" & ControlChars.Quote & RM.GetString("vtxShowInGoogleMaps") & ControlChars.Quote & _
        " title=" & ControlChars.Quote & RM.GetString("vtxShowInGoogleMaps") & ControlChars.Quote & _
        " ></a>"

        ' With the pause option, the script first pauses a running slideshow through the page's
        ' own pause flag and playpause function, so the page must define both.
        If WithPauseButton Then
            linkstring = linkstring & vbCrLf & "<script type=" & ControlChars.Quote & "text/javascript" & ControlChars.Quote & ">" & _
             " function OpenGoogleMaps() { if (!pause) playpause(); window.open(" & ControlChars.Quote & "@1" & ControlChars.Quote & ", " & ControlChars.Quote & ControlChars.Quote & ",""""); } " & _
             "</script>"
        Else
            linkstring = linkstring & vbCrLf & "<script type=" & ControlChars.Quote & "text/javascript" & ControlChars.Quote & ">" & _
             " function OpenGoogleMaps() { window.open(" & ControlChars.Quote & "@1" & ControlChars.Quote & ", " & ControlChars.Quote & ControlChars.Quote & ",""""); } " & _
             "</script>"
        End If
        ' "@1" occurs only in the script's window.open call, so exactly that spot receives the
        ' URL. The photo's EXIF data is read again on each call.
        Return linkstring.Replace("@1", GoogleMapsLink(PictureFileSpec))
    End Function

    ''' <summary>
    ''' Opens the map URL for the current photo with the system's default handler.
    ''' </summary>
    Private Sub ShowInGoogleMaps()
        Dim CurrentLink As String
        lblGPS.LinkVisited = True
        CurrentLink = GoogleMapsLink(_Files(_Index))
        Process.Start(CurrentLink)
    End Sub

    ''' <summary>
    ''' Writes a KML file for the photo from the link.dat template and returns only the file name.
    ''' The description text comes from _Files(_Index), not from EW's file, so EW must belong to the
    ''' current photo.
    ''' </summary>
    Public Function MakeGoogleEarthFile(ByVal EW As ExifWorks, ByVal HtmlFile As String) As String
        Dim SouthCoord As String
        Dim WestCoord As String

        SouthCoord = EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat)
        WestCoord = EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat)
        ' Only the file name has its spaces replaced; the folder part is kept. Example: "C:\My
        ' Site\day one.html" gives "day_one.kml" in "C:\My Site".
        Dim KmlFile As String = Path.ChangeExtension(HtmlFile, ".kml")
        Dim KmlFileName As String = Path.GetFileName(KmlFile)
        KmlFileName = KmlFileName.Replace(" ", "_")
        KmlFile = Path.Combine(Path.GetDirectoryName(KmlFile), KmlFileName)
        ' The file is written where the path says. Without both SiteMap and SiteURL, _KMLURL gets
        ' the path in URL style (%20 and forward slashes), else the path converted to its URL.
        If My.Settings.SiteMap.Length = 0 Or My.Settings.SiteURL.Length = 0 Then
            _KMLURL = KmlFile.Replace(" ", "%20")
            _KMLURL = _KMLURL.Replace("\", "/")
        Else
            _KMLURL = ConvPathToURL(KmlFile)
        End If
        ' The template is read from the program's startup folder each time. An existing KML file
        ' with the same name is overwritten.
        Dim fin As StreamReader = New StreamReader(Path.Combine(_StartupDir, "link.dat"))
        Dim s As String = fin.ReadToEnd
        fin.Close()
        Dim fout As StreamWriter = New StreamWriter(KmlFile)
        s = s.Replace("@description", RM.GetString("vtxPhoto") & " " & Path.GetFileNameWithoutExtension(_Files(_Index)))
        ' KML lists longitude before latitude, so the two coordinates are swapped compared with
        ' the Maps link.
        s = s.Replace("@Coord", WestCoord & "," & SouthCoord)
        fout.Write(s)
        fout.Close()

        ' _KMLURL is left set as a side effect for callers that need the file's URL.
        Return KmlFileName
    End Function

    ''' <summary>
    ''' Builds a KML file for the current photo and opens it with the program that is associated
    ''' with .kml files.
    ''' </summary>
    Private Sub ShowInGoogleEarth()
        Dim GoogleEarthFile As String
        Dim CurrExf As ExifWorks

        lblGPS.LinkVisited = True
        CurrExf = New ExifWorks(_Files(_Index))
        ' The HTML name is the edit field plus ".kml". It has no folder, so the file is written in
        ' the current directory. Example: "my beach" becomes "my_beach.kml".
        GoogleEarthFile = MakeGoogleEarthFile(CurrExf, edtFile.Text & ".kml")
        CurrExf.Dispose()
        GoogleEarthFile = Path.Combine(My.Computer.FileSystem.CurrentDirectory, GoogleEarthFile)
        ' The full path is recorded in _KmlFilesMade, the list of KML files made.
        _KmlFilesMade.Add(GoogleEarthFile)
        GoogleEarthFile = ControlChars.Quote & GoogleEarthFile & ControlChars.Quote
        Process.Start(GoogleEarthFile)
    End Sub


    ''' <summary>
    ''' Only the left button acts. Ctrl+click opens Google Earth and a plain click opens Google
    ''' Maps.
    ''' </summary>
    Private Sub lblGPS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblGPS.LinkClicked
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If _CtrlKeyDown Then
                _CtrlKeyDown = False
                ShowInGoogleEarth()
            Else
                ShowInGoogleMaps()
            End If
        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        DoAction(enuAction.actBrowse)
    End Sub

    Private Sub puOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puOpen.Click
        DoAction(enuAction.actBrowse)
    End Sub

    ''' <summary>
    ''' Serves both help buttons. Ctrl picks the index topic and clears the flag.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click, btnHelpMain.Click
        If _CtrlKeyDown Then
            _CtrlKeyDown = False
            ShowHelpfile("Index")
        Else
            ShowHelpfile("Controls")
        End If
    End Sub

    Private Sub puGoogleMaps_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puGoogleMaps.Click
        ShowInGoogleMaps()
    End Sub

    Private Sub puGoogleEarth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puGoogleEarth.Click
        ShowInGoogleEarth()
    End Sub

    ''' <summary>
    ''' The popup items below map directly to one action each, with no Ctrl variant.
    ''' </summary>
    Private Sub puPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puPrevious.Click
        DoAction(enuAction.actPrevious)
    End Sub

    Private Sub puNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puNext.Click
        DoAction(enuAction.actNext)
    End Sub

    Private Sub puFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puFirst.Click
        DoAction(enuAction.actFirst)
    End Sub

    Private Sub puLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puLast.Click
        DoAction(enuAction.actLast)
    End Sub

    Private Sub puRotateR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puRotateR.Click
        DoAction(enuAction.actRotateR)
    End Sub

    Private Sub puRotateL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puRotateL.Click
        DoAction(enuAction.actRotateL)
    End Sub

    Private Sub puDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puDelete.Click
        DoAction(enuAction.actDelete)
    End Sub

    Private Sub puMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puMove.Click
        DoAction(enuAction.actMove)
    End Sub

    Private Sub puCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puCopy.Click
        DoAction(enuAction.actCopy)
    End Sub

    Private Sub puHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles puHelp.Click
        DoAction(enuAction.actHelp)
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only where it is called explicitly.
    ''' </summary>
    Private Sub rbIndependentFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Not joined to rbIndependentFolder.CheckedChanged, since it prohibits to change this setting
        ' when there is no well-defined DstFolder yet
        If rbIndependentFolder.Checked Then
            ' Without a destination folder the independent option cannot apply, so the choice
            ' falls back to subfolder mode.
            If lblDstFolder.Text.Length = 0 Then
                MsgBox(String.Format(RM.GetString("vtxNoDstFolder")), MsgBoxStyle.Exclamation)
                rbSubFolder.Checked = True
                Exit Sub
            End If
            ' The destination may not be the photo folder (case-insensitive), or files would be
            ' moved into the folder being scanned.
            If String.Compare(lblDstFolder.Text, _WorkingDir, True) = 0 Then
                MsgBox(String.Format(RM.GetString("vtxWrongDstFolder"), 0), MsgBoxStyle.Exclamation)
                rbSubFolder.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder dialog at the saved destination, or at the working folder when none is set
    ''' yet.
    ''' </summary>
    Private Sub btnDstFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDstFolder.Click
        Dim NewDstFolder As String

        If lblDstFolder.Text.Length > 0 Then
            FolderBrowserDialog1.SelectedPath = My.Settings.DstFolder
        Else
            FolderBrowserDialog1.SelectedPath = My.Settings.WorkingDir
        End If
        FolderBrowserDialog1.Description = RM.GetString("vtxDstFotoFolder")
        FolderBrowserDialog1.ShowNewFolderButton = True

        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            NewDstFolder = FolderBrowserDialog1.SelectedPath
            ' The photo folder itself is rejected as destination, in any case, and the option is
            ' reset to subfolder mode. The saved setting is left unchanged.
            If String.Compare(NewDstFolder, _WorkingDir, True) = 0 Then
                MsgBox(String.Format(RM.GetString("vtxWrongDstFolder")), MsgBoxStyle.Exclamation)
                rbSubFolder.Checked = True
            Else
                My.Settings.DstFolder = FolderBrowserDialog1.SelectedPath
                lblDstFolder.Text = My.Settings.DstFolder
                ToolTip1.SetToolTip(lblDstFolder, lblDstFolder.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each option radio sets one enuAddToFileName value without checking its own Checked state.
    ''' </summary>
    Private Sub rbAddNothing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAddNothing.CheckedChanged
        _AddToFileName = enuAddToFileName.addNothing
    End Sub

    Private Sub rbAddDateTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAddDateTime.CheckedChanged
        _AddToFileName = enuAddToFileName.addDateTime
    End Sub

    Private Sub rbAddDateNr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAddDateNr.CheckedChanged
        _AddToFileName = enuAddToFileName.addDateNr
    End Sub

    Private Sub rbAddNr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAddNr.CheckedChanged
        _AddToFileName = enuAddToFileName.addNr
    End Sub

    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        RennoNia.ShowDialog()
    End Sub

    ''' <summary>
    ''' Left click moves to the next photo unless the mouse was used to pan, and middle click moves
    ''' back. The right button does nothing here.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A pan sets _PictureMoved, so finishing a drag does not also turn the page.
            If Not _PictureMoved Then DoAction(enuAction.actNext)
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            DoAction(enuAction.actPrevious)
        End If
    End Sub


    ''' <summary>
    ''' The hand cursor appears only in scrollbar mode, the only mode in which the picture can be
    ''' panned.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If HScrollBar1.Visible And e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Cursors.Hand
        End If
        _PictureMoved = False
        ' A new press clears the moved flag and records where the pan starts.
        _PanStartPoint = New System.Drawing.Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Restores the cursor under the same condition that set the hand cursor.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        If HScrollBar1.Visible And e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Cursor = Me.DefaultCursor
        End If
    End Sub

End Class
