''' <summary>
''' The info box (btnInfo): the program's title, version, copyright and description.
''' </summary>
Public Class RennoNia
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Size = New System.Drawing.Size(360, 120)
        Me.OK_Button.Location = New System.Drawing.Point(297, 144)
        Me.OK_Button.Size = New System.Drawing.Size(75, 25)
        Me.OK_Button.Text = "OK"
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(384, 181)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInfo, Me.OK_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Reads the assembly attributes through My.Application.Info, so the box follows the project's
    ''' settings.
    ''' </summary>
    Private Sub RennoNia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Me.Text = "Info " & .Title
            lblInfo.Text = .Title & vbCrLf & "Version " & .Version.ToString & vbCrLf & .Copyright & vbCrLf & vbCrLf & .Description
        End With
    End Sub

End Class
