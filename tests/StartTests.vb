Imports System.Collections.ObjectModel
Imports EditPhotoInfo

<Collection("UI")>
Public Class StartTests
    Inherits UiTest

    <Fact>
    Public Sub S1_StartShowsTheNoticeRestoresSettingsAndWritesTheLog()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        ' A first start of this version: Cancel on the notice closes the program.
        Settings.LastVersionNr = ""
        Dim F As frmMain = Start(Folder, DialogResult.Cancel)
        Assert.True(F.IsDisposed)
        Assert.Contains("Press OK", Seen.Last)

        ' A setting saved before the start appears in its edit box once the window opens.
        Settings.Author = "Saved Author"
        F = Start(Folder)
        Assert.True(F.pnlMain.Visible)
        Assert.Equal("Saved Author", F.edtAuthor.Text)
        Assert.Equal("2", F.lblNrofPictures.Text)
        Quit(F)
        ' The closed session's log file holds the program version.
        Assert.Contains("version", File.ReadAllText(Settings.LastLogFile))
        ' Accepted once, the notice is not shown again for this version.
        Dim Notices As Integer = Seen.Count
        Quit(Start(Folder))
        Assert.Equal(Notices, Seen.Count)
    End Sub

    <Fact>
    Public Sub S1_AFolderWithoutPhotosStillLetsTheProgramClose()
        Dim Folder As String = PhotoFolder()
        ' The notice is cancelled, so the version is not stored and the next start shows the
        ' notice again.
        Settings.LastVersionNr = ""
        Assert.True(Start(Folder, DialogResult.Cancel).IsDisposed)
        Dim Shown As Integer = Seen.Count
        ' Only the notice is seen; closing validates the hidden viewer's date box too.
        Quit(Start(Folder))
        ' The single new window is that notice, which Start answers with OK; closing with an empty
        ' folder adds no error window.
        Assert.Equal(Shown + 1, Seen.Count)
    End Sub

    ''' <summary>Raises My.MyApplication's start events as a start with these arguments does.</summary>
    Private Shared Sub StartEvent(ByVal Handler As String, ByVal Args As EventArgs)
        ' The start handlers take a sender and the arguments, so CallHandler passes the
        ' application object as the sender.
        CallHandler(EditPhotoInfo.My.MyProject.Application, Handler, Args)
    End Sub

    <Fact>
    Public Sub S2_APhotoPathAsArgumentOpensTheViewerAndASecondStartHandsItOn()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg", "notes.txt")
        ' The very first start, with no log file of an earlier one.
        Dim Arg As New ReadOnlyCollection(Of String)({Path.Combine(Folder, "b.jpg")})
        ' The startup arguments are handled before the window exists; Start without a folder keeps
        ' the settings, and the viewer opens on the photo named in the arguments.
        StartEvent("MyApplication_Startup", New ApplicationServices.StartupEventArgs(Arg))
        Dim F As frmMain = Start()
        Assert.True(F.pnlViewer.Visible)
        Assert.Equal("b", F.edtFile.Text)

        Arg = New ReadOnlyCollection(Of String)({Path.Combine(Folder, "a.jpg")})
        ' A second start only hands its arguments on; the window acts on them when it is
        ' activated, so OnActivated is raised here.
        StartEvent("MyApplication_StartupNextInstance", New ApplicationServices.StartupNextInstanceEventArgs(Arg, True))
        CallHandler(F, "OnActivated")
        Assert.Equal("a", F.edtFile.Text)

        Arg = New ReadOnlyCollection(Of String)({Path.Combine(Folder, "notes.txt")})
        StartEvent("MyApplication_StartupNextInstance", New ApplicationServices.StartupNextInstanceEventArgs(Arg, True))
        ' OK is queued for the refusal of the text file, which appears during the activation
        ' below.
        Answer(DialogResult.OK)
        CallHandler(F, "OnActivated")
        Assert.Contains("is not a .jpg file", Seen.Last)
        Quit(F)
    End Sub

    <Fact>
    Public Sub V6_TheDateCorrectionIsOfferedForThePhotoAStartOpens()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        StartEvent("MyApplication_Startup", New ApplicationServices.StartupEventArgs(New ReadOnlyCollection(Of String)({Path.Combine(Folder, "b.jpg")})))
        Dim F As frmMain = Start()
        F.mtbExpDate.Text = "2015:07:04 13:45:20"
        ' Leaving the date box compares the typed date with the photo's date, which is what
        ' enables the correction.
        CallHandler(F, "mtbExpDate_Leave")
        ' The photo's own date was kept when it was first shown: the correction is offered.
        Assert.True(F.puChangeAllExpDates.Enabled)
        Quit(F)
    End Sub

    <Fact>
    Public Sub S3_SettingsASessionNeverAssignedComeBackWithTheirDefaults()
        Quit(Start(PhotoFolder("a.jpg")))
        ' Shutdown is raised by hand, then Save and Reload read back what was stored, so the
        ' values checked are the ones settings never assigned this session end up with.
        StartEvent("MyApplication_Shutdown", EventArgs.Empty)
        Settings.Save()
        Settings.Reload()
        Assert.Equal({"300", "h", "Klik hier voor de grotere foto", "http://www.photosite.example"},
                     {Settings.WpImgWidthStr, CStr(Settings.mapType), Settings.LinkText, Settings.SiteURL})
    End Sub

    <Fact>
    Public Sub S3_ClosingSavesTheMainPanelSettingsWithTheAddToFileNameChoice()
        Dim F As frmMain = Start(PhotoFolder("a.jpg"))
        ' The settings store these choices as numbers: AddToFileName 2 for rbAddDateNr and
        ' WhereToAdd 1 for rbBehind, as the checks below show.
        F.rbAddDateNr.Checked = True
        F.rbBehind.Checked = True
        F.edtPreFix.Text = "Trip"
        F.chkRenameCorrespondingFiles.Checked = True
        Quit(F)
        Assert.Equal(2, Settings.AddToFileName)
        Assert.Equal(1, Settings.WhereToAdd)
        Assert.Equal("Trip", Settings.PreFix)
        Assert.True(Settings.kRenameCorrespondingFiles)
        ' A start without a folder shows the saved choice again.
        F = Start()
        Assert.True(F.rbAddDateNr.Checked)
        Quit(F)
    End Sub

End Class
