Imports EditPhotoInfo

<Collection("UI")>
Public Class ViewerTests

    ''' <summary>Starts the program on the folder and opens the viewer on its first photo.</summary>
    Private Function OpenViewer(ByVal Folder As String) As frmMain
        Dim F As frmMain = Start(Folder)
        F.btnViewer.PerformClick()
        Pump()
        Assert.True(F.pnlViewer.Visible)
        Return F
    End Function

    <Fact>
    Public Sub V4_V5_EditedDescriptionAndDateReachThePhoto()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Dim F As frmMain = OpenViewer(Folder)
        Dim Shown As String = Path.Combine(Folder, F.edtFile.Text & ".jpg")
        Assert.Equal("2015:07:04 13:45:10", F.mtbExpDate.Text)
        F.edtDescr.Text = "Dune at dusk"
        F.mtbExpDate.Text = "2016:01:02 03:04:05"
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

End Class
