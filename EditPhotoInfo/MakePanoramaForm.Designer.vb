<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MakePanoramaForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MakePanoramaForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.btnHelpMain = New System.Windows.Forms.Button()
        Me.gbDestination = New System.Windows.Forms.GroupBox()
        Me.chkNoPanWebPage = New System.Windows.Forms.CheckBox()
        Me.edtExtPanPage = New AW.ExtEditCtrl()
        Me.chkExtPanPage = New System.Windows.Forms.CheckBox()
        Me.lblDstFile = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.gbScriptFile = New System.Windows.Forms.GroupBox()
        Me.edtPanoramascriptsURL = New AW.ExtEditCtrl()
        Me.rbPanoramascriptsURL = New System.Windows.Forms.RadioButton()
        Me.rbCopyScriptFile = New System.Windows.Forms.RadioButton()
        Me.gbJpegFile = New System.Windows.Forms.GroupBox()
        Me.chkGoogleLink = New System.Windows.Forms.CheckBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.edtDescription = New AW.ExtEditCtrl()
        Me.chk360DegreesPanorama = New System.Windows.Forms.CheckBox()
        Me.lblQuality = New System.Windows.Forms.Label()
        Me.edtQuality = New AW.ExtEditCtrl()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.edtHeight = New AW.ExtEditCtrl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkShowInBrowser = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbDestination.SuspendLayout()
        Me.gbScriptFile.SuspendLayout()
        Me.gbJpegFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelpMain, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.ToolTip1.SetToolTip(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.ToolTip"))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, resources.GetString("Cancel_Button.ToolTip"))
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.ToolTip1.SetToolTip(Me.OK_Button, resources.GetString("OK_Button.ToolTip"))
        '
        'btnHelpMain
        '
        resources.ApplyResources(Me.btnHelpMain, "btnHelpMain")
        Me.btnHelpMain.Image = My.Resources.Help
        Me.btnHelpMain.Name = "btnHelpMain"
        Me.ToolTip1.SetToolTip(Me.btnHelpMain, resources.GetString("btnHelpMain.ToolTip"))
        Me.btnHelpMain.UseVisualStyleBackColor = True
        '
        'gbDestination
        '
        resources.ApplyResources(Me.gbDestination, "gbDestination")
        Me.gbDestination.Controls.Add(Me.chkNoPanWebPage)
        Me.gbDestination.Controls.Add(Me.edtExtPanPage)
        Me.gbDestination.Controls.Add(Me.chkExtPanPage)
        Me.gbDestination.Controls.Add(Me.lblDstFile)
        Me.gbDestination.Name = "gbDestination"
        Me.gbDestination.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbDestination, resources.GetString("gbDestination.ToolTip"))
        '
        'chkNoPanWebPage
        '
        resources.ApplyResources(Me.chkNoPanWebPage, "chkNoPanWebPage")
        Me.chkNoPanWebPage.Name = "chkNoPanWebPage"
        Me.ToolTip1.SetToolTip(Me.chkNoPanWebPage, resources.GetString("chkNoPanWebPage.ToolTip"))
        Me.chkNoPanWebPage.UseVisualStyleBackColor = True
        '
        'edtExtPanPage
        '
        resources.ApplyResources(Me.edtExtPanPage, "edtExtPanPage")
        Me.edtExtPanPage.InputChanged = False
        Me.edtExtPanPage.InputRequired = False
        Me.edtExtPanPage.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtExtPanPage.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        Me.edtExtPanPage.MaxLength = 32767
        Me.edtExtPanPage.MaxValue = ""
        Me.edtExtPanPage.MinValue = ""
        Me.edtExtPanPage.Name = "edtExtPanPage"
        Me.edtExtPanPage.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtExtPanPage, resources.GetString("edtExtPanPage.ToolTip"))
        '
        'chkExtPanPage
        '
        resources.ApplyResources(Me.chkExtPanPage, "chkExtPanPage")
        Me.chkExtPanPage.Name = "chkExtPanPage"
        Me.ToolTip1.SetToolTip(Me.chkExtPanPage, resources.GetString("chkExtPanPage.ToolTip"))
        Me.chkExtPanPage.UseVisualStyleBackColor = True
        '
        'lblDstFile
        '
        resources.ApplyResources(Me.lblDstFile, "lblDstFile")
        Me.lblDstFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDstFile.Name = "lblDstFile"
        Me.ToolTip1.SetToolTip(Me.lblDstFile, resources.GetString("lblDstFile.ToolTip"))
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'gbScriptFile
        '
        resources.ApplyResources(Me.gbScriptFile, "gbScriptFile")
        Me.gbScriptFile.Controls.Add(Me.edtPanoramascriptsURL)
        Me.gbScriptFile.Controls.Add(Me.rbPanoramascriptsURL)
        Me.gbScriptFile.Controls.Add(Me.rbCopyScriptFile)
        Me.gbScriptFile.Name = "gbScriptFile"
        Me.gbScriptFile.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbScriptFile, resources.GetString("gbScriptFile.ToolTip"))
        '
        'edtPanoramascriptsURL
        '
        resources.ApplyResources(Me.edtPanoramascriptsURL, "edtPanoramascriptsURL")
        Me.edtPanoramascriptsURL.InputChanged = False
        Me.edtPanoramascriptsURL.InputRequired = False
        Me.edtPanoramascriptsURL.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtPanoramascriptsURL.InputType = AW.ExtEditCtrl.enInputChar.URLChar
        Me.edtPanoramascriptsURL.MaxLength = 32767
        Me.edtPanoramascriptsURL.MaxValue = ""
        Me.edtPanoramascriptsURL.MinValue = ""
        Me.edtPanoramascriptsURL.Name = "edtPanoramascriptsURL"
        Me.edtPanoramascriptsURL.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtPanoramascriptsURL, resources.GetString("edtPanoramascriptsURL.ToolTip"))
        '
        'rbPanoramascriptsURL
        '
        resources.ApplyResources(Me.rbPanoramascriptsURL, "rbPanoramascriptsURL")
        Me.rbPanoramascriptsURL.Name = "rbPanoramascriptsURL"
        Me.rbPanoramascriptsURL.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbPanoramascriptsURL, resources.GetString("rbPanoramascriptsURL.ToolTip"))
        Me.rbPanoramascriptsURL.UseVisualStyleBackColor = True
        '
        'rbCopyScriptFile
        '
        resources.ApplyResources(Me.rbCopyScriptFile, "rbCopyScriptFile")
        Me.rbCopyScriptFile.Name = "rbCopyScriptFile"
        Me.rbCopyScriptFile.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbCopyScriptFile, resources.GetString("rbCopyScriptFile.ToolTip"))
        Me.rbCopyScriptFile.UseVisualStyleBackColor = True
        '
        'gbJpegFile
        '
        resources.ApplyResources(Me.gbJpegFile, "gbJpegFile")
        Me.gbJpegFile.Controls.Add(Me.chkGoogleLink)
        Me.gbJpegFile.Controls.Add(Me.lblDescription)
        Me.gbJpegFile.Controls.Add(Me.edtDescription)
        Me.gbJpegFile.Controls.Add(Me.chk360DegreesPanorama)
        Me.gbJpegFile.Controls.Add(Me.lblQuality)
        Me.gbJpegFile.Controls.Add(Me.edtQuality)
        Me.gbJpegFile.Controls.Add(Me.lblHeight)
        Me.gbJpegFile.Controls.Add(Me.edtHeight)
        Me.gbJpegFile.Name = "gbJpegFile"
        Me.gbJpegFile.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbJpegFile, resources.GetString("gbJpegFile.ToolTip"))
        '
        'chkGoogleLink
        '
        resources.ApplyResources(Me.chkGoogleLink, "chkGoogleLink")
        Me.chkGoogleLink.Name = "chkGoogleLink"
        Me.ToolTip1.SetToolTip(Me.chkGoogleLink, resources.GetString("chkGoogleLink.ToolTip"))
        Me.chkGoogleLink.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        Me.ToolTip1.SetToolTip(Me.lblDescription, resources.GetString("lblDescription.ToolTip"))
        '
        'edtDescription
        '
        resources.ApplyResources(Me.edtDescription, "edtDescription")
        Me.edtDescription.InputChanged = False
        Me.edtDescription.InputRequired = False
        Me.edtDescription.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtDescription.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        Me.edtDescription.MaxLength = 32767
        Me.edtDescription.MaxValue = ""
        Me.edtDescription.MinValue = ""
        Me.edtDescription.Name = "edtDescription"
        Me.edtDescription.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtDescription, resources.GetString("edtDescription.ToolTip"))
        '
        'chk360DegreesPanorama
        '
        resources.ApplyResources(Me.chk360DegreesPanorama, "chk360DegreesPanorama")
        Me.chk360DegreesPanorama.Name = "chk360DegreesPanorama"
        Me.ToolTip1.SetToolTip(Me.chk360DegreesPanorama, resources.GetString("chk360DegreesPanorama.ToolTip"))
        Me.chk360DegreesPanorama.UseVisualStyleBackColor = True
        '
        'lblQuality
        '
        resources.ApplyResources(Me.lblQuality, "lblQuality")
        Me.lblQuality.Name = "lblQuality"
        Me.ToolTip1.SetToolTip(Me.lblQuality, resources.GetString("lblQuality.ToolTip"))
        '
        'edtQuality
        '
        resources.ApplyResources(Me.edtQuality, "edtQuality")
        Me.edtQuality.InputChanged = False
        Me.edtQuality.InputRequired = True
        Me.edtQuality.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtQuality.InputType = AW.ExtEditCtrl.enInputChar.PosIntChar
        Me.edtQuality.MaxLength = 32767
        Me.edtQuality.MaxValue = "100"
        Me.edtQuality.MinValue = "1"
        Me.edtQuality.Name = "edtQuality"
        Me.edtQuality.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtQuality, resources.GetString("edtQuality.ToolTip"))
        '
        'lblHeight
        '
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.Name = "lblHeight"
        Me.ToolTip1.SetToolTip(Me.lblHeight, resources.GetString("lblHeight.ToolTip"))
        '
        'edtHeight
        '
        resources.ApplyResources(Me.edtHeight, "edtHeight")
        Me.edtHeight.InputChanged = False
        Me.edtHeight.InputRequired = True
        Me.edtHeight.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtHeight.InputType = AW.ExtEditCtrl.enInputChar.PosIntChar
        Me.edtHeight.MaxLength = 4
        Me.edtHeight.MaxValue = "1920"
        Me.edtHeight.MinValue = "120"
        Me.edtHeight.Name = "edtHeight"
        Me.edtHeight.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtHeight, resources.GetString("edtHeight.ToolTip"))
        '
        'chkShowInBrowser
        '
        resources.ApplyResources(Me.chkShowInBrowser, "chkShowInBrowser")
        Me.chkShowInBrowser.Name = "chkShowInBrowser"
        Me.ToolTip1.SetToolTip(Me.chkShowInBrowser, resources.GetString("chkShowInBrowser.ToolTip"))
        Me.chkShowInBrowser.UseVisualStyleBackColor = True
        '
        'MakePanoramaForm
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkShowInBrowser)
        Me.Controls.Add(Me.gbJpegFile)
        Me.Controls.Add(Me.gbScriptFile)
        Me.Controls.Add(Me.gbDestination)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MakePanoramaForm"
        Me.ShowInTaskbar = False
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbDestination.ResumeLayout(False)
        Me.gbDestination.PerformLayout()
        Me.gbScriptFile.ResumeLayout(False)
        Me.gbScriptFile.PerformLayout()
        Me.gbJpegFile.ResumeLayout(False)
        Me.gbJpegFile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents gbDestination As System.Windows.Forms.GroupBox
    Friend WithEvents lblDstFile As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbScriptFile As System.Windows.Forms.GroupBox
    Friend WithEvents edtPanoramascriptsURL As AW.ExtEditCtrl
    Friend WithEvents rbPanoramascriptsURL As System.Windows.Forms.RadioButton
    Friend WithEvents gbJpegFile As System.Windows.Forms.GroupBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents edtHeight As AW.ExtEditCtrl
    Friend WithEvents chk360DegreesPanorama As System.Windows.Forms.CheckBox
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents edtQuality As AW.ExtEditCtrl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents edtDescription As AW.ExtEditCtrl
    Friend WithEvents btnHelpMain As System.Windows.Forms.Button
    Friend WithEvents chkGoogleLink As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowInBrowser As System.Windows.Forms.CheckBox
    Public WithEvents rbCopyScriptFile As System.Windows.Forms.RadioButton
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents edtExtPanPage As AW.ExtEditCtrl
    Friend WithEvents chkExtPanPage As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoPanWebPage As System.Windows.Forms.CheckBox

End Class
