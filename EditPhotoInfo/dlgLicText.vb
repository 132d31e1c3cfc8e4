''' <summary>
''' The notice shown on the first start of each version. OK goes on; any other answer closes the
''' program (frmMain_Shown).
''' </summary>
Public Class dlgLicText
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read-only and scrolling, so a long description stays readable.
    ''' </summary>
    Friend WithEvents txtNotice As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    ''' <summary>
    ''' Cancel, or Escape through CancelButton, returns DialogResult.Cancel to the caller.
    ''' </summary>
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.txtNotice = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.txtNotice.Location = New System.Drawing.Point(12, 12)
        Me.txtNotice.Size = New System.Drawing.Size(460, 200)
        Me.txtNotice.Multiline = True
        Me.txtNotice.ReadOnly = True
        Me.txtNotice.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OK_Button.Location = New System.Drawing.Point(316, 224)
        Me.OK_Button.Size = New System.Drawing.Size(75, 25)
        Me.OK_Button.Text = "OK"
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Cancel_Button.Location = New System.Drawing.Point(397, 224)
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(484, 261)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtNotice, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' The texts are built from My.Application.Info on each load, followed by fixed warning and
    ''' instruction lines.
    ''' </summary>
    Private Sub dlgLicText_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Me.Text = .Title & " " & .Version.ToString
            txtNotice.Text = .Description & vbCrLf & vbCrLf & .Copyright & vbCrLf & vbCrLf &
                "This program is provided as it is, without any warranty. It changes your photo files: keep a copy of them." &
                vbCrLf & vbCrLf & "Press OK to accept this notice and go on, or Cancel to close the program."
        End With
    End Sub

End Class
