<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveImage))
        Me.gbFileSpec = New System.Windows.Forms.GroupBox()
        Me.lblFileSpec = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDstFolder = New System.Windows.Forms.Button()
        Me.btnHelpMain = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.gbSaveInFolder = New System.Windows.Forms.GroupBox()
        Me.lblDstFolder = New System.Windows.Forms.Label()
        Me.gbDimensions = New System.Windows.Forms.GroupBox()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.edtPercent = New AW.ExtEditCtrl()
        Me.lblOrgWidthVal = New System.Windows.Forms.Label()
        Me.lblWidthOrg = New System.Windows.Forms.Label()
        Me.lblWidthPix = New System.Windows.Forms.Label()
        Me.edtWidth = New AW.ExtEditCtrl()
        Me.lblOrgHeightVal = New System.Windows.Forms.Label()
        Me.lblHeigthOrg = New System.Windows.Forms.Label()
        Me.lblQuality = New System.Windows.Forms.Label()
        Me.edtQuality = New AW.ExtEditCtrl()
        Me.lblHeightPix = New System.Windows.Forms.Label()
        Me.edtHeight = New AW.ExtEditCtrl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.gbFileSpec.SuspendLayout()
        Me.gbSaveInFolder.SuspendLayout()
        Me.gbDimensions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFileSpec
        '
        resources.ApplyResources(Me.gbFileSpec, "gbFileSpec")
        Me.gbFileSpec.Controls.Add(Me.lblFileSpec)
        Me.gbFileSpec.Name = "gbFileSpec"
        Me.gbFileSpec.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbFileSpec, resources.GetString("gbFileSpec.ToolTip"))
        '
        'lblFileSpec
        '
        resources.ApplyResources(Me.lblFileSpec, "lblFileSpec")
        Me.lblFileSpec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileSpec.Name = "lblFileSpec"
        Me.ToolTip1.SetToolTip(Me.lblFileSpec, resources.GetString("lblFileSpec.ToolTip"))
        '
        'btnDstFolder
        '
        resources.ApplyResources(Me.btnDstFolder, "btnDstFolder")
        Me.btnDstFolder.Name = "btnDstFolder"
        Me.ToolTip1.SetToolTip(Me.btnDstFolder, resources.GetString("btnDstFolder.ToolTip"))
        Me.btnDstFolder.UseVisualStyleBackColor = True
        '
        'btnHelpMain
        '
        resources.ApplyResources(Me.btnHelpMain, "btnHelpMain")
        Me.btnHelpMain.Image = My.Resources.Resources.Help
        Me.btnHelpMain.Name = "btnHelpMain"
        Me.ToolTip1.SetToolTip(Me.btnHelpMain, resources.GetString("btnHelpMain.ToolTip"))
        Me.btnHelpMain.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.ToolTip1.SetToolTip(Me.OK_Button, resources.GetString("OK_Button.ToolTip"))
        '
        'gbSaveInFolder
        '
        resources.ApplyResources(Me.gbSaveInFolder, "gbSaveInFolder")
        Me.gbSaveInFolder.Controls.Add(Me.btnDstFolder)
        Me.gbSaveInFolder.Controls.Add(Me.lblDstFolder)
        Me.gbSaveInFolder.Name = "gbSaveInFolder"
        Me.gbSaveInFolder.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbSaveInFolder, resources.GetString("gbSaveInFolder.ToolTip"))
        '
        'lblDstFolder
        '
        resources.ApplyResources(Me.lblDstFolder, "lblDstFolder")
        Me.lblDstFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDstFolder.Name = "lblDstFolder"
        Me.ToolTip1.SetToolTip(Me.lblDstFolder, resources.GetString("lblDstFolder.ToolTip"))
        '
        'gbDimensions
        '
        resources.ApplyResources(Me.gbDimensions, "gbDimensions")
        Me.gbDimensions.Controls.Add(Me.lblPercent)
        Me.gbDimensions.Controls.Add(Me.edtPercent)
        Me.gbDimensions.Controls.Add(Me.lblOrgWidthVal)
        Me.gbDimensions.Controls.Add(Me.lblWidthOrg)
        Me.gbDimensions.Controls.Add(Me.lblWidthPix)
        Me.gbDimensions.Controls.Add(Me.edtWidth)
        Me.gbDimensions.Controls.Add(Me.lblOrgHeightVal)
        Me.gbDimensions.Controls.Add(Me.lblHeigthOrg)
        Me.gbDimensions.Controls.Add(Me.lblQuality)
        Me.gbDimensions.Controls.Add(Me.edtQuality)
        Me.gbDimensions.Controls.Add(Me.lblHeightPix)
        Me.gbDimensions.Controls.Add(Me.edtHeight)
        Me.gbDimensions.Name = "gbDimensions"
        Me.gbDimensions.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbDimensions, resources.GetString("gbDimensions.ToolTip"))
        '
        'lblPercent
        '
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.Name = "lblPercent"
        Me.ToolTip1.SetToolTip(Me.lblPercent, resources.GetString("lblPercent.ToolTip"))
        '
        'edtPercent
        '
        resources.ApplyResources(Me.edtPercent, "edtPercent")
        Me.edtPercent.InputChanged = False
        Me.edtPercent.InputRequired = True
        Me.edtPercent.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtPercent.InputType = AW.ExtEditCtrl.enInputChar.PosIntChar
        Me.edtPercent.MaxLength = 32767
        Me.edtPercent.MaxValue = "100"
        Me.edtPercent.MinValue = "1"
        Me.edtPercent.Name = "edtPercent"
        Me.edtPercent.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtPercent, resources.GetString("edtPercent.ToolTip"))
        '
        'lblOrgWidthVal
        '
        resources.ApplyResources(Me.lblOrgWidthVal, "lblOrgWidthVal")
        Me.lblOrgWidthVal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrgWidthVal.Name = "lblOrgWidthVal"
        Me.ToolTip1.SetToolTip(Me.lblOrgWidthVal, resources.GetString("lblOrgWidthVal.ToolTip"))
        '
        'lblWidthOrg
        '
        resources.ApplyResources(Me.lblWidthOrg, "lblWidthOrg")
        Me.lblWidthOrg.Name = "lblWidthOrg"
        Me.ToolTip1.SetToolTip(Me.lblWidthOrg, resources.GetString("lblWidthOrg.ToolTip"))
        '
        'lblWidthPix
        '
        resources.ApplyResources(Me.lblWidthPix, "lblWidthPix")
        Me.lblWidthPix.Name = "lblWidthPix"
        Me.ToolTip1.SetToolTip(Me.lblWidthPix, resources.GetString("lblWidthPix.ToolTip"))
        '
        'edtWidth
        '
        resources.ApplyResources(Me.edtWidth, "edtWidth")
        Me.edtWidth.InputChanged = False
        Me.edtWidth.InputRequired = True
        Me.edtWidth.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtWidth.InputType = AW.ExtEditCtrl.enInputChar.PosIntChar
        Me.edtWidth.MaxLength = 4
        Me.edtWidth.MaxValue = "1920"
        Me.edtWidth.MinValue = "10"
        Me.edtWidth.Name = "edtWidth"
        Me.edtWidth.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtWidth, resources.GetString("edtWidth.ToolTip"))
        '
        'lblOrgHeightVal
        '
        resources.ApplyResources(Me.lblOrgHeightVal, "lblOrgHeightVal")
        Me.lblOrgHeightVal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOrgHeightVal.Name = "lblOrgHeightVal"
        Me.ToolTip1.SetToolTip(Me.lblOrgHeightVal, resources.GetString("lblOrgHeightVal.ToolTip"))
        '
        'lblHeigthOrg
        '
        resources.ApplyResources(Me.lblHeigthOrg, "lblHeigthOrg")
        Me.lblHeigthOrg.Name = "lblHeigthOrg"
        Me.ToolTip1.SetToolTip(Me.lblHeigthOrg, resources.GetString("lblHeigthOrg.ToolTip"))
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
        'lblHeightPix
        '
        resources.ApplyResources(Me.lblHeightPix, "lblHeightPix")
        Me.lblHeightPix.Name = "lblHeightPix"
        Me.ToolTip1.SetToolTip(Me.lblHeightPix, resources.GetString("lblHeightPix.ToolTip"))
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
        Me.edtHeight.MinValue = "10"
        Me.edtHeight.Name = "edtHeight"
        Me.edtHeight.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtHeight, resources.GetString("edtHeight.ToolTip"))
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelpMain, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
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
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        Me.FolderBrowserDialog1.RootFolder = Global.System.Environment.SpecialFolder.MyComputer
        '
        'frmSaveImage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.gbDimensions)
        Me.Controls.Add(Me.gbSaveInFolder)
        Me.Controls.Add(Me.gbFileSpec)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaveImage"
        Me.ShowInTaskbar = False
        Me.Tag = ""
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.gbFileSpec.ResumeLayout(False)
        Me.gbSaveInFolder.ResumeLayout(False)
        Me.gbDimensions.ResumeLayout(False)
        Me.gbDimensions.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbFileSpec As System.Windows.Forms.GroupBox
    Friend WithEvents lblFileSpec As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gbSaveInFolder As System.Windows.Forms.GroupBox
    Friend WithEvents btnDstFolder As System.Windows.Forms.Button
    Friend WithEvents lblDstFolder As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gbDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents edtPercent As AW.ExtEditCtrl
    Friend WithEvents lblOrgWidthVal As System.Windows.Forms.Label
    Friend WithEvents lblWidthOrg As System.Windows.Forms.Label
    Friend WithEvents lblWidthPix As System.Windows.Forms.Label
    Friend WithEvents edtWidth As AW.ExtEditCtrl
    Friend WithEvents lblOrgHeightVal As System.Windows.Forms.Label
    Friend WithEvents lblHeigthOrg As System.Windows.Forms.Label
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents edtQuality As AW.ExtEditCtrl
    Friend WithEvents lblHeightPix As System.Windows.Forms.Label
    Friend WithEvents edtHeight As AW.ExtEditCtrl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents btnHelpMain As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
