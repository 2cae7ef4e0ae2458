<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucKeys
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rtbDocumentDescription = New System.Windows.Forms.RichTextBox()
        Me.txtHelpInfoFrom = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.qcbKeyMasterfile = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbKeyReportExample = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbKeyReport = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbKeyProgramOption = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbKeyUsersec = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbKeyModulesTask = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.lstKeySearchDocuments = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.qcbKeyUnknown = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.pnlSearchResults = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.grdKeySearchResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.pnlSearchParms = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TimerSearch = New System.Windows.Forms.Timer(Me.components)
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyHelpName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyHelpDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyHelpLoaded = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyHelpAccess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyHelpSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyNamedDestination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyUpdateDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlSearchResults.SuspendLayout()
        CType(Me.grdKeySearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchParms.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbDocumentDescription
        '
        Me.rtbDocumentDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbDocumentDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbDocumentDescription.Location = New System.Drawing.Point(10, 292)
        Me.rtbDocumentDescription.Name = "rtbDocumentDescription"
        Me.rtbDocumentDescription.ReadOnly = True
        Me.rtbDocumentDescription.Size = New System.Drawing.Size(644, 111)
        Me.rtbDocumentDescription.TabIndex = 1
        Me.rtbDocumentDescription.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbDocumentDescription, "Full description of selected Document")
        '
        'txtHelpInfoFrom
        '
        Me.txtHelpInfoFrom.AllowNegativeNumbers = False
        Me.txtHelpInfoFrom.AssociateLabel = Nothing
        Me.txtHelpInfoFrom.AssociateLabelAutoSize = False
        Me.txtHelpInfoFrom.AssociateLabelHighlightOnFocus = False
        Me.txtHelpInfoFrom.AssociateLabelPadding = 0
        Me.txtHelpInfoFrom.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.XMLDefined
        Me.txtHelpInfoFrom.AssociateLabelText = Nothing
        Me.txtHelpInfoFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtHelpInfoFrom.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtHelpInfoFrom.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtHelpInfoFrom.ChangeBackColorOnFocus = True
        Me.txtHelpInfoFrom.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtHelpInfoFrom.Editable = True
        Me.txtHelpInfoFrom.EnforceLowerCase = False
        Me.txtHelpInfoFrom.EnforceNormalCase = False
        Me.txtHelpInfoFrom.EnforceUpperCase = False
        Me.txtHelpInfoFrom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelpInfoFrom.HasAssociateLabel = False
        Me.txtHelpInfoFrom.Location = New System.Drawing.Point(133, 20)
        Me.txtHelpInfoFrom.MaxLength = 30
        Me.txtHelpInfoFrom.MoneyPrecision = 2
        Me.txtHelpInfoFrom.Name = "txtHelpInfoFrom"
        Me.txtHelpInfoFrom.Size = New System.Drawing.Size(141, 21)
        Me.txtHelpInfoFrom.StripTabsAndNewlinesFromClipboardText = False
        Me.txtHelpInfoFrom.StripTabsFromClipboardText = True
        Me.txtHelpInfoFrom.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtHelpInfoFrom, "Search the all document key for this string and display only the documents that ha" &
                "ving matching keys.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Search Document Keys:"
        Me.ToolTip1.SetToolTip(Me.Label3, "Search the all document key for this string and display only the documents that ha" &
                "ving matching keys.")
        '
        'qcbKeyMasterfile
        '
        Me.qcbKeyMasterfile.AutoSize = True
        Me.qcbKeyMasterfile.Checked = True
        Me.qcbKeyMasterfile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyMasterfile.Editable = True
        Me.qcbKeyMasterfile.Location = New System.Drawing.Point(115, 42)
        Me.qcbKeyMasterfile.Name = "qcbKeyMasterfile"
        Me.qcbKeyMasterfile.Size = New System.Drawing.Size(71, 17)
        Me.qcbKeyMasterfile.TabIndex = 4
        Me.qcbKeyMasterfile.Text = "Masterfile"
        Me.ToolTip1.SetToolTip(Me.qcbKeyMasterfile, "Show Masterfile Keys (mf)")
        Me.qcbKeyMasterfile.UseVisualStyleBackColor = True
        '
        'qcbKeyReportExample
        '
        Me.qcbKeyReportExample.AutoSize = True
        Me.qcbKeyReportExample.Checked = True
        Me.qcbKeyReportExample.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyReportExample.Editable = True
        Me.qcbKeyReportExample.Location = New System.Drawing.Point(192, 19)
        Me.qcbKeyReportExample.Name = "qcbKeyReportExample"
        Me.qcbKeyReportExample.Size = New System.Drawing.Size(101, 17)
        Me.qcbKeyReportExample.TabIndex = 2
        Me.qcbKeyReportExample.Text = "Report Example"
        Me.ToolTip1.SetToolTip(Me.qcbKeyReportExample, "Show Report Example Keys (rx)")
        Me.qcbKeyReportExample.UseVisualStyleBackColor = True
        '
        'qcbKeyReport
        '
        Me.qcbKeyReport.AutoSize = True
        Me.qcbKeyReport.Checked = True
        Me.qcbKeyReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyReport.Editable = True
        Me.qcbKeyReport.Location = New System.Drawing.Point(115, 19)
        Me.qcbKeyReport.Name = "qcbKeyReport"
        Me.qcbKeyReport.Size = New System.Drawing.Size(58, 17)
        Me.qcbKeyReport.TabIndex = 1
        Me.qcbKeyReport.Text = "Report"
        Me.ToolTip1.SetToolTip(Me.qcbKeyReport, "Show Report Keys (rp)")
        Me.qcbKeyReport.UseVisualStyleBackColor = True
        '
        'qcbKeyProgramOption
        '
        Me.qcbKeyProgramOption.AutoSize = True
        Me.qcbKeyProgramOption.Checked = True
        Me.qcbKeyProgramOption.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyProgramOption.Editable = True
        Me.qcbKeyProgramOption.Location = New System.Drawing.Point(6, 42)
        Me.qcbKeyProgramOption.Name = "qcbKeyProgramOption"
        Me.qcbKeyProgramOption.Size = New System.Drawing.Size(99, 17)
        Me.qcbKeyProgramOption.TabIndex = 3
        Me.qcbKeyProgramOption.Text = "Program Option"
        Me.ToolTip1.SetToolTip(Me.qcbKeyProgramOption, "Show Program Option Keys (po)")
        Me.qcbKeyProgramOption.UseVisualStyleBackColor = True
        '
        'qcbKeyUsersec
        '
        Me.qcbKeyUsersec.AutoSize = True
        Me.qcbKeyUsersec.Checked = True
        Me.qcbKeyUsersec.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyUsersec.Editable = True
        Me.qcbKeyUsersec.Location = New System.Drawing.Point(192, 42)
        Me.qcbKeyUsersec.Name = "qcbKeyUsersec"
        Me.qcbKeyUsersec.Size = New System.Drawing.Size(65, 17)
        Me.qcbKeyUsersec.TabIndex = 5
        Me.qcbKeyUsersec.Text = "Usersec"
        Me.ToolTip1.SetToolTip(Me.qcbKeyUsersec, "Show User Security Keys (us)")
        Me.qcbKeyUsersec.UseVisualStyleBackColor = True
        '
        'qcbKeyModulesTask
        '
        Me.qcbKeyModulesTask.AutoSize = True
        Me.qcbKeyModulesTask.Checked = True
        Me.qcbKeyModulesTask.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyModulesTask.Editable = True
        Me.qcbKeyModulesTask.Location = New System.Drawing.Point(6, 19)
        Me.qcbKeyModulesTask.Name = "qcbKeyModulesTask"
        Me.qcbKeyModulesTask.Size = New System.Drawing.Size(107, 17)
        Me.qcbKeyModulesTask.TabIndex = 0
        Me.qcbKeyModulesTask.Text = "Module/Function"
        Me.ToolTip1.SetToolTip(Me.qcbKeyModulesTask, "Show Module/Task/Tab/Function and screen keys (mt)")
        Me.qcbKeyModulesTask.UseVisualStyleBackColor = True
        '
        'lstKeySearchDocuments
        '
        Me.lstKeySearchDocuments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstKeySearchDocuments.FormattingEnabled = True
        Me.lstKeySearchDocuments.Location = New System.Drawing.Point(299, 22)
        Me.lstKeySearchDocuments.Name = "lstKeySearchDocuments"
        Me.lstKeySearchDocuments.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstKeySearchDocuments.Size = New System.Drawing.Size(352, 95)
        Me.lstKeySearchDocuments.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstKeySearchDocuments, "Select one or more documents to search for key value entered")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(357, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Select Documents to Search"
        Me.ToolTip1.SetToolTip(Me.Label1, "Select Documents to Search")
        '
        'qcbKeyUnknown
        '
        Me.qcbKeyUnknown.AutoSize = True
        Me.qcbKeyUnknown.Checked = True
        Me.qcbKeyUnknown.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbKeyUnknown.Editable = True
        Me.qcbKeyUnknown.Location = New System.Drawing.Point(258, 42)
        Me.qcbKeyUnknown.Name = "qcbKeyUnknown"
        Me.qcbKeyUnknown.Size = New System.Drawing.Size(32, 17)
        Me.qcbKeyUnknown.TabIndex = 6
        Me.qcbKeyUnknown.Text = "?"
        Me.ToolTip1.SetToolTip(Me.qcbKeyUnknown, "Show Unknown Keys (??)")
        Me.qcbKeyUnknown.UseVisualStyleBackColor = True
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchResults.BackColor = System.Drawing.Color.LightBlue
        Me.pnlSearchResults.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchResults.Controls.Add(Me.grdKeySearchResults)
        Me.pnlSearchResults.Controls.Add(Me.rtbDocumentDescription)
        Me.pnlSearchResults.Curvature = 10
        Me.pnlSearchResults.Location = New System.Drawing.Point(3, 133)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchResults.Size = New System.Drawing.Size(664, 413)
        Me.pnlSearchResults.TabIndex = 1
        '
        'grdKeySearchResults
        '
        Me.grdKeySearchResults.AllowAddNew = False
        Me.grdKeySearchResults.AllowUserToAddRows = False
        Me.grdKeySearchResults.AllowUserToDeleteRows = False
        Me.grdKeySearchResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdKeySearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle19
        Me.grdKeySearchResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdKeySearchResults.AutoTabInReadOnlyCell = False
        Me.grdKeySearchResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdKeySearchResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.grdKeySearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKeySearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKey, Me.colKeyType, Me.colKeyHelpName, Me.colKeyHelpDesc, Me.colKeyHelpLoaded, Me.colKeyHelpAccess, Me.colKeyHelpSize, Me.colKeyNamedDestination, Me.colKeyUpdateDate})
        Me.grdKeySearchResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.xmlColumnType
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdKeySearchResults.DefaultCellStyle = DataGridViewCellStyle21
        Me.grdKeySearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdKeySearchResults.Editable = False
        Me.grdKeySearchResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdKeySearchResults.FileSaveLocation = ""
        Me.grdKeySearchResults.GlobalGLDSYSDistrict = Nothing
        Me.grdKeySearchResults.GridBold = False
        Me.grdKeySearchResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdKeySearchResults.GrowingCombo = False
        Me.grdKeySearchResults.HeaderBold = False
        Me.grdKeySearchResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdKeySearchResults.ImportAllowFixedLengthFile = False
        Me.grdKeySearchResults.ImportAppendData = True
        Me.grdKeySearchResults.ImportBypassRowsWithDuplicateData = False
        Me.grdKeySearchResults.ImportColumns = TELTANORSystem.GUI.Controls.TELTANORImportColumns.ReturnAllHeaderReturnAllCells
        Me.grdKeySearchResults.ImportFileLocation = Nothing
        Me.grdKeySearchResults.ImportFixedLengthFileFilter = ""
        Me.grdKeySearchResults.ImportFixedLengthFileFilterCol = -1
        Me.grdKeySearchResults.ImportMaximumRows = 10000
        Me.grdKeySearchResults.ImportProcessEveryAcctLine = False
        Me.grdKeySearchResults.ImportRemoveHeader = True
        Me.grdKeySearchResults.ImportReturnFixedLengthFileRow = False
        Me.grdKeySearchResults.InterceptTabs = True
        Me.grdKeySearchResults.JustCalculateNoOfPages = False
        Me.grdKeySearchResults.Location = New System.Drawing.Point(10, 10)
        Me.grdKeySearchResults.MultiSelect = False
        Me.grdKeySearchResults.Name = "grdKeySearchResults"
        Me.grdKeySearchResults.Persistence = False
        Me.grdKeySearchResults.PresetNewAccountClassColumnWithWildCards = False
        Me.grdKeySearchResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdKeySearchResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.grdKeySearchResults.RowHeight = 22
        Me.grdKeySearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdKeySearchResults.Size = New System.Drawing.Size(644, 282)
        Me.grdKeySearchResults.SmartCombo = False
        Me.grdKeySearchResults.TabIndex = 0
        Me.grdKeySearchResults.WordWrap = True
        '
        'pnlSearchParms
        '
        Me.pnlSearchParms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchParms.BackColor = System.Drawing.Color.Wheat
        Me.pnlSearchParms.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchParms.Controls.Add(Me.Label1)
        Me.pnlSearchParms.Controls.Add(Me.lstKeySearchDocuments)
        Me.pnlSearchParms.Controls.Add(Me.GroupBox1)
        Me.pnlSearchParms.Controls.Add(Me.txtHelpInfoFrom)
        Me.pnlSearchParms.Controls.Add(Me.Label3)
        Me.pnlSearchParms.Curvature = 10
        Me.pnlSearchParms.Location = New System.Drawing.Point(3, 3)
        Me.pnlSearchParms.Name = "pnlSearchParms"
        Me.pnlSearchParms.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchParms.Size = New System.Drawing.Size(664, 124)
        Me.pnlSearchParms.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.qcbKeyUnknown)
        Me.GroupBox1.Controls.Add(Me.qcbKeyMasterfile)
        Me.GroupBox1.Controls.Add(Me.qcbKeyReportExample)
        Me.GroupBox1.Controls.Add(Me.qcbKeyReport)
        Me.GroupBox1.Controls.Add(Me.qcbKeyProgramOption)
        Me.GroupBox1.Controls.Add(Me.qcbKeyUsersec)
        Me.GroupBox1.Controls.Add(Me.qcbKeyModulesTask)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 49)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(294, 68)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type of Keys to Search:"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'TimerSearch
        '
        Me.TimerSearch.Interval = 1500
        '
        'colKey
        '
        Me.colKey.DataPropertyName = "dcolKey"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKey.DefaultCellStyle = DataGridViewCellStyle12
        Me.colKey.HeaderText = "Key"
        Me.colKey.Name = "colKey"
        Me.colKey.Width = 50
        '
        'colKeyType
        '
        Me.colKeyType.DataPropertyName = "dcolKeyType"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKeyType.DefaultCellStyle = DataGridViewCellStyle13
        Me.colKeyType.HeaderText = "Key Type"
        Me.colKeyType.Name = "colKeyType"
        Me.colKeyType.Width = 77
        '
        'colKeyHelpName
        '
        Me.colKeyHelpName.DataPropertyName = "dcolKeyHelpName"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKeyHelpName.DefaultCellStyle = DataGridViewCellStyle14
        Me.colKeyHelpName.HeaderText = "Document ID"
        Me.colKeyHelpName.Name = "colKeyHelpName"
        Me.colKeyHelpName.ReadOnly = True
        Me.colKeyHelpName.ToolTipText = "Document ID"
        Me.colKeyHelpName.Visible = False
        Me.colKeyHelpName.Width = 95
        '
        'colKeyHelpDesc
        '
        Me.colKeyHelpDesc.DataPropertyName = "dcolKeyHelpDesc"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKeyHelpDesc.DefaultCellStyle = DataGridViewCellStyle15
        Me.colKeyHelpDesc.HeaderText = "Document Description"
        Me.colKeyHelpDesc.Name = "colKeyHelpDesc"
        Me.colKeyHelpDesc.ReadOnly = True
        Me.colKeyHelpDesc.ToolTipText = "Short Description of document"
        Me.colKeyHelpDesc.Width = 125
        '
        'colKeyHelpLoaded
        '
        Me.colKeyHelpLoaded.DataPropertyName = "dcolKeyHelpLoaded"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colKeyHelpLoaded.DefaultCellStyle = DataGridViewCellStyle9
        Me.colKeyHelpLoaded.HeaderText = "Already loaded"
        Me.colKeyHelpLoaded.Name = "colKeyHelpLoaded"
        Me.colKeyHelpLoaded.ReadOnly = True
        Me.colKeyHelpLoaded.ToolTipText = "Has this document been downloaded"
        Me.colKeyHelpLoaded.Width = 94
        '
        'colKeyHelpAccess
        '
        Me.colKeyHelpAccess.DataPropertyName = "dcolKeyHelpAccess"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colKeyHelpAccess.DefaultCellStyle = DataGridViewCellStyle10
        Me.colKeyHelpAccess.HeaderText = "Access"
        Me.colKeyHelpAccess.Name = "colKeyHelpAccess"
        Me.colKeyHelpAccess.ReadOnly = True
        Me.colKeyHelpAccess.ToolTipText = "Is access available to this document"
        Me.colKeyHelpAccess.Width = 67
        '
        'colKeyHelpSize
        '
        Me.colKeyHelpSize.DataPropertyName = "dcolKeyHelpSize"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colKeyHelpSize.DefaultCellStyle = DataGridViewCellStyle11
        Me.colKeyHelpSize.HeaderText = "Size"
        Me.colKeyHelpSize.Name = "colKeyHelpSize"
        Me.colKeyHelpSize.Width = 52
        '
        'colKeyNamedDestination
        '
        Me.colKeyNamedDestination.DataPropertyName = "dcolKeyNamedDestination"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKeyNamedDestination.DefaultCellStyle = DataGridViewCellStyle6
        Me.colKeyNamedDestination.HeaderText = "Named Destination"
        Me.colKeyNamedDestination.Name = "colKeyNamedDestination"
        Me.colKeyNamedDestination.Visible = False
        Me.colKeyNamedDestination.Width = 112
        '
        'colKeyUpdateDate
        '
        Me.colKeyUpdateDate.DataPropertyName = "dcolKeyUpdateDate"
        DataGridViewCellStyle8.Format = "d"
        Me.colKeyUpdateDate.DefaultCellStyle = DataGridViewCellStyle8
        Me.colKeyUpdateDate.HeaderText = "Update Date"
        Me.colKeyUpdateDate.Name = "colKeyUpdateDate"
        Me.colKeyUpdateDate.Width = 86
        '
        'ucKeys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.pnlSearchParms)
        Me.DoubleBuffered = True
        Me.Name = "ucKeys"
        Me.Size = New System.Drawing.Size(670, 546)
        Me.pnlSearchResults.ResumeLayout(False)
        CType(Me.grdKeySearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchParms.ResumeLayout(False)
        Me.pnlSearchParms.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSearchParms As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents pnlSearchResults As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents txtHelpInfoFrom As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grdKeySearchResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rtbDocumentDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents qcbKeyModulesTask As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbKeyUsersec As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbKeyReport As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbKeyProgramOption As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents qcbKeyMasterfile As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbKeyReportExample As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstKeySearchDocuments As System.Windows.Forms.ListBox
    Friend WithEvents qcbKeyUnknown As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TimerSearch As System.Windows.Forms.Timer
    Friend WithEvents colKey As DataGridViewTextBoxColumn
    Friend WithEvents colKeyType As DataGridViewTextBoxColumn
    Friend WithEvents colKeyHelpName As DataGridViewTextBoxColumn
    Friend WithEvents colKeyHelpDesc As DataGridViewTextBoxColumn
    Friend WithEvents colKeyHelpLoaded As DataGridViewTextBoxColumn
    Friend WithEvents colKeyHelpAccess As DataGridViewTextBoxColumn
    Friend WithEvents colKeyHelpSize As DataGridViewTextBoxColumn
    Friend WithEvents colKeyNamedDestination As DataGridViewTextBoxColumn
    Friend WithEvents colKeyUpdateDate As DataGridViewTextBoxColumn
End Class
