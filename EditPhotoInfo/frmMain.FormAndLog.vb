' Handles the log, the saving and restoring of user settings, and the picture viewer's rotation,
' list refresh and image selection for the main form. On load, the form restores the window and
' the controls from My.Settings and opens the log. When a valid command-line file is given, it
' switches from the main panel to the viewer. _Files and _Index hold the shared position in the
' photo list: rotation, RenewFileList and ShowSelectedImage all read and move it. TempFile must be
' set by frmMain_Load before any rotation runs. On closing, the control values are written back to
' the same settings.
Imports System.IO
Imports System.Threading
Imports System.Drawing.Imaging

Partial Public Class frmMain
   Inherits System.Windows.Forms.Form

#Region " Form Variables "
   ''' <summary>
   ''' Reads localized strings from the WinFormStrings resources of the executing assembly; every
   ''' message below that goes through String.Format takes its format text from here.
   ''' </summary>
   Private RM As New Resources.ResourceManager(My.Application.Info.AssemblyName & ".WinFormStrings", Reflection.Assembly.GetExecutingAssembly())
   Private _NrTrackPoints As Integer = 0
   Private _PanStartPoint As Point = New Point()
   Private _DeltaAutoScrolPosition As Integer = 0
   Private _PictureMoved As Boolean = False
   Private _Busy As Boolean = False
   Private _CopiedLatStr As String = ""
   Private _CopiedLonStr As String = ""
   Private _CopiedExpDateStr As String = ""
   Private _Index As Integer = 0          'index of jpg in string array which is shown in viewer 
   Private _NewPicture As Boolean = True  'true=displaying a new (another) pictures as last
   Private _LastTxtFileText As String = ""
   Private _LastDescriptionText As String = ""
   Private _SavedDateTimeOrgStr As String = ""
   Private _LastDateTimeText As String = ""
   Private _StartUpReady As Boolean = False
   Private _FirstTime As Boolean = True
   Private _FitInWindow As Boolean = True          'true=zoom picture to fit entire Window
   Private _FormWasMaximized As Boolean = False
   ''' <summary>
   ''' Set back to True by DisposePicture whenever the placeholder replaces the shown photo.
   ''' </summary>
   Private _InValidImage As Boolean = True
   Private _EscKey As Boolean = False
   ''' <summary>
   ''' When opening fails, OpenLogFile sets StopOutput on this object; after that, LogLine writes
   ''' only to the memo box.
   ''' </summary>
   Private _LogFileObj As New FileObj
   Private _AlbumFileExtension As String = ""
   Private _LastMapKmlFile As String = ""
   ''' <summary>
   ''' Each path collected here is deleted in frmMain_FormClosing.
   ''' </summary>
   Private _KmlFilesMade As New List(Of String)
   Private _KMLURL As String = ""
   ''' <summary>
   ''' Filled in frmMain_Load with Tempfile.tmp in the Documents folder. ImageLosslessRotated writes
   ''' each rotated picture here, copies it over the source and then deletes it.
   ''' </summary>
   Private TempFile As String = ""
#End Region

   Public Sub New()
      InitializeComponent()
   End Sub

#Region " Log file operations "

   ''' <summary>
   ''' Builds the log path as a subfolder of Documents, with the assembly name plus .log as the file
   ''' name. Whether the file exists is recorded before LogFileOpened is read, so the program-path
   ''' header goes only into a file that was not there before.
   ''' </summary>
   Private Sub OpenLogFile()
      Dim NewLogFile As Boolean
      With _LogFileObj
         .FileSpec = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "WelrezaSoftware" & "\" & _
                     System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName) & ".log"
         ' The program line below is written only into a new log file.
         NewLogFile = Not .LogFileExists()
         If Not .LogFileOpened Then
            ' Opening failed: the user is warned and file output is switched off, but logging to
            ' the memo box goes on.
            MsgBox(String.Format(RM.GetString("vtxOpenLogFileError"), .FileSpec), MsgBoxStyle.Exclamation)
            .StopOutput = True
         Else
            ' The path is stored for the next start, when frmMain_Load uses its folder as the
            ' current directory for a command-line file.
            My.Settings.LastLogFile = .FileSpec
            If NewLogFile Then
               .LogLine("Program: " & vbCrLf & Application.ExecutablePath)
            End If
         End If
      End With
   End Sub
   ''' <summary>
   ''' Logs before showing the box, so the memo and the file already hold the text while the modal
   ''' box waits for the user.
   ''' </summary>
   Public Sub ShowAndLogLine(ByVal Msg As String)
      LogLine(Msg)
      MsgBox(Msg)
   End Sub
   ''' <summary>
   ''' The memo always gets the text plus a line break, and Refresh repaints it at once so lines
   ''' show up during long work on the UI thread. The file gets the line only while StopOutput is
   ''' False.
   ''' </summary>
   Public Sub LogLine(ByVal Msg As String)
      txtMemo.AppendText(Msg)
      txtMemo.AppendText(vbCrLf)
      txtMemo.Refresh()
      If Not _LogFileObj.StopOutput Then
         _LogFileObj.LogLine(Msg)
      End If
   End Sub

