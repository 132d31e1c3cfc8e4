Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnMakeFiles As System.Windows.Forms.Button
    Friend WithEvents chkUseServer As System.Windows.Forms.CheckBox
    Friend WithEvents txtTripName As System.Windows.Forms.TextBox
    Friend WithEvents lblTripName As System.Windows.Forms.Label
    Friend WithEvents btnShowWPs As System.Windows.Forms.Button
    Friend WithEvents gbGPS As System.Windows.Forms.GroupBox
    Friend WithEvents lblOffset As System.Windows.Forms.Label
    Friend WithEvents edtGpsOffset As AW.ExtEditCtrl
    Public Structure TrackPoint
        Public Lat As Double
        Public Lon As Double
        Public Time As Date
    End Structure
    Friend WithEvents btnAddLocations As System.Windows.Forms.Button
    Friend WithEvents gbMoveToFolder As System.Windows.Forms.GroupBox
    Friend WithEvents edtSubFolder As AW.ExtEditCtrl
    Private Enum enuAction
        actBrowse
        actFirst
        actPrevious
        actNext
        actLast
        actRotateR
        actRotateL
        actDelete
        actHelp
        actMove
        actCopy
        actCloseViewer
        actSave
        actEdit
    End Enum
    Friend WithEvents rbSubFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rbIndependentFolder As System.Windows.Forms.RadioButton
    Private Enum enuAddToFileName
        addNothing
        addDateTime
        addDateNr
        addNr
    End Enum

    Friend WithEvents btnDstFolder As System.Windows.Forms.Button
    Friend WithEvents lblDstFolder As System.Windows.Forms.Label
    Friend WithEvents gbFotoFolder As System.Windows.Forms.GroupBox
    Friend WithEvents lblNrofPictures As System.Windows.Forms.Label
    Friend WithEvents lblpfNrofPictures As System.Windows.Forms.Label
    Friend WithEvents edtFileMask As AW.ExtEditCtrl
    Friend WithEvents lblFileMask As System.Windows.Forms.Label
    Friend WithEvents lblSrcFolder As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnViewer As System.Windows.Forms.Button
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents btnLink As System.Windows.Forms.Button
    Friend WithEvents btnWebsite As System.Windows.Forms.Button
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents btnHelpMain As System.Windows.Forms.Button
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents chkRenameCorrespondingFiles As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents puSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents puEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkMakeGoogleMapPage As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackCloseWindow As System.Windows.Forms.CheckBox
End Class
