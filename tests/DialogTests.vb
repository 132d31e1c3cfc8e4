Imports System.Drawing.Imaging
Imports EditPhotoInfo

<Collection("UI")>
Public Class DialogTests
    Inherits UiTest

    <Fact>
    Public Sub M10_AChangedOptionIsSavedAndCancelKeepsTheOldValue()
        ' The stored width starts at "300" so the switch to the second units entry can be seen
        ' changing it to "100%".
        Settings.SiteMap = PhotoFolder()
        Settings.PictLink = True
        Settings.WpImgWidthStr = "300"
        Dim F As frmMain = Start(PhotoFolder("a.jpg"))
        AnswerWith(Sub(D)
                       Dim O As Options = CType(D, Options)
                       O.chkPictLink.Checked = False
                       O.cboUnits.SelectedIndex = 1
                       Type(O.edtLinkText, "See the slide")
                       O.OK_Button.PerformClick()
                   End Sub)
        F.btnOptions.PerformClick()
        Pump()
        Assert.False(Settings.PictLink)
        Assert.Equal("100%", Settings.WpImgWidthStr)
        Assert.Equal("See the slide", Settings.LinkText)

        ' Closing with changes asks to save them; No keeps the old values.
        AnswerWith(Sub(D)
                       CType(D, Options).chkPictLink.Checked = True
                       CType(D, Options).Cancel_Button.PerformClick()
                   End Sub)
        ' No is the answer to the question whether to save the changed option. The question is
        ' recognised by the word checked in Seen.Last.
        Answer(DialogResult.No)
        F.btnOptions.PerformClick()
        Pump()
        Assert.Contains("opgeslagen", Seen.Last)
        Assert.False(Settings.PictLink)

        ' Yes to save with a missing site folder, and Yes to correct it, keeps the dialog open.
        Dim StayedOpen As Boolean
        AnswerWith(Sub(D)
                       Dim O As Options = CType(D, Options)
                       Type(O.edtSiteMap, Path.Combine(Settings.SiteMap, "missing"))
                       Answer(DialogResult.Yes, DialogResult.Yes)
                       O.Close()
                       Pump()
                       ' Visible is read after Pump, once the close request has been handled. The
                       ' dialog is then left with No and Cancel so the test can carry on.
                       StayedOpen = O.Visible
                       Answer(DialogResult.No)
                       O.Cancel_Button.PerformClick()
                   End Sub)
        F.btnOptions.PerformClick()
        Pump()
        Assert.True(StayedOpen)
        Quit(F)
    End Sub

    <Fact>
    Public Sub V10_ASmallerCopyOfTheAskedHeightAndQualityIsWritten()
        ' The sample photo is 64 by 48. A height of 24 keeps the 4:3 ratio: 24 × 64 / 48 = 32, the
        ' width the dialog fills in by itself.
        Dim Copies As String = PhotoFolder()
        Settings.SaveConvImgFolder = Copies
        Dim F As frmMain = Start(PhotoFolder("a.jpg"))
        F.btnViewer.PerformClick()
        Pump()
        AnswerWith(Sub(D)
                       Dim S As frmSaveImage = CType(D, frmSaveImage)
                       Assert.True(Type(S.edtHeight, "24"))
                       Assert.Equal("32", S.edtWidth.Text)
                       Assert.True(Type(S.edtQuality, "80"))
                       S.OK_Button.PerformClick()
                   End Sub)
        F.btnSave.PerformClick()
        Pump()
        Quit(F)
        ' The quality typed into the dialog is kept in the settings after the save.
        Assert.Equal(80, Settings.QualityConvImg)
        Using Copy As New Bitmap(Path.Combine(Copies, "a.jpg"))
            Assert.Equal(New Size(32, 24), Copy.Size)
        End Using
    End Sub

    <Fact>
    Public Sub V10_ThePhotoFolderIsRefusedAndAFailedSaveCanBeTriedAgain()
        Dim Folder As String = PhotoFolder("a.jpg")
        Dim Copies As String = Path.Combine(Folder, "copies")
        ' The photo folder itself is the destination, so the first OK must be refused.
        Settings.SaveConvImgFolder = Folder
        Dim F As frmMain = Start(Folder)
        F.btnViewer.PerformClick()
        Pump()
        AnswerWith(Sub(D)
                       Dim S As frmSaveImage = CType(D, frmSaveImage)
                       Answer(DialogResult.OK)
                       S.OK_Button.PerformClick()
                       Pump()
                       ' A folder that is not there fails the save; once made, OK saves.
                       Settings.SaveConvImgFolder = Copies
                       Answer(DialogResult.OK)
                       S.OK_Button.PerformClick()
                       Pump()
                       ' Only once the folder exists does the third OK write the copy. If the
                       ' dialog is still open afterwards, it is closed.
                       Directory.CreateDirectory(Copies)
                       S.OK_Button.PerformClick()
                       If S.Visible Then S.Close()
                   End Sub)
        F.btnSave.PerformClick()
        Pump()
        Quit(F)
        Assert.Contains(Seen, Function(S) S.Contains("may not be the photo folder"))
        Using Photo As New Bitmap(Path.Combine(Folder, "a.jpg"))
            ' The photo in the photo folder keeps its 64 by 48 size, so the refused save did not
            ' overwrite it.
            Assert.Equal(New Size(64, 48), Photo.Size)
        End Using
        Assert.True(File.Exists(Path.Combine(Copies, "a.jpg")))
    End Sub

    ''' <summary>
    ''' Enters a location and presses OK. True when the dialog took it; a refused entry keeps the
    ''' dialog open, and it is closed then, without saving.
    ''' </summary>
    Private Shared Function LocationTaken(ByVal Lat As String, ByVal Lon As String, ByRef Dialog As AskLocationForm) As Boolean
        ' A new dialog is made on each call and handed back through the ByRef parameter, so the
        ' caller can read LatStr and LonStr. Only ShowDialog returning OK counts as taken.
        Dialog = New AskLocationForm
        AnswerWith(Sub(D)
                       Dim L As AskLocationForm = CType(D, AskLocationForm)
                       Type(L.edtLat, Lat)
                       Type(L.edtLon, Lon)
                       L.OK_Button.PerformClick()
                       Pump()
                       If L.Visible Then
                           Answer(DialogResult.No)
                           L.Close()
                       End If
                   End Sub)
        Return Dialog.ShowDialog() = DialogResult.OK
    End Function

    <Fact>
    Public Sub AskLocationForm_InputRules()
        Dim D As AskLocationForm = Nothing
        ' The latitude is accepted with a lower-case s, a comma as the decimal separator and a
        ' degree sign, and south makes it negative. East longitude comes back with a leading space
        ' instead of a sign.
        Assert.True(LocationTaken("s33,5°", "E151.25", D))
        Assert.Equal({"-33.5", " 151.25"}, {D.LatStr, D.LonStr})
        Assert.True(LocationTaken("52.1", "w4,3", D))
        Assert.Equal({"52.1", "-4.3"}, {D.LatStr, D.LonStr})
        ' Refused: whole degrees, out of range, a wrong letter.
        Assert.False(LocationTaken("52", "4.3", D))
        Assert.False(LocationTaken("N91.0", "4.3", D))
        Assert.False(LocationTaken("52.1", "E181.5", D))
        Assert.False(LocationTaken("52.1", "N4.3", D))
        ' Refused too: a fraction beyond the range, a space inside the number.
        Assert.False(LocationTaken("N90.5", "4.3", D))
        Assert.False(LocationTaken("5 .1", "4.3", D))
        ' Closing with a refused entry and Yes to save keeps the dialog open for its correction.
        Dim StayedOpen As Boolean
        D = New AskLocationForm
        AnswerWith(Sub(Dlg)
                       Dim L As AskLocationForm = CType(Dlg, AskLocationForm)
                       Type(L.edtLat, "52")
                       Type(L.edtLon, "4.3")
                       Answer(DialogResult.Yes)
                       L.Close()
                       Pump()
                       StayedOpen = L.Visible
                       Answer(DialogResult.No)
                       L.Cancel_Button.PerformClick()
                   End Sub)
        D.ShowDialog()
        Assert.True(StayedOpen)
    End Sub

    <Fact>
    Public Sub AskDateTimeForm_OkCancelAndCancelAllInTheBatch()
        Dim Folder As String = PhotoFolder()
        For Each Name As String In {"a.jpg", "b.jpg", "c.jpg", "d.jpg"}
            Using Undated As New Bitmap(40, 30)
                Undated.Save(Path.Combine(Folder, Name), ImageFormat.Jpeg)
            End Using
        Next
        ' b's date is no date: skipped, it keeps its file date, not the one entered for a.
        Dim B As String = Path.Combine(Folder, "b.jpg")
        Dim NoDate As New ExifWorks(B)
        ' b gets a date made of zeros. It is written to a side file and then copied over b.
        NoDate.DateTimeOrgStr = "0000:00:00 00:00:00"
        NoDate.ExifDataSaved(B & ".tmp")
        NoDate.Dispose()
        File.Copy(B & ".tmp", B, True)
        ' The file date is read after the copy, so the final check compares with b's date as it
        ' stands before the run.
        Dim FileDateB As DateTime = File.GetLastWriteTime(B)
        Dim F As frmMain = Start(Folder)
        F.rbAddNothing.Checked = True
        F.chkChangeFileDate.Checked = True
        F.chkChangeAuthor.Checked = False
        F.chkChangeCopyright.Checked = False
        F.chkRemoveUnwantedText.Checked = False
        AnswerWith(Sub(D)
                       Dim A As AskDateTimeForm = CType(D, AskDateTimeForm)
                       A.mtbExpDate.Text = "2020:01:02 03:04:05"
                       A.OK_Button.PerformClick()
                   End Sub)
        ' The next photo is proposed the date entered last; Cancel skips it. Mono closes the dialog
        ' before the button's handler runs, so it asks whether to save that date: No.
        Answer(DialogResult.Cancel, DialogResult.No)
        AnswerWith(Sub(D) CType(D, AskDateTimeForm).btnCancelAll.PerformClick())
        Dim Asked As Integer = Seen.Count
        F.btnExecute.PerformClick()
        Pump()
        ' The batch adds exactly four entries to Seen before Cancel All stops it.
        Assert.Equal(4, Seen.Count - Asked)
        Dim Dated As New List(Of String)
        For Each Photo As String In Directory.GetFiles(Folder, "*.jpg")
            Dim EW As New ExifWorks(Photo)
            Dated.Add(EW.DateTimeOrgStr)
            EW.Dispose()
        Next
        ' Ordinal sorting puts the two untouched photos ("") first, then b's zero date, then a's
        ' entered date.
        Assert.Equal({"", "", "0000:00:00 00:00:00", "2020:01:02 03:04:05"}, Dated.OrderBy(Function(D) D, StringComparer.Ordinal))
        Assert.Equal(FileDateB, File.GetLastWriteTime(B))
        Assert.Contains("no recording date entered.", F.txtMemo.Text)
        Assert.Contains("no recording date entered, stopped.", F.txtMemo.Text)
        Quit(F)
    End Sub

    <Fact>
    Public Sub M11_TheInfoBoxShowsTitleVersionAndCopyright()
        Dim F As frmMain = Start(PhotoFolder("a.jpg"))
        ' The OK answer closes the info box, whose text then becomes the last entry in Seen.
        Answer(DialogResult.OK)
        F.btnInfo.PerformClick()
        Pump()
        Quit(F)
        Assert.Contains("EditPhotoInfo" & vbCrLf & "Version 1.0.0.0" & vbCrLf & "Copyright ©", Seen.Last)
    End Sub

End Class
