' Edits the program's user settings in a dialog: Load copies My.Settings into the controls, user
' edits raise the ExtEditCtrl.DataChanged flag, and SaveData writes the control values back into
' My.Settings. LoadingReady stays False until Load has filled every control, so the change
' handlers ignore the values it sets. The OK handler only saves when the flag is set, after
' checking that the site folder exists. Closing with unsaved changes asks the user and routes any
' save through that same OK handler.
Imports System.Text
Imports AW
Imports AW.ExtEditCtrl.enInputChar
Imports System.Reflection
Imports System.Windows
Imports System.Resources

Public Class Options
    ''' <summary>
    ''' Looks up localized texts in the "&lt;assembly name&gt;.WinFormStrings" resources, here the
    ''' title and message for a site folder that does not exist.
    ''' </summary>
    Dim RM As New System.Resources.ResourceManager(My.Application.Info.AssemblyName & ".WinFormStrings", System.Reflection.Assembly.GetExecutingAssembly())

    ''' <summary>
    ''' False while Load is filling the controls, so the handlers that follow don't count the loaded
    ''' values as user edits.
    ''' </summary>
    Private LoadingReady As Boolean = False

    '////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub SaveData()

        ' The width is stored as one string whose unit is a suffix: with unit index 1 (percent),
        ' "80" becomes "80%"; pixel widths are stored as the bare number.
        My.Settings.WpImgWidthStr = edtWpImgWidth.Text
        Select Case cboUnits.SelectedIndex
            Case 1
                My.Settings.WpImgWidthStr = My.Settings.WpImgWidthStr & "%"

        End Select
        ' The map type is stored as the combo box index, not its text.
        My.Settings.GoogleMapType = cboMapType.SelectedIndex
        My.Settings.PictLink = chkPictLink.Checked
        My.Settings.UseLinkText = chkLinkText.Checked
        My.Settings.LinkText = edtLinkText.Text

        ' Strip trailing \ from SiteMap
        If edtSiteMap.Text.LastIndexOf("\") = edtSiteMap.Text.Length - 1 Then
            edtSiteMap.Text = edtSiteMap.Text.Substring(0, edtSiteMap.Text.Length - 1)
        End If
        My.Settings.SiteMap = edtSiteMap.Text

        ' Strip trailing / from SiteURL
        If edtSiteURL.Text.Length > 0 Then
            If edtSiteURL.Text.LastIndexOf("/") = edtSiteURL.Text.Length - 1 Then
                edtSiteURL.Text = edtSiteURL.Text.Substring(0, edtSiteURL.Text.Length - 1)
            End If
        End If
        My.Settings.SiteURL = edtSiteURL.Text
        My.Settings.APIkey = edtAPIkey.Text
        ' Clearing the flag after saving keeps FormClosing from asking to save again.
        ExtEditCtrl.DataChanged = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With no changes the dialog just closes and nothing is written.
        If ExtEditCtrl.DataChanged = True Then
            If My.Computer.FileSystem.DirectoryExists(Me.edtSiteMap.Text) = False Then
                Dim MsgStr As String = String.Format(RM.GetString("vtxErrorMap"), Me.edtSiteMap.Text)
                ' Answering No discards all changes and sets Cancel. Yes keeps the dialog open
                ' with the folder selected for correction, and DataChanged stays True.
                If (MsgBox(MsgStr, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, RM.GetString("vtxInvalidEntry")) = MsgBoxResult.No) Then
                    ExtEditCtrl.DataChanged = False
                Else
                    Me.edtSiteMap.SelectAll()
                    Me.edtSiteMap.Focus()
                    Exit Sub
                End If
            End If
            If ExtEditCtrl.DataChanged = True Then
                SaveData()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Clearing the flag first lets FormClosing pass without asking to save.
        ExtEditCtrl.DataChanged = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Forces a fixed dialog height each time the form opens.
        Me.Height = 470

        ' Strip trailing % from WpImgWidth
        If My.Settings.WpImgWidthStr.LastIndexOf("%") > 0 Then
            edtWpImgWidth.Text = My.Settings.WpImgWidthStr.Substring(0, My.Settings.WpImgWidthStr.Length - 1)
            ' Setting the unit here also runs cboUnits_SelectedIndexChanged, which sets the width
            ' limit that matches this unit.
            cboUnits.SelectedIndex = 1
        Else
            edtWpImgWidth.Text = My.Settings.WpImgWidthStr
            cboUnits.SelectedIndex = 0
        End If

        cboMapType.SelectedIndex = My.Settings.GoogleMapType
        chkPictLink.Checked = My.Settings.PictLink
        chkLinkText.Checked = My.Settings.UseLinkText
        edtLinkText.Text = My.Settings.LinkText
        edtLinkText.Enabled = My.Settings.UseLinkText
        tbLogFile.Text = My.Settings.LastLogFile
        ToolTip1.SetToolTip(Me.tbLogFile, tbLogFile.Text)

        ' Both log file buttons are usable only when the last log file exists on disk.
        btnViewLogFile.Enabled = My.Computer.FileSystem.FileExists(tbLogFile.Text)
        btnDelLogFile.Enabled = btnViewLogFile.Enabled
        edtSiteMap.Text = My.Settings.SiteMap
        edtSiteURL.Text = My.Settings.SiteURL
        edtAPIkey.Text = My.Settings.APIkey
        ' Clears any change flagged while the controls were filled, then opens the gate for the
        ' change handlers.
        ExtEditCtrl.DataChanged = False
        LoadingReady = True

    End Sub

    ''' <summary>
    ''' Runs on every close: after Cancel and after a successful save the flag is already False, so
    ''' only other ways of closing with unsaved edits cause the prompt.
    ''' </summary>
    Private Sub Options_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyClass.FormClosing
        If ExtEditCtrl.DataChanged = True Then
            If (MsgBox("U heeft gegevens gewijzigd." & vbCrLf & "Moeten deze wijzigingen opgeslagen worden?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "Data niet opgeslagen") = MsgBoxResult.Yes) Then
                ' Saving goes through the OK handler, so the site folder check also applies here;
                ' a folder kept for correction keeps the dialog open.
                OK_Button.PerformClick()
                e.Cancel = ExtEditCtrl.DataChanged
            Else
                ' No throws the edits away and lets the close go ahead without saving.
                ExtEditCtrl.DataChanged = False
                Exit Sub
            End If
        End If
    End Sub

    Private Sub btnViewLogFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewLogFile.Click
        Process.Start("Notepad.exe", tbLogFile.Text)
    End Sub

    Private Sub btnDelLogFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelLogFile.Click
        ' Both buttons are disabled afterwards because the file no longer exists.
        My.Computer.FileSystem.DeleteFile(tbLogFile.Text)
        btnViewLogFile.Enabled = False
        btnDelLogFile.Enabled = False
    End Sub

    Private Sub ShowHelpfile(ByVal Bookmark As String)
        frmMain.ShowHelpfile(Bookmark)
    End Sub

    Private Sub Options_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 gives context help: the image width field opens its own help topic, and any other
            ' control opens the general Options topic.
            If edtWpImgWidth.Focused Then
                ShowHelpfile("WpImgWidth")
                Exit Sub
            End If
            ShowHelpfile("Options")
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelpfile("Options")
    End Sub

    Private Sub btnSiteMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiteMap.Click

        ' The folder browser starts at the current site folder, or at the working directory when
        ' the field is empty.
        If edtSiteMap.Text.Length > 0 Then
            FolderBrowserDialog.SelectedPath = edtSiteMap.Text
        Else
            FolderBrowserDialog.SelectedPath = My.Settings.WorkingDir
        End If

        FolderBrowserDialog.ShowNewFolderButton = True
        If FolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            edtSiteMap.Text = FolderBrowserDialog.SelectedPath
            ToolTip1.SetToolTip(Me.edtSiteMap, edtSiteMap.Text)
            ' A folder picked here counts as an edit, so it is saved on OK.
            ExtEditCtrl.DataChanged = True
        End If
    End Sub

    Private Sub chkKmlGoogleMapsLink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadingReady Then
            ExtEditCtrl.DataChanged = True
        End If
    End Sub

    Private Sub cboMapType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadingReady Then
            ExtEditCtrl.DataChanged = True
        End If
    End Sub

    Private Sub chkLinkText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLinkText.CheckedChanged
        ' The link text box is enabled only while the link text option is checked.
        edtLinkText.Enabled = chkLinkText.Checked

        If LoadingReady Then
            ExtEditCtrl.DataChanged = True
        End If
    End Sub

    Private Sub cboUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUnits.SelectedIndexChanged

        ' Percent widths are capped at 100: a width of 250 becomes "100" when switching to
        ' percent. Pixel widths may go up to 999.
        If cboUnits.SelectedIndex = 1 Then
            edtWpImgWidth.MaxValue = "100"
            If Val(edtWpImgWidth.Text) > 100 Then
                edtWpImgWidth.Text = "100"
            End If
        Else
            edtWpImgWidth.MaxValue = "999"
        End If
        If LoadingReady Then
            ExtEditCtrl.DataChanged = True
        End If
    End Sub

    Private Sub chkPictLink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPictLink.CheckedChanged
        If LoadingReady Then
            ExtEditCtrl.DataChanged = True
        End If
    End Sub

    Private Sub cboMapType_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMapType.SelectedIndexChanged
        If LoadingReady Then
            ExtEditCtrl.DataChanged = True
        End If
    End Sub
End Class
