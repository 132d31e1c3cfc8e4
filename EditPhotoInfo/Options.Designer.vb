<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options))
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.gbLogFile = New System.Windows.Forms.GroupBox()
        Me.btnDelLogFile = New System.Windows.Forms.Button()
        Me.btnViewLogFile = New System.Windows.Forms.Button()
        Me.tbLogFile = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbWpImgWidth = New System.Windows.Forms.Label()
        Me.lblSiteMap = New System.Windows.Forms.Label()
        Me.edtSiteMap = New AW.ExtEditCtrl()
        Me.edtSiteURL = New AW.ExtEditCtrl()
        Me.lblSiteURL = New System.Windows.Forms.Label()
        Me.btnSiteMap = New System.Windows.Forms.Button()
        Me.chkPictLink = New System.Windows.Forms.CheckBox()
        Me.chkLinkText = New System.Windows.Forms.CheckBox()
        Me.edtLinkText = New AW.ExtEditCtrl()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.gbWaypoints = New System.Windows.Forms.GroupBox()
        Me.lblAPIkey = New System.Windows.Forms.Label()
        Me.edtAPIkey = New AW.ExtEditCtrl()
        Me.lblMapType = New System.Windows.Forms.Label()
        Me.cboMapType = New System.Windows.Forms.ComboBox()
        Me.cboUnits = New System.Windows.Forms.ComboBox()
        Me.edtWpImgWidth = New AW.ExtEditCtrl()
        Me.gbSite = New System.Windows.Forms.GroupBox()
        Me.gbLogFile.SuspendLayout()
        Me.gbWaypoints.SuspendLayout()
        Me.gbSite.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolderBrowserDialog
        '
        resources.ApplyResources(Me.FolderBrowserDialog, "FolderBrowserDialog")
        '
        'gbLogFile
        '
        resources.ApplyResources(Me.gbLogFile, "gbLogFile")
        Me.gbLogFile.Controls.Add(Me.btnDelLogFile)
        Me.gbLogFile.Controls.Add(Me.btnViewLogFile)
        Me.gbLogFile.Controls.Add(Me.tbLogFile)
        Me.gbLogFile.Name = "gbLogFile"
        Me.gbLogFile.TabStop = False
        '
        'btnDelLogFile
        '
        resources.ApplyResources(Me.btnDelLogFile, "btnDelLogFile")
        Me.btnDelLogFile.Name = "btnDelLogFile"
        Me.ToolTip1.SetToolTip(Me.btnDelLogFile, resources.GetString("btnDelLogFile.ToolTip"))
        Me.btnDelLogFile.UseVisualStyleBackColor = True
        '
        'btnViewLogFile
        '
        resources.ApplyResources(Me.btnViewLogFile, "btnViewLogFile")
        Me.btnViewLogFile.Name = "btnViewLogFile"
        Me.ToolTip1.SetToolTip(Me.btnViewLogFile, resources.GetString("btnViewLogFile.ToolTip"))
        Me.btnViewLogFile.UseVisualStyleBackColor = True
        '
        'tbLogFile
        '
        resources.ApplyResources(Me.tbLogFile, "tbLogFile")
        Me.tbLogFile.Name = "tbLogFile"
        Me.tbLogFile.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.tbLogFile, resources.GetString("tbLogFile.ToolTip"))
        '
        'lbWpImgWidth
        '
        resources.ApplyResources(Me.lbWpImgWidth, "lbWpImgWidth")
        Me.lbWpImgWidth.Name = "lbWpImgWidth"
        Me.ToolTip1.SetToolTip(Me.lbWpImgWidth, resources.GetString("lbWpImgWidth.ToolTip"))
        '
        'lblSiteMap
        '
        resources.ApplyResources(Me.lblSiteMap, "lblSiteMap")
        Me.lblSiteMap.Name = "lblSiteMap"
        Me.ToolTip1.SetToolTip(Me.lblSiteMap, resources.GetString("lblSiteMap.ToolTip"))
        '
        'edtSiteMap
        '
        resources.ApplyResources(Me.edtSiteMap, "edtSiteMap")
        Me.edtSiteMap.InputChanged = False
        Me.edtSiteMap.InputRequired = False
        Me.edtSiteMap.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtSiteMap.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        Me.edtSiteMap.MaxLength = 0
        Me.edtSiteMap.MaxValue = ""
        Me.edtSiteMap.MinValue = "0"
        Me.edtSiteMap.Name = "edtSiteMap"
        Me.edtSiteMap.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtSiteMap, resources.GetString("edtSiteMap.ToolTip"))
        '
        'edtSiteURL
        '
        resources.ApplyResources(Me.edtSiteURL, "edtSiteURL")
        Me.edtSiteURL.InputChanged = False
        Me.edtSiteURL.InputRequired = False
        Me.edtSiteURL.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtSiteURL.InputType = AW.ExtEditCtrl.enInputChar.URLChar
        Me.edtSiteURL.MaxLength = 0
        Me.edtSiteURL.MaxValue = ""
        Me.edtSiteURL.MinValue = "0"
        Me.edtSiteURL.Name = "edtSiteURL"
        Me.edtSiteURL.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtSiteURL, resources.GetString("edtSiteURL.ToolTip"))
        '
        'lblSiteURL
        '
        resources.ApplyResources(Me.lblSiteURL, "lblSiteURL")
        Me.lblSiteURL.Name = "lblSiteURL"
        Me.ToolTip1.SetToolTip(Me.lblSiteURL, resources.GetString("lblSiteURL.ToolTip"))
        '
        'btnSiteMap
        '
        resources.ApplyResources(Me.btnSiteMap, "btnSiteMap")
        Me.btnSiteMap.Image = Global.EditPhotoInfo.My.Resources.Resources.Browse
        Me.btnSiteMap.Name = "btnSiteMap"
        Me.ToolTip1.SetToolTip(Me.btnSiteMap, resources.GetString("btnSiteMap.ToolTip"))
        Me.btnSiteMap.UseVisualStyleBackColor = True
        '
        'chkPictLink
        '
        resources.ApplyResources(Me.chkPictLink, "chkPictLink")
        Me.chkPictLink.Name = "chkPictLink"
        Me.ToolTip1.SetToolTip(Me.chkPictLink, resources.GetString("chkPictLink.ToolTip"))
        Me.chkPictLink.UseVisualStyleBackColor = True
        '
        'chkLinkText
        '
        resources.ApplyResources(Me.chkLinkText, "chkLinkText")
        Me.chkLinkText.Name = "chkLinkText"
        Me.ToolTip1.SetToolTip(Me.chkLinkText, resources.GetString("chkLinkText.ToolTip"))
        Me.chkLinkText.UseVisualStyleBackColor = True
        '
        'edtLinkText
        '
        resources.ApplyResources(Me.edtLinkText, "edtLinkText")
        Me.edtLinkText.InputChanged = False
        Me.edtLinkText.InputRequired = True
        Me.edtLinkText.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtLinkText.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        Me.edtLinkText.MaxLength = 0
        Me.edtLinkText.MaxValue = ""
        Me.edtLinkText.MinValue = "0"
        Me.edtLinkText.Name = "edtLinkText"
        Me.edtLinkText.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtLinkText, resources.GetString("edtLinkText.ToolTip"))
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.ToolTip1.SetToolTip(Me.OK_Button, resources.GetString("OK_Button.ToolTip"))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, resources.GetString("Cancel_Button.ToolTip"))
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.ToolTip1.SetToolTip(Me.btnHelp, resources.GetString("btnHelp.ToolTip"))
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'gbWaypoints
        '
        resources.ApplyResources(Me.gbWaypoints, "gbWaypoints")
        Me.gbWaypoints.Controls.Add(Me.lblAPIkey)
        Me.gbWaypoints.Controls.Add(Me.edtAPIkey)
        Me.gbWaypoints.Controls.Add(Me.lblMapType)
        Me.gbWaypoints.Controls.Add(Me.cboMapType)
        Me.gbWaypoints.Controls.Add(Me.edtLinkText)
        Me.gbWaypoints.Controls.Add(Me.chkLinkText)
        Me.gbWaypoints.Controls.Add(Me.chkPictLink)
        Me.gbWaypoints.Controls.Add(Me.cboUnits)
        Me.gbWaypoints.Controls.Add(Me.lbWpImgWidth)
        Me.gbWaypoints.Controls.Add(Me.edtWpImgWidth)
        Me.gbWaypoints.Name = "gbWaypoints"
        Me.gbWaypoints.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbWaypoints, resources.GetString("gbWaypoints.ToolTip"))
        '
        'lblAPIkey
        '
        resources.ApplyResources(Me.lblAPIkey, "lblAPIkey")
        Me.lblAPIkey.Name = "lblAPIkey"
        Me.ToolTip1.SetToolTip(Me.lblAPIkey, resources.GetString("lblAPIkey.ToolTip"))
        '
        'edtAPIkey
        '
        Me.edtAPIkey.InputChanged = False
        Me.edtAPIkey.InputRequired = False
        Me.edtAPIkey.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtAPIkey.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtAPIkey, "edtAPIkey")
        Me.edtAPIkey.MaxLength = 0
        Me.edtAPIkey.MaxValue = ""
        Me.edtAPIkey.MinValue = "0"
        Me.edtAPIkey.Name = "edtAPIkey"
        Me.edtAPIkey.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtAPIkey, resources.GetString("edtAPIkey.ToolTip"))
        '
        'lblMapType
        '
        resources.ApplyResources(Me.lblMapType, "lblMapType")
        Me.lblMapType.Name = "lblMapType"
        Me.ToolTip1.SetToolTip(Me.lblMapType, resources.GetString("lblMapType.ToolTip"))
        '
        'cboMapType
        '
        Me.cboMapType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMapType.FormattingEnabled = True
        Me.cboMapType.Items.AddRange(New Object() {resources.GetString("cboMapType.Items"), resources.GetString("cboMapType.Items1"), resources.GetString("cboMapType.Items2"), resources.GetString("cboMapType.Items3")})
        resources.ApplyResources(Me.cboMapType, "cboMapType")
        Me.cboMapType.Name = "cboMapType"
        '
        'cboUnits
        '
        Me.cboUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnits.FormattingEnabled = True
        Me.cboUnits.Items.AddRange(New Object() {resources.GetString("cboUnits.Items"), resources.GetString("cboUnits.Items1")})
        resources.ApplyResources(Me.cboUnits, "cboUnits")
        Me.cboUnits.Name = "cboUnits"
        '
        'edtWpImgWidth
        '
        Me.edtWpImgWidth.InputChanged = False
        Me.edtWpImgWidth.InputRequired = True
        Me.edtWpImgWidth.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtWpImgWidth.InputType = AW.ExtEditCtrl.enInputChar.PosIntChar
        resources.ApplyResources(Me.edtWpImgWidth, "edtWpImgWidth")
        Me.edtWpImgWidth.MaxLength = 3
        Me.edtWpImgWidth.MaxValue = "999"
        Me.edtWpImgWidth.MinValue = "0"
        Me.edtWpImgWidth.Name = "edtWpImgWidth"
        Me.edtWpImgWidth.Text2 = ""
        '
        'gbSite
        '
        resources.ApplyResources(Me.gbSite, "gbSite")
        Me.gbSite.Controls.Add(Me.btnSiteMap)
        Me.gbSite.Controls.Add(Me.edtSiteURL)
        Me.gbSite.Controls.Add(Me.lblSiteURL)
        Me.gbSite.Controls.Add(Me.edtSiteMap)
        Me.gbSite.Controls.Add(Me.lblSiteMap)
        Me.gbSite.Name = "gbSite"
        Me.gbSite.TabStop = False
        '
        'Options
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.gbSite)
        Me.Controls.Add(Me.gbWaypoints)
        Me.Controls.Add(Me.gbLogFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.gbLogFile.ResumeLayout(False)
        Me.gbLogFile.PerformLayout()
        Me.gbWaypoints.ResumeLayout(False)
        Me.gbWaypoints.PerformLayout()
        Me.gbSite.ResumeLayout(False)
        Me.gbSite.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gbLogFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelLogFile As System.Windows.Forms.Button
    Friend WithEvents btnViewLogFile As System.Windows.Forms.Button
    Friend WithEvents tbLogFile As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gbWaypoints As System.Windows.Forms.GroupBox
    Friend WithEvents edtWpImgWidth As AW.ExtEditCtrl
    Friend WithEvents lbWpImgWidth As System.Windows.Forms.Label
    Friend WithEvents gbSite As System.Windows.Forms.GroupBox
    Friend WithEvents edtSiteURL As AW.ExtEditCtrl
    Friend WithEvents lblSiteURL As System.Windows.Forms.Label
    Friend WithEvents edtSiteMap As AW.ExtEditCtrl
    Friend WithEvents lblSiteMap As System.Windows.Forms.Label
    Friend WithEvents btnSiteMap As System.Windows.Forms.Button
    Friend WithEvents chkLinkText As System.Windows.Forms.CheckBox
    Friend WithEvents chkPictLink As System.Windows.Forms.CheckBox
    Friend WithEvents cboUnits As System.Windows.Forms.ComboBox
    Friend WithEvents edtLinkText As AW.ExtEditCtrl
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents cboMapType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMapType As System.Windows.Forms.Label
    Friend WithEvents lblAPIkey As System.Windows.Forms.Label
    Friend WithEvents edtAPIkey As AW.ExtEditCtrl

End Class
