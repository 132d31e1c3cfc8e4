<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtEditCtrl
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtEditCtrl = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtEditCtrl
        '
        Me.txtEditCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEditCtrl.Location = New System.Drawing.Point(0, 0)
        Me.txtEditCtrl.Name = "txtEditCtrl"
        Me.txtEditCtrl.Size = New System.Drawing.Size(100, 20)
        Me.txtEditCtrl.TabIndex = 0
        '
        'ExtEditCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtEditCtrl)
        Me.Name = "ExtEditCtrl"
        Me.Size = New System.Drawing.Size(100, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtEditCtrl As System.Windows.Forms.TextBox
#End Region

End Class
