''' <summary>
''' Writes a resized copy of one photo into a chosen folder, keeping the photo's own file name. The
''' caller sets FileSpec before showing the dialog. Load opens the photo as EW and picks the stored
''' destination folder, or My Documents when that setting is empty or the folder is missing. It then
''' fills the size fields from the stored percentage. The percent, height and width fields update
''' one another on each Validated event, keeping the original aspect ratio. OK runs SavePicture and
''' closes the dialog only when it reports success.
''' </summary>
Public Class frmSaveImage

    Private _FileSpec As String
    Private _WorkingDir As String

    ''' <summary>
    ''' Looks up localized message texts from the WinFormStrings resources of the running assembly.
    ''' </summary>
    Private RM As New Resources.ResourceManager(My.Application.Info.AssemblyName & ".WinFormStrings", System.Reflection.Assembly.GetExecutingAssembly)

    '<summary>
    ' File to be used for showing the picture
    '</summary>
    Property FileSpec() As String
        Get
            Return _FileSpec
        End Get
        Set(ByVal Value As String)
            _FileSpec = Value
        End Set
    End Property

    ''' <summary>
    ''' Opened in Load and read by every size handler; SavePicture disposes it only after a
    ''' successful write.
    ''' </summary>
    Private EW As ExifWorks

    ''' <summary>
    ''' Returns False after logging the error, which keeps the dialog open; the photo stays read
    ''' for the next try.
    ''' </summary>
    Private Function SavePicture() As Boolean

        ' Target path is the stored folder plus the photo's bare file name, e.g. D:\Out and
        ' C:\Pics\a.jpg give D:\Out\a.jpg.
        Dim FileSpec As String = IO.Path.Combine(My.Settings.SaveConvImgFolder, IO.Path.GetFileName(_FileSpec))

        ' The copy keeps the photo's file name: a stored folder that is the photo's own is refused
        ' too, as in btnDstFolder_Click.
        If String.Compare(My.Settings.SaveConvImgFolder, _WorkingDir, True) = 0 Then
            MsgBox(String.Format(RM.GetString("vtxWrongDstFolder")), MsgBoxStyle.Exclamation)
            Return False
        End If
        ' Only quality and height are passed, so the width field counts only through the height it
        ' set.
        If Not EW.SmallerImageDataSaved(FileSpec, edtQuality.Text, edtHeight.Text) Then
            frmMain.ShowAndLogLine(EW.ErrorMsg)
            Return False
        End If

        ' The source is released before the written copy is opened, so the log line reports the
        ' new file's pixel size.
        EW.Dispose()

        Dim ew_prs As New ExifWorks(FileSpec)

        frmMain.LogLine(String.Format("Picture saved as {0} in Quality {1}: {2}.", FileSpec, edtQuality.Text, ew_prs.PixelsText))
        ew_prs.Dispose()

        Return True

    End Function

    Private Sub btnHelpMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelpMain.Click
        frmMain.ShowHelpfile("SaveImage")
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If SavePicture() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub frmSaveImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Must come first, since every size computation here and in the Validated handlers uses
        ' EW's dimensions.
        EW = New ExifWorks(_FileSpec)

        lblOrgHeightVal.Text = EW.Height
        lblOrgWidthVal.Text = EW.Width

        Dim DfltDir As String


        DfltDir = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        lblFileSpec.Text = _FileSpec
        ToolTip1.SetToolTip(lblFileSpec, _FileSpec)

        ' Kept for the destination checks in btnDstFolder_Click and SavePicture.
        _WorkingDir = IO.Path.GetDirectoryName(_FileSpec)

        If My.Settings.SaveConvImgFolder.Length = 0 _
            Or Not My.Computer.FileSystem.DirectoryExists(My.Settings.SaveConvImgFolder) Then
            My.Settings.SaveConvImgFolder = DfltDir
        End If

        lblDstFolder.Text = My.Settings.SaveConvImgFolder
        ToolTip1.SetToolTip(lblDstFolder, lblDstFolder.Text)

        edtQuality.Text = My.Settings.QualityConvImg
        edtPercent.Text = My.Settings.PercConvImg
        ' Example: PercConvImg 50 and an original height of 3000 give 1500; CInt rounds halves to
        ' even, so 250.5 becomes 250.
        edtHeight.Text = CInt(0.01 * My.Settings.PercConvImg * EW.Height)
        edtWidth.Text = CInt(0.01 * My.Settings.PercConvImg * EW.Width)

        edtHeight.MaxValue = EW.Height
        edtWidth.MaxValue = EW.Width

    End Sub

    Private Sub btnDstFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDstFolder.Click

        ' Starts the browser at the stored folder whenever a folder is shown, else at My
        ' Documents.
        If lblDstFolder.Text.Length > 0 Then
            FolderBrowserDialog1.SelectedPath = My.Settings.SaveConvImgFolder
        Else
            FolderBrowserDialog1.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        End If

        FolderBrowserDialog1.Description = RM.GetString("vtxDstConvFotoFolder")
        FolderBrowserDialog1.ShowNewFolderButton = True

        If Not FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' Case-insensitive check; picking the photo's own folder leaves the stored folder
        ' unchanged.
        If String.Compare(FolderBrowserDialog1.SelectedPath, _WorkingDir, True) = 0 Then
            MsgBox(String.Format(RM.GetString("vtxWrongDstFolder")), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        My.Settings.SaveConvImgFolder = FolderBrowserDialog1.SelectedPath
        lblDstFolder.Text = My.Settings.SaveConvImgFolder
        ToolTip1.SetToolTip(lblDstFolder, lblDstFolder.Text)

    End Sub


    Private Sub edtPercent_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtPercent.Validated

        ' Stores the percentage, then rescales both sides from the original size, not from the
        ' current fields.
        My.Settings.PercConvImg = edtPercent.Text
        edtHeight.Text = CInt(0.01 * My.Settings.PercConvImg * EW.Height)
        edtWidth.Text = CInt(0.01 * My.Settings.PercConvImg * EW.Width)

    End Sub


    Private Sub edtHeight_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtHeight.Validated

        Dim CalcWidth As Double

        ' With a 4000x3000 original, height 1500 gives width 2000 and percent CInt(1500*100/3000)
        ' = 50.
        CalcWidth = CInt(edtHeight.Text) * (EW.Width / EW.Height)
        edtWidth.Text = CInt(CalcWidth)
        edtPercent.Text = CInt(CInt(edtHeight.Text) * 100 / EW.Height)

    End Sub


    Private Sub edtWidth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtWidth.Validated

        Dim CalcHeight As Double

        CalcHeight = CInt(edtWidth.Text) * (EW.Height / EW.Width)
        edtHeight.Text = CInt(CalcHeight)
        ' Percent is taken from the rounded height, not from the width, as in edtHeight_Validated.
        edtPercent.Text = CInt(CInt(edtHeight.Text) * 100 / EW.Height)

    End Sub


    Private Sub edtQuality_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtQuality.Validated

        ' Stored at once, so the next Load fills the quality field with this value.
        My.Settings.QualityConvImg = edtQuality.Text

    End Sub
End Class
