Imports System.IO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Sub to handle action menu/keypress
    Private Sub DoAction(ByVal Action As enuAction)
        'Next action only if all data has been saved
        If ValidOrUnChangedUserInput() Then

            'Select action
            Select Case Action
                Case enuAction.actBrowse
                    With OpenFileDialog1
                        .Title = RM.GetString("vtxSrcFotoFolder")

                        'Only image files
                        .Filter = String.Format(RM.GetString("vtxFilter"), edtFileMask.Text, edtFileMask.Text)

                        'Use current working directory
                        .InitialDirectory = _WorkingDir
                        ' Preselects the currently shown file in the dialog.
                        .FileName = Path.GetFileName(_Files(_Index))

                        If .ShowDialog = Windows.Forms.DialogResult.OK Then
                            ShowSelectedImage(.FileName)
                        End If
                    End With

                Case enuAction.actFirst
                    'Get first file in directory
                    _NewPicture = (_Index <> 0)
                    ' The shown picture is released also when it is the first one already: it is
                    ' loaded again.
                    DisposePicture()
                    _Index = 0
                    btnPrevious.Enabled = False
                    btnNext.Enabled = True

                    'Only display if image is valid
                    If Not ImageShowed() Then
                        'Display next valid image
                        DoAction(enuAction.actNext)
                    End If


                Case enuAction.actPrevious
                    'Procced only if array element minus 1 >= lowerbound
                    If _Index > 0 Then
                        _NewPicture = True
                        DisposePicture()
                        _Index -= 1

                        ' The walk backwards stops at index 0 even if that file cannot be shown.
                        If Not ImageShowed() Then
                            'Move back until valid file is found
                            DoAction(enuAction.actPrevious)
                        End If

                        'Enable/Disable next button depeding on index
                        btnNext.Enabled = _Index < UBound(_Files, 1)

                        'Enable/Disable previous button depeding on index
                        btnPrevious.Enabled = _Index > 0
                    End If

                Case enuAction.actNext
                    'Procced only if array element plus 1 <= upperbound
                    If _Index < UBound(_Files, 1) Then
                        _NewPicture = True
                        DisposePicture()
                        _Index += 1

                        ' Each unreadable file adds one nested call. When the last file is
                        ' unreadable, the nested call reaches the Else branch and closes the
                        ' viewer.
                        If Not ImageShowed() Then
                            'Move forward until valid file is found
                            DoAction(enuAction.actNext)
                        End If

                        'Enable/Disable nextbutton depending on index
                        btnNext.Enabled = _Index < UBound(_Files, 1)

                        'Enable/Disable previous button depeding on index
                        btnPrevious.Enabled = _Index > 0
                    Else
                        'End of show images in working dir -> Close viewer
                        LogLine(String.Format(RM.GetString("vtxEmpty_WorkingDir"), _WorkingDir, edtFileMask.Text))
                        DoAction(enuAction.actCloseViewer)
                    End If

                Case enuAction.actLast
                    'Get last file in directory
                    _NewPicture = (_Index <> UBound(_Files, 1))
                    DisposePicture()
                    _Index = UBound(_Files, 1)
                    btnNext.Enabled = False
                    btnPrevious.Enabled = True

                    'Display last valid image
                    If Not ImageShowed() Then
                        ' Like actFirst searches onward, an unreadable last file searches backwards.
                        DoAction(enuAction.actPrevious)
                    End If

                Case enuAction.actCloseViewer
                    ' Holding Ctrl closes the whole form. Otherwise the viewer returns to the main
                    ' panel.
                    If _CtrlKeyDown Then
                        'Close
                        Close()
                    Else
                        DisposePicture()
                        _Index = 0

                        FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                        ' The window is restored only if it was not maximized before the viewer
                        ' opened.
                        If Not _FormWasMaximized And WindowState = FormWindowState.Maximized Then
                            WindowState = FormWindowState.Normal
                        End If
                        Text = My.Application.Info.AssemblyName & txtIn & _WorkingDir
                        SrcFolderHasImages(_WorkingDir)
                        'Show menubar/toolbar
                        pnlViewer.Visible = False
                        pnlMain.Visible = True
                    End If

                'Rotate visible Image clockwise
                Case enuAction.actRotateR
                    RotateVisibleImage(False)

                'Rotate visible Image counterclockwise
                Case enuAction.actRotateL
                    RotateVisibleImage(True)

                'Delete current file
                Case enuAction.actDelete
                    ' Keyboard and menu deletes go through this check too, so they work only while
                    ' the button is enabled.
                    If btnDelete.Enabled Then
                        DisposePicture()
                        My.Computer.FileSystem.DeleteFile(_Files(_Index), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        LogLine(puFile.Text & RM.GetString("vtxDeleted"))
                        If chkRenameCorrespondingFiles.Checked Then
                            'Move corresponding files
                            Dim FileWithoutExtension As String = Path.GetFileNameWithoutExtension(_Files(_Index))
                            ' The main file was deleted first, so it cannot reappear in this list.
                            Dim CorrespondingFiles() As String = Directory.GetFiles(_WorkingDir, FileWithoutExtension & ".*")
                            If CorrespondingFiles.Length > 0 Then
                                For Each CorrespondingFile As String In CorrespondingFiles
                                    My.Computer.FileSystem.DeleteFile(CorrespondingFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                    LogLine(CorrespondingFile & RM.GetString("vtxDeleted"))
                                Next
                            End If
                        End If
                        _NewPicture = True
                        RenewFileList()
                    End If

                'Move current file and corresponding files (same name different extension)
                Case enuAction.actMove
                    If Not My.Computer.FileSystem.DirectoryExists(_DstFolder) Then
                        My.Computer.FileSystem.CreateDirectory(_DstFolder)
                    End If

                    Dim OperationCanceledException As Boolean = False
                    Try
                        ' Copy followed by delete, not a move, so cancelling the copy leaves the
                        ' source untouched. The target keeps the same file name in _DstFolder.
                        My.Computer.FileSystem.CopyFile(_Files(_Index), My.Computer.FileSystem.CombinePath(_DstFolder, My.Computer.FileSystem.GetName(_Files(_Index))), FileIO.UIOption.OnlyErrorDialogs)
                    Catch ex As OperationCanceledException
                        ' With a UI option, CopyFile throws OperationCanceledException when the
                        ' user cancels.
                        OperationCanceledException = True
                    End Try
                    If Not OperationCanceledException Then

                        DisposePicture()
                        ' This overload deletes permanently, unlike the recycle-bin delete used by
                        ' actDelete. It runs only after the copy finished uncancelled.
                        My.Computer.FileSystem.DeleteFile(_Files(_Index))
                        LogLine(String.Format(RM.GetString("vtxCopyOrMove"), puFile.Text, _DstFolder, RM.GetString("vtxMoved")))

                        If chkRenameCorrespondingFiles.Checked Then
                            'Move corresponding files
                            Dim FileWithoutExtension As String = Path.GetFileNameWithoutExtension(_Files(_Index))
                            ' The main file is already gone, so this pattern finds only the
                            ' remaining files with the same base name.
                            Dim CorrespondingFiles() As String = Directory.GetFiles(_WorkingDir, FileWithoutExtension & ".*")
                            If CorrespondingFiles.Length > 0 Then
                                For Each CorrespondingFile As String In CorrespondingFiles
                                    ' Each corresponding file is handled on its own. Cancelling
                                    ' one still lets the others be moved.
                                    OperationCanceledException = False
                                    Try
                                        My.Computer.FileSystem.CopyFile(CorrespondingFile, My.Computer.FileSystem.CombinePath(_DstFolder, My.Computer.FileSystem.GetName(CorrespondingFile)), FileIO.UIOption.OnlyErrorDialogs)
                                    Catch ex As OperationCanceledException
                                        OperationCanceledException = True
                                    End Try
                                    If Not OperationCanceledException Then
                                        My.Computer.FileSystem.DeleteFile(CorrespondingFile)
                                        LogLine(String.Format(RM.GetString("vtxCopyOrMove"), CorrespondingFile, _DstFolder, RM.GetString("vtxMoved")))
                                    End If
                                Next
                            End If
                        End If
                        _NewPicture = True
                        RenewFileList()
                    End If

                'Copy current file
                Case enuAction.actCopy
                    If Not My.Computer.FileSystem.DirectoryExists(_DstFolder) Then
                        My.Computer.FileSystem.CreateDirectory(_DstFolder)
                    End If

                    Dim OperationCanceledException As Boolean = False
                    Try
                        ' Only the main file is copied, regardless of chkRenameCorrespondingFiles.
                        ' AllDialogs also shows the shell's progress and overwrite prompts.
                        My.Computer.FileSystem.CopyFile(_Files(_Index), My.Computer.FileSystem.CombinePath(_DstFolder, My.Computer.FileSystem.GetName(_Files(_Index))), FileIO.UIOption.AllDialogs)
                    Catch ex As OperationCanceledException
                        OperationCanceledException = True
                    End Try
                    If Not OperationCanceledException Then
                        LogLine(String.Format(RM.GetString("vtxCopyOrMove"), puFile.Text, _DstFolder, RM.GetString("vtxCopied")))
                    End If

                'Save image in 640x480 resolution
                Case enuAction.actSave
                    SaveInLowRes()

                'Edits Photo in frmEditPhoto
                Case enuAction.actEdit
                    EditPhoto()

                'Show help file
                Case enuAction.actHelp
                    If _CtrlKeyDown Then
                        ShowHelpfile("Index")
                    Else
                        ShowHelpfile("Viewer")
                    End If

            End Select

            'Enable/Disable prev/next depeding on index
            puPrevious.Enabled = btnPrevious.Enabled
            ' The menu items mirror the buttons after every action. An action blocked by unsaved
            ' input leaves both unchanged.
            puNext.Enabled = btnNext.Enabled

        End If
    End Sub

    Private Sub ShowExifData()
        'Load Exif Data
        Dim EW As New ExifWorks(_Files(_Index))

        Dim CheckExtension As String = Path.GetExtension(_Files(_Index)).ToLower
        ' ToLower makes ".JPG" match as well. Only these two extensions get date, description and
        ' rotation editing.
        Dim SupportedFormat = (CheckExtension = ".jpg") Or (CheckExtension = ".jpeg")

        With EW
            Text = My.Application.Info.AssemblyName & RM.GetString("vtxFrom") & _Files(_Index)

            'Date
            If SupportedFormat Then
                'This works only for jpegs (getexifdatetime creates an endless loop for gif
                mtbExpDate.Text = .DateTimeOrgStr
                edtDescr.Text = .Description
            Else
                mtbExpDate.Clear()
                edtDescr.Text = ""
            End If
            ' These baselines are taken after the fields are filled, so freshly loaded values
            ' never count as user edits.
            _LastDateTimeText = mtbExpDate.Text
            _LastDescriptionText = edtDescr.Text
            mtbExpDate.Enabled = SupportedFormat
            edtDescr.Enabled = SupportedFormat
            btnRotateL.Enabled = SupportedFormat
            btnRotateR.Enabled = SupportedFormat

            'Filename
            'Only work with the filenane, path is anaway known
            edtFile.Text = Path.GetFileNameWithoutExtension(_Files(_Index))
            'Fill data for context menu
            puFile.Text = "File: " & Path.GetFileName(_Files(_Index))
            _LastTxtFileText = edtFile.Text


            lblDiafragma.Text = .ApertureText
            lblExposureTime.Text = .ExposureTimeText
            lblPixels.Text = .PixelsText
            lblExpBias.Text = .ExposureBiasValueText
            lblIsoSpeed.Text = .IsoSpeedText
            lblFocusDistance.Text = .FocalLengthText
            lblFlash.Text = .FlashModeText
            lblExpProg.Text = .ExposureProgramText
            lblMeteringMode.Text = .ExposureMeteringModeText
            lblCameraType.Text = .ModelText
            lblWB.Text = .LightSourceText
            If _NewPicture Then
                lblGPS.LinkVisited = False
                ' Captured only on the first display of a picture. A reload after saving a new
                ' date keeps the date the picture arrived with.
                _SavedDateTimeOrgStr = mtbExpDate.Text
                _NewPicture = False
            End If
            ' Latitude is read first, and longitude is appended only when latitude is non-empty.
            ' The location menu items follow that same test.
            lblGPS.Text = .GetGpsCoord(True, ExifWorks.enGpsFormat.DecDegrees)
            If lblGPS.Text.Length > 0 Then
                lblGPS.Text &= ", " & .GetGpsCoord(False, ExifWorks.enGpsFormat.DecDegrees)
                puGoogleEarth.Enabled = True
                puGoogleMaps.Enabled = True
                puCopyLocation.Enabled = True
            Else
                puGoogleEarth.Enabled = False
                puGoogleMaps.Enabled = False
                puCopyLocation.Enabled = False
            End If

            'Tooltips
            ToolTip1.SetToolTip(pnlButtons, RM.GetString("vtxAuthor") & .Artist)
            ToolTip1.SetToolTip(pnlExif, txtCopyright & .Copyright)
        End With
        EW.Dispose()

    End Sub


    Private Sub ResizeImage()
        If Not _InValidImage Then
            ' Smaller than the box in both dimensions: shown centred at native size instead of
            ' scaled.
            If PictureBox1.Image.Width < PictureBox1.Width And PictureBox1.Image.Height < PictureBox1.Height Then
                'Don't try to resize when image is smaller than the picture box
                PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
            ElseIf _FitInWindow Then
                PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
            Else
                ' The height starts from the outer form height, less the scrollbar, caption and
                ' borders (when shown) and any visible panels.
                PictureBox1.Height = Me.Height - HScrollBar1.Height
                If Me.FormBorderStyle <> Windows.Forms.FormBorderStyle.None Then
                    PictureBox1.Height -= SystemInformation.CaptionHeight + (2 * SystemInformation.VerticalResizeBorderThickness)
                End If
                If pnlButtons.Visible Then
                    PictureBox1.Height -= pnlButtons.Height
                End If
                If pnlExif.Visible Then
                    PictureBox1.Height -= pnlExif.Height
                End If
                ' The width is derived from the height. Height 600 at aspect 3.0 gives width 1800.
                PictureBox1.Width = PictureBox1.Height * _AspectRatio

                If PictureBox1.Width < Me.Width Then
                    'Picture is smaller that window
                    HScrollBar1.Visible = False
                    ' Height is recomputed from the width so both sides keep the image's ratio
                    ' after Integer rounding.
                    PictureBox1.Height = PictureBox1.Width / _AspectRatio
                    PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
                    ' Centred horizontally in the form.
                    PictureBox1.Location = New Point((Me.Width - PictureBox1.Width) / 2, 0)
                    Timer1.Stop()
                Else
                    'Need horizontal scrollbar
                    HScrollBar1.Maximum = PictureBox1.Width - Me.Width

                    ' One step is 1/500 of the overflow. Width 1800 in a 1200 form gives Maximum
                    ' 600 and SmallChange 600/500 = 1.2, rounded to 1. The clamp keeps it at least
                    ' 1, and LargeChange is 10 steps.
                    HScrollBar1.SmallChange = HScrollBar1.Maximum / 500
                    If HScrollBar1.SmallChange < 1 Then HScrollBar1.SmallChange = 1
                    HScrollBar1.LargeChange = HScrollBar1.SmallChange * 10
                    HScrollBar1.Visible = True

                    PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage

                    Timer1.Interval = 50
                    Timer1.Enabled = True
                    ' Auto-scroll restarts from delta 0 each time the layout is recomputed.
                    _DeltaAutoScrolPosition = 0
                    Timer1.Start()
                End If

            End If
        End If
    End Sub


    'Automatically synchronizes scrollbar and ImagePosition
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The picture is shifted left by the scroll value, and Maximum equals the overflow width.
        PictureBox1.Location = New Point(-e.NewValue, 0)
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeImage()
    End Sub


    'True if description not changed or input not valid
    Private Function ValidOrUnChangedDescrInput() As Boolean
        ' Always returns True, so a failed description save never blocks the pending action.
        Dim msg As String
        Dim Abort As Boolean = False

        'Compare the lastly used description with current description string
        If String.Compare(edtDescr.Text, _LastDescriptionText, False) <> 0 Then
            ' Built before the baseline changes, so the message holds the old and the new
            ' description.
            msg = String.Format(RM.GetString("vtxNewDescr"), puFile.Text, _LastDescriptionText, edtDescr.Text)
            ' The baseline is updated before the save is attempted, so a failed save is not
            ' retried on the next check.
            _LastDescriptionText = edtDescr.Text

            'Saving exifdata need to close and release the bitmap
            DisposePicture()

            Dim EW As New ExifWorks(_Files(_Index))
            EW.Description = edtDescr.Text

            If ExifDataSavedWhilePictureDisplayed(EW, _Files(_Index), True, Abort) Then
                _LastDescriptionText = edtDescr.Text
                LogLine(msg)
            End If
        End If

        Return True
    End Function


    'TRUE if date not changed or input valid
    Private Function ValidOrUnChangedDateTimeInput(ByVal ReloadImage As Boolean) As Boolean
        Dim ReturnValue As Boolean = True
        Dim msg As String
        Dim Abort As Boolean = False
        Dim cursorStart As Integer
        Dim cursorEnd As Integer

        'Validate date
        If String.Compare(mtbExpDate.Text, _LastDateTimeText, False) <> 0 AndAlso
            Not (mtbExpDate.Text = "    :  :     :  :" And _LastDateTimeText.Length = 0) AndAlso
           My.Computer.FileSystem.FileExists(_Files(_Index)) Then

            'Validate input text
            ReturnValue = ExifWorks.ValidDateTimeString(mtbExpDate.Text, cursorStart, cursorEnd)

            If ReturnValue Then
                Dim EW As New ExifWorks(_Files(_Index))

                msg = String.Format(RM.GetString("vtxNewExpdate"), puFile.Text, _LastDateTimeText, mtbExpDate.Text)

                'Valid -> save data
                EW.DateTimeOrgStr = mtbExpDate.Text

                'Saving exifdata needs to close and dispose the bitmap
                If Not ExifDataSavedWhilePictureDisplayed(EW, _Files(_Index), ReloadImage, Abort) Then
                    ' The baseline is updated whether or not the save succeeded, so the same edit
                    ' is not prompted for again.
                    _LastDateTimeText = mtbExpDate.Text
                Else
                    _LastDateTimeText = mtbExpDate.Text
                    LogLine(msg)
                    ' Bulk date change is offered only when the picture had an original date when
                    ' it was first shown.
                    puChangeAllExpDates.Enabled = _SavedDateTimeOrgStr.Length > 0
                End If

            Else
                'Invalid input -> show error message 
                mtbExpDate.Select(cursorStart, cursorEnd)
                ' No: the old date is restored and the action goes ahead. Yes: False is returned,
                ' which cancels the action so the user can correct the date.
                If MsgBox(RM.GetString("vtxInvalidDateCorrrectIt"), MsgBoxStyle.YesNo + MsgBoxStyle.Critical, RM.GetString("vtxInvalidEntry")) = MsgBoxResult.No Then
                    mtbExpDate.Text = _LastDateTimeText
                    ReturnValue = True
                End If
            End If

        End If

        Return ReturnValue
    End Function


    'Change filename according to user input
    Private Function ValidOrUnChangedFilenameInput(ByVal ReloadImage As Boolean) As Boolean
        Dim ReturnValue As Boolean = True

        'If user changed filename
        If String.Compare(edtFile.Text, _LastTxtFileText, True) <> 0 Then
            'Rename t-no files
            'FileReNamed gets the filename with extension from the textboxes
            ReturnValue = FileReNamed(ReloadImage)
        End If

        Return ReturnValue
    End Function


    'True if all user input is unchanged or has been saved
    Private Function ValidOrUnChangedUserInput() As Boolean
        ' Filename is checked first, then description, then date, and each later check runs only
        ' if the earlier one returned True. The rename updates _Files(_Index), and the EXIF saves
        ' that follow open that updated path. An unreadable image skips all checks, so the user
        ' can navigate away from it.
        Dim ReturnValue As Boolean = True

        If Not _InValidImage Then
            ReturnValue = ValidOrUnChangedFilenameInput(False)
            If ReturnValue Then
                ReturnValue = ValidOrUnChangedDescrInput()
            End If
            If ReturnValue Then
                ReturnValue = ValidOrUnChangedDateTimeInput(False)
            End If
        End If

        Return ReturnValue
    End Function


    'Rename file
    Function FileReNamed(ByVal ReloadImage As Boolean) As Boolean
        Dim NewFileName As String               'Filename without path
        Dim NewFullFileName As String           'Filename with path
        Dim Result As Boolean = False

        'Compose filename from different parts
        NewFileName = edtFile.Text & Path.GetExtension(_Files(_Index))
        ' Built before the rename, while puFile still shows the old name.
        Dim msg As String = String.Format(txtRenamed, puFile.Text, NewFileName)

        'Check for valid filename
        Try
            'CombinePath checks for valid path/filename characters
            NewFullFileName = My.Computer.FileSystem.CombinePath(_WorkingDir, NewFileName)
        Catch ex As Exception
            If MsgBox(String.Format(RM.GetString("vtxInvChars"), NewFileName), MsgBoxStyle.YesNo + MsgBoxStyle.Critical, RM.GetString("vtxInvalidEntry")) = MsgBoxResult.No Then
                edtFile.Text = _LastTxtFileText
                Result = True
            Else
                edtFile.Focus()
            End If
            ' True when the user reverted the name, False when the user chose to fix it. False
            ' cancels the pending action.
            Return Result
        End Try

        'Check if file already exists
        If My.Computer.FileSystem.FileExists(NewFullFileName) Then
            If MsgBox(String.Format(RM.GetString("vtxFileExistsAlready"), NewFullFileName), MsgBoxStyle.YesNo + MsgBoxStyle.Critical, RM.GetString("vtxInvalidEntry")) = MsgBoxResult.No Then
                edtFile.Text = _LastTxtFileText
                Result = True
            Else
                edtFile.Focus()
            End If
        Else
            'Dispose picture
            Try
                'Dispose picture so file can be renamed
                DisposePicture()
                ' RenameFile takes a bare name, not a path, so NewFileName rather than
                ' NewFullFileName is passed.
                My.Computer.FileSystem.RenameFile(_Files(_Index), NewFileName)

                'New imagename on success
                _Files(_Index) = NewFullFileName

                'Save new textbox text
                _LastTxtFileText = edtFile.Text

                'Reload file
                If ReloadImage Then
                    ' When ReloadImage is False, the picture stays disposed after the rename.
                    ImageShowed()
                End If

                Result = True

                'Show success
                LogLine(msg)

            Catch ex As Exception
                'Show any error
                MsgBox(ex.Message)
                ' A failed rename returns False, which cancels the pending action.
                Result = False
            End Try
        End If

        Return Result
    End Function


    'Rotate visible image
    Private Sub RotateImageIfNeeded()
        'read orientation from exif data
        Dim EW As New ExifWorks(_Files(_Index))
        ' Orientation is read and the EXIF reader is disposed before rotating. RotateFlip changes
        ' only the in-memory image, never the file.
        Dim CurOrientation As ExifWorks.Orientations
        CurOrientation = EW.Orientation
        EW.Dispose()

        'Set correct orientation
        Select Case CurOrientation
            ' Mirrored TopRight is displayed as stored.
            Case ExifWorks.Orientations.Undefined, ExifWorks.Orientations.TopLeft, ExifWorks.Orientations.TopRight
                'Image was saved in correct orientation.. do nothing
            Case ExifWorks.Orientations.RightTop
                'Angle between image row 0 and screen top line is >179.99 and <=269.99 degrees
                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case ExifWorks.Orientations.BottomRight
                'Angle between image row 0 and screen top line is >89.99 and <=179.99 degrees
                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case ExifWorks.Orientations.BottomLeft
                'Angle between image row 0 and screen top line is >0 and <=89.99 degrees
                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate180FlipX)
            Case ExifWorks.Orientations.LeftTop
                'Angle between image row 0 and screen top line is >269.99 and <=359.99 degrees
                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate90FlipX)
            Case ExifWorks.Orientations.RightBottom
                'Angle between image row 0 and screen top line is >89.99 and <=179.99 degrees and flipped
                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate270FlipX)
            Case ExifWorks.Orientations.LeftBottom
                'Angle between image row 0 and screen top line is >0 and <=89.99 degrees and flipped
                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select
    End Sub


    'Show image
    Private Function ImageShowed() As Boolean
        Me.Cursor = Cursors.WaitCursor

        'What happens if corrupt jpg is loaded (for instance with hex editor)
        'Exception is thrown -> That means -> valid image = false, but...
        'Error message is show behind PicBox!!!
        Dim ReturnValue As Boolean = True
        Try
            ' Image.FromFile keeps the file locked until the image is disposed. That is why every
            ' rename, delete, move and EXIF save calls DisposePicture first.
            PictureBox1.Image = Image.FromFile(_Files(_Index))
        Catch ex As Exception
            DisposePicture()
            ReturnValue = False
        End Try

        If ReturnValue Then
            'Rotate image
            RotateImageIfNeeded()

            'Load exifdatas
            _InValidImage = False
            puChangeAllExpDates.Enabled = False
            ShowExifData()

            ' Taken after RotateImageIfNeeded, so the ratio reflects the rotated image. A
            ' 4000x3000 image rotated by 90 degrees gives 3000/4000 = 0.75.
            _AspectRatio = CSng(PictureBox1.Image.Width / PictureBox1.Image.Height)

            'Aspect ratio higher than 2:1 ? -> panorama -> Enable puWebpage
            puWebpage.Enabled = _AspectRatio > 2

            If _FitInWindow Then
                ' Fit mode lets docking size the box. Otherwise ResizeImage sizes and positions it
                ' by hand.
                PictureBox1.Dock = DockStyle.Fill
            Else
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                PictureBox1.Dock = DockStyle.None
            End If

            ResizeImage()

        End If

        ' The cursor is restored even when loading failed, since that exception is caught above.
        Me.Cursor = Cursors.Default
        Return ReturnValue
    End Function


End Class
