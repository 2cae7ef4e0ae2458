<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucUsersec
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rtbUsersecDescription = New System.Windows.Forms.RichTextBox()
        Me.txtUsersecSearch = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstUsersecSearchPrograms = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbWhichAll = New System.Windows.Forms.RadioButton()
        Me.rbWhichCurrent = New System.Windows.Forms.RadioButton()
        Me.qcbFilterBadUsersecs = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideSettings = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideOrigin = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideUsersecDesc = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideSecurityID = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideProgramID = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbHideProgramDesc = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.qcbFilterDuplicates = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.txtUSSession = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUSMD = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtUSReturned = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.pnlSearchResults = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.dgvUserSec = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colUsersecID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsersec = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsersecOrigin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsersecDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsersecProgramDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsersecProgramID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUsersecSecurityID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlSearchParms = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TimerSearch = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.pnlSearchResults.SuspendLayout()
        CType(Me.dgvUserSec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchParms.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbUsersecDescription
        '
        Me.rtbUsersecDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbUsersecDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbUsersecDescription.Location = New System.Drawing.Point(10, 318)
        Me.rtbUsersecDescription.Name = "rtbUsersecDescription"
        Me.rtbUsersecDescription.ReadOnly = True
        Me.rtbUsersecDescription.Size = New System.Drawing.Size(710, 60)
        Me.rtbUsersecDescription.TabIndex = 1
        Me.rtbUsersecDescription.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbUsersecDescription, "Full description of selected Usersec")
        '
        'txtUsersecSearch
        '
        Me.txtUsersecSearch.AllowNegativeNumbers = False
        Me.txtUsersecSearch.AssociateLabel = Nothing
        Me.txtUsersecSearch.AssociateLabelAutoSize = False
        Me.txtUsersecSearch.AssociateLabelHighlightOnFocus = False
        Me.txtUsersecSearch.AssociateLabelPadding = 0
        Me.txtUsersecSearch.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtUsersecSearch.AssociateLabelText = Nothing
        Me.txtUsersecSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUsersecSearch.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUsersecSearch.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUsersecSearch.ChangeBackColorOnFocus = True
        Me.txtUsersecSearch.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtUsersecSearch.Editable = True
        Me.txtUsersecSearch.EnforceLowerCase = False
        Me.txtUsersecSearch.EnforceNormalCase = False
        Me.txtUsersecSearch.EnforceUpperCase = False
        Me.txtUsersecSearch.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsersecSearch.HasAssociateLabel = False
        Me.txtUsersecSearch.Location = New System.Drawing.Point(7, 24)
        Me.txtUsersecSearch.MaxLength = 30
        Me.txtUsersecSearch.MoneyPrecision = 2
        Me.txtUsersecSearch.Name = "txtUsersecSearch"
        Me.txtUsersecSearch.Size = New System.Drawing.Size(207, 21)
        Me.txtUsersecSearch.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtUsersecSearch, "Search and show all the Video Descriptions and Keys for this string.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(209, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Search Usersec Description and Keywords"
        Me.ToolTip1.SetToolTip(Me.Label3, "Search the Short Description, Long Description and Keywords for matches to the s" & _
        "tring entered.")
        '
        'lstUsersecSearchPrograms
        '
        Me.lstUsersecSearchPrograms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUsersecSearchPrograms.FormattingEnabled = True
        Me.lstUsersecSearchPrograms.Location = New System.Drawing.Point(230, 20)
        Me.lstUsersecSearchPrograms.Name = "lstUsersecSearchPrograms"
        Me.lstUsersecSearchPrograms.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstUsersecSearchPrograms.Size = New System.Drawing.Size(383, 121)
        Me.lstUsersecSearchPrograms.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstUsersecSearchPrograms, "Select one or more Programs to find their associated Videos")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(304, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Only show Usersecs for selected Program"
        Me.ToolTip1.SetToolTip(Me.Label1, "Only show the Usersecs for the selected program")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbWhichAll)
        Me.GroupBox2.Controls.Add(Me.rbWhichCurrent)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(207, 52)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Which User Security Entries to Show"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Select which User Security(Usersec) Entries to show in list below")
        '
        'rbWhichAll
        '
        Me.rbWhichAll.AutoSize = True
        Me.rbWhichAll.Location = New System.Drawing.Point(7, 33)
        Me.rbWhichAll.Name = "rbWhichAll"
        Me.rbWhichAll.Size = New System.Drawing.Size(181, 17)
        Me.rbWhichAll.TabIndex = 2
        Me.rbWhichAll.TabStop = True
        Me.rbWhichAll.Text = "All available User Security entries"
        Me.ToolTip1.SetToolTip(Me.rbWhichAll, "List of all User Security entries on System*.  * = Some may be missing.")
        Me.rbWhichAll.UseVisualStyleBackColor = True
        '
        'rbWhichCurrent
        '
        Me.rbWhichCurrent.AutoSize = True
        Me.rbWhichCurrent.Checked = True
        Me.rbWhichCurrent.Location = New System.Drawing.Point(7, 16)
        Me.rbWhichCurrent.Name = "rbWhichCurrent"
        Me.rbWhichCurrent.Size = New System.Drawing.Size(189, 17)
        Me.rbWhichCurrent.TabIndex = 0
        Me.rbWhichCurrent.TabStop = True
        Me.rbWhichCurrent.Text = "Your current logon session security"
        Me.ToolTip1.SetToolTip(Me.rbWhichCurrent, "Show Your users current logon session security settings")
        Me.rbWhichCurrent.UseVisualStyleBackColor = True
        '
        'qcbFilterBadUsersecs
        '
        Me.qcbFilterBadUsersecs.AutoSize = True
        Me.qcbFilterBadUsersecs.Checked = True
        Me.qcbFilterBadUsersecs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbFilterBadUsersecs.Editable = True
        Me.qcbFilterBadUsersecs.Location = New System.Drawing.Point(9, 109)
        Me.qcbFilterBadUsersecs.Name = "qcbFilterBadUsersecs"
        Me.qcbFilterBadUsersecs.Size = New System.Drawing.Size(206, 17)
        Me.qcbFilterBadUsersecs.TabIndex = 20
        Me.qcbFilterBadUsersecs.Text = "Remove comment entries ([, ], ;, etc...)"
        Me.ToolTip1.SetToolTip(Me.qcbFilterBadUsersecs, "Remove comment Usersec entries that start with non-Alphanumeric characters like: " & _
        "([, ], ;, etc...)")
        Me.qcbFilterBadUsersecs.UseVisualStyleBackColor = True
        '
        'qcbHideSettings
        '
        Me.qcbHideSettings.AutoSize = True
        Me.qcbHideSettings.Editable = True
        Me.qcbHideSettings.Location = New System.Drawing.Point(6, 19)
        Me.qcbHideSettings.Name = "qcbHideSettings"
        Me.qcbHideSettings.Size = New System.Drawing.Size(64, 17)
        Me.qcbHideSettings.TabIndex = 21
        Me.qcbHideSettings.Text = "Settings"
        Me.ToolTip1.SetToolTip(Me.qcbHideSettings, "Hide Usersec Settings Column")
        Me.qcbHideSettings.UseVisualStyleBackColor = True
        '
        'qcbHideOrigin
        '
        Me.qcbHideOrigin.AutoSize = True
        Me.qcbHideOrigin.Editable = True
        Me.qcbHideOrigin.Location = New System.Drawing.Point(6, 34)
        Me.qcbHideOrigin.Name = "qcbHideOrigin"
        Me.qcbHideOrigin.Size = New System.Drawing.Size(53, 17)
        Me.qcbHideOrigin.TabIndex = 22
        Me.qcbHideOrigin.Text = "Origin"
        Me.ToolTip1.SetToolTip(Me.qcbHideOrigin, "Hide Origin Column")
        Me.qcbHideOrigin.UseVisualStyleBackColor = True
        '
        'qcbHideUsersecDesc
        '
        Me.qcbHideUsersecDesc.AutoSize = True
        Me.qcbHideUsersecDesc.Editable = True
        Me.qcbHideUsersecDesc.Location = New System.Drawing.Point(6, 48)
        Me.qcbHideUsersecDesc.Name = "qcbHideUsersecDesc"
        Me.qcbHideUsersecDesc.Size = New System.Drawing.Size(93, 17)
        Me.qcbHideUsersecDesc.TabIndex = 23
        Me.qcbHideUsersecDesc.Text = "Usersec Desc"
        Me.ToolTip1.SetToolTip(Me.qcbHideUsersecDesc, "Hide Usersec Description Column")
        Me.qcbHideUsersecDesc.UseVisualStyleBackColor = True
        '
        'qcbHideSecurityID
        '
        Me.qcbHideSecurityID.AutoSize = True
        Me.qcbHideSecurityID.Checked = True
        Me.qcbHideSecurityID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbHideSecurityID.Editable = True
        Me.qcbHideSecurityID.Location = New System.Drawing.Point(6, 96)
        Me.qcbHideSecurityID.Name = "qcbHideSecurityID"
        Me.qcbHideSecurityID.Size = New System.Drawing.Size(78, 17)
        Me.qcbHideSecurityID.TabIndex = 27
        Me.qcbHideSecurityID.Text = "Security ID"
        Me.ToolTip1.SetToolTip(Me.qcbHideSecurityID, "Hide Security ID Column")
        Me.qcbHideSecurityID.UseVisualStyleBackColor = True
        '
        'qcbHideProgramID
        '
        Me.qcbHideProgramID.AutoSize = True
        Me.qcbHideProgramID.Checked = True
        Me.qcbHideProgramID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbHideProgramID.Editable = True
        Me.qcbHideProgramID.Location = New System.Drawing.Point(6, 80)
        Me.qcbHideProgramID.Name = "qcbHideProgramID"
        Me.qcbHideProgramID.Size = New System.Drawing.Size(79, 17)
        Me.qcbHideProgramID.TabIndex = 26
        Me.qcbHideProgramID.Text = "Program ID"
        Me.ToolTip1.SetToolTip(Me.qcbHideProgramID, "Hide Program ID Column")
        Me.qcbHideProgramID.UseVisualStyleBackColor = True
        '
        'qcbHideProgramDesc
        '
        Me.qcbHideProgramDesc.AutoSize = True
        Me.qcbHideProgramDesc.Editable = True
        Me.qcbHideProgramDesc.Location = New System.Drawing.Point(6, 64)
        Me.qcbHideProgramDesc.Name = "qcbHideProgramDesc"
        Me.qcbHideProgramDesc.Size = New System.Drawing.Size(93, 17)
        Me.qcbHideProgramDesc.TabIndex = 25
        Me.qcbHideProgramDesc.Text = "Program Desc"
        Me.ToolTip1.SetToolTip(Me.qcbHideProgramDesc, "Hide Program Desc Column")
        Me.qcbHideProgramDesc.UseVisualStyleBackColor = True
        '
        'qcbFilterDuplicates
        '
        Me.qcbFilterDuplicates.AutoSize = True
        Me.qcbFilterDuplicates.Checked = True
        Me.qcbFilterDuplicates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.qcbFilterDuplicates.Editable = True
        Me.qcbFilterDuplicates.Location = New System.Drawing.Point(9, 127)
        Me.qcbFilterDuplicates.Name = "qcbFilterDuplicates"
        Me.qcbFilterDuplicates.Size = New System.Drawing.Size(213, 17)
        Me.qcbFilterDuplicates.TabIndex = 24
        Me.qcbFilterDuplicates.Text = "Only show one occurance of a Usersec"
        Me.ToolTip1.SetToolTip(Me.qcbFilterDuplicates, "If a Usersec is referenced by multiple programs, only the first occurance will be " & _
        "displayed.  ")
        Me.qcbFilterDuplicates.UseVisualStyleBackColor = True
        '
        'txtUSSession
        '
        Me.txtUSSession.AllowNegativeNumbers = False
        Me.txtUSSession.AssociateLabel = Nothing
        Me.txtUSSession.AssociateLabelAutoSize = False
        Me.txtUSSession.AssociateLabelHighlightOnFocus = False
        Me.txtUSSession.AssociateLabelPadding = 0
        Me.txtUSSession.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtUSSession.AssociateLabelText = Nothing
        Me.txtUSSession.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUSSession.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUSSession.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUSSession.ChangeBackColorOnFocus = True
        Me.txtUSSession.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtUSSession.Editable = True
        Me.txtUSSession.EnforceLowerCase = False
        Me.txtUSSession.EnforceNormalCase = False
        Me.txtUSSession.EnforceUpperCase = False
        Me.txtUSSession.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUSSession.HasAssociateLabel = False
        Me.txtUSSession.Location = New System.Drawing.Point(805, 39)
        Me.txtUSSession.MaxLength = 30
        Me.txtUSSession.MoneyPrecision = 2
        Me.txtUSSession.Name = "txtUSSession"
        Me.txtUSSession.Size = New System.Drawing.Size(61, 21)
        Me.txtUSSession.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.txtUSSession, "Search and show all the Video Descriptions and Keys for this string.")
        Me.txtUSSession.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(805, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 17)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "US Session entries"
        Me.ToolTip1.SetToolTip(Me.Label2, "US Session entries")
        Me.Label2.UseCompatibleTextRendering = True
        Me.Label2.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(805, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 17)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "All Usersecs in MD"
        Me.ToolTip1.SetToolTip(Me.Label4, "All Usersecs in MD")
        Me.Label4.UseCompatibleTextRendering = True
        Me.Label4.Visible = False
        '
        'txtUSMD
        '
        Me.txtUSMD.AllowNegativeNumbers = False
        Me.txtUSMD.AssociateLabel = Nothing
        Me.txtUSMD.AssociateLabelAutoSize = False
        Me.txtUSMD.AssociateLabelHighlightOnFocus = False
        Me.txtUSMD.AssociateLabelPadding = 0
        Me.txtUSMD.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtUSMD.AssociateLabelText = Nothing
        Me.txtUSMD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUSMD.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUSMD.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUSMD.ChangeBackColorOnFocus = True
        Me.txtUSMD.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtUSMD.Editable = True
        Me.txtUSMD.EnforceLowerCase = False
        Me.txtUSMD.EnforceNormalCase = False
        Me.txtUSMD.EnforceUpperCase = False
        Me.txtUSMD.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUSMD.HasAssociateLabel = False
        Me.txtUSMD.Location = New System.Drawing.Point(805, 83)
        Me.txtUSMD.MaxLength = 30
        Me.txtUSMD.MoneyPrecision = 2
        Me.txtUSMD.Name = "txtUSMD"
        Me.txtUSMD.Size = New System.Drawing.Size(61, 21)
        Me.txtUSMD.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.txtUSMD, "Search and show all the Video Descriptions and Keys for this string.")
        Me.txtUSMD.Visible = False
        '
        'txtUSReturned
        '
        Me.txtUSReturned.AllowNegativeNumbers = False
        Me.txtUSReturned.AssociateLabel = Nothing
        Me.txtUSReturned.AssociateLabelAutoSize = False
        Me.txtUSReturned.AssociateLabelHighlightOnFocus = False
        Me.txtUSReturned.AssociateLabelPadding = 0
        Me.txtUSReturned.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtUSReturned.AssociateLabelText = Nothing
        Me.txtUSReturned.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUSReturned.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtUSReturned.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtUSReturned.ChangeBackColorOnFocus = True
        Me.txtUSReturned.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtUSReturned.Editable = True
        Me.txtUSReturned.EnforceLowerCase = False
        Me.txtUSReturned.EnforceNormalCase = False
        Me.txtUSReturned.EnforceUpperCase = False
        Me.txtUSReturned.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUSReturned.HasAssociateLabel = False
        Me.txtUSReturned.Location = New System.Drawing.Point(805, 125)
        Me.txtUSReturned.MaxLength = 30
        Me.txtUSReturned.MoneyPrecision = 2
        Me.txtUSReturned.Name = "txtUSReturned"
        Me.txtUSReturned.Size = New System.Drawing.Size(61, 21)
        Me.txtUSReturned.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.txtUSReturned, "Search and show all the Video Descriptions and Keys for this string.")
        Me.txtUSReturned.Visible = False
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchResults.BackColor = System.Drawing.Color.LightBlue
        Me.pnlSearchResults.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchResults.Controls.Add(Me.dgvUserSec)
        Me.pnlSearchResults.Controls.Add(Me.rtbUsersecDescription)
        Me.pnlSearchResults.Curvature = 10
        Me.pnlSearchResults.Location = New System.Drawing.Point(3, 158)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchResults.Size = New System.Drawing.Size(730, 388)
        Me.pnlSearchResults.TabIndex = 1
        '
        'dgvUserSec
        '
        Me.dgvUserSec.AllowAddNew = False
        Me.dgvUserSec.AllowUserToAddRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvUserSec.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvUserSec.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvUserSec.AutoTabInReadOnlyCell = False
        Me.dgvUserSec.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvUserSec.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvUserSec.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUsersecID, Me.colUsersec, Me.colUsersecOrigin, Me.colUsersecDesc, Me.colUsersecProgramDesc, Me.colUsersecProgramID, Me.colUsersecSecurityID})
        Me.dgvUserSec.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvUserSec.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvUserSec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvUserSec.Editable = False
        Me.dgvUserSec.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvUserSec.FileSaveLocation = ""
        Me.dgvUserSec.GlobalGLDSYSDistrict = Nothing
        Me.dgvUserSec.GridBold = False
        Me.dgvUserSec.GridFont = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvUserSec.GrowingCombo = False
        Me.dgvUserSec.HeaderBold = False
        Me.dgvUserSec.HeaderFont = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvUserSec.ImportBypassRowsWithDuplicateData = False
        Me.dgvUserSec.ImportColumns = 0
        Me.dgvUserSec.ImportMaximumRows = 10000
        Me.dgvUserSec.ImportProcessEveryAcctLine = False
        Me.dgvUserSec.InterceptTabs = True
        Me.dgvUserSec.JustCalculateNoOfPages = False
        Me.dgvUserSec.Location = New System.Drawing.Point(10, 10)
        Me.dgvUserSec.Name = "dgvUserSec"
        Me.dgvUserSec.Persistence = False
        Me.dgvUserSec.PresetNewAccountClassColumnWithWildCards = False
        Me.dgvUserSec.ProcessBackTabKeyPressed = False
        Me.dgvUserSec.RowHeight = 22
        Me.dgvUserSec.Size = New System.Drawing.Size(710, 308)
        Me.dgvUserSec.SmartCombo = False
        Me.dgvUserSec.TabIndex = 5
        Me.dgvUserSec.WordWrap = True
        '
        'colUsersecID
        '
        Me.colUsersecID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersecID.DataPropertyName = "dcolUsersecID"
        Me.colUsersecID.HeaderText = "Usersec"
        Me.colUsersecID.Name = "colUsersecID"
        Me.colUsersecID.Width = 81
        '
        'colUsersec
        '
        Me.colUsersec.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersec.DataPropertyName = "dcolUsersec"
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.colUsersec.DefaultCellStyle = DataGridViewCellStyle4
        Me.colUsersec.HeaderText = "1234567890123456789012345678901234567890123456789012345678901234567890"
        Me.colUsersec.Name = "colUsersec"
        Me.colUsersec.ReadOnly = True
        Me.colUsersec.Width = 522
        '
        'colUsersecOrigin
        '
        Me.colUsersecOrigin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersecOrigin.DataPropertyName = "dcolUsersecOrigin"
        Me.colUsersecOrigin.HeaderText = "Origin"
        Me.colUsersecOrigin.Name = "colUsersecOrigin"
        Me.colUsersecOrigin.ToolTipText = "Usersec Origin. User, District, Include or Global."
        Me.colUsersecOrigin.Width = 74
        '
        'colUsersecDesc
        '
        Me.colUsersecDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersecDesc.DataPropertyName = "dcolUsersecDesc"
        Me.colUsersecDesc.HeaderText = "Usersec Description"
        Me.colUsersecDesc.Name = "colUsersecDesc"
        Me.colUsersecDesc.Width = 165
        '
        'colUsersecProgramDesc
        '
        Me.colUsersecProgramDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersecProgramDesc.DataPropertyName = "dcolUsersecProgramDesc"
        Me.colUsersecProgramDesc.HeaderText = "Program Description"
        Me.colUsersecProgramDesc.Name = "colUsersecProgramDesc"
        Me.colUsersecProgramDesc.ToolTipText = "Program Description"
        Me.colUsersecProgramDesc.Width = 165
        '
        'colUsersecProgramID
        '
        Me.colUsersecProgramID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersecProgramID.DataPropertyName = "dcolUsersecProgramID"
        Me.colUsersecProgramID.HeaderText = "Prog ID"
        Me.colUsersecProgramID.Name = "colUsersecProgramID"
        Me.colUsersecProgramID.ToolTipText = "Program ID"
        Me.colUsersecProgramID.Width = 81
        '
        'colUsersecSecurityID
        '
        Me.colUsersecSecurityID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUsersecSecurityID.DataPropertyName = "dcolUsersecSecurityID"
        Me.colUsersecSecurityID.HeaderText = "Sec ID"
        Me.colUsersecSecurityID.Name = "colUsersecSecurityID"
        Me.colUsersecSecurityID.ToolTipText = "Security ID"
        Me.colUsersecSecurityID.Width = 74
        '
        'pnlSearchParms
        '
        Me.pnlSearchParms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchParms.BackColor = System.Drawing.Color.Wheat
        Me.pnlSearchParms.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchParms.Controls.Add(Me.Label5)
        Me.pnlSearchParms.Controls.Add(Me.txtUSReturned)
        Me.pnlSearchParms.Controls.Add(Me.Label4)
        Me.pnlSearchParms.Controls.Add(Me.txtUSMD)
        Me.pnlSearchParms.Controls.Add(Me.Label2)
        Me.pnlSearchParms.Controls.Add(Me.txtUSSession)
        Me.pnlSearchParms.Controls.Add(Me.qcbFilterDuplicates)
        Me.pnlSearchParms.Controls.Add(Me.GroupBox1)
        Me.pnlSearchParms.Controls.Add(Me.qcbFilterBadUsersecs)
        Me.pnlSearchParms.Controls.Add(Me.GroupBox2)
        Me.pnlSearchParms.Controls.Add(Me.Label1)
        Me.pnlSearchParms.Controls.Add(Me.lstUsersecSearchPrograms)
        Me.pnlSearchParms.Controls.Add(Me.txtUsersecSearch)
        Me.pnlSearchParms.Controls.Add(Me.Label3)
        Me.pnlSearchParms.Curvature = 10
        Me.pnlSearchParms.Location = New System.Drawing.Point(3, 3)
        Me.pnlSearchParms.Name = "pnlSearchParms"
        Me.pnlSearchParms.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchParms.Size = New System.Drawing.Size(730, 149)
        Me.pnlSearchParms.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(805, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 17)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Returned Usersecs"
        Me.Label5.UseCompatibleTextRendering = True
        Me.Label5.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.qcbHideSecurityID)
        Me.GroupBox1.Controls.Add(Me.qcbHideProgramID)
        Me.GroupBox1.Controls.Add(Me.qcbHideOrigin)
        Me.GroupBox1.Controls.Add(Me.qcbHideSettings)
        Me.GroupBox1.Controls.Add(Me.qcbHideProgramDesc)
        Me.GroupBox1.Controls.Add(Me.qcbHideUsersecDesc)
        Me.GroupBox1.Location = New System.Drawing.Point(619, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(99, 119)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hide Column"
        '
        'TimerSearch
        '
        Me.TimerSearch.Interval = 1500
        '
        'ucUsersec
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.pnlSearchParms)
        Me.DoubleBuffered = True
        Me.Name = "ucUsersec"
        Me.Size = New System.Drawing.Size(736, 546)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlSearchResults.ResumeLayout(False)
        CType(Me.dgvUserSec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchParms.ResumeLayout(False)
        Me.pnlSearchParms.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents pnlSearchParms As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents pnlSearchResults As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents txtUsersecSearch As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rtbUsersecDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstUsersecSearchPrograms As System.Windows.Forms.ListBox
    Friend WithEvents TimerSearch As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbWhichAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbWhichCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents qcbFilterBadUsersecs As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents dgvUserSec As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents qcbHideUsersecDesc As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideOrigin As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideSettings As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents colUsersecID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsersec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsersecOrigin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsersecDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsersecProgramDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsersecProgramID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUsersecSecurityID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qcbHideSecurityID As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideProgramID As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbHideProgramDesc As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qcbFilterDuplicates As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents txtUSSession As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUSReturned As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUSMD As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
