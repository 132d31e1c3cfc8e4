Partial Class frmMain : Inherits System.Windows.Forms.Form

    'BELANGRIJK: De volgende procedure is vereist door de Windows Form-ontwerper
    'Ze kan gewijzigd worden met behulp van de Windows Form-ontwerper.  
    'Gebruik geen code-editor om ze te wijzigen.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.puPasteLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.puWebpage = New System.Windows.Forms.ToolStripMenuItem()
        Me.puCopyLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.puGoogleMaps = New System.Windows.Forms.ToolStripMenuItem()
        Me.puEnterLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.puLogExifData = New System.Windows.Forms.ToolStripMenuItem()
        Me.puGoogleEarth = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.edtDescr = New AW.ExtEditCtrl()
        Me.edtFile = New AW.ExtEditCtrl()
        Me.lblDescr = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnRotateL = New System.Windows.Forms.Button()
        Me.btnRotateR = New System.Windows.Forms.Button()
        Me.btnMove = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.chkShowScrollbar = New System.Windows.Forms.CheckBox()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.chkShowExif = New System.Windows.Forms.CheckBox()
        Me.btnCloseViewer = New System.Windows.Forms.Button()
        Me.chkHideButtons = New System.Windows.Forms.CheckBox()
        Me.chkFullScreen = New System.Windows.Forms.CheckBox()
        Me.puChangeAllExpDates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.pnlPicture = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.puFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.puShowScrollbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.puFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.puCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.puLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.puHideButtons = New System.Windows.Forms.ToolStripMenuItem()
        Me.puFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.puShowExifData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pnlExif = New System.Windows.Forms.Panel()
        Me.lblGPS = New System.Windows.Forms.LinkLabel()
        Me.lblWB = New System.Windows.Forms.Label()
        Me.lblCameraType = New System.Windows.Forms.Label()
        Me.lblMeteringMode = New System.Windows.Forms.Label()
        Me.lblExpProg = New System.Windows.Forms.Label()
        Me.lblFlash = New System.Windows.Forms.Label()
        Me.lblFocusDistance = New System.Windows.Forms.Label()
        Me.lblIsoSpeed = New System.Windows.Forms.Label()
        Me.lblExpBias = New System.Windows.Forms.Label()
        Me.lblPixels = New System.Windows.Forms.Label()
        Me.lblExposureTime = New System.Windows.Forms.Label()
        Me.lblDiafragma = New System.Windows.Forms.Label()
        Me.mtbExpDate = New System.Windows.Forms.MaskedTextBox()
        Me.lblExpdate = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnMakeFiles = New System.Windows.Forms.Button()
        Me.chkUseServer = New System.Windows.Forms.CheckBox()
        Me.txtTripName = New System.Windows.Forms.TextBox()
        Me.lblTripName = New System.Windows.Forms.Label()
        Me.btnShowWPs = New System.Windows.Forms.Button()
        Me.lblOffset = New System.Windows.Forms.Label()
        Me.btnAddLocations = New System.Windows.Forms.Button()
        Me.btnAddExifData = New System.Windows.Forms.Button()
        Me.btnCheckOrientations = New System.Windows.Forms.Button()
        Me.btnCheckExt = New System.Windows.Forms.Button()
        Me.chkRemoveUnwantedText = New System.Windows.Forms.CheckBox()
        Me.chkChangeCopyright = New System.Windows.Forms.CheckBox()
        Me.chkChangeAuthor = New System.Windows.Forms.CheckBox()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.lblPostFix = New System.Windows.Forms.Label()
        Me.lblPreFix = New System.Windows.Forms.Label()
        Me.rbAddDateNr = New System.Windows.Forms.RadioButton()
        Me.rbSubFolder = New System.Windows.Forms.RadioButton()
        Me.btnDstFolder = New System.Windows.Forms.Button()
        Me.btnLink = New System.Windows.Forms.Button()
        Me.btnWebsite = New System.Windows.Forms.Button()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.btnHelpMain = New System.Windows.Forms.Button()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.lblFileMask = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnViewer = New System.Windows.Forms.Button()
        Me.txtMemo = New System.Windows.Forms.TextBox()
        Me.chkMakeGoogleMapPage = New System.Windows.Forms.CheckBox()
        Me.chkBackCloseWindow = New System.Windows.Forms.CheckBox()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.gbExecuteBatch = New System.Windows.Forms.GroupBox()
        Me.gbExtensie = New System.Windows.Forms.GroupBox()
        Me.chkRenameCorrespondingFiles = New System.Windows.Forms.CheckBox()
        Me.rbUpperCaseFileExt = New System.Windows.Forms.RadioButton()
        Me.rbLowerCaseFileExt = New System.Windows.Forms.RadioButton()
        Me.edtRemoveInDescr = New AW.ExtEditCtrl()
        Me.edtCopyright = New AW.ExtEditCtrl()
        Me.edtAuthor = New AW.ExtEditCtrl()
        Me.gbFilenamePos = New System.Windows.Forms.GroupBox()
        Me.rbBehind = New System.Windows.Forms.RadioButton()
        Me.rbReplace = New System.Windows.Forms.RadioButton()
        Me.rbFront = New System.Windows.Forms.RadioButton()
        Me.gbPrePostFix = New System.Windows.Forms.GroupBox()
        Me.edtPostFix = New AW.ExtEditCtrl()
        Me.edtPreFix = New AW.ExtEditCtrl()
        Me.gbDateOrNr = New System.Windows.Forms.GroupBox()
        Me.chkRaiseInitNr = New System.Windows.Forms.CheckBox()
        Me.rbAddNr = New System.Windows.Forms.RadioButton()
        Me.edtInitNr = New AW.ExtEditCtrl()
        Me.lblInitNr = New System.Windows.Forms.Label()
        Me.rbAddDateTime = New System.Windows.Forms.RadioButton()
        Me.rbAddNothing = New System.Windows.Forms.RadioButton()
        Me.chkChangeFileDate = New System.Windows.Forms.CheckBox()
        Me.gbGoogleEarth = New System.Windows.Forms.GroupBox()
        Me.gbGPS = New System.Windows.Forms.GroupBox()
        Me.edtGpsOffset = New AW.ExtEditCtrl()
        Me.gbMoveToFolder = New System.Windows.Forms.GroupBox()
        Me.edtSubFolder = New AW.ExtEditCtrl()
        Me.rbIndependentFolder = New System.Windows.Forms.RadioButton()
        Me.lblDstFolder = New System.Windows.Forms.Label()
        Me.gbFotoFolder = New System.Windows.Forms.GroupBox()
        Me.lblNrofPictures = New System.Windows.Forms.Label()
        Me.lblpfNrofPictures = New System.Windows.Forms.Label()
        Me.edtFileMask = New AW.ExtEditCtrl()
        Me.lblSrcFolder = New System.Windows.Forms.Label()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.puMenuViewer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.puOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.puPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.puNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.puRotateR = New System.Windows.Forms.ToolStripMenuItem()
        Me.puRotateL = New System.Windows.Forms.ToolStripMenuItem()
        Me.puDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.puMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.puEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.puSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.puHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.puCloseViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlViewer = New System.Windows.Forms.Panel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlButtons.SuspendLayout()
        Me.pnlPicture.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExif.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.gbExecuteBatch.SuspendLayout()
        Me.gbExtensie.SuspendLayout()
        Me.gbFilenamePos.SuspendLayout()
        Me.gbPrePostFix.SuspendLayout()
        Me.gbDateOrNr.SuspendLayout()
        Me.gbGoogleEarth.SuspendLayout()
        Me.gbGPS.SuspendLayout()
        Me.gbMoveToFolder.SuspendLayout()
        Me.gbFotoFolder.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.puMenuViewer.SuspendLayout()
        Me.pnlViewer.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'puPasteLocation
        '
        resources.ApplyResources(Me.puPasteLocation, "puPasteLocation")
        Me.puPasteLocation.Name = "puPasteLocation"
        '
        'puWebpage
        '
        Me.puWebpage.Name = "puWebpage"
        resources.ApplyResources(Me.puWebpage, "puWebpage")
        '
        'puCopyLocation
        '
        resources.ApplyResources(Me.puCopyLocation, "puCopyLocation")
        Me.puCopyLocation.Name = "puCopyLocation"
        '
        'puGoogleMaps
        '
        Me.puGoogleMaps.Name = "puGoogleMaps"
        resources.ApplyResources(Me.puGoogleMaps, "puGoogleMaps")
        '
        'puEnterLocation
        '
        Me.puEnterLocation.Name = "puEnterLocation"
        resources.ApplyResources(Me.puEnterLocation, "puEnterLocation")
        '
        'puLogExifData
        '
        Me.puLogExifData.Name = "puLogExifData"
        resources.ApplyResources(Me.puLogExifData, "puLogExifData")
        '
        'puGoogleEarth
        '
        Me.puGoogleEarth.Name = "puGoogleEarth"
        resources.ApplyResources(Me.puGoogleEarth, "puGoogleEarth")
        '
        'pnlButtons
        '
        Me.pnlButtons.BackColor = System.Drawing.SystemColors.Control
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Controls.Add(Me.btnEditor)
        Me.pnlButtons.Controls.Add(Me.edtDescr)
        Me.pnlButtons.Controls.Add(Me.edtFile)
        Me.pnlButtons.Controls.Add(Me.lblDescr)
        Me.pnlButtons.Controls.Add(Me.btnHelp)
        Me.pnlButtons.Controls.Add(Me.btnDelete)
        Me.pnlButtons.Controls.Add(Me.btnRotateL)
        Me.pnlButtons.Controls.Add(Me.btnRotateR)
        Me.pnlButtons.Controls.Add(Me.btnMove)
        Me.pnlButtons.Controls.Add(Me.btnNext)
        Me.pnlButtons.Controls.Add(Me.btnPrevious)
        Me.pnlButtons.Controls.Add(Me.btnOpen)
        Me.pnlButtons.Controls.Add(Me.chkShowScrollbar)
        Me.pnlButtons.Controls.Add(Me.lblFile)
        Me.pnlButtons.Controls.Add(Me.chkShowExif)
        Me.pnlButtons.Controls.Add(Me.btnCloseViewer)
        Me.pnlButtons.Controls.Add(Me.chkHideButtons)
        Me.pnlButtons.Controls.Add(Me.chkFullScreen)
        resources.ApplyResources(Me.pnlButtons, "pnlButtons")
        Me.pnlButtons.Name = "pnlButtons"
        '
        'btnSave
        '
        Me.btnSave.Image = My.Resources.Resources.Save
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.ToolTip1.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnEditor
        '
        Me.btnEditor.Image = My.Resources.Resources.PSE
        resources.ApplyResources(Me.btnEditor, "btnEditor")
        Me.btnEditor.Name = "btnEditor"
        Me.ToolTip1.SetToolTip(Me.btnEditor, resources.GetString("btnEditor.ToolTip"))
        Me.btnEditor.UseVisualStyleBackColor = True
        '
        'edtDescr
        '
        resources.ApplyResources(Me.edtDescr, "edtDescr")
        Me.edtDescr.InputChanged = False
        Me.edtDescr.InputRequired = False
        Me.edtDescr.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtDescr.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        Me.edtDescr.MaxLength = 32767
        Me.edtDescr.MaxValue = ""
        Me.edtDescr.MinValue = ""
        Me.edtDescr.Name = "edtDescr"
        Me.edtDescr.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtDescr, resources.GetString("edtDescr.ToolTip"))
        '
        'edtFile
        '
        resources.ApplyResources(Me.edtFile, "edtFile")
        Me.edtFile.InputChanged = False
        Me.edtFile.InputRequired = False
        Me.edtFile.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtFile.InputType = AW.ExtEditCtrl.enInputChar.FileNameChar
        Me.edtFile.MaxLength = 32767
        Me.edtFile.MaxValue = ""
        Me.edtFile.MinValue = ""
        Me.edtFile.Name = "edtFile"
        Me.edtFile.Text2 = ""
        Me.ToolTip1.SetToolTip(Me.edtFile, resources.GetString("edtFile.ToolTip"))
        '
        'lblDescr
        '
        resources.ApplyResources(Me.lblDescr, "lblDescr")
        Me.lblDescr.Name = "lblDescr"
        Me.ToolTip1.SetToolTip(Me.lblDescr, resources.GetString("lblDescr.ToolTip"))
        '
        'btnHelp
        '
        Me.btnHelp.Image = My.Resources.Resources.Help
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.ToolTip1.SetToolTip(Me.btnHelp, resources.GetString("btnHelp.ToolTip"))
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.TRASH
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.ToolTip1.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnRotateL
        '
        Me.btnRotateL.Image = My.Resources.Resources.RotateL
        resources.ApplyResources(Me.btnRotateL, "btnRotateL")
        Me.btnRotateL.Name = "btnRotateL"
        Me.ToolTip1.SetToolTip(Me.btnRotateL, resources.GetString("btnRotateL.ToolTip"))
        Me.btnRotateL.UseVisualStyleBackColor = True
        '
        'btnRotateR
        '
        Me.btnRotateR.Image = My.Resources.Resources.RotateR
        resources.ApplyResources(Me.btnRotateR, "btnRotateR")
        Me.btnRotateR.Name = "btnRotateR"
        Me.ToolTip1.SetToolTip(Me.btnRotateR, resources.GetString("btnRotateR.ToolTip"))
        Me.btnRotateR.UseVisualStyleBackColor = True
        '
        'btnMove
        '
        Me.btnMove.Image = My.Resources.Resources.Move
        resources.ApplyResources(Me.btnMove, "btnMove")
        Me.btnMove.Name = "btnMove"
        Me.ToolTip1.SetToolTip(Me.btnMove, resources.GetString("btnMove.ToolTip"))
        Me.btnMove.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.ToolTip1.SetToolTip(Me.btnNext, resources.GetString("btnNext.ToolTip"))
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = My.Resources.Resources.Previous
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        Me.btnPrevious.Name = "btnPrevious"
        Me.ToolTip1.SetToolTip(Me.btnPrevious, resources.GetString("btnPrevious.ToolTip"))
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Image = My.Resources.Resources.OpenFile
        resources.ApplyResources(Me.btnOpen, "btnOpen")
        Me.btnOpen.Name = "btnOpen"
        Me.ToolTip1.SetToolTip(Me.btnOpen, resources.GetString("btnOpen.ToolTip"))
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'chkShowScrollbar
        '
        resources.ApplyResources(Me.chkShowScrollbar, "chkShowScrollbar")
        Me.chkShowScrollbar.Name = "chkShowScrollbar"
        Me.ToolTip1.SetToolTip(Me.chkShowScrollbar, resources.GetString("chkShowScrollbar.ToolTip"))
        Me.chkShowScrollbar.UseVisualStyleBackColor = True
        '
        'lblFile
        '
        resources.ApplyResources(Me.lblFile, "lblFile")
        Me.lblFile.Name = "lblFile"
        Me.ToolTip1.SetToolTip(Me.lblFile, resources.GetString("lblFile.ToolTip"))
        '
        'chkShowExif
        '
        resources.ApplyResources(Me.chkShowExif, "chkShowExif")
        Me.chkShowExif.Name = "chkShowExif"
        Me.ToolTip1.SetToolTip(Me.chkShowExif, resources.GetString("chkShowExif.ToolTip"))
        Me.chkShowExif.UseVisualStyleBackColor = True
        '
        'btnCloseViewer
        '
        Me.btnCloseViewer.Image = My.Resources.Resources.Close
        resources.ApplyResources(Me.btnCloseViewer, "btnCloseViewer")
        Me.btnCloseViewer.Name = "btnCloseViewer"
        Me.ToolTip1.SetToolTip(Me.btnCloseViewer, resources.GetString("btnCloseViewer.ToolTip"))
        Me.btnCloseViewer.UseVisualStyleBackColor = True
        '
        'chkHideButtons
        '
        resources.ApplyResources(Me.chkHideButtons, "chkHideButtons")
        Me.chkHideButtons.Name = "chkHideButtons"
        Me.ToolTip1.SetToolTip(Me.chkHideButtons, resources.GetString("chkHideButtons.ToolTip"))
        Me.chkHideButtons.UseVisualStyleBackColor = True
        '
        'chkFullScreen
        '
        resources.ApplyResources(Me.chkFullScreen, "chkFullScreen")
        Me.chkFullScreen.Name = "chkFullScreen"
        Me.ToolTip1.SetToolTip(Me.chkFullScreen, resources.GetString("chkFullScreen.ToolTip"))
        Me.chkFullScreen.UseVisualStyleBackColor = True
        '
        'puChangeAllExpDates
        '
        Me.puChangeAllExpDates.Name = "puChangeAllExpDates"
        resources.ApplyResources(Me.puChangeAllExpDates, "puChangeAllExpDates")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'pnlPicture
        '
        Me.pnlPicture.Controls.Add(Me.PictureBox1)
        Me.pnlPicture.Controls.Add(Me.HScrollBar1)
        resources.ApplyResources(Me.pnlPicture, "pnlPicture")
        Me.pnlPicture.Name = "pnlPicture"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.Resources.Initial
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'HScrollBar1
        '
        resources.ApplyResources(Me.HScrollBar1, "HScrollBar1")
        Me.HScrollBar1.Name = "HScrollBar1"
        '
        'puFile
        '
        Me.puFile.Name = "puFile"
        resources.ApplyResources(Me.puFile, "puFile")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'puShowScrollbar
        '
        Me.puShowScrollbar.Name = "puShowScrollbar"
        resources.ApplyResources(Me.puShowScrollbar, "puShowScrollbar")
        '
        'puFirst
        '
        Me.puFirst.Name = "puFirst"
        resources.ApplyResources(Me.puFirst, "puFirst")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'puCopy
        '
        Me.puCopy.Name = "puCopy"
        resources.ApplyResources(Me.puCopy, "puCopy")
        '
        'puLast
        '
        Me.puLast.Name = "puLast"
        resources.ApplyResources(Me.puLast, "puLast")
        '
        'puHideButtons
        '
        Me.puHideButtons.Name = "puHideButtons"
        resources.ApplyResources(Me.puHideButtons, "puHideButtons")
        '
        'puFullScreen
        '
        Me.puFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.puFullScreen.Name = "puFullScreen"
        resources.ApplyResources(Me.puFullScreen, "puFullScreen")
        '
        'puShowExifData
        '
        Me.puShowExifData.Name = "puShowExifData"
        resources.ApplyResources(Me.puShowExifData, "puShowExifData")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'pnlExif
        '
        Me.pnlExif.BackColor = System.Drawing.SystemColors.Control
        Me.pnlExif.Controls.Add(Me.lblGPS)
        Me.pnlExif.Controls.Add(Me.lblWB)
        Me.pnlExif.Controls.Add(Me.lblCameraType)
        Me.pnlExif.Controls.Add(Me.lblMeteringMode)
        Me.pnlExif.Controls.Add(Me.lblExpProg)
        Me.pnlExif.Controls.Add(Me.lblFlash)
        Me.pnlExif.Controls.Add(Me.lblFocusDistance)
        Me.pnlExif.Controls.Add(Me.lblIsoSpeed)
        Me.pnlExif.Controls.Add(Me.lblExpBias)
        Me.pnlExif.Controls.Add(Me.lblPixels)
        Me.pnlExif.Controls.Add(Me.lblExposureTime)
        Me.pnlExif.Controls.Add(Me.lblDiafragma)
        Me.pnlExif.Controls.Add(Me.mtbExpDate)
        Me.pnlExif.Controls.Add(Me.lblExpdate)
        resources.ApplyResources(Me.pnlExif, "pnlExif")
        Me.pnlExif.Name = "pnlExif"
        '
        'lblGPS
        '
        resources.ApplyResources(Me.lblGPS, "lblGPS")
        Me.lblGPS.Name = "lblGPS"
        Me.lblGPS.TabStop = True
        Me.ToolTip1.SetToolTip(Me.lblGPS, resources.GetString("lblGPS.ToolTip"))
        '
        'lblWB
        '
        resources.ApplyResources(Me.lblWB, "lblWB")
        Me.lblWB.Name = "lblWB"
        '
        'lblCameraType
        '
        resources.ApplyResources(Me.lblCameraType, "lblCameraType")
        Me.lblCameraType.Name = "lblCameraType"
        '
        'lblMeteringMode
        '
        resources.ApplyResources(Me.lblMeteringMode, "lblMeteringMode")
        Me.lblMeteringMode.Name = "lblMeteringMode"
        '
        'lblExpProg
        '
        resources.ApplyResources(Me.lblExpProg, "lblExpProg")
        Me.lblExpProg.Name = "lblExpProg"
        '
        'lblFlash
        '
        resources.ApplyResources(Me.lblFlash, "lblFlash")
        Me.lblFlash.Name = "lblFlash"
        '
        'lblFocusDistance
        '
        resources.ApplyResources(Me.lblFocusDistance, "lblFocusDistance")
        Me.lblFocusDistance.Name = "lblFocusDistance"
        '
        'lblIsoSpeed
        '
        resources.ApplyResources(Me.lblIsoSpeed, "lblIsoSpeed")
        Me.lblIsoSpeed.Name = "lblIsoSpeed"
        '
        'lblExpBias
        '
        resources.ApplyResources(Me.lblExpBias, "lblExpBias")
        Me.lblExpBias.Name = "lblExpBias"
        '
        'lblPixels
        '
        resources.ApplyResources(Me.lblPixels, "lblPixels")
        Me.lblPixels.Name = "lblPixels"
        '
        'lblExposureTime
        '
        resources.ApplyResources(Me.lblExposureTime, "lblExposureTime")
        Me.lblExposureTime.Name = "lblExposureTime"
        '
        'lblDiafragma
        '
        resources.ApplyResources(Me.lblDiafragma, "lblDiafragma")
        Me.lblDiafragma.Name = "lblDiafragma"
        '
        'mtbExpDate
        '
        resources.ApplyResources(Me.mtbExpDate, "mtbExpDate")
        Me.mtbExpDate.Name = "mtbExpDate"
        Me.ToolTip1.SetToolTip(Me.mtbExpDate, resources.GetString("mtbExpDate.ToolTip"))
        '
        'lblExpdate
        '
        resources.ApplyResources(Me.lblExpdate, "lblExpdate")
        Me.lblExpdate.Name = "lblExpdate"
        Me.ToolTip1.SetToolTip(Me.lblExpdate, resources.GetString("lblExpdate.ToolTip"))
        '
        'btnMakeFiles
        '
        Me.btnMakeFiles.Image = My.Resources.Resources.Execute
        resources.ApplyResources(Me.btnMakeFiles, "btnMakeFiles")
        Me.btnMakeFiles.Name = "btnMakeFiles"
        Me.ToolTip1.SetToolTip(Me.btnMakeFiles, resources.GetString("btnMakeFiles.ToolTip"))
        Me.btnMakeFiles.UseVisualStyleBackColor = True
        '
        'chkUseServer
        '
        resources.ApplyResources(Me.chkUseServer, "chkUseServer")
        Me.chkUseServer.Name = "chkUseServer"
        Me.ToolTip1.SetToolTip(Me.chkUseServer, resources.GetString("chkUseServer.ToolTip"))
        Me.chkUseServer.UseVisualStyleBackColor = True
        '
        'txtTripName
        '
        resources.ApplyResources(Me.txtTripName, "txtTripName")
        Me.txtTripName.Name = "txtTripName"
        Me.ToolTip1.SetToolTip(Me.txtTripName, resources.GetString("txtTripName.ToolTip"))
        '
        'lblTripName
        '
        resources.ApplyResources(Me.lblTripName, "lblTripName")
        Me.lblTripName.Name = "lblTripName"
        Me.ToolTip1.SetToolTip(Me.lblTripName, resources.GetString("lblTripName.ToolTip"))
        '
        'btnShowWPs
        '
        resources.ApplyResources(Me.btnShowWPs, "btnShowWPs")
        Me.btnShowWPs.Image = My.Resources.Resources.view_map
        Me.btnShowWPs.Name = "btnShowWPs"
        Me.ToolTip1.SetToolTip(Me.btnShowWPs, resources.GetString("btnShowWPs.ToolTip"))
        Me.btnShowWPs.UseVisualStyleBackColor = True
        '
        'lblOffset
        '
        resources.ApplyResources(Me.lblOffset, "lblOffset")
        Me.lblOffset.Name = "lblOffset"
        Me.ToolTip1.SetToolTip(Me.lblOffset, resources.GetString("lblOffset.ToolTip"))
        '
        'btnAddLocations
        '
        Me.btnAddLocations.Image = My.Resources.Resources.OpenFile
        resources.ApplyResources(Me.btnAddLocations, "btnAddLocations")
        Me.btnAddLocations.Name = "btnAddLocations"
        Me.ToolTip1.SetToolTip(Me.btnAddLocations, resources.GetString("btnAddLocations.ToolTip"))
        Me.btnAddLocations.UseVisualStyleBackColor = True
        '
        'btnAddExifData
        '
        resources.ApplyResources(Me.btnAddExifData, "btnAddExifData")
        Me.btnAddExifData.Name = "btnAddExifData"
        Me.ToolTip1.SetToolTip(Me.btnAddExifData, resources.GetString("btnAddExifData.ToolTip"))
        Me.btnAddExifData.UseVisualStyleBackColor = True
        '
        'btnCheckOrientations
        '
        Me.btnCheckOrientations.Image = My.Resources.Resources.RotateR
        resources.ApplyResources(Me.btnCheckOrientations, "btnCheckOrientations")
        Me.btnCheckOrientations.Name = "btnCheckOrientations"
        Me.ToolTip1.SetToolTip(Me.btnCheckOrientations, resources.GetString("btnCheckOrientations.ToolTip"))
        Me.btnCheckOrientations.UseVisualStyleBackColor = True
        '
        'btnCheckExt
        '
        resources.ApplyResources(Me.btnCheckExt, "btnCheckExt")
        Me.btnCheckExt.Name = "btnCheckExt"
        Me.ToolTip1.SetToolTip(Me.btnCheckExt, resources.GetString("btnCheckExt.ToolTip"))
        Me.btnCheckExt.UseVisualStyleBackColor = True
        '
        'chkRemoveUnwantedText
        '
        resources.ApplyResources(Me.chkRemoveUnwantedText, "chkRemoveUnwantedText")
        Me.chkRemoveUnwantedText.Name = "chkRemoveUnwantedText"
        Me.ToolTip1.SetToolTip(Me.chkRemoveUnwantedText, resources.GetString("chkRemoveUnwantedText.ToolTip"))
        Me.chkRemoveUnwantedText.UseVisualStyleBackColor = True
        '
        'chkChangeCopyright
        '
        resources.ApplyResources(Me.chkChangeCopyright, "chkChangeCopyright")
        Me.chkChangeCopyright.Name = "chkChangeCopyright"
        Me.ToolTip1.SetToolTip(Me.chkChangeCopyright, resources.GetString("chkChangeCopyright.ToolTip"))
        Me.chkChangeCopyright.UseVisualStyleBackColor = True
        '
        'chkChangeAuthor
        '
        resources.ApplyResources(Me.chkChangeAuthor, "chkChangeAuthor")
        Me.chkChangeAuthor.Name = "chkChangeAuthor"
        Me.ToolTip1.SetToolTip(Me.chkChangeAuthor, resources.GetString("chkChangeAuthor.ToolTip"))
        Me.chkChangeAuthor.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.Image = My.Resources.Resources.Execute
        resources.ApplyResources(Me.btnExecute, "btnExecute")
        Me.btnExecute.Name = "btnExecute"
        Me.ToolTip1.SetToolTip(Me.btnExecute, resources.GetString("btnExecute.ToolTip"))
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'lblPostFix
        '
        resources.ApplyResources(Me.lblPostFix, "lblPostFix")
        Me.lblPostFix.Name = "lblPostFix"
        Me.ToolTip1.SetToolTip(Me.lblPostFix, resources.GetString("lblPostFix.ToolTip"))
        '
        'lblPreFix
        '
        resources.ApplyResources(Me.lblPreFix, "lblPreFix")
        Me.lblPreFix.Name = "lblPreFix"
        Me.ToolTip1.SetToolTip(Me.lblPreFix, resources.GetString("lblPreFix.ToolTip"))
        '
        'rbAddDateNr
        '
        resources.ApplyResources(Me.rbAddDateNr, "rbAddDateNr")
        Me.rbAddDateNr.Name = "rbAddDateNr"
        Me.rbAddDateNr.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbAddDateNr, resources.GetString("rbAddDateNr.ToolTip"))
        Me.rbAddDateNr.UseVisualStyleBackColor = True
        '
        'rbSubFolder
        '
        resources.ApplyResources(Me.rbSubFolder, "rbSubFolder")
        Me.rbSubFolder.Name = "rbSubFolder"
        Me.rbSubFolder.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbSubFolder, resources.GetString("rbSubFolder.ToolTip"))
        Me.rbSubFolder.UseVisualStyleBackColor = True
        '
        'btnDstFolder
        '
        resources.ApplyResources(Me.btnDstFolder, "btnDstFolder")
        Me.btnDstFolder.Name = "btnDstFolder"
        Me.ToolTip1.SetToolTip(Me.btnDstFolder, resources.GetString("btnDstFolder.ToolTip"))
        Me.btnDstFolder.UseVisualStyleBackColor = True
        '
        'btnLink
        '
        resources.ApplyResources(Me.btnLink, "btnLink")
        Me.btnLink.Name = "btnLink"
        Me.ToolTip1.SetToolTip(Me.btnLink, resources.GetString("btnLink.ToolTip"))
        Me.btnLink.UseVisualStyleBackColor = True
        '
        'btnWebsite
        '
        Me.btnWebsite.Image = My.Resources.Resources.OpenFile
        resources.ApplyResources(Me.btnWebsite, "btnWebsite")
        Me.btnWebsite.Name = "btnWebsite"
        Me.ToolTip1.SetToolTip(Me.btnWebsite, resources.GetString("btnWebsite.ToolTip"))
        Me.btnWebsite.UseVisualStyleBackColor = True
        '
        'btnInfo
        '
        Me.btnInfo.Image = My.Resources.Resources.About
        resources.ApplyResources(Me.btnInfo, "btnInfo")
        Me.btnInfo.Name = "btnInfo"
        Me.ToolTip1.SetToolTip(Me.btnInfo, resources.GetString("btnInfo.ToolTip"))
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'btnHelpMain
        '
        Me.btnHelpMain.Image = My.Resources.Resources.Help
        resources.ApplyResources(Me.btnHelpMain, "btnHelpMain")
        Me.btnHelpMain.Name = "btnHelpMain"
        Me.ToolTip1.SetToolTip(Me.btnHelpMain, resources.GetString("btnHelpMain.ToolTip"))
        Me.btnHelpMain.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        Me.btnOptions.Image = My.Resources.Resources.Options
        resources.ApplyResources(Me.btnOptions, "btnOptions")
        Me.btnOptions.Name = "btnOptions"
        Me.ToolTip1.SetToolTip(Me.btnOptions, resources.GetString("btnOptions.ToolTip"))
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'lblFileMask
        '
        resources.ApplyResources(Me.lblFileMask, "lblFileMask")
        Me.lblFileMask.Name = "lblFileMask"
        Me.ToolTip1.SetToolTip(Me.lblFileMask, resources.GetString("lblFileMask.ToolTip"))
        '
        'btnBrowse
        '
        Me.btnBrowse.Image = My.Resources.Resources.OpenFile
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        Me.ToolTip1.SetToolTip(Me.btnBrowse, resources.GetString("btnBrowse.ToolTip"))
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnViewer
        '
        Me.btnViewer.Image = My.Resources.Resources.ViewerLarge
        resources.ApplyResources(Me.btnViewer, "btnViewer")
        Me.btnViewer.Name = "btnViewer"
        Me.ToolTip1.SetToolTip(Me.btnViewer, resources.GetString("btnViewer.ToolTip"))
        Me.btnViewer.UseVisualStyleBackColor = True
        '
        'txtMemo
        '
        resources.ApplyResources(Me.txtMemo, "txtMemo")
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtMemo, resources.GetString("txtMemo.ToolTip"))
        '
        'chkMakeGoogleMapPage
        '
        resources.ApplyResources(Me.chkMakeGoogleMapPage, "chkMakeGoogleMapPage")
        Me.chkMakeGoogleMapPage.Name = "chkMakeGoogleMapPage"
        Me.ToolTip1.SetToolTip(Me.chkMakeGoogleMapPage, resources.GetString("chkMakeGoogleMapPage.ToolTip"))
        Me.chkMakeGoogleMapPage.UseVisualStyleBackColor = True
        '
        'chkBackCloseWindow
        '
        resources.ApplyResources(Me.chkBackCloseWindow, "chkBackCloseWindow")
        Me.chkBackCloseWindow.Name = "chkBackCloseWindow"
        Me.ToolTip1.SetToolTip(Me.chkBackCloseWindow, resources.GetString("chkBackCloseWindow.ToolTip"))
        Me.chkBackCloseWindow.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlMain.Controls.Add(Me.gbExecuteBatch)
        Me.pnlMain.Controls.Add(Me.gbGoogleEarth)
        Me.pnlMain.Controls.Add(Me.gbGPS)
        Me.pnlMain.Controls.Add(Me.gbMoveToFolder)
        Me.pnlMain.Controls.Add(Me.gbFotoFolder)
        Me.pnlMain.Controls.Add(Me.pnlOptions)
        Me.pnlMain.Controls.Add(Me.txtMemo)
        Me.pnlMain.Name = "pnlMain"
        '
        'gbExecuteBatch
        '
        Me.gbExecuteBatch.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gbExecuteBatch.Controls.Add(Me.btnAddExifData)
        Me.gbExecuteBatch.Controls.Add(Me.btnCheckOrientations)
        Me.gbExecuteBatch.Controls.Add(Me.gbExtensie)
        Me.gbExecuteBatch.Controls.Add(Me.chkRemoveUnwantedText)
        Me.gbExecuteBatch.Controls.Add(Me.edtRemoveInDescr)
        Me.gbExecuteBatch.Controls.Add(Me.chkChangeCopyright)
        Me.gbExecuteBatch.Controls.Add(Me.chkChangeAuthor)
        Me.gbExecuteBatch.Controls.Add(Me.edtCopyright)
        Me.gbExecuteBatch.Controls.Add(Me.edtAuthor)
        Me.gbExecuteBatch.Controls.Add(Me.btnExecute)
        Me.gbExecuteBatch.Controls.Add(Me.gbFilenamePos)
        Me.gbExecuteBatch.Controls.Add(Me.gbPrePostFix)
        Me.gbExecuteBatch.Controls.Add(Me.gbDateOrNr)
        Me.gbExecuteBatch.Controls.Add(Me.chkChangeFileDate)
        Me.gbExecuteBatch.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbExecuteBatch, "gbExecuteBatch")
        Me.gbExecuteBatch.Name = "gbExecuteBatch"
        Me.gbExecuteBatch.TabStop = False
        '
        'gbExtensie
        '
        Me.gbExtensie.Controls.Add(Me.chkRenameCorrespondingFiles)
        Me.gbExtensie.Controls.Add(Me.btnCheckExt)
        Me.gbExtensie.Controls.Add(Me.rbUpperCaseFileExt)
        Me.gbExtensie.Controls.Add(Me.rbLowerCaseFileExt)
        resources.ApplyResources(Me.gbExtensie, "gbExtensie")
        Me.gbExtensie.Name = "gbExtensie"
        Me.gbExtensie.TabStop = False
        '
        'chkRenameCorrespondingFiles
        '
        resources.ApplyResources(Me.chkRenameCorrespondingFiles, "chkRenameCorrespondingFiles")
        Me.chkRenameCorrespondingFiles.Name = "chkRenameCorrespondingFiles"
        Me.chkRenameCorrespondingFiles.UseVisualStyleBackColor = True
        '
        'rbUpperCaseFileExt
        '
        resources.ApplyResources(Me.rbUpperCaseFileExt, "rbUpperCaseFileExt")
        Me.rbUpperCaseFileExt.Name = "rbUpperCaseFileExt"
        Me.rbUpperCaseFileExt.TabStop = True
        Me.rbUpperCaseFileExt.UseVisualStyleBackColor = True
        '
        'rbLowerCaseFileExt
        '
        resources.ApplyResources(Me.rbLowerCaseFileExt, "rbLowerCaseFileExt")
        Me.rbLowerCaseFileExt.Name = "rbLowerCaseFileExt"
        Me.rbLowerCaseFileExt.TabStop = True
        Me.rbLowerCaseFileExt.UseVisualStyleBackColor = True
        '
        'edtRemoveInDescr
        '
        Me.edtRemoveInDescr.InputChanged = False
        Me.edtRemoveInDescr.InputRequired = True
        Me.edtRemoveInDescr.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtRemoveInDescr.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtRemoveInDescr, "edtRemoveInDescr")
        Me.edtRemoveInDescr.MaxLength = 32767
        Me.edtRemoveInDescr.MaxValue = ""
        Me.edtRemoveInDescr.MinValue = ""
        Me.edtRemoveInDescr.Name = "edtRemoveInDescr"
        Me.edtRemoveInDescr.Text2 = ""
        '
        'edtCopyright
        '
        Me.edtCopyright.InputChanged = False
        Me.edtCopyright.InputRequired = True
        Me.edtCopyright.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtCopyright.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtCopyright, "edtCopyright")
        Me.edtCopyright.MaxLength = 32767
        Me.edtCopyright.MaxValue = ""
        Me.edtCopyright.MinValue = ""
        Me.edtCopyright.Name = "edtCopyright"
        Me.edtCopyright.Text2 = ""
        '
        'edtAuthor
        '
        Me.edtAuthor.InputChanged = False
        Me.edtAuthor.InputRequired = True
        Me.edtAuthor.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtAuthor.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtAuthor, "edtAuthor")
        Me.edtAuthor.MaxLength = 32767
        Me.edtAuthor.MaxValue = ""
        Me.edtAuthor.MinValue = ""
        Me.edtAuthor.Name = "edtAuthor"
        Me.edtAuthor.Text2 = ""
        '
        'gbFilenamePos
        '
        Me.gbFilenamePos.Controls.Add(Me.rbBehind)
        Me.gbFilenamePos.Controls.Add(Me.rbReplace)
        Me.gbFilenamePos.Controls.Add(Me.rbFront)
        resources.ApplyResources(Me.gbFilenamePos, "gbFilenamePos")
        Me.gbFilenamePos.Name = "gbFilenamePos"
        Me.gbFilenamePos.TabStop = False
        '
        'rbBehind
        '
        resources.ApplyResources(Me.rbBehind, "rbBehind")
        Me.rbBehind.Name = "rbBehind"
        Me.rbBehind.TabStop = True
        Me.rbBehind.UseVisualStyleBackColor = True
        '
        'rbReplace
        '
        resources.ApplyResources(Me.rbReplace, "rbReplace")
        Me.rbReplace.Name = "rbReplace"
        Me.rbReplace.TabStop = True
        Me.rbReplace.UseVisualStyleBackColor = True
        '
        'rbFront
        '
        resources.ApplyResources(Me.rbFront, "rbFront")
        Me.rbFront.Name = "rbFront"
        Me.rbFront.TabStop = True
        Me.rbFront.UseVisualStyleBackColor = True
        '
        'gbPrePostFix
        '
        Me.gbPrePostFix.Controls.Add(Me.lblPostFix)
        Me.gbPrePostFix.Controls.Add(Me.edtPostFix)
        Me.gbPrePostFix.Controls.Add(Me.edtPreFix)
        Me.gbPrePostFix.Controls.Add(Me.lblPreFix)
        resources.ApplyResources(Me.gbPrePostFix, "gbPrePostFix")
        Me.gbPrePostFix.Name = "gbPrePostFix"
        Me.gbPrePostFix.TabStop = False
        '
        'edtPostFix
        '
        Me.edtPostFix.InputChanged = False
        Me.edtPostFix.InputRequired = False
        Me.edtPostFix.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtPostFix.InputType = AW.ExtEditCtrl.enInputChar.FileNameChar
        resources.ApplyResources(Me.edtPostFix, "edtPostFix")
        Me.edtPostFix.MaxLength = 32767
        Me.edtPostFix.MaxValue = ""
        Me.edtPostFix.MinValue = ""
        Me.edtPostFix.Name = "edtPostFix"
        Me.edtPostFix.Text2 = ""
        '
        'edtPreFix
        '
        Me.edtPreFix.InputChanged = False
        Me.edtPreFix.InputRequired = False
        Me.edtPreFix.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtPreFix.InputType = AW.ExtEditCtrl.enInputChar.FileNameChar
        resources.ApplyResources(Me.edtPreFix, "edtPreFix")
        Me.edtPreFix.MaxLength = 32767
        Me.edtPreFix.MaxValue = ""
        Me.edtPreFix.MinValue = ""
        Me.edtPreFix.Name = "edtPreFix"
        Me.edtPreFix.Text2 = ""
        '
        'gbDateOrNr
        '
        Me.gbDateOrNr.Controls.Add(Me.chkRaiseInitNr)
        Me.gbDateOrNr.Controls.Add(Me.rbAddNr)
        Me.gbDateOrNr.Controls.Add(Me.edtInitNr)
        Me.gbDateOrNr.Controls.Add(Me.lblInitNr)
        Me.gbDateOrNr.Controls.Add(Me.rbAddDateNr)
        Me.gbDateOrNr.Controls.Add(Me.rbAddDateTime)
        Me.gbDateOrNr.Controls.Add(Me.rbAddNothing)
        resources.ApplyResources(Me.gbDateOrNr, "gbDateOrNr")
        Me.gbDateOrNr.Name = "gbDateOrNr"
        Me.gbDateOrNr.TabStop = False
        '
        'chkRaiseInitNr
        '
        resources.ApplyResources(Me.chkRaiseInitNr, "chkRaiseInitNr")
        Me.chkRaiseInitNr.Name = "chkRaiseInitNr"
        Me.chkRaiseInitNr.UseVisualStyleBackColor = True
        '
        'rbAddNr
        '
        resources.ApplyResources(Me.rbAddNr, "rbAddNr")
        Me.rbAddNr.Name = "rbAddNr"
        Me.rbAddNr.TabStop = True
        Me.rbAddNr.UseVisualStyleBackColor = True
        '
        'edtInitNr
        '
        Me.edtInitNr.InputChanged = False
        Me.edtInitNr.InputRequired = True
        Me.edtInitNr.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtInitNr.InputType = AW.ExtEditCtrl.enInputChar.PosIntChar
        resources.ApplyResources(Me.edtInitNr, "edtInitNr")
        Me.edtInitNr.MaxLength = 32767
        Me.edtInitNr.MaxValue = ""
        Me.edtInitNr.MinValue = ""
        Me.edtInitNr.Name = "edtInitNr"
        Me.edtInitNr.Text2 = ""
        '
        'lblInitNr
        '
        resources.ApplyResources(Me.lblInitNr, "lblInitNr")
        Me.lblInitNr.Name = "lblInitNr"
        '
        'rbAddDateTime
        '
        resources.ApplyResources(Me.rbAddDateTime, "rbAddDateTime")
        Me.rbAddDateTime.Name = "rbAddDateTime"
        Me.rbAddDateTime.TabStop = True
        Me.rbAddDateTime.UseVisualStyleBackColor = True
        '
        'rbAddNothing
        '
        resources.ApplyResources(Me.rbAddNothing, "rbAddNothing")
        Me.rbAddNothing.Name = "rbAddNothing"
        Me.rbAddNothing.TabStop = True
        Me.rbAddNothing.UseVisualStyleBackColor = True
        '
        'chkChangeFileDate
        '
        resources.ApplyResources(Me.chkChangeFileDate, "chkChangeFileDate")
        Me.chkChangeFileDate.Name = "chkChangeFileDate"
        Me.chkChangeFileDate.UseVisualStyleBackColor = True
        '
        'gbGoogleEarth
        '
        Me.gbGoogleEarth.Controls.Add(Me.chkBackCloseWindow)
        Me.gbGoogleEarth.Controls.Add(Me.chkMakeGoogleMapPage)
        Me.gbGoogleEarth.Controls.Add(Me.btnMakeFiles)
        Me.gbGoogleEarth.Controls.Add(Me.chkUseServer)
        Me.gbGoogleEarth.Controls.Add(Me.txtTripName)
        Me.gbGoogleEarth.Controls.Add(Me.lblTripName)
        Me.gbGoogleEarth.Controls.Add(Me.btnShowWPs)
        resources.ApplyResources(Me.gbGoogleEarth, "gbGoogleEarth")
        Me.gbGoogleEarth.Name = "gbGoogleEarth"
        Me.gbGoogleEarth.TabStop = False
        '
        'gbGPS
        '
        Me.gbGPS.Controls.Add(Me.lblOffset)
        Me.gbGPS.Controls.Add(Me.edtGpsOffset)
        Me.gbGPS.Controls.Add(Me.btnAddLocations)
        resources.ApplyResources(Me.gbGPS, "gbGPS")
        Me.gbGPS.Name = "gbGPS"
        Me.gbGPS.TabStop = False
        '
        'edtGpsOffset
        '
        Me.edtGpsOffset.InputChanged = False
        Me.edtGpsOffset.InputRequired = True
        Me.edtGpsOffset.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtGpsOffset.InputType = AW.ExtEditCtrl.enInputChar.IntChar
        resources.ApplyResources(Me.edtGpsOffset, "edtGpsOffset")
        Me.edtGpsOffset.MaxLength = 32767
        Me.edtGpsOffset.MaxValue = ""
        Me.edtGpsOffset.MinValue = ""
        Me.edtGpsOffset.Name = "edtGpsOffset"
        Me.edtGpsOffset.Text2 = ""
        '
        'gbMoveToFolder
        '
        Me.gbMoveToFolder.Controls.Add(Me.edtSubFolder)
        Me.gbMoveToFolder.Controls.Add(Me.rbSubFolder)
        Me.gbMoveToFolder.Controls.Add(Me.rbIndependentFolder)
        Me.gbMoveToFolder.Controls.Add(Me.btnDstFolder)
        Me.gbMoveToFolder.Controls.Add(Me.lblDstFolder)
        resources.ApplyResources(Me.gbMoveToFolder, "gbMoveToFolder")
        Me.gbMoveToFolder.Name = "gbMoveToFolder"
        Me.gbMoveToFolder.TabStop = False
        '
        'edtSubFolder
        '
        Me.edtSubFolder.InputChanged = False
        Me.edtSubFolder.InputRequired = True
        Me.edtSubFolder.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtSubFolder.InputType = AW.ExtEditCtrl.enInputChar.FileNameChar
        resources.ApplyResources(Me.edtSubFolder, "edtSubFolder")
        Me.edtSubFolder.MaxLength = 32767
        Me.edtSubFolder.MaxValue = ""
        Me.edtSubFolder.MinValue = ""
        Me.edtSubFolder.Name = "edtSubFolder"
        Me.edtSubFolder.Text2 = ""
        '
        'rbIndependentFolder
        '
        resources.ApplyResources(Me.rbIndependentFolder, "rbIndependentFolder")
        Me.rbIndependentFolder.Name = "rbIndependentFolder"
        Me.rbIndependentFolder.TabStop = True
        Me.rbIndependentFolder.UseVisualStyleBackColor = True
        '
        'lblDstFolder
        '
        Me.lblDstFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDstFolder, "lblDstFolder")
        Me.lblDstFolder.Name = "lblDstFolder"
        '
        'gbFotoFolder
        '
        Me.gbFotoFolder.Controls.Add(Me.lblNrofPictures)
        Me.gbFotoFolder.Controls.Add(Me.lblpfNrofPictures)
        Me.gbFotoFolder.Controls.Add(Me.edtFileMask)
        Me.gbFotoFolder.Controls.Add(Me.lblFileMask)
        Me.gbFotoFolder.Controls.Add(Me.lblSrcFolder)
        Me.gbFotoFolder.Controls.Add(Me.btnBrowse)
        Me.gbFotoFolder.Controls.Add(Me.btnViewer)
        resources.ApplyResources(Me.gbFotoFolder, "gbFotoFolder")
        Me.gbFotoFolder.Name = "gbFotoFolder"
        Me.gbFotoFolder.TabStop = False
        '
        'lblNrofPictures
        '
        resources.ApplyResources(Me.lblNrofPictures, "lblNrofPictures")
        Me.lblNrofPictures.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNrofPictures.Name = "lblNrofPictures"
        '
        'lblpfNrofPictures
        '
        resources.ApplyResources(Me.lblpfNrofPictures, "lblpfNrofPictures")
        Me.lblpfNrofPictures.Name = "lblpfNrofPictures"
        '
        'edtFileMask
        '
        Me.edtFileMask.InputChanged = False
        Me.edtFileMask.InputRequired = True
        Me.edtFileMask.InputRequiredColor = System.Drawing.Color.LightCoral
        Me.edtFileMask.InputType = AW.ExtEditCtrl.enInputChar.AnyChar
        resources.ApplyResources(Me.edtFileMask, "edtFileMask")
        Me.edtFileMask.MaxLength = 32767
        Me.edtFileMask.MaxValue = ""
        Me.edtFileMask.MinValue = ""
        Me.edtFileMask.Name = "edtFileMask"
        Me.edtFileMask.Text2 = ""
        '
        'lblSrcFolder
        '
        Me.lblSrcFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblSrcFolder, "lblSrcFolder")
        Me.lblSrcFolder.Name = "lblSrcFolder"
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.btnLink)
        Me.pnlOptions.Controls.Add(Me.btnWebsite)
        Me.pnlOptions.Controls.Add(Me.btnInfo)
        Me.pnlOptions.Controls.Add(Me.btnHelpMain)
        Me.pnlOptions.Controls.Add(Me.btnOptions)
        Me.pnlOptions.Controls.Add(Me.btnStop)
        resources.ApplyResources(Me.pnlOptions, "pnlOptions")
        Me.pnlOptions.Name = "pnlOptions"
        '
        'btnStop
        '
        resources.ApplyResources(Me.btnStop, "btnStop")
        Me.btnStop.Image = My.Resources.Resources.StopAction
        Me.btnStop.Name = "btnStop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'puMenuViewer
        '
        Me.puMenuViewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.puOpen, Me.puPrevious, Me.puNext, Me.ToolStripSeparator5, Me.puFirst, Me.puLast, Me.ToolStripSeparator3, Me.puRotateR, Me.puRotateL, Me.ToolStripSeparator4, Me.puDelete, Me.puCopy, Me.puMove, Me.puEdit, Me.puSave, Me.ToolStripSeparator2, Me.puHelp, Me.puCloseViewer, Me.ToolStripMenuItem1, Me.puFullScreen, Me.puHideButtons, Me.puShowExifData, Me.puShowScrollbar, Me.ToolStripSeparator1, Me.puGoogleMaps, Me.puGoogleEarth, Me.puEnterLocation, Me.puCopyLocation, Me.puPasteLocation, Me.ToolStripSeparator6, Me.puWebpage, Me.puLogExifData, Me.puChangeAllExpDates, Me.ToolStripSeparator7, Me.puFile})
        Me.puMenuViewer.Name = "puMenuViewer"
        resources.ApplyResources(Me.puMenuViewer, "puMenuViewer")
        '
        'puOpen
        '
        Me.puOpen.Image = My.Resources.Resources.OpenFile
        Me.puOpen.Name = "puOpen"
        resources.ApplyResources(Me.puOpen, "puOpen")
        '
        'puPrevious
        '
        Me.puPrevious.Image = My.Resources.Resources.Previous
        Me.puPrevious.Name = "puPrevious"
        resources.ApplyResources(Me.puPrevious, "puPrevious")
        '
        'puNext
        '
        resources.ApplyResources(Me.puNext, "puNext")
        Me.puNext.Name = "puNext"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'puRotateR
        '
        Me.puRotateR.Image = My.Resources.Resources.RotateR
        Me.puRotateR.Name = "puRotateR"
        resources.ApplyResources(Me.puRotateR, "puRotateR")
        '
        'puRotateL
        '
        Me.puRotateL.Image = My.Resources.Resources.RotateL
        Me.puRotateL.Name = "puRotateL"
        resources.ApplyResources(Me.puRotateL, "puRotateL")
        '
        'puDelete
        '
        Me.puDelete.Image = My.Resources.Resources.TRASH
        Me.puDelete.Name = "puDelete"
        resources.ApplyResources(Me.puDelete, "puDelete")
        '
        'puMove
        '
        Me.puMove.Image = My.Resources.Resources.Move
        Me.puMove.Name = "puMove"
        resources.ApplyResources(Me.puMove, "puMove")
        '
        'puEdit
        '
        Me.puEdit.Image = My.Resources.Resources.PSE
        Me.puEdit.Name = "puEdit"
        resources.ApplyResources(Me.puEdit, "puEdit")
        '
        'puSave
        '
        Me.puSave.Image = My.Resources.Resources.Save
        Me.puSave.Name = "puSave"
        resources.ApplyResources(Me.puSave, "puSave")
        '
        'puHelp
        '
        Me.puHelp.Image = My.Resources.Resources.Help
        Me.puHelp.Name = "puHelp"
        resources.ApplyResources(Me.puHelp, "puHelp")
        '
        'puCloseViewer
        '
        Me.puCloseViewer.Image = My.Resources.Resources.Close
        Me.puCloseViewer.Name = "puCloseViewer"
        resources.ApplyResources(Me.puCloseViewer, "puCloseViewer")
        '
        'pnlViewer
        '
        Me.pnlViewer.BackColor = System.Drawing.Color.Black
        Me.pnlViewer.ContextMenuStrip = Me.puMenuViewer
        Me.pnlViewer.Controls.Add(Me.pnlPicture)
        Me.pnlViewer.Controls.Add(Me.pnlButtons)
        Me.pnlViewer.Controls.Add(Me.pnlExif)
        resources.ApplyResources(Me.pnlViewer, "pnlViewer")
        Me.pnlViewer.Name = "pnlViewer"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.RestoreDirectory = True
        Me.OpenFileDialog1.ShowHelp = True
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlViewer)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlButtons.PerformLayout()
        Me.pnlPicture.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExif.ResumeLayout(False)
        Me.pnlExif.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.gbExecuteBatch.ResumeLayout(False)
        Me.gbExecuteBatch.PerformLayout()
        Me.gbExtensie.ResumeLayout(False)
        Me.gbExtensie.PerformLayout()
        Me.gbFilenamePos.ResumeLayout(False)
        Me.gbFilenamePos.PerformLayout()
        Me.gbPrePostFix.ResumeLayout(False)
        Me.gbPrePostFix.PerformLayout()
        Me.gbDateOrNr.ResumeLayout(False)
        Me.gbDateOrNr.PerformLayout()
        Me.gbGoogleEarth.ResumeLayout(False)
        Me.gbGoogleEarth.PerformLayout()
        Me.gbGPS.ResumeLayout(False)
        Me.gbGPS.PerformLayout()
        Me.gbMoveToFolder.ResumeLayout(False)
        Me.gbMoveToFolder.PerformLayout()
        Me.gbFotoFolder.ResumeLayout(False)
        Me.gbFotoFolder.PerformLayout()
        Me.pnlOptions.ResumeLayout(False)
        Me.puMenuViewer.ResumeLayout(False)
        Me.pnlViewer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
