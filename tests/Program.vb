Imports EditPhotoInfo

''' <summary>
''' Starts the program's main window as My.MyApplication does (its default instance) and makes the
''' photo folders the tests work on.
''' </summary>
Module Program

    Public ReadOnly Property Settings As EditPhotoInfo.My.MySettings
        Get
            Return EditPhotoInfo.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The test photo: 64 x 48, EXIF with description, date, author, GPS...</summary>
    Public ReadOnly SamplePhoto As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "photo.jpg")

    ''' <summary>
    ''' Shows the main window with the photo folder set; the notice of a first start of this
    ''' version is answered as the user does, with OK unless Notice says otherwise.
    ''' </summary>
    Function Start(Optional ByVal Folder As String = Nothing, Optional ByVal Notice As DialogResult = DialogResult.OK) As frmMain
        ' A window that a failed test left open is closed first.
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList
            Open.Close()
        Next
        If Folder IsNot Nothing Then Settings.WorkingDir = Folder
        If Settings.LastVersionNr <> EditPhotoInfo.My.MyProject.Application.Info.Version.ToString Then Answer(Notice)
        Dim F As frmMain = EditPhotoInfo.My.MyProject.Forms.frmMain
        F.Show()
        Pump()
        Return F
    End Function

    Sub Quit(ByVal F As frmMain)
        F.Close()
        Pump()
        Assert.True(F.IsDisposed, "The main window did not close: " & String.Join(" | ", Seen))
    End Sub

    ''' <summary>A new folder holding copies of the sample photo under the given names.</summary>
    Function PhotoFolder(ParamArray Names() As String) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath, "epi-" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Folder)
        For Each Name As String In Names
            File.Copy(SamplePhoto, Path.Combine(Folder, Name))
        Next
        Return Folder
    End Function
End Module

''' <summary>
''' Made before the first test of the UI collection: My.Application.Info describes the entry assembly,
''' which is the test runner here, so it is pointed at the program, as it is when the program runs.
''' </summary>
Public Class ProgramInfo
    Public Sub New()
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            SetValue(EditPhotoInfo.My.MyProject.Application, New ApplicationServices.AssemblyInfo(GetType(frmMain).Assembly))
    End Sub
End Class

''' <summary>A test of the program's windows starts from the default settings.</summary>
Public MustInherit Class UiTest
    Public Sub New()
        Settings.Reset()
    End Sub
End Class

<CollectionDefinition("UI")>
Public Class UiCollection
    Implements ICollectionFixture(Of ProgramInfo)
End Class
