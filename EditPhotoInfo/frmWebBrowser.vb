''' <summary>
''' Shows the file named by the form's Text in a web browser (MakePanoramaForm.MakeOnlyPanPicture).
''' </summary>
Public Class frmWebBrowser
    Inherits System.Windows.Forms.Form

    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser

    Public Sub New()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.WebBrowser1)
    End Sub

    Private Sub frmWebBrowser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate(New Uri(Me.Text))
    End Sub

End Class
