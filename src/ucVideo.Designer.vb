<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucVideo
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grdVideoSearchResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colVideoType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoTimeIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoProgramDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoUpdateDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoProgramID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoSecurity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoURL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rtbVideoDescription = New System.Windows.Forms.RichTextBox()
        Me.qcbHideVideoID = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideSecurity = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideProgramID = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideTimeIndex = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideUpdateDate = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideProgramDesc = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideVideoDesc = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideType = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstVideoSearchPrograms = New System.Windows.Forms.ListBox()
        Me.qcbVideoUnknown = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbVideoTraining = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbVideoQuikTip = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbVideoDemo = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbVideoHowTo = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.txtVideoSearch = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TimerSearch = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSearchResults = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.pnlSearchParms = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        CType(Me.grdVideoSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchResults.SuspendLayout()
        Me.pnlSearchParms.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdVideoSearchResults
        '
        Me.grdVideoSearchResults.AllowAddNew = False
        Me.grdVideoSearchResults.AllowUserToAddRows = False
        Me.grdVideoSearchResults.AllowUserToDeleteRows = False
        Me.grdVideoSearchResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdVideoSearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdVideoSearchResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdVideoSearchResults.AutoTabInReadOnlyCell = False
        Me.grdVideoSearchResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVideoSearchResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdVideoSearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdVideoSearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVideoType, Me.colVideoDesc, Me.colVideoTimeIndex, Me.colVideoProgramDesc, Me.colVideoUpdateDate, Me.colVideoProgramID, Me.colVideoSecurity, Me.colVideoURL, Me.colVideoID})
        Me.grdVideoSearchResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVideoSearchResults.DefaultCellStyle = DataGridViewCellStyle7
        Me.grdVideoSearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdVideoSearchResults.Editable = False
        Me.grdVideoSearchResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdVideoSearchResults.FileSaveLocation = ""
        Me.grdVideoSearchResults.GlobalGLDSYSDistrict = Nothing
        Me.grdVideoSearchResults.GridBold = False
        Me.grdVideoSearchResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdVideoSearchResults.GrowingCombo = False
        Me.grdVideoSearchResults.HeaderBold = False
        Me.grdVideoSearchResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdVideoSearchResults.ImportAllowFixedLengthFile = False
        Me.grdVideoSearchResults.ImportAppendData = True
        Me.grdVideoSearchResults.ImportBypassRowsWithDuplicateData = False
        Me.grdVideoSearchResults.ImportColumns = 0
        Me.grdVideoSearchResults.ImportFileLocation = Nothing
        Me.grdVideoSearchResults.ImportFixedLengthFileFilter = ""
        Me.grdVideoSearchResults.ImportFixedLengthFileFilterCol = -1
        Me.grdVideoSearchResults.ImportMaximumRows = 10000
        Me.grdVideoSearchResults.ImportProcessEveryAcctLine = False
        Me.grdVideoSearchResults.ImportRemoveHeader = True
        Me.grdVideoSearchResults.ImportReturnFixedLengthFileRow = False
        Me.grdVideoSearchResults.InterceptTabs = True
        Me.grdVideoSearchResults.JustCalculateNoOfPages = False
        Me.grdVideoSearchResults.Location = New System.Drawing.Point(10, 10)
        Me.grdVideoSearchResults.MultiSelect = False
        Me.grdVideoSearchResults.Name = "grdVideoSearchResults"
        Me.grdVideoSearchResults.Persistence = False
        Me.grdVideoSearchResults.PresetNewAccountClassColumnWithWildCards = False
        Me.grdVideoSearchResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVideoSearchResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdVideoSearchResults.RowHeight = 22
        Me.grdVideoSearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdVideoSearchResults.Size = New System.Drawing.Size(590, 248)
        Me.grdVideoSearchResults.SmartCombo = False
        Me.grdVideoSearchResults.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.grdVideoSearchResults, "To view a video, double click or right click a line to select it.")
        Me.grdVideoSearchResults.WordWrap = True
        '
        'colVideoType
        '
        Me.colVideoType.DataPropertyName = "dcolVideoType"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVideoType.DefaultCellStyle = DataGridViewCellStyle3
        Me.colVideoType.HeaderText = "Type"
        Me.colVideoType.Name = "colVideoType"
        Me.colVideoType.ReadOnly = True
        Me.colVideoType.ToolTipText = "Type of Video"
        Me.colVideoType.Width = 56
        '
        'colVideoDesc
        '
        Me.colVideoDesc.DataPropertyName = "dcolVideoDesc"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVideoDesc.DefaultCellStyle = DataGridViewCellStyle4
        Me.colVideoDesc.HeaderText = "Video Description"
        Me.colVideoDesc.Name = "colVideoDesc"
        Me.colVideoDesc.ReadOnly = True
        Me.colVideoDesc.ToolTipText = "Short Description of Video"
        Me.colVideoDesc.Width = 105
        '
        'colVideoTimeIndex
        '
        Me.colVideoTimeIndex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colVideoTimeIndex.DataPropertyName = "dcolVideoTimeIndex"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colVideoTimeIndex.DefaultCellStyle = DataGridViewCellStyle5
        Me.colVideoTimeIndex.HeaderText = "Time Indexes"
        Me.colVideoTimeIndex.Name = "colVideoTimeIndex"
        Me.colVideoTimeIndex.ToolTipText = "If a video has one or more Time Index where the video can start."
        Me.colVideoTimeIndex.Width = 50
        '
        'colVideoProgramDesc
        '
        Me.colVideoProgramDesc.DataPropertyName = "dcolVideoProgramDesc"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVideoProgramDesc.DefaultCellStyle = DataGridViewCellStyle8
        Me.colVideoProgramDesc.HeaderText = "Program Description"
        Me.colVideoProgramDesc.Name = "colVideoProgramDesc"
        Me.colVideoProgramDesc.ReadOnly = True
        Me.colVideoProgramDesc.ToolTipText = "Short Description of Program that is related to video"
        Me.colVideoProgramDesc.Width = 116
        '
        'colVideoUpdateDate
        '
        Me.colVideoUpdateDate.DataPropertyName = "dcolVideoUpdateDate"
        DataGridViewCellStyle9.Format = "dd/MM/yyyy"
        Me.colVideoUpdateDate.DefaultCellStyle = DataGridViewCellStyle9
        Me.colVideoUpdateDate.HeaderText = "Update Date"
        Me.colVideoUpdateDate.Name = "colVideoUpdateDate"
        Me.colVideoUpdateDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colVideoUpdateDate.ToolTipText = "Video's Publish or Update Date"
        Me.colVideoUpdateDate.Width = 86
        '
        'colVideoProgramID
        '
        Me.colVideoProgramID.DataPropertyName = "dcolVideoProgramID"
        Me.colVideoProgramID.HeaderText = "Prog ID"
        Me.colVideoProgramID.Name = "colVideoProgramID"
        Me.colVideoProgramID.ReadOnly = True
        Me.colVideoProgramID.ToolTipText = "Program ID"
        Me.colVideoProgramID.Width = 63
        '
        'colVideoSecurity
        '
        Me.colVideoSecurity.DataPropertyName = "dcolVideoSecurity"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVideoSecurity.DefaultCellStyle = DataGridViewCellStyle10
        Me.colVideoSecurity.HeaderText = "Sec ID"
        Me.colVideoSecurity.Name = "colVideoSecurity"
        Me.colVideoSecurity.ReadOnly = True
        Me.colVideoSecurity.ToolTipText = "Use this Security ID to turn off this Video"
        Me.colVideoSecurity.Width = 51
        '
        'colVideoURL
        '
        Me.colVideoURL.DataPropertyName = "dcolVideoURL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVideoURL.DefaultCellStyle = DataGridViewCellStyle11
        Me.colVideoURL.HeaderText = "URL"
        Me.colVideoURL.Name = "colVideoURL"
        Me.colVideoURL.ReadOnly = True
        Me.colVideoURL.Visible = False
        Me.colVideoURL.Width = 54
        '
        'colVideoID
        '
        Me.colVideoID.DataPropertyName = "dcolVideoID"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colVideoID.DefaultCellStyle = DataGridViewCellStyle12
        Me.colVideoID.HeaderText = "Video ID"
        Me.colVideoID.Name = "colVideoID"
        Me.colVideoID.ReadOnly = True
        Me.colVideoID.ToolTipText = "Video ID"
        Me.colVideoID.Width = 68
        '
        'rtbVideoDescription
        '
        Me.rtbVideoDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbVideoDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbVideoDescription.Location = New System.Drawing.Point(10, 258)
        Me.rtbVideoDescription.Name = "rtbVideoDescription"
        Me.rtbVideoDescription.ReadOnly = True
        Me.rtbVideoDescription.Size = New System.Drawing.Size(590, 120)
        Me.rtbVideoDescription.TabIndex = 1
        Me.rtbVideoDescription.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbVideoDescription, "Full description of selected Video")
        '
        'qcbHideVideoID
        '
        Me.qcbHideVideoID.AutoSize = True
        Me.qcbHideVideoID.Checked = True
        Me.qcbHideVideoID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbHideVideoID.Editable = True
        Me.qcbHideVideoID.Location = New System.Drawing.Point(6, 115)
        Me.qcbHideVideoID.Name = "qcbHideVideoID"
        Me.qcbHideVideoID.Size = New System.Drawing.Size(67, 17)
        Me.qcbHideVideoID.TabIndex = 28
        Me.qcbHideVideoID.Text = "Video ID"
        Me.ToolTip1.SetToolTip(Me.qcbHideVideoID, "Hide Video ID Column")
        Me.qcbHideVideoID.UseVisualStyleBackColor = True
        '
        'qcbHideSecurity
        '
        Me.qcbHideSecurity.AutoSize = True
        Me.qcbHideSecurity.Checked = True
        Me.qcbHideSecurity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbHideSecurity.Editable = True
        Me.qcbHideSecurity.Location = New System.Drawing.Point(6, 101)
        Me.qcbHideSecurity.Name = "qcbHideSecurity"
        Me.qcbHideSecurity.Size = New System.Drawing.Size(78, 17)
        Me.qcbHideSecurity.TabIndex = 27
        Me.qcbHideSecurity.Text = "Security ID"
        Me.ToolTip1.SetToolTip(Me.qcbHideSecurity, "Hide Security ID Column")
        Me.qcbHideSecurity.UseVisualStyleBackColor = True
        '
        'qcbHideProgramID
        '
        Me.qcbHideProgramID.AutoSize = True
        Me.qcbHideProgramID.Checked = True
        Me.qcbHideProgramID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbHideProgramID.Editable = True
        Me.qcbHideProgramID.Location = New System.Drawing.Point(6, 86)
        Me.qcbHideProgramID.Name = "qcbHideProgramID"
        Me.qcbHideProgramID.Size = New System.Drawing.Size(79, 17)
        Me.qcbHideProgramID.TabIndex = 26
        Me.qcbHideProgramID.Text = "Program ID"
        Me.ToolTip1.SetToolTip(Me.qcbHideProgramID, "Hide Program ID Column")
        Me.qcbHideProgramID.UseVisualStyleBackColor = True
        '
        'qcbHideTimeIndex
        '
        Me.qcbHideTimeIndex.AutoSize = True
        Me.qcbHideTimeIndex.Editable = True
        Me.qcbHideTimeIndex.Location = New System.Drawing.Point(6, 72)
        Me.qcbHideTimeIndex.Name = "qcbHideTimeIndex"
        Me.qcbHideTimeIndex.Size = New System.Drawing.Size(78, 17)
        Me.qcbHideTimeIndex.TabIndex = 30
        Me.qcbHideTimeIndex.Text = "Time Index"
        Me.ToolTip1.SetToolTip(Me.qcbHideTimeIndex, "Hide Time Index Column")
        Me.qcbHideTimeIndex.UseVisualStyleBackColor = True
        '
        'qcbHideUpdateDate
        '
        Me.qcbHideUpdateDate.AutoSize = True
        Me.qcbHideUpdateDate.Editable = True
        Me.qcbHideUpdateDate.Location = New System.Drawing.Point(6, 58)
        Me.qcbHideUpdateDate.Name = "qcbHideUpdateDate"
        Me.qcbHideUpdateDate.Size = New System.Drawing.Size(87, 17)
        Me.qcbHideUpdateDate.TabIndex = 29
        Me.qcbHideUpdateDate.Text = "Update Date"
        Me.ToolTip1.SetToolTip(Me.qcbHideUpdateDate, "Hide Update Date Column.  This is the date the video was published or updated.")
        Me.qcbHideUpdateDate.UseVisualStyleBackColor = True
        '
        'qcbHideProgramDesc
        '
        Me.qcbHideProgramDesc.AutoSize = True
        Me.qcbHideProgramDesc.Editable = True
        Me.qcbHideProgramDesc.Location = New System.Drawing.Point(6, 44)
        Me.qcbHideProgramDesc.Name = "qcbHideProgramDesc"
        Me.qcbHideProgramDesc.Size = New System.Drawing.Size(93, 17)
        Me.qcbHideProgramDesc.TabIndex = 25
        Me.qcbHideProgramDesc.Text = "Program Desc"
        Me.ToolTip1.SetToolTip(Me.qcbHideProgramDesc, "Hide Program Desc Column")
        Me.qcbHideProgramDesc.UseVisualStyleBackColor = True
        '
        'qcbHideVideoDesc
        '
        Me.qcbHideVideoDesc.AutoSize = True
        Me.qcbHideVideoDesc.Editable = True
        Me.qcbHideVideoDesc.Location = New System.Drawing.Point(6, 30)
        Me.qcbHideVideoDesc.Name = "qcbHideVideoDesc"
        Me.qcbHideVideoDesc.Size = New System.Drawing.Size(81, 17)
        Me.qcbHideVideoDesc.TabIndex = 22
        Me.qcbHideVideoDesc.Text = "Video Desc"
        Me.ToolTip1.SetToolTip(Me.qcbHideVideoDesc, "Hide Video Description Column")
        Me.qcbHideVideoDesc.UseVisualStyleBackColor = True
        '
        'qcbHideType
        '
        Me.qcbHideType.AutoSize = True
        Me.qcbHideType.Editable = True
        Me.qcbHideType.Location = New System.Drawing.Point(6, 16)
        Me.qcbHideType.Name = "qcbHideType"
        Me.qcbHideType.Size = New System.Drawing.Size(50, 17)
        Me.qcbHideType.TabIndex = 21
        Me.qcbHideType.Text = "Type"
        Me.ToolTip1.SetToolTip(Me.qcbHideType, "Hide Type ID Column")
        Me.qcbHideType.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(258, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Only show videos for selected program(s)"
        Me.ToolTip1.SetToolTip(Me.Label1, "Only show the videos for the selected program(s)")
        '
        'lstVideoSearchPrograms
        '
        Me.lstVideoSearchPrograms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstVideoSearchPrograms.FormattingEnabled = True
        Me.lstVideoSearchPrograms.Location = New System.Drawing.Point(214, 21)
        Me.lstVideoSearchPrograms.Name = "lstVideoSearchPrograms"
        Me.lstVideoSearchPrograms.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstVideoSearchPrograms.Size = New System.Drawing.Size(285, 121)
        Me.lstVideoSearchPrograms.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstVideoSearchPrograms, "Select one or more Programs to find their associated Videos")
        '
        'qcbVideoUnknown
        '
        Me.qcbVideoUnknown.AutoSize = True
        Me.qcbVideoUnknown.Checked = True
        Me.qcbVideoUnknown.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbVideoUnknown.Editable = True
        Me.qcbVideoUnknown.Location = New System.Drawing.Point(154, 19)
        Me.qcbVideoUnknown.Name = "qcbVideoUnknown"
        Me.qcbVideoUnknown.Size = New System.Drawing.Size(32, 17)
        Me.qcbVideoUnknown.TabIndex = 6
        Me.qcbVideoUnknown.Text = "?"
        Me.ToolTip1.SetToolTip(Me.qcbVideoUnknown, "Include Videos without a defined Type")
        Me.qcbVideoUnknown.UseVisualStyleBackColor = True
        '
        'qcbVideoTraining
        '
        Me.qcbVideoTraining.AutoSize = True
        Me.qcbVideoTraining.Checked = True
        Me.qcbVideoTraining.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbVideoTraining.Editable = True
        Me.qcbVideoTraining.Location = New System.Drawing.Point(82, 45)
        Me.qcbVideoTraining.Name = "qcbVideoTraining"
        Me.qcbVideoTraining.Size = New System.Drawing.Size(64, 17)
        Me.qcbVideoTraining.TabIndex = 4
        Me.qcbVideoTraining.Text = "Training"
        Me.ToolTip1.SetToolTip(Me.qcbVideoTraining, "Include Training Videos")
        Me.qcbVideoTraining.UseVisualStyleBackColor = True
        '
        'qcbVideoQuikTip
        '
        Me.qcbVideoQuikTip.AutoSize = True
        Me.qcbVideoQuikTip.Checked = True
        Me.qcbVideoQuikTip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbVideoQuikTip.Editable = True
        Me.qcbVideoQuikTip.Location = New System.Drawing.Point(82, 19)
        Me.qcbVideoQuikTip.Name = "qcbVideoQuikTip"
        Me.qcbVideoQuikTip.Size = New System.Drawing.Size(63, 17)
        Me.qcbVideoQuikTip.TabIndex = 1
        Me.qcbVideoQuikTip.Text = "QuikTip"
        Me.ToolTip1.SetToolTip(Me.qcbVideoQuikTip, "Include QuikTip Videos")
        Me.qcbVideoQuikTip.UseVisualStyleBackColor = True
        '
        'qcbVideoDemo
        '
        Me.qcbVideoDemo.AutoSize = True
        Me.qcbVideoDemo.Checked = True
        Me.qcbVideoDemo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbVideoDemo.Editable = True
        Me.qcbVideoDemo.Location = New System.Drawing.Point(6, 45)
        Me.qcbVideoDemo.Name = "qcbVideoDemo"
        Me.qcbVideoDemo.Size = New System.Drawing.Size(54, 17)
        Me.qcbVideoDemo.TabIndex = 5
        Me.qcbVideoDemo.Text = "Demo"
        Me.ToolTip1.SetToolTip(Me.qcbVideoDemo, "Include Demonstration Videos")
        Me.qcbVideoDemo.UseVisualStyleBackColor = True
        '
        'qcbVideoHowTo
        '
        Me.qcbVideoHowTo.AutoSize = True
        Me.qcbVideoHowTo.Checked = True
        Me.qcbVideoHowTo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbVideoHowTo.Editable = True
        Me.qcbVideoHowTo.Location = New System.Drawing.Point(6, 19)
        Me.qcbVideoHowTo.Name = "qcbVideoHowTo"
        Me.qcbVideoHowTo.Size = New System.Drawing.Size(61, 17)
        Me.qcbVideoHowTo.TabIndex = 0
        Me.qcbVideoHowTo.Text = "HowTo"
        Me.ToolTip1.SetToolTip(Me.qcbVideoHowTo, "Include HowTo Videos")
        Me.qcbVideoHowTo.UseVisualStyleBackColor = True
        '
        'txtVideoSearch
        '
        Me.txtVideoSearch.AllowNegativeNumbers = False
        Me.txtVideoSearch.AssociateLabel = Nothing
        Me.txtVideoSearch.AssociateLabelAutoSize = False
        Me.txtVideoSearch.AssociateLabelHighlightOnFocus = False
        Me.txtVideoSearch.AssociateLabelPadding = 0
        Me.txtVideoSearch.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.[TELTANORUnknownPosition]
        Me.txtVideoSearch.AssociateLabelText = Nothing
        Me.txtVideoSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVideoSearch.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtVideoSearch.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtVideoSearch.ChangeBackColorOnFocus = True
        Me.txtVideoSearch.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.TELTANORUnknownText
        Me.txtVideoSearch.Editable = True
        Me.txtVideoSearch.EnforceLowerCase = False
        Me.txtVideoSearch.EnforceNormalCase = False
        Me.txtVideoSearch.EnforceUpperCase = False
        Me.txtVideoSearch.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoSearch.HasAssociateLabel = False
        Me.txtVideoSearch.Location = New System.Drawing.Point(10, 23)
        Me.txtVideoSearch.MaxLength = 30
        Me.txtVideoSearch.MoneyPrecision = 2
        Me.txtVideoSearch.Name = "txtVideoSearch"
        Me.txtVideoSearch.Size = New System.Drawing.Size(194, 21)
        Me.txtVideoSearch.StripTabsAndNewlinesFromClipboardText = False
        Me.txtVideoSearch.StripTabsFromClipboardText = True
        Me.txtVideoSearch.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtVideoSearch, "Search and show all the Video Descriptions and Keys for this string.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(197, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Search Video Description and Keywords"
        Me.ToolTip1.SetToolTip(Me.Label3, "Search the Short Description, Long Description and Keywords for Videos that match" &
        " this string.")
        '
        'TimerSearch
        '
        Me.TimerSearch.Interval = 1500
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchResults.BackColor = System.Drawing.Color.LightBlue
        Me.pnlSearchResults.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchResults.Controls.Add(Me.grdVideoSearchResults)
        Me.pnlSearchResults.Controls.Add(Me.rtbVideoDescription)
        Me.pnlSearchResults.Curvature = 10
        Me.pnlSearchResults.Location = New System.Drawing.Point(3, 158)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchResults.Size = New System.Drawing.Size(610, 388)
        Me.pnlSearchResults.TabIndex = 1
        '
        'pnlSearchParms
        '
        Me.pnlSearchParms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchParms.BackColor = System.Drawing.Color.Wheat
        Me.pnlSearchParms.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchParms.Controls.Add(Me.GroupBox2)
        Me.pnlSearchParms.Controls.Add(Me.Label1)
        Me.pnlSearchParms.Controls.Add(Me.lstVideoSearchPrograms)
        Me.pnlSearchParms.Controls.Add(Me.GroupBox1)
        Me.pnlSearchParms.Controls.Add(Me.txtVideoSearch)
        Me.pnlSearchParms.Controls.Add(Me.Label3)
        Me.pnlSearchParms.Curvature = 10
        Me.pnlSearchParms.Location = New System.Drawing.Point(3, 3)
        Me.pnlSearchParms.Name = "pnlSearchParms"
        Me.pnlSearchParms.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchParms.Size = New System.Drawing.Size(610, 149)
        Me.pnlSearchParms.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.qcbHideVideoID)
        Me.GroupBox2.Controls.Add(Me.qcbHideSecurity)
        Me.GroupBox2.Controls.Add(Me.qcbHideProgramID)
        Me.GroupBox2.Controls.Add(Me.qcbHideTimeIndex)
        Me.GroupBox2.Controls.Add(Me.qcbHideUpdateDate)
        Me.GroupBox2.Controls.Add(Me.qcbHideProgramDesc)
        Me.GroupBox2.Controls.Add(Me.qcbHideVideoDesc)
        Me.GroupBox2.Controls.Add(Me.qcbHideType)
        Me.GroupBox2.Location = New System.Drawing.Point(505, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(99, 138)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Hide Column"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.qcbVideoUnknown)
        Me.GroupBox1.Controls.Add(Me.qcbVideoTraining)
        Me.GroupBox1.Controls.Add(Me.qcbVideoQuikTip)
        Me.GroupBox1.Controls.Add(Me.qcbVideoDemo)
        Me.GroupBox1.Controls.Add(Me.qcbVideoHowTo)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(193, 68)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Which Type of Videos to Include:"
        '
        'ucVideo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.pnlSearchParms)
        Me.DoubleBuffered = True
        Me.Name = "ucVideo"
        Me.Size = New System.Drawing.Size(616, 546)
        CType(Me.grdVideoSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchResults.ResumeLayout(False)
        Me.pnlSearchParms.ResumeLayout(False)
        Me.pnlSearchParms.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSearchParms As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents pnlSearchResults As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents txtVideoSearch As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rtbVideoDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents qcbVideoHowTo As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbVideoQuikTip As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstVideoSearchPrograms As System.Windows.Forms.ListBox
    Friend WithEvents qcbVideoUnknown As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents TimerSearch As System.Windows.Forms.Timer
    Friend WithEvents qcbVideoTraining As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbVideoDemo As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents grdVideoSearchResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents qcbHideSecurity As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideProgramID As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideVideoDesc As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideType As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideProgramDesc As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideVideoID As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideUpdateDate As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideTimeIndex As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents colVideoType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoTimeIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoProgramDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoUpdateDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoProgramID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoSecurity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoURL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoID As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
