<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.imgToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShowStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSelectViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNewPDFViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOLDAdobeReader = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIncludeTechnicalDocs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShowDocumentsFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmClearAllDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOpenDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCreateKeyFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLoadAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFAHELPOpenUsersec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFAHELPOpenHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFAHELPOpenMTUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmViewVideoInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPrintScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReturnToReaderWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReturnToViewerWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFavoriteDocs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLatest = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbOpenDocument = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearSelection = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrintScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslShow_Hide_Menu = New System.Windows.Forms.ToolStripLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsTreeMaintenance = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmTreeMaintenance = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmCreateFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRenameFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmMoveToTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMoveBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ttNode = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.treeAP = New System.Windows.Forms.TreeView()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnFocus = New System.Windows.Forms.Button()
        Me._PVBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsTreeMaintenance.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgToolbar
        '
        Me.imgToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgToolbar.ImageSize = New System.Drawing.Size(24, 24)
        Me.imgToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuReturnToReaderWindow, Me.mnuReturnToViewerWindow, Me.mnuFavoriteDocs, Me.mnuHelp, Me.mnuLatest})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1476, 45)
        Me.mnuMain.TabIndex = 10
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmShowStatus, Me.tsmSelectViewer, Me.tsmIncludeTechnicalDocs, Me.tsmShowDocumentsFolder, Me.ToolStripSeparator3, Me.tsmClearAllDocuments, Me.tsmClearSettings, Me.tsmExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(70, 41)
        Me.mnuFile.Text = "&File"
        '
        'tsmShowStatus
        '
        Me.tsmShowStatus.Name = "tsmShowStatus"
        Me.tsmShowStatus.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.tsmShowStatus.Size = New System.Drawing.Size(435, 42)
        Me.tsmShowStatus.Text = "Show Status"
        '
        'tsmSelectViewer
        '
        Me.tsmSelectViewer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewPDFViewer, Me.tsmOLDAdobeReader})
        Me.tsmSelectViewer.Name = "tsmSelectViewer"
        Me.tsmSelectViewer.Size = New System.Drawing.Size(435, 42)
        Me.tsmSelectViewer.Text = "Select PDF Viewer"
        Me.tsmSelectViewer.ToolTipText = "Select PDF Viewer"
        '
        'tsmNewPDFViewer
        '
        Me.tsmNewPDFViewer.Name = "tsmNewPDFViewer"
        Me.tsmNewPDFViewer.Size = New System.Drawing.Size(348, 42)
        Me.tsmNewPDFViewer.Text = "TELTANOR PDF Viewer"
        Me.tsmNewPDFViewer.ToolTipText = "Use newer internal PDF viewer"
        '
        'tsmOLDAdobeReader
        '
        Me.tsmOLDAdobeReader.Checked = True
        Me.tsmOLDAdobeReader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmOLDAdobeReader.Name = "tsmOLDAdobeReader"
        Me.tsmOLDAdobeReader.Size = New System.Drawing.Size(348, 42)
        Me.tsmOLDAdobeReader.Text = "Classic Adobe Reader"
        Me.tsmOLDAdobeReader.ToolTipText = "Use older connection to Adobe Reader to view PDFs"
        '
        'tsmIncludeTechnicalDocs
        '
        Me.tsmIncludeTechnicalDocs.Name = "tsmIncludeTechnicalDocs"
        Me.tsmIncludeTechnicalDocs.Size = New System.Drawing.Size(435, 42)
        Me.tsmIncludeTechnicalDocs.Text = "Include Technical Documents"
        Me.tsmIncludeTechnicalDocs.ToolTipText = "Include Technical Documents in List of Documents"
        '
        'tsmShowDocumentsFolder
        '
        Me.tsmShowDocumentsFolder.Name = "tsmShowDocumentsFolder"
        Me.tsmShowDocumentsFolder.Size = New System.Drawing.Size(435, 42)
        Me.tsmShowDocumentsFolder.Text = "Show Documents Folder"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(432, 6)
        '
        'tsmClearAllDocuments
        '
        Me.tsmClearAllDocuments.Name = "tsmClearAllDocuments"
        Me.tsmClearAllDocuments.Size = New System.Drawing.Size(435, 42)
        Me.tsmClearAllDocuments.Text = "Clear All Documents and Exit"
        '
        'tsmClearSettings
        '
        Me.tsmClearSettings.CheckOnClick = True
        Me.tsmClearSettings.Name = "tsmClearSettings"
        Me.tsmClearSettings.Size = New System.Drawing.Size(435, 42)
        Me.tsmClearSettings.Text = "Clear Settings on Exit"
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmExit.Size = New System.Drawing.Size(435, 42)
        Me.tsmExit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmOpenDocument, Me.tsmClearSelection, Me.tsmCreateKeyFile, Me.tsmLoadAll, Me.tsmFAHELPOpenUsersec, Me.tsmFAHELPOpenHelp, Me.tsmFAHELPOpenMTUS, Me.tsmViewVideoInfo, Me.ToolStripSeparator7, Me.tsmPrintScreen, Me.tsmGridOutput})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(123, 41)
        Me.mnuOptions.Text = "&Options"
        '
        'tsmOpenDocument
        '
        Me.tsmOpenDocument.AutoSize = False
        Me.tsmOpenDocument.Name = "tsmOpenDocument"
        Me.tsmOpenDocument.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmOpenDocument.Size = New System.Drawing.Size(200, 22)
        Me.tsmOpenDocument.Text = "Open Selected Document [F3]"
        Me.tsmOpenDocument.ToolTipText = "Open Selected Document [F3]"
        '
        'tsmClearSelection
        '
        Me.tsmClearSelection.AutoSize = False
        Me.tsmClearSelection.Name = "tsmClearSelection"
        Me.tsmClearSelection.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.tsmClearSelection.Size = New System.Drawing.Size(200, 22)
        Me.tsmClearSelection.Text = "Clear Selection"
        '
        'tsmCreateKeyFile
        '
        Me.tsmCreateKeyFile.Name = "tsmCreateKeyFile"
        Me.tsmCreateKeyFile.Size = New System.Drawing.Size(674, 42)
        Me.tsmCreateKeyFile.Text = "Create Key File"
        Me.tsmCreateKeyFile.Visible = False
        '
        'tsmLoadAll
        '
        Me.tsmLoadAll.Enabled = False
        Me.tsmLoadAll.Name = "tsmLoadAll"
        Me.tsmLoadAll.Size = New System.Drawing.Size(674, 42)
        Me.tsmLoadAll.Text = "Download all documents"
        Me.tsmLoadAll.Visible = False
        '
        'tsmFAHELPOpenUsersec
        '
        Me.tsmFAHELPOpenUsersec.Name = "tsmFAHELPOpenUsersec"
        Me.tsmFAHELPOpenUsersec.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.tsmFAHELPOpenUsersec.Size = New System.Drawing.Size(674, 42)
        Me.tsmFAHELPOpenUsersec.Text = "&Open Usersec in MTUS Manual"
        '
        'tsmFAHELPOpenHelp
        '
        Me.tsmFAHELPOpenHelp.Name = "tsmFAHELPOpenHelp"
        Me.tsmFAHELPOpenHelp.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmFAHELPOpenHelp.Size = New System.Drawing.Size(674, 42)
        Me.tsmFAHELPOpenHelp.Text = "Open Documentation Menu"
        '
        'tsmFAHELPOpenMTUS
        '
        Me.tsmFAHELPOpenMTUS.Name = "tsmFAHELPOpenMTUS"
        Me.tsmFAHELPOpenMTUS.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmFAHELPOpenMTUS.Size = New System.Drawing.Size(674, 42)
        Me.tsmFAHELPOpenMTUS.Text = "Open Modules\Tasks (MTUS) Security Manual"
        '
        'tsmViewVideoInfo
        '
        Me.tsmViewVideoInfo.Name = "tsmViewVideoInfo"
        Me.tsmViewVideoInfo.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmViewVideoInfo.Size = New System.Drawing.Size(674, 42)
        Me.tsmViewVideoInfo.Text = "View Video Information [F5]"
        Me.tsmViewVideoInfo.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(671, 6)
        Me.ToolStripSeparator7.Visible = False
        '
        'tsmPrintScreen
        '
        Me.tsmPrintScreen.Name = "tsmPrintScreen"
        Me.tsmPrintScreen.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrintScreen.Size = New System.Drawing.Size(674, 42)
        Me.tsmPrintScreen.Text = "Print Screen"
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(674, 42)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'mnuReturnToReaderWindow
        '
        Me.mnuReturnToReaderWindow.Name = "mnuReturnToReaderWindow"
        Me.mnuReturnToReaderWindow.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuReturnToReaderWindow.Size = New System.Drawing.Size(234, 41)
        Me.mnuReturnToReaderWindow.Text = "&Show Reader [F2]"
        Me.mnuReturnToReaderWindow.ToolTipText = "Show Reader Form"
        Me.mnuReturnToReaderWindow.Visible = False
        '
        'mnuReturnToViewerWindow
        '
        Me.mnuReturnToViewerWindow.Name = "mnuReturnToViewerWindow"
        Me.mnuReturnToViewerWindow.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuReturnToViewerWindow.Size = New System.Drawing.Size(233, 41)
        Me.mnuReturnToViewerWindow.Text = "&Show Viewer [F4]"
        Me.mnuReturnToViewerWindow.ToolTipText = "Show Video ViewerForm"
        Me.mnuReturnToViewerWindow.Visible = False
        '
        'mnuFavoriteDocs
        '
        Me.mnuFavoriteDocs.Name = "mnuFavoriteDocs"
        Me.mnuFavoriteDocs.Size = New System.Drawing.Size(188, 41)
        Me.mnuFavoriteDocs.Text = "Favorite Docs"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(85, 41)
        Me.mnuHelp.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(298, 42)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'mnuLatest
        '
        Me.mnuLatest.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuLatest.Name = "mnuLatest"
        Me.mnuLatest.Size = New System.Drawing.Size(409, 41)
        Me.mnuLatest.Text = "Show Latest Content Changes"
        '
        'tsMain
        '
        Me.tsMain.BackColor = System.Drawing.Color.Transparent
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpenDocument, Me.tsbClearSelection, Me.tsbPrintScreen, Me.ToolStripSeparator4, Me.tsbGridOutput, Me.ToolStripSeparator2, Me.tslShow_Hide_Menu})
        Me.tsMain.Location = New System.Drawing.Point(0, 45)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1476, 40)
        Me.tsMain.TabIndex = 11
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbOpenDocument
        '
        Me.tsbOpenDocument.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenDocument.Image = CType(resources.GetObject("tsbOpenDocument.Image"), System.Drawing.Image)
        Me.tsbOpenDocument.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenDocument.Name = "tsbOpenDocument"
        Me.tsbOpenDocument.Size = New System.Drawing.Size(28, 37)
        Me.tsbOpenDocument.Text = "Open Selected Document [F3]"
        '
        'tsbClearSelection
        '
        Me.tsbClearSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearSelection.Image = CType(resources.GetObject("tsbClearSelection.Image"), System.Drawing.Image)
        Me.tsbClearSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearSelection.Name = "tsbClearSelection"
        Me.tsbClearSelection.Size = New System.Drawing.Size(28, 37)
        Me.tsbClearSelection.Text = "Clear Selection [Ctrl+F1]"
        Me.tsbClearSelection.ToolTipText = "Clear Selection [Ctrl+F1]"
        '
        'tsbPrintScreen
        '
        Me.tsbPrintScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintScreen.Image = CType(resources.GetObject("tsbPrintScreen.Image"), System.Drawing.Image)
        Me.tsbPrintScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintScreen.Name = "tsbPrintScreen"
        Me.tsbPrintScreen.Size = New System.Drawing.Size(28, 37)
        Me.tsbPrintScreen.ToolTipText = "Print Screen [F11]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        Me.ToolStripSeparator4.Visible = False
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 37)
        Me.tsbGridOutput.Text = "GridOutput"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'tslShow_Hide_Menu
        '
        Me.tslShow_Hide_Menu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslShow_Hide_Menu.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tslShow_Hide_Menu.ForeColor = System.Drawing.Color.Blue
        Me.tslShow_Hide_Menu.Name = "tslShow_Hide_Menu"
        Me.tslShow_Hide_Menu.Size = New System.Drawing.Size(220, 37)
        Me.tslShow_Hide_Menu.Text = "Hide Menu Tree"
        Me.tslShow_Hide_Menu.ToolTipText = "Click to hide menu tree"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "ZalnoNia"
        '
        'cmsTreeMaintenance
        '
        Me.cmsTreeMaintenance.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTreeMaintenance, Me.ToolStripSeparator5, Me.tsmCreateFolder, Me.tsmRenameFolder, Me.tsmDeleteFolder, Me.ToolStripSeparator6, Me.tsmMoveToTop, Me.tsmMoveUp, Me.tsmMoveDown, Me.tsmMoveBottom})
        Me.cmsTreeMaintenance.Name = "cmsFavourites"
        Me.cmsTreeMaintenance.Size = New System.Drawing.Size(415, 352)
        '
        'tsmTreeMaintenance
        '
        Me.tsmTreeMaintenance.Checked = True
        Me.tsmTreeMaintenance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmTreeMaintenance.Name = "tsmTreeMaintenance"
        Me.tsmTreeMaintenance.Size = New System.Drawing.Size(414, 42)
        Me.tsmTreeMaintenance.Text = "Tree Maintenance"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(411, 6)
        '
        'tsmCreateFolder
        '
        Me.tsmCreateFolder.Name = "tsmCreateFolder"
        Me.tsmCreateFolder.Size = New System.Drawing.Size(414, 42)
        Me.tsmCreateFolder.Text = "Create Folder"
        '
        'tsmRenameFolder
        '
        Me.tsmRenameFolder.Name = "tsmRenameFolder"
        Me.tsmRenameFolder.Size = New System.Drawing.Size(414, 42)
        Me.tsmRenameFolder.Text = "Rename Folder"
        '
        'tsmDeleteFolder
        '
        Me.tsmDeleteFolder.Name = "tsmDeleteFolder"
        Me.tsmDeleteFolder.Size = New System.Drawing.Size(414, 42)
        Me.tsmDeleteFolder.Text = "Delete Folder"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(411, 6)
        '
        'tsmMoveToTop
        '
        Me.tsmMoveToTop.Name = "tsmMoveToTop"
        Me.tsmMoveToTop.Size = New System.Drawing.Size(414, 42)
        Me.tsmMoveToTop.Text = "Move to Top"
        '
        'tsmMoveUp
        '
        Me.tsmMoveUp.Name = "tsmMoveUp"
        Me.tsmMoveUp.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsmMoveUp.Size = New System.Drawing.Size(414, 42)
        Me.tsmMoveUp.Text = "Move Up"
        '
        'tsmMoveDown
        '
        Me.tsmMoveDown.Name = "tsmMoveDown"
        Me.tsmMoveDown.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmMoveDown.Size = New System.Drawing.Size(414, 42)
        Me.tsmMoveDown.Text = "Move Down"
        '
        'tsmMoveBottom
        '
        Me.tsmMoveBottom.Name = "tsmMoveBottom"
        Me.tsmMoveBottom.Size = New System.Drawing.Size(414, 42)
        Me.tsmMoveBottom.Text = "Move to Bottom"
        '
        'ttNode
        '
        Me.ttNode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'imgList
        '
        Me.imgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1476, 643)
        Me.Panel1.TabIndex = 14
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.treeAP)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1476, 643)
        Me.SplitContainer1.SplitterDistance = 298
        Me.SplitContainer1.TabIndex = 0
        '
        'treeAP
        '
        Me.treeAP.AllowDrop = True
        Me.treeAP.BackColor = System.Drawing.Color.White
        Me.treeAP.ContextMenuStrip = Me.cmsTreeMaintenance
        Me.treeAP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeAP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treeAP.ForeColor = System.Drawing.Color.Black
        Me.treeAP.HideSelection = False
        Me.treeAP.Location = New System.Drawing.Point(0, 0)
        Me.treeAP.Name = "treeAP"
        Me.treeAP.Size = New System.Drawing.Size(298, 643)
        Me.treeAP.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.Silver
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.Silver
        Me.SplitContainer2.Size = New System.Drawing.Size(1174, 643)
        Me.SplitContainer2.SplitterDistance = 215
        Me.SplitContainer2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1174, 215)
        Me.Label1.TabIndex = 0
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.MinimumWidth = 10
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 200
        '
        'colID
        '
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        '
        'colGender
        '
        Me.colGender.HeaderText = "Gender"
        Me.colGender.Name = "colGender"
        Me.colGender.ReadOnly = True
        '
        'btnFocus
        '
        Me.btnFocus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnFocus.Enabled = False
        Me.btnFocus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnFocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFocus.Location = New System.Drawing.Point(221, 55)
        Me.btnFocus.Name = "btnFocus"
        Me.btnFocus.Size = New System.Drawing.Size(20, 2)
        Me.btnFocus.TabIndex = 15
        Me.btnFocus.UseMnemonic = False
        Me.btnFocus.UseVisualStyleBackColor = False
        Me.btnFocus.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(15.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(1476, 728)
        Me.Controls.Add(Me.btnFocus)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(28, 626)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZalnoNia - Documentation, Links and Feedback"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsTreeMaintenance.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me._PVBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgToolbar As System.Windows.Forms.ImageList
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmShowStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClearSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuReturnToReaderWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmsTreeMaintenance As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmMoveToTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMoveBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGender As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsmPrintScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ttNode As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClearSelection As System.Windows.Forms.ToolStripButton
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents treeAP As System.Windows.Forms.TreeView
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents tsmTreeMaintenance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmCreateFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDeleteFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmRenameFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _PVBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents tsbGridOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmGridOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCreateKeyFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFocus As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmClearSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClearAllDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmShowDocumentsFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOpenDocument As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmOpenDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIncludeTechnicalDocs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLoadAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReturnToViewerWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFAHELPOpenUsersec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFAHELPOpenHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFAHELPOpenMTUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslShow_Hide_Menu As System.Windows.Forms.ToolStripLabel
    Friend WithEvents mnuFavoriteDocs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSelectViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNewPDFViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOLDAdobeReader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewVideoInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLatest As System.Windows.Forms.ToolStripMenuItem
End Class
