Imports EditPhotoInfo

<Collection("UI")>
Public Class MainPanelTests
    Inherits UiTest

    ''' <summary>
    ''' Opens the EXIF data of a photo; each caller disposes it so the file is released before it is
    ''' copied over or read again.
    ''' </summary>
    Private Shared Function Exif(ByVal Photo As String) As ExifWorks
        Return New ExifWorks(Photo)
    End Function

    <Fact>
    Public Sub M1_BrowseChoosesThePhotoFolderAndTheFileMaskRecounts()
        ' Trip holds two .jpg files and a .png, and Empty holds only a text file; the program
        ' starts on a third folder.
        Dim Trip As String = PhotoFolder("c.jpg", "d.jpg", "e.png")
        Dim Empty As String = PhotoFolder("notes.txt")
        Dim F As frmMain = Start(PhotoFolder("a.jpg"))
        ' The folder of the file picked in the dialog becomes the photo folder.
        AnswerWith(Sub(Dialog) ChooseFile(Dialog, Path.Combine(Trip, "c.jpg")))
        F.btnBrowse.PerformClick()
        Pump()
        Assert.Equal(Trip, F.lblSrcFolder.Text)
        ' With the default mask only the two .jpg files count; after the mask becomes *.*, the
        ' .png makes it 3.
        Assert.Equal("2", F.lblNrofPictures.Text)
        ' The trip name is taken from the photo folder's own name.
        Assert.Equal(Path.GetFileName(Trip), F.txtTripName.Text)
        Assert.Contains(Trip, F.Text)
        ' A folder without pictures is refused: the photo folder stays.
        AnswerWith(Sub(Dialog) ChooseFile(Dialog, Path.Combine(Empty, "notes.txt")))
        F.btnBrowse.PerformClick()
        Pump()
        Assert.Equal(Trip, F.lblSrcFolder.Text)
        ' The WorkingDir setting keeps the folder chosen before as well.
        Assert.Equal(Trip, Settings.WorkingDir)

        F.edtFileMask.Text = "*.*"
        ' The recount runs in the mask's Validated handler, so setting Text alone does not change
        ' the count.
        CallHandler(F.edtFileMask, "OnValidated")
        Assert.Equal("3", F.lblNrofPictures.Text)
        ' Only .db files are deleted, not the photos of a folder whose name holds ".db".
        Dim Dotted As String = Path.Combine(PhotoFolder(), "trip.db")
        Directory.CreateDirectory(Dotted)
        File.Copy(SamplePhoto, Path.Combine(Dotted, "a.jpg"))
        AnswerWith(Sub(Dialog) ChooseFile(Dialog, Path.Combine(Dotted, "a.jpg")))
        F.btnBrowse.PerformClick()
        Pump()
        Assert.True(File.Exists(Path.Combine(Dotted, "a.jpg")))
        Quit(F)
    End Sub

    <Fact>
    Public Sub M2_PhotosGoToTheSubfolderOrTheChosenFolderButNeverThePhotoFolder()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim Chosen As String = PhotoFolder()
        Dim F As frmMain = Start(Folder)
        ' A subfolder name is set and no independent folder is chosen, so Move puts the photo in
        ' that subfolder of the photo folder.
        F.edtSubFolder.Text = "keep"
        F.btnViewer.PerformClick()
        Pump()
        ' edtFile shows the name without its extension.
        Dim Kept As String = F.edtFile.Text & ".jpg"
        F.btnMove.PerformClick()
        F.btnCloseViewer.PerformClick()
        Assert.True(File.Exists(Path.Combine(Folder, "keep", Kept)))
        ' The photo folder itself is refused; another folder is taken.
        AnswerWith(Sub(D) ChooseFolder(D, Folder))
        Answer(DialogResult.OK)
        F.btnDstFolder.PerformClick()
        Pump()
        Assert.Contains("may not be the photo folder", Seen.Last)
        AnswerWith(Sub(D) ChooseFolder(D, Chosen))
        F.btnDstFolder.PerformClick()
        Pump()
        Assert.Equal(Chosen, F.lblDstFolder.Text)
        ' With this option the chosen folder is used instead of the subfolder.
        F.rbIndependentFolder.Checked = True
        F.btnViewer.PerformClick()
        Pump()
        Dim Moved As String = F.edtFile.Text & ".jpg"
        F.btnMove.PerformClick()
        Pump()
        Quit(F)
        Assert.True(File.Exists(Path.Combine(Chosen, Moved)))
    End Sub

    <Fact>
    Public Sub M3_AuthorCopyrightAndUnwantedDescriptionRules()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim EW As ExifWorks = Exif(Path.Combine(Folder, "b.jpg"))
        ' A tab, a line feed and a space are added to b's description; the result is saved to a
        ' temporary file and copied over b.jpg once EW is disposed, so that b.jpg is no longer
        ' held open.
        EW.Description = "Harbour" & vbTab & vbLf & " "
        EW.ExifDataSaved(Path.Combine(Folder, "b2.tmp"))
        EW.Dispose()
        File.Copy(Path.Combine(Folder, "b2.tmp"), Path.Combine(Folder, "b.jpg"), True)
        File.Delete(Path.Combine(Folder, "b2.tmp"))
        Dim F As frmMain = Start(Folder)
        F.rbAddNothing.Checked = True
        F.chkChangeFileDate.Checked = False
        F.chkChangeAuthor.Checked = True
        F.edtAuthor.Text = "New Author"
        F.chkChangeCopyright.Checked = True
        F.edtCopyright.Text = "© New"
        F.chkRemoveUnwantedText.Checked = True
        ' The sample's description contains "noon", so a's description is cleared; b's
        ' description, "Harbour" with the added characters, does not contain it.
        F.edtRemoveInDescr.Text = "noon"
        F.btnExecute.PerformClick()
        Pump()
        ' An empty search text removes nothing.
        F.edtRemoveInDescr.Text = ""
        F.btnExecute.PerformClick()
        Pump()
        Quit(F)
        ' The second run, with an empty search text, must leave both photos as the first run made
        ' them.
        EW = Exif(Path.Combine(Folder, "a.jpg"))
        ' The description with the unwanted text is cleared; the other one loses its control characters.
        Assert.Equal({"", "New Author", "© New"}, {EW.Description, EW.Artist, EW.Copyright})
        EW.Dispose()
        EW = Exif(Path.Combine(Folder, "b.jpg"))
        Assert.Equal({"Harbour", "New Author", "© New"}, {EW.Description, EW.Artist, EW.Copyright})
        EW.Dispose()
    End Sub

    <Fact>
    Public Sub M3_RenameByDateAndTimeWithCorrespondingFilesAndFileDate()
        Dim Folder As String = PhotoFolder("IMG_1.jpg")
        ' A side file with the same base name, which the corresponding-files option renames along
        ' with the photo.
        File.WriteAllText(Path.Combine(Folder, "IMG_1.xmp"), "side car")
        Dim F As frmMain = Start(Folder)
        ' The name is replaced by the prefix plus the photo's date and time; the sample's date
        ' 2015:07:04 13:45:10 gives P150704_1345, without the seconds.
        F.rbAddDateTime.Checked = True
        F.rbReplace.Checked = True
        F.edtPreFix.Text = "P"
        F.edtPostFix.Text = ""
        F.chkChangeFileDate.Checked = True
        F.chkRenameCorrespondingFiles.Checked = True
        F.chkChangeAuthor.Checked = False
        F.chkChangeCopyright.Checked = False
        F.chkRemoveUnwantedText.Checked = False
        F.btnExecute.PerformClick()
        Pump()
        Quit(F)
        Dim Renamed As String = Path.Combine(Folder, "P150704_1345.jpg")
        Assert.True(File.Exists(Renamed))
        Assert.True(File.Exists(Path.Combine(Folder, "P150704_1345.xmp")))
        ' The file date takes the full EXIF date, seconds included.
        Assert.Equal(New DateTime(2015, 7, 4, 13, 45, 10), File.GetLastWriteTime(Renamed))
    End Sub

    <Fact>
    Public Sub M6_GpxTrackGivesThePhotosTheInterpolatedPosition()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim EW As ExifWorks = Exif(Path.Combine(Folder, "b.jpg"))
        ' b is dated 60 s before the sample's 13:45:10, at 13:44:10.
        EW.DateTimeOrgStr = "2015:07:04 13:44:10"
        EW.ExifDataSaved(Path.Combine(Folder, "b.tmp"))
        EW.Dispose()
        File.Copy(Path.Combine(Folder, "b.tmp"), Path.Combine(Folder, "b.jpg"), True)
        ' A file that is no photo is skipped; the run goes on.
        File.WriteAllText(Path.Combine(Folder, "0.jpg"), "no photo")
        Dim Gpx As String = Path.Combine(Folder, "track.gpx")
        ' Two track points 90 s apart, at 13:44:00 and 13:45:30, with lat and lon each rising by
        ' 0.09.
        File.WriteAllText(Gpx, "<?xml version=""1.0""?><gpx><trk><trkseg>" &
            "<trkpt lat=""52.0"" lon=""4.0""><time>2015-07-04T13:44:00</time></trkpt>" &
            "<trkpt lat=""52.09"" lon=""4.09""><time>2015-07-04T13:45:30</time></trkpt>" &
            "</trkseg></trk></gpx>")
        Dim F As frmMain = Start(Folder)
        ' The photos' clock ran 10 s ahead of the GPS: a lies 60 s into the 90 s gap, b on its first point.
        F.edtGpsOffset.Text = "10"
        AnswerWith(Sub(Dialog) ChooseFile(Dialog, Gpx))
        F.btnAddLocations.PerformClick()
        Pump()
        Quit(F)
        ' a: 13:45:10 - 10 s = 13:45:00, which is 60/90 = 2/3 of the gap, so 52.0 + 0.09 × 2/3 =
        ' 52.06 and 4.0 + 0.09 × 2/3 = 4.06; b: 13:44:00, exactly the first point.
        For Each Photo As String() In {New String() {"a.jpg", "52.060000", "4.060000"}, New String() {"b.jpg", "52.000000", "4.000000"}}
            EW = Exif(Path.Combine(Folder, Photo(0)))
            Assert.Equal({Photo(1), Photo(2)}, {EW.GetGpsCoord(True, ExifWorks.enGpsFormat.GoogleFormat), EW.GetGpsCoord(False, ExifWorks.enGpsFormat.GoogleFormat)})
            EW.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub M5_PhotosAreTurnedByTheirOrientationWhichIsReset()
        Dim Folder As String = PhotoFolder("a.jpg")
        Dim F As frmMain = Start(Folder)
        F.btnCheckOrientations.PerformClick()
        Pump()
        Quit(F)
        Dim EW As ExifWorks = Exif(Path.Combine(Folder, "a.jpg"))
        ' The sample is stored as 64 x 48 with an orientation tag; turning it by that tag makes it
        ' 48 x 64, with the orientation reset to TopLeft and the description kept.
        Assert.Equal({48, 64}, {EW.Width, EW.Height})
        Assert.Equal(ExifWorks.Orientations.TopLeft, EW.Orientation)
        Assert.Equal("Beach  at noon", EW.Description)
        EW.Dispose()
    End Sub

    <Fact>
    Public Sub M4_FileExtensionsAreMadeLowerCase()
        Dim Folder As String = PhotoFolder("A.JPG", "b.jpg")
        ' Mono matches a file mask with case, so *.jpg would not find A.JPG here.
        Settings.FileMask = "*.*"
        Dim F As frmMain = Start(Folder)
        F.rbLowerCaseFileExt.Checked = True
        F.btnCheckExt.PerformClick()
        Pump()
        Quit(F)
        ' Only the extension is lowered: the base name "A" keeps its case, and b.jpg stays as it
        ' was.
        Assert.Equal({"A.jpg", "b.jpg"}, Directory.GetFiles(Folder).Select(Function(N) Path.GetFileName(N)).OrderBy(Function(N) N))
    End Sub

End Class
