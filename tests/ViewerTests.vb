Imports EditPhotoInfo

<Collection("UI")>
Public Class ViewerTests
    Inherits UiTest

    ''' <summary>Starts the program on the folder and opens the viewer on its first photo.</summary>
    Private Function OpenViewer(ByVal Folder As String) As frmMain
        ' The viewer is opened on the photo folder's first photo by name.
        Dim F As frmMain = Start(Folder)
        F.btnViewer.PerformClick()
        Pump()
        Assert.True(F.pnlViewer.Visible)
        Return F
    End Function

    ''' <summary>A key pressed and let go in the viewer.</summary>
    Private Shared Sub Key(ByVal F As frmMain, ByVal Pressed As Keys)
        ' KeyDown is followed by KeyUp, so that a modifier key read as held during KeyDown is
        ' released before the next key.
        CallHandler(F, "frmMain_KeyDown", New KeyEventArgs(Pressed))
        CallHandler(F, "frmMain_KeyUp", New KeyEventArgs(Pressed))
    End Sub

    <Fact>
    Public Sub V1_ThePhotoIsShownTurnedByItsOrientationWithItsExifData()
        Dim F As frmMain = OpenViewer(PhotoFolder("a.jpg"))
        F.chkShowExif.Checked = True
        ' The stored 64 x 48 picture is shown as 48 x 64 after it is turned by its orientation.
        Assert.Equal(New Size(48, 64), F.PictureBox1.Image.Size)
        Assert.True(F.pnlExif.Visible)
        ' The GPS label gives latitude and longitude with six decimals, west as a negative number.
        Assert.Equal({"f/2.8", "1/250 s", "ISO 200", "TestCam", "52.500000, -4.250000"},
                     {F.lblDiafragma.Text, F.lblExposureTime.Text, F.lblIsoSpeed.Text, F.lblCameraType.Text, F.lblGPS.Text})
        Quit(F)
    End Sub

    <Fact>
    Public Sub V2_NextPreviousFirstLastAndBackToTheMainPanel()
        ' The viewer goes through the photos by name, whatever order the directory holds them in.
        Dim Order() As String = {"a", "b", "c", "d"}
        Dim F As frmMain = OpenViewer(PhotoFolder("a.jpg", "b.jpg", "c.jpg", "d.jpg"))
        Assert.Equal(Order(0), F.edtFile.Text)
        ' First on the first photo loads it again and releases the picture shown before.
        Dim Shown As Image = F.PictureBox1.Image
        F.puFirst.PerformClick()
        Assert.Throws(Of ArgumentException)(Function() Shown.Width)
        F.btnNext.PerformClick()
        Assert.Equal(Order(1), F.edtFile.Text)
        F.btnPrevious.PerformClick()
        Assert.Equal(Order(0), F.edtFile.Text)
        ' Ctrl+End goes to the last photo, where both Next controls are disabled.
        Key(F, Keys.Control Or Keys.End)
        Assert.Equal(Order(3), F.edtFile.Text)
        Assert.False(F.btnNext.Enabled Or F.puNext.Enabled)
        F.puFirst.PerformClick()
        Assert.Equal(Order(0), F.edtFile.Text)
        ' F4 leaves the viewer for the main panel.
        Key(F, Keys.F4)
        Assert.True(F.pnlMain.Visible)
        Quit(F)
    End Sub

    <Fact>
    Public Sub V15_DisplayModesAreMirroredInTheMenuAndEscStepsBack()
        Dim F As frmMain = OpenViewer(PhotoFolder("a.jpg"))
        ' Ctrl+B hides the buttons and F11 turns on full screen; the menu entries then turn on the
        ' EXIF panel and the scrollbar, and each mode shows up both as a checked menu item and in
        ' the controls.
        Key(F, Keys.Control Or Keys.B)
        Key(F, Keys.F11)
        F.puShowExifData.PerformClick()
        F.puShowScrollbar.PerformClick()
        Assert.Equal({True, True, True, True}, {F.puHideButtons.Checked, F.puFullScreen.Checked, F.chkShowExif.Checked, F.chkShowScrollbar.Checked})
        Assert.Equal({False, True, True}, {F.pnlButtons.Visible, F.pnlExif.Visible, F.HScrollBar1.Visible})
        Assert.Equal(FormBorderStyle.None, F.FormBorderStyle)
        ' Esc leaves full screen first, then shows the buttons again.
        Key(F, Keys.Escape)
        Assert.Equal({False, True}, {F.puFullScreen.Checked, F.puHideButtons.Checked})
        Key(F, Keys.Escape)
        Assert.Equal({False, True}, {F.puHideButtons.Checked, F.pnlButtons.Visible})
        Quit(F)
    End Sub

    <Fact>
    Public Sub V4_V5_EditedDescriptionAndDateReachThePhoto()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        ' edtFile holds the name without its extension.
        Dim Shown As String = Path.Combine(Folder, F.edtFile.Text & ".jpg")
        ' The date box shows the sample's original date in EXIF form.
        Assert.Equal("2015:07:04 13:45:10", F.mtbExpDate.Text)
        F.edtDescr.Text = "Dune at dusk"
        F.mtbExpDate.Text = "2016:01:02 03:04:05"
        ' The edited description and date are written to the photo when the viewer goes on to the
        ' next one.
        F.btnNext.PerformClick()
        Pump()
        Assert.NotEqual(Shown, Path.Combine(Folder, F.edtFile.Text & ".jpg"))
        Quit(F)
        Dim EW As New ExifWorks(Shown)
        Assert.Equal("Dune at dusk", EW.Description)
        Assert.Equal("2016:01:02 03:04:05", EW.DateTimeOrgStr)
        EW.Dispose()
    End Sub

    <Fact>
    Public Sub V6_AllOtherDatesShiftByTheSameCorrection()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg", "c.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        ' One hour after the photo's 13:45:10, so the correction is 3600 s; all three photos share
        ' the sample's date, so each one ends at 14:45:10.
        F.mtbExpDate.Text = "2015:07:04 14:45:10"
        CallHandler(F, "mtbExpDate_Leave")
        Assert.True(F.puChangeAllExpDates.Enabled)
        Answer(DialogResult.OK)
        F.puChangeAllExpDates.PerformClick()
        Pump()
        Assert.Contains("3600 seconds", Seen.Last)
        Quit(F)
        For Each Name As String In {"a.jpg", "b.jpg", "c.jpg"}
            Dim EW As New ExifWorks(Path.Combine(Folder, Name))
            Assert.Equal("2015:07:04 14:45:10", EW.DateTimeOrgStr)
            EW.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub V8_DeleteSendsThePhotoAndItsCorrespondingFilesToTheTrash()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        File.WriteAllText(Path.Combine(Folder, "a.xmp"), "a")
        File.WriteAllText(Path.Combine(Folder, "b.xmp"), "b")
        ' With this setting, files that share a photo's base name go along with it; set before
        ' Start so that the window reads it.
        Settings.kRenameCorrespondingFiles = True
        Dim F As frmMain = OpenViewer(Folder)
        Dim Shown As String = F.edtFile.Text
        F.btnDelete.PerformClick()
        Pump()
        Assert.NotEqual(Shown, F.edtFile.Text)
        Quit(F)
        ' What stays is the other photo with its .xmp file.
        Assert.Equal({"a", "b"}.Except({Shown}).Select(Function(N) N & ".jpg").Concat({"a", "b"}.Except({Shown}).Select(Function(N) N & ".xmp")).OrderBy(Function(N) N),
                     Directory.GetFiles(Folder).Select(Function(N) Path.GetFileName(N)).OrderBy(Function(N) N))
        ' The trash folder under HOME; the deleted photo's .xmp must be found there.
        Dim Trash As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "share", "Trash", "files")
        Assert.True(File.Exists(Path.Combine(Trash, Shown & ".xmp")))
    End Sub

    <Fact>
    Public Sub V8_CtrlDeleteOnTheLastPhotoClosesWithoutAnError()
        Dim Folder As String = PhotoFolder("a.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        ' Only one window may appear from here on: the "no more files" message.
        Dim Shown As Integer = Seen.Count
        ' The "no more files" message; Ctrl, still read as held, then closes the program.
        Answer(DialogResult.OK)
        ' Only KeyDown is raised, with no KeyUp, so the program still reads Ctrl as held after the
        ' photo is gone.
        CallHandler(F, "frmMain_KeyDown", New KeyEventArgs(Keys.Control Or Keys.Delete))
        Pump()
        Assert.Equal(Shown + 1, Seen.Count)
        Assert.Empty(Directory.GetFiles(Folder))
        Assert.True(F.IsDisposed)
    End Sub

    <Fact>
    Public Sub V9_MoveTakesTheCorrespondingFilesAlongAndCtrlCopies()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        File.WriteAllText(Path.Combine(Folder, "a.xmp"), "a")
        File.WriteAllText(Path.Combine(Folder, "b.xmp"), "b")
        Settings.kRenameCorrespondingFiles = True
        ' Set before Start, so that Move goes into the "chosen" subfolder of the photo folder.
        Settings.UseSubfolder = True
        Settings.SubFolder = "chosen"
        Dim F As frmMain = OpenViewer(Folder)
        Dim Moved As String = F.edtFile.Text
        F.btnMove.PerformClick()
        Pump()
        ' After the move the viewer shows the other photo, which is copied next.
        Dim Copied As String = F.edtFile.Text
        ' Marks Ctrl as held directly, which makes Move copy instead of move.
        SetField(F, "_CtrlKeyDown", True)
        F.btnMove.PerformClick()
        Pump()
        Quit(F)
        Dim Chosen As String = Path.Combine(Folder, "chosen")
        Assert.True(File.Exists(Path.Combine(Chosen, Moved & ".jpg")) And File.Exists(Path.Combine(Chosen, Moved & ".xmp")))
        Assert.False(File.Exists(Path.Combine(Folder, Moved & ".jpg")) Or File.Exists(Path.Combine(Folder, Moved & ".xmp")))
        ' The copied photo is found both in the subfolder and in the photo folder.
        Assert.True(File.Exists(Path.Combine(Chosen, Copied & ".jpg")) And File.Exists(Path.Combine(Folder, Copied & ".jpg")))
    End Sub

    <Fact>
    Public Sub V12_AnEnteredLocationIsPastedIntoThePhotoAndACopiedOneWithItsDate()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        Dim First As String = Path.Combine(Folder, F.edtFile.Text & ".jpg")
        ' Nothing copied yet, nothing to paste.
        Assert.False(F.puPasteLocation.Enabled)
        ' S marks a southern latitude and E an eastern longitude, so the entry becomes -33.8568,
        ' 151.2153; each box is validated as typed before OK.
        AnswerWith(Sub(D)
                       Dim L As AskLocationForm = CType(D, AskLocationForm)
                       Type(L.edtLat, "S33.8568")
                       Type(L.edtLon, "E151.2153")
                       L.OK_Button.PerformClick()
                   End Sub)
        F.puEnterLocation.PerformClick()
        Pump()
        Assert.Equal("-33.856800, 151.215300", F.lblGPS.Text)
        ' A new date is set before the location is copied, so the copy holds both the position and
        ' this date.
        F.mtbExpDate.Text = "2017:03:04 05:06:07"
        CallHandler(F, "mtbExpDate_Leave")
        F.puCopyLocation.PerformClick()
        F.btnNext.PerformClick()
        Pump()
        Dim Second As String = Path.Combine(Folder, F.edtFile.Text & ".jpg")
        ' Yes answers the question that pasting asks, and the second photo then gets the copied
        ' date as well as the position.
        Answer(DialogResult.Yes)
        F.puPasteLocation.PerformClick()
        Pump()
        Quit(F)
        For Each Photo As String In {First, Second}
            Dim EW As New ExifWorks(Photo)
            Assert.Equal({"-33.856800", "151.215300", "2017:03:04 05:06:07"},
                         {EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat), EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat), EW.DateTimeOrgStr})
            EW.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub V12_S3_ClosingDeletesTheGoogleEarthFileOfAPhotoAndNoOther()
        Dim F As frmMain = OpenViewer(PhotoFolder("a.jpg"))
        ' A .kml file that the program did not make, which closing must leave in place.
        Dim Mine As String = Path.Combine(Environment.CurrentDirectory, "mine.kml")
        File.WriteAllText(Mine, "<kml/>")
        ' Ctrl+click on the position makes a.kml; Mono cannot hand it to the desktop.
        SetField(F, "_CtrlKeyDown", True)
        ' The handler still writes a.kml to the current directory before it fails, so the file can
        ' be checked below.
        Assert.ThrowsAny(Of Exception)(Sub() CallHandler(F, "lblGPS_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing, MouseButtons.Left)))
        Dim Made As String = Path.Combine(Environment.CurrentDirectory, "a.kml")
        Assert.True(File.Exists(Made))
        Quit(F)
        ' Closing deletes the .kml made for the photo, and Mine stays.
        Assert.False(File.Exists(Made))
        Assert.True(File.Exists(Mine))
        File.Delete(Mine)
    End Sub

    <Fact>
    Public Sub V7_TurnRightTurnsThePhotoAndKeepsItsExifData()
        Dim Folder As String = PhotoFolder("a.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        F.btnRotateR.PerformClick()
        Pump()
        Quit(F)
        Dim EW As New ExifWorks(Path.Combine(Folder, "a.jpg"))
        ' The stored 64 x 48 becomes 48 x 64 after the turn, and the EXIF description is kept.
        Assert.Equal({48, 64}, {EW.Width, EW.Height})
        Assert.Equal("Beach  at noon", EW.Description)
        EW.Dispose()
    End Sub

    <Fact>
    Public Sub V7_AnOddSizedPhotoIsTurnedWithoutAStripOfUnturnedPixels()
        Dim Folder As String = PhotoFolder()
        Using Odd As New Bitmap(650, 490)
            Odd.Save(Path.Combine(Folder, "odd.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Dim F As frmMain = OpenViewer(Folder)
        F.btnRotateR.PerformClick()
        Pump()
        Quit(F)
        ' 490 is no whole number of 16-pixel blocks: the partial block at the edge is dropped.
        Using Turned As New Bitmap(Path.Combine(Folder, "odd.jpg"))
            ' 490 = 30 × 16 + 10, so the turned width is 30 × 16 = 480, and 650 becomes the
            ' height.
            Assert.Equal(New Size(480, 650), Turned.Size)
        End Using
    End Sub

    <Fact>
    Public Sub V3_V13_RenamingByItsNameAndLoggingAllExifData()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        Dim Shown As String = F.edtFile.Text
        Dim Other As String = If(Shown = "a", "b", "a")
        ' An existing name is refused; No puts the old name back and goes on to the other photo.
        F.edtFile.Text = Other
        Answer(DialogResult.No)
        F.btnNext.PerformClick()
        Pump()
        Assert.Contains("exists already", Seen.Last)
        F.edtFile.Text = "harbour"
        ' Leaving the name box renames the photo now shown, the other one, to harbour.jpg.
        CallHandler(F, "edtFile_Leave")
        Assert.True(File.Exists(Path.Combine(Folder, "harbour.jpg")))
        F.puLogExifData.PerformClick()
        Assert.Contains("DateTimeOriginal: 2015:07:04 13:45:10", F.txtMemo.Text)
        Quit(F)
        ' The first photo keeps its name, and the other one is now harbour.jpg.
        Assert.Equal({"harbour.jpg", Shown & ".jpg"}.OrderBy(Function(N) N), Directory.GetFiles(Folder).Select(Function(N) Path.GetFileName(N)).OrderBy(Function(N) N))
    End Sub

End Class
