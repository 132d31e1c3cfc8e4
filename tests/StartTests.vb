Imports EditPhotoInfo

<Collection("UI")>
Public Class StartTests

    <Fact>
    Public Sub S1_StartRestoresSettingsAndWritesTheLog()
        Dim Folder As String = PhotoFolder("a.jpg", "b.jpg")
        Settings.Author = "Saved Author"
        Dim F As frmMain = Start(Folder)
        Assert.True(F.pnlMain.Visible)
        Assert.Equal("Saved Author", F.edtAuthor.Text)
        Assert.Equal("2", F.lblNrofPictures.Text)
        Quit(F)
        Assert.Contains("version", File.ReadAllText(Settings.LastLogFile))
    End Sub

End Class
