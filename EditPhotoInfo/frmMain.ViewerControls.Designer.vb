Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents puPasteLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puWebpage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puCopyLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puGoogleMaps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puEnterLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puLogExifData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puGoogleEarth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnEditor As System.Windows.Forms.Button
    Friend WithEvents edtDescr As AW.ExtEditCtrl
    Friend WithEvents edtFile As AW.ExtEditCtrl
    Friend WithEvents lblDescr As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnRotateL As System.Windows.Forms.Button
    Friend WithEvents btnRotateR As System.Windows.Forms.Button
    Friend WithEvents btnMove As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents chkShowScrollbar As System.Windows.Forms.CheckBox
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents chkShowExif As System.Windows.Forms.CheckBox
    Friend WithEvents btnCloseViewer As System.Windows.Forms.Button
    Friend WithEvents chkHideButtons As System.Windows.Forms.CheckBox
    Friend WithEvents chkFullScreen As System.Windows.Forms.CheckBox
    Friend WithEvents puChangeAllExpDates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlPicture As System.Windows.Forms.Panel
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents puFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents puShowScrollbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puRotateL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puRotateR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents puCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puHideButtons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puFullScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puShowExifData As System.Windows.Forms.ToolStripMenuItem

End Class