#End Region


#Region " Form Methods "
   ''' <summary>
   ''' Deletes the collected .kml files, then copies every option control back into My.Settings so
   ''' frmMain_Load can restore it next time.
   ''' </summary>
   Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      ' The .kml files made to show a photo in Google Earth are deleted on exit; others stay.
      For Each Filespec As String In _KmlFilesMade
         File.Delete(Filespec)
      Next
      My.Settings.InitNr = CInt(edtInitNr.Text)
      My.Settings.RaiseInitNr = Me.chkRaiseInitNr.Checked
      My.Settings.SubFolder = edtSubFolder.Text
      My.Settings.UseSubfolder = rbSubFolder.Checked
      My.Settings.DstFolder = lblDstFolder.Text
      My.Settings.ChangeFileDate = chkChangeFileDate.Checked
      My.Settings.kRenameCorrespondingFiles = chkRenameCorrespondingFiles.Checked
      My.Settings.UseServer = chkUseServer.Checked
      My.Settings.MakeGoogleMapPage = chkMakeGoogleMapPage.Checked
      My.Settings.BackCloseWindow = chkBackCloseWindow.Checked
      My.Settings.PreFix = edtPreFix.Text
      My.Settings.PostFix = edtPostFix.Text
      My.Settings.FileMask = edtFileMask.Text
      My.Settings.GpsOffset = CInt(edtGpsOffset.Text)
      My.Settings.Author = edtAuthor.Text
      My.Settings.Copyright = edtCopyright.Text
      My.Settings.UnwantedDescr = edtRemoveInDescr.Text
      My.Settings.ChangeAuthor = chkChangeAuthor.Checked
      My.Settings.ChangeCopyright = chkChangeCopyright.Checked
      My.Settings.RemoveUnwantedText = chkRemoveUnwantedText.Checked
      ' Stored as True whatever the controls show.
      My.Settings.GoogleEarthWaypoints = True
      ' The three position buttons map to -1 (front), 0 (replace) and 1 (behind), the same codes
      ' frmMain_Load reads back.
      If rbFront.Checked Then
         My.Settings.WhereToAdd = -1
      ElseIf rbReplace.Checked Then
         My.Settings.WhereToAdd = 0
      Else
         My.Settings.WhereToAdd = 1
      End If
      My.Settings.LowcaseFileExt = rbLowerCaseFileExt.Checked
      ' The enum is stored as its integer; frmMain_Load casts it back with CType.
      My.Settings.AddToFileName = CInt(_AddToFileName)
      My.Settings.FormIsMaximized = (Me.WindowState = FormWindowState.Maximized)
      ' Width and height are saved only in the Normal state, so closing while maximized keeps the
      ' last normal size; FormIsMaximized then restores the maximized state on the next start.
      If Me.WindowState = FormWindowState.Normal Then
         My.Settings.FormWidth = Me.Size.Width
         My.Settings.FormHeight = Me.Size.Height
      End If

      _Files = Nothing
      _LogFileObj.Closed()
   End Sub

   ''' <summary>
   ''' Runs on every activation, but only after frmMain_Load has finished and only when a
   ''' command-line argument exists. It re-checks the argument with ValidCommandLineArg and shows
   ''' that file if the viewer panel is visible.
   ''' </summary>
   Private Sub frmMain_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
      Dim Filespec As String = ""
      If _StartUpReady And My.Settings.CmdLineArg.Length > 0 Then
         If ValidCommandLineArg(Filespec) Then
            If pnlViewer.Visible Then
               ShowSelectedImage(Filespec)
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Order matters here: TempFile and the window state are set first, the current directory is set
   ''' before the log is opened, and _StartUpReady is set last.
   ''' </summary>
   Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
      Dim MyDocumentsFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
      TempFile = Path.Combine(MyDocumentsFolder, "Tempfile.tmp")
      If My.Settings.FormIsMaximized Then
         Me.WindowState = FormWindowState.Maximized
      Else
         Me.WindowState = FormWindowState.Normal
         Me.Size = New Size(My.Settings.FormWidth, My.Settings.FormHeight)
      End If
      _FormWasMaximized = My.Settings.FormIsMaximized

      _StartupDir = Application.StartupPath
      _WorkingDir = My.Settings.WorkingDir
      ' An empty or missing working folder falls back to Documents; the result is saved back into
      ' the settings.
      If (_WorkingDir.Length = 0) Or (Not My.Computer.FileSystem.DirectoryExists(_WorkingDir)) Then
         _WorkingDir = MyDocumentsFolder
      End If
      ' The server options need both an existing SiteMap folder and a non-empty SiteURL. Otherwise
      ' both are forced off and the server check box is disabled.
      Dim SiteExists As Boolean = My.Computer.FileSystem.DirectoryExists(My.Settings.SiteMap)
      If SiteExists Then
         SiteExists = (My.Settings.SiteURL.Length > 0)
      End If
      If Not SiteExists Then
         My.Settings.UseServer = False
         My.Settings.MakeGoogleMapPage = False
      End If
      chkUseServer.Checked = My.Settings.UseServer
      chkMakeGoogleMapPage.Checked = My.Settings.MakeGoogleMapPage
      chkBackCloseWindow.Checked = My.Settings.BackCloseWindow
      chkUseServer.Enabled = SiteExists
      My.Settings.WorkingDir = _WorkingDir

      ' LastLogFile still holds the path saved in an earlier session, because OpenLogFile, which
      ' updates it, runs further down. On the very first start it is still empty.
      If My.Settings.CmdLineArg.Length > 0 And My.Settings.LastLogFile.Length > 0 Then
         'Make sure the jpegs can be found.
         System.Environment.CurrentDirectory = System.IO.Path.GetDirectoryName(My.Settings.LastLogFile)
      End If

      ' The log is opened before the first LogLine, so the title and folder lines can reach the
      ' file.
      OpenLogFile()
      LogLine(String.Format(RM.GetString("vtxTitleAndVersion"), My.Application.Info.Title, My.Application.Info.Version.ToString, Now.ToString))
      LogLine("Program folder: " & Application.StartupPath)

      Me.edtFileMask.Text = My.Settings.FileMask
      With edtGpsOffset
         .Text = My.Settings.GpsOffset.ToString
         AW.ExtEditCtrl.DataChanged = False
      End With
      Me.chkFullScreen.Checked = My.Settings.FullScreen
      Me.puFullScreen.Checked = My.Settings.FullScreen
      Me.chkShowExif.Checked = My.Settings.ShowExifData
      Me.puShowExifData.Checked = Me.chkShowExif.Checked
      Me.pnlExif.Visible = Me.chkShowExif.Checked
      Me.chkHideButtons.Checked = My.Settings.HideButtons
      Me.pnlButtons.Visible = Not Me.chkHideButtons.Checked
      Me.chkShowScrollbar.Checked = My.Settings.UseFullHeight
      _FitInWindow = Not Me.chkShowScrollbar.Checked
      Me.edtInitNr.Text = My.Settings.InitNr.ToString
      Me.chkRaiseInitNr.Checked = My.Settings.RaiseInitNr
      Me.edtSubFolder.Text = My.Settings.SubFolder
      ' A destination folder that no longer exists is cleared. With no destination, the code below
      ' falls back to subfolder mode even if UseSubfolder was False.
      If (My.Settings.DstFolder.Length > 0) And (Not My.Computer.FileSystem.DirectoryExists(My.Settings.DstFolder)) Then
         My.Settings.DstFolder = ""
      End If
      Me.lblDstFolder.Text = My.Settings.DstFolder
      Me.ToolTip1.SetToolTip(Me.lblDstFolder, Me.lblDstFolder.Text)
      If My.Settings.UseSubfolder Or (My.Settings.DstFolder.Length = 0) Then
         rbSubFolder.Checked = True
      Else
         rbIndependentFolder.Checked = True
      End If
      Me.chkChangeFileDate.Checked = My.Settings.ChangeFileDate
      Me.chkRenameCorrespondingFiles.Checked = My.Settings.kRenameCorrespondingFiles
      Me.chkUseServer.Checked = My.Settings.UseServer
      Me.chkMakeGoogleMapPage.Checked = My.Settings.MakeGoogleMapPage
      Me.chkBackCloseWindow.Checked = My.Settings.BackCloseWindow
      Me.edtPreFix.Text = My.Settings.PreFix
      Me.edtPostFix.Text = My.Settings.PostFix

      ' A stored value matching none of the four cases leaves all the add-to-name radio buttons
      ' unchecked; the same holds for WhereToAdd outside -1..1 below.
      _AddToFileName = CType(My.Settings.AddToFileName, enuAddToFileName)
      Select Case _AddToFileName
         Case enuAddToFileName.addNothing : Me.rbAddNothing.Checked = True
         Case enuAddToFileName.addDateTime : Me.rbAddDateTime.Checked = True
         Case enuAddToFileName.addDateNr : Me.rbAddDateNr.Checked = True
         Case enuAddToFileName.addNr : Me.rbAddNr.Checked = True
      End Select
      If My.Settings.LowcaseFileExt Then
         Me.rbLowerCaseFileExt.Checked = True
      Else
         Me.rbUpperCaseFileExt.Checked = True
      End If
      Select Case My.Settings.WhereToAdd
         Case -1 : Me.rbFront.Checked = True
         Case  0 : Me.rbReplace.Checked = True
         Case  1 : Me.rbBehind.Checked = True
      End Select
      Me.edtAuthor.Text = My.Settings.Author
      Me.edtCopyright.Text = My.Settings.Copyright
      Me.edtGpsOffset.Text = My.Settings.GpsOffset.ToString
      Me.edtRemoveInDescr.Text = My.Settings.UnwantedDescr
      Me.chkChangeAuthor.Checked = My.Settings.ChangeAuthor
      Me.chkChangeCopyright.Checked = My.Settings.ChangeCopyright
      Me.chkRemoveUnwantedText.Checked = My.Settings.RemoveUnwantedText

      ' The form starts in the main panel; only a valid command-line file switches it to the
      ' viewer.
      Me.pnlViewer.Visible = False
      Me.pnlMain.Visible = True
      Me.HScrollBar1.Visible = False
      _FitInWindow = True
      ' The window title falls back to the assembly name when SrcFolderHasImages returns False for
      ' the working folder.
      If Not SrcFolderHasImages(My.Settings.WorkingDir) Then
         Me.Text = My.Application.Info.AssemblyName
      End If
      LogLine(String.Format(RM.GetString("vtxFotoFolder"), _WorkingDir, Me.edtFileMask.Text))
      If My.Settings.CmdLineArg.Length > 0 Then
         Dim Filespec As String = ""
         If ValidCommandLineArg(Filespec) Then
            'show viewer
            Me.pnlMain.Visible = False
            Me.pnlViewer.Visible = True
            ' Full screen removes the border and maximizes the window; otherwise the border stays
            ' sizable.
            If Me.chkFullScreen.Checked Then
               Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
               Me.WindowState = FormWindowState.Maximized
            Else
               Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            End If
            _FitInWindow = Not chkShowScrollbar.Checked
            ShowSelectedImage(Filespec)
         End If
      End If
      ' AutoScroll is turned on only after any command-line image has been shown.
      pnlPicture.AutoScroll = True
      ' Set last, so frmMain_Activated does nothing while Load is still running.
      _StartUpReady = True
   End Sub

   ''' <summary>
   ''' Opens the Dutch help page when the UI culture's two-letter language is "nl", and the English
   ''' page for any other language, through the system's default handler.
   ''' </summary>
   Friend Sub ShowHelpfile(ByVal Bookmark As String)
      If Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName = "nl" Then
         System.Diagnostics.Process.Start("https://www.welnonex.nl/Download/EditPhotoInfo/Help/LeesMij.htm")
      Else
         System.Diagnostics.Process.Start("https://www.welnonex.nl/Download/EditPhotoInfo/Help/ReadsMe.htm")
      End If
   End Sub

   ''' <summary>
   ''' Releases the shown bitmap and puts the placeholder resource in its place, so the PictureBox
   ''' no longer holds the file open before the rotation rewrites it.
   ''' </summary>
   Private Sub DisposePicture()
      With Me.PictureBox1
         .Image.Dispose()
         .Image = My.Resources.Initial
      End With
      _InValidImage = True
   End Sub
#End Region

#Region " Viewer Methods "
   ''' <summary>
   ''' Returns True only when the rotated temp file was copied over FileSpec and then removed. Abort
   ''' is set True when the user cancels after a failed copy or when the delete fails; it is never
   ''' reset to False here.
   ''' </summary>
   Private Function ImageLosslessRotated(ByVal FileSpec As String, ByVal AngleCode As EncoderValue, ByRef Abort As Boolean) As Boolean
      Dim success As Boolean = False
      Dim bm As New System.Drawing.Bitmap(FileSpec)
      Dim ImageCodecInfo As System.Drawing.Imaging.ImageCodecInfo
      Dim Encoder As System.Drawing.Imaging.Encoder
      Dim EncoderParameter As System.Drawing.Imaging.EncoderParameter
      Dim EncoderParameters As System.Drawing.Imaging.EncoderParameters

      ' Get an ImageCodecInfo object that represents the JPEG codec.
      ImageCodecInfo = ExifWorks.GetEncoderInfo(System.Drawing.Imaging.ImageFormat.Jpeg)

      ' Create an Encoder object based on the GUID
      '  for the Transformation parameter category.
      Encoder = System.Drawing.Imaging.Encoder.Transformation

      ' Save the image using the transformation parameter.
      EncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
      EncoderParameter = New System.Drawing.Imaging.EncoderParameter(Encoder, Fix(AngleCode))
      EncoderParameters.Param(0) = EncoderParameter
      ' The rotated JPEG goes to the temporary file first, because the Bitmap still holds the
      ' source file open and cannot save over it. Mono's System.Drawing ignores the Transformation
      ' parameter and drops the EXIF data on saving, so there jpegtran turns the file, keeping them;
      ' -trim drops the edge pixels of a partial block, which a lossless turn cannot move.
      Try
         If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The rotation code is mapped to the jpegtran angle: TransformRotate90 gives "90",
            ' TransformRotate180 gives "180", and any other code, such as TransformRotate270 for a
            ' left turn, gives "270".
            Dim Angle As String = If(AngleCode = EncoderValue.TransformRotate90, "90", If(AngleCode = EncoderValue.TransformRotate180, "180", "270"))
            Process.Start("jpegtran", String.Format("-copy all -rotate {0} -trim -outfile ""{1}"" ""{2}""", Angle, TempFile, FileSpec)).WaitForExit()
         Else
            bm.Save(TempFile, ImageCodecInfo, EncoderParameters)
         End If
      Finally
         ' The bitmap must be disposed here, also when the save throws, before CopyFile, or the
         ' source file would still be locked and the overwrite would fail.
         bm.Dispose()
      End Try
      Try
         ' Overwrite is True, so the source file is replaced by the rotated copy.
         My.Computer.FileSystem.CopyFile(TempFile, FileSpec, True)
         success = True
      Catch ex As Exception
         ' Choosing OK leaves Abort unchanged but success stays False; Cancel also asks the caller
         ' to stop.
         If MsgBox(RM.GetString("vtxReadOnlyError") & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Abort = True
         End If
      End Try

      ' The temporary file is removed whether or not the copy succeeded; success needs both.
      Try
         My.Computer.FileSystem.DeleteFile(TempFile)
      Catch ex As Exception
         MsgBox(ex.ToString)
         success = False
         Abort = True
      End Try

      If success Then
         LogLine(String.Format(RM.GetString("vtxRotated"), Path.GetFileName(FileSpec)))
      End If
      Return success
   End Function

   ''' <summary>
   ''' A left turn uses TransformRotate270 and a right turn uses TransformRotate90. The picture is
   ''' disposed first, because Image.FromFile keeps its file open and the rotation must overwrite
   ''' it.
   ''' </summary>
   Private Sub RotateVisibleImage(ByVal Left As Boolean)
      Dim success As Boolean = False
      Dim Abort As Boolean = False
      Dim FileSpec As String = _Files(_Index)
      DisposePicture()
      If Left Then
         success = ImageLosslessRotated(FileSpec, EncoderValue.TransformRotate270, Abort)
      Else
         success = ImageLosslessRotated(FileSpec, EncoderValue.TransformRotate90, Abort)
      End If

      ' When the rotation fails, the placeholder from DisposePicture stays on screen.
      If success Then
         Try
            Me.PictureBox1.Image = Image.FromFile(FileSpec)
         Catch ex As Exception
            MsgBox(ex.Message)
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Rereads the working folder with the file mask and moves back near the earlier position.
   ''' _NewPicture becomes True when the number of files changed.
   ''' </summary>
   Private Sub RenewFileList()
      Dim NrFilesBeforeOperation As Integer
      Dim CurrentIndex As Integer
      CurrentIndex = _Index
      NrFilesBeforeOperation = UBound(_Files)
      _Files = Directory.GetFiles(_WorkingDir, edtFileMask.Text)
      ' Mono returns the directory's own order; the photos are walked by name, as Windows lists them.
      Array.Sort(_Files, StringComparer.OrdinalIgnoreCase)
      _Index = 0
      _NewPicture = Not (UBound(_Files) = NrFilesBeforeOperation)
      If _Files.Length > 0 Then
         ' Example: the old index was 12 and only 10 files remain (UBound 9), so the last picture
         ' is shown. An old index of 0 shows the first picture.
         If UBound(_Files) < CurrentIndex Then
            DoAction(enuAction.actLast)
         ElseIf CurrentIndex = 0 Then
            DoAction(enuAction.actFirst)
         Else
            ' Otherwise the index is set one below the old position, and actNext then moves it
            ' forward. For example, an old index of 4 becomes 3, and actNext steps to 4.
            _Index = CurrentIndex - 1
            DoAction(enuAction.actNext)
         End If
      Else
         ' With no matching files left, the user is told, Execute and Viewer are disabled, and the
         ' viewer is closed.
         MsgBox(String.Format(RM.GetString("vtxEmpty_WorkingDir"), _WorkingDir, edtFileMask.Text), MsgBoxStyle.Exclamation)
         Me.btnExecute.Enabled = False
         Me.btnViewer.Enabled = False
         DoAction(enuAction.actCloseViewer)
      End If
   End Sub

   ' Viewer form methods

   Private Sub ShowSelectedImage(ByVal JpegFile As String)
      ' The compare ignores case, so the same path in another spelling does not count as a new
      ' picture; one that ValidJpegFile has just found stays new.
      _NewPicture = _NewPicture Or (String.Compare(JpegFile, _Files(_Index), True) <> 0)
      ' The folder must be the working folder, or SrcFolderHasImages must return True for it,
      ' before _Files is searched.
      Dim SelectedFolder As String = Path.GetDirectoryName(JpegFile)
      If (SelectedFolder = _WorkingDir) OrElse SrcFolderHasImages(SelectedFolder) Then
         Dim LastIndex As Integer = UBound(_Files)
         For ImIx As Integer = 0 To LastIndex
            ' This match is exact and case-sensitive, unlike the compare above; when no entry
            ' matches, _Index stays as it was.
            If JpegFile = _Files(ImIx) Then
               _Index = ImIx
               ' When ImageShowed returns False, the user is told the format is invalid and the
               ' browse action follows.
               If Not (ImageShowed()) Then
                  MsgBox(String.Format(RM.GetString("vtxInvFormat"), JpegFile))
                  Me.DoAction(enuAction.actBrowse)
               End If
               Exit For
            End If
         Next
         ' The buttons follow the position: at index 0 of 5 files, Previous is disabled and Next
         ' is enabled; at index 4, Next is disabled.
         Me.btnNext.Enabled = (_Index < UBound(_Files))
         Me.btnPrevious.Enabled = (_Index > 0)
      End If
   End Sub
#End Region

End Class
