<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AskLocationForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AskLocationForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Past_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblLat = New System.Windows.Forms.Label()
        Me.edtLat = New AW.ExtEditCtrl()
        Me.edtLon = New AW.ExtEditCtrl()
        Me.lblLon = New System.Windows.Forms.Label()
        Me.lblVbLength = New System.Windows.Forms.Label()
        Me.lblVbWidth = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Past_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Past_Button
        '
        resources.ApplyResources(Me.Past_Button, "Past_Button")
        Me.Past_Button.Name = "Past_Button"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'lblLat
        '
        resources.ApplyResources(Me.lblLat, "lblLat")
        Me.lblLat.Name = "lblLat"
        '
        'edtLat
        '
        Me.edtLat.InputChanged = False
        Me.edtLat.InputRequired = True
        Me.edtLat.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtLat.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtLat, "edtLat")
        Me.edtLat.MaxLength = 32767
        Me.edtLat.MaxValue = ""
        Me.edtLat.MinValue = ""
        Me.edtLat.Name = "edtLat"
        Me.edtLat.Text2 = ""
        '
        'edtLon
        '
        Me.edtLon.InputChanged = False
        Me.edtLon.InputRequired = True
        Me.edtLon.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtLon.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtLon, "edtLon")
        Me.edtLon.MaxLength = 32767
        Me.edtLon.MaxValue = ""
        Me.edtLon.MinValue = ""
        Me.edtLon.Name = "edtLon"
        Me.edtLon.Text2 = ""
        '
        'lblLon
        '
        resources.ApplyResources(Me.lblLon, "lblLon")
        Me.lblLon.Name = "lblLon"
        '
        'lblVbLength
        '
        resources.ApplyResources(Me.lblVbLength, "lblVbLength")
        Me.lblVbLength.Name = "lblVbLength"
        '
        'lblVbWidth
        '
        resources.ApplyResources(Me.lblVbWidth, "lblVbWidth")
        Me.lblVbWidth.Name = "lblVbWidth"
        '
        'AskLocationForm
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.lblVbWidth)
        Me.Controls.Add(Me.lblVbLength)
        Me.Controls.Add(Me.edtLon)
        Me.Controls.Add(Me.lblLon)
        Me.Controls.Add(Me.edtLat)
        Me.Controls.Add(Me.lblLat)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AskLocationForm"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lblLat As System.Windows.Forms.Label
    Friend WithEvents edtLat As AW.ExtEditCtrl
    Friend WithEvents edtLon As AW.ExtEditCtrl
    Friend WithEvents lblLon As System.Windows.Forms.Label
    Friend WithEvents lblVbLength As System.Windows.Forms.Label
    Friend WithEvents lblVbWidth As System.Windows.Forms.Label
    Friend WithEvents Past_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
