<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSearch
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
        components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rtbDocumentDescription = New System.Windows.Forms.RichTextBox()
        Me.txtHelpInfoFrom = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstSearchPrograms = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSearchResults = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.grdSearchResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.pnlSearchParms = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.TimerSearch = New System.Windows.Forms.Timer(Me.components)
        Me.colHelpDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHelpName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHelpLoaded = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHelpAccess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHelpSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHelpUpdateDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlSearchResults.SuspendLayout()
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchParms.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtbDocumentDescription
        '
        Me.rtbDocumentDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbDocumentDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbDocumentDescription.Location = New System.Drawing.Point(10, 293)
        Me.rtbDocumentDescription.Name = "rtbDocumentDescription"
        Me.rtbDocumentDescription.ReadOnly = True
        Me.rtbDocumentDescription.Size = New System.Drawing.Size(686, 101)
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
        Me.txtHelpInfoFrom.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.TELTANORLeft
        Me.txtHelpInfoFrom.AssociateLabelText = Nothing
        Me.txtHelpInfoFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtHelpInfoFrom.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtHelpInfoFrom.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtHelpInfoFrom.ChangeBackColorOnFocus = True
        Me.txtHelpInfoFrom.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.gAnyChar
        Me.txtHelpInfoFrom.Editable = True
        Me.txtHelpInfoFrom.EnforceLowerCase = False
        Me.txtHelpInfoFrom.EnforceNormalCase = False
        Me.txtHelpInfoFrom.EnforceUpperCase = False
        Me.txtHelpInfoFrom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelpInfoFrom.HasAssociateLabel = False
        Me.txtHelpInfoFrom.Location = New System.Drawing.Point(10, 26)
        Me.txtHelpInfoFrom.MaxLength = 30
        Me.txtHelpInfoFrom.MoneyPrecision = 2
        Me.txtHelpInfoFrom.Name = "txtHelpInfoFrom"
        Me.txtHelpInfoFrom.Size = New System.Drawing.Size(225, 21)
        Me.txtHelpInfoFrom.StripTabsAndNewlinesFromClipboardText = False
        Me.txtHelpInfoFrom.StripTabsFromClipboardText = True
        Me.txtHelpInfoFrom.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtHelpInfoFrom, "Search the documents short and long descriptions for this string and display only " &
        "the documents that match.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(45, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(149, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Search Document Description"
        Me.ToolTip1.SetToolTip(Me.Label3, "Search the documents short and long descriptions for this string and display only " &
        "the documents that match.")
        '
        'lstSearchPrograms
        '
        Me.lstSearchPrograms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSearchPrograms.FormattingEnabled = True
        Me.lstSearchPrograms.Location = New System.Drawing.Point(241, 28)
        Me.lstSearchPrograms.Name = "lstSearchPrograms"
        Me.lstSearchPrograms.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSearchPrograms.Size = New System.Drawing.Size(442, 95)
        Me.lstSearchPrograms.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.lstSearchPrograms, "Select one or more Programs to find their associated documents")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(308, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(221, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Only show documents for selected program(s)"
        Me.ToolTip1.SetToolTip(Me.Label1, "Only show the documents for the selected program(s)")
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchResults.BackColor = System.Drawing.Color.LightBlue
        Me.pnlSearchResults.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchResults.Controls.Add(Me.grdSearchResults)
        Me.pnlSearchResults.Controls.Add(Me.rtbDocumentDescription)
        Me.pnlSearchResults.Curvature = 10
        Me.pnlSearchResults.Location = New System.Drawing.Point(3, 142)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchResults.Size = New System.Drawing.Size(706, 404)
        Me.pnlSearchResults.TabIndex = 1
        '
        'grdSearchResults
        '
        Me.grdSearchResults.AllowAddNew = False
        Me.grdSearchResults.AllowUserToAddRows = False
        Me.grdSearchResults.AllowUserToDeleteRows = False
        Me.grdSearchResults.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdSearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSearchResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdSearchResults.AutoTabInReadOnlyCell = False
        Me.grdSearchResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHelpDesc, Me.colHelpName, Me.colHelpLoaded, Me.colHelpAccess, Me.colHelpSize, Me.colHelpUpdateDate})
        Me.grdSearchResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.TELTANORGridNET
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdSearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSearchResults.Editable = False
        Me.grdSearchResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdSearchResults.FileSaveLocation = ""
        Me.grdSearchResults.GlobalGLDSYSDistrict = Nothing
        Me.grdSearchResults.GridBold = False
        Me.grdSearchResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSearchResults.GrowingCombo = False
        Me.grdSearchResults.HeaderBold = False
        Me.grdSearchResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSearchResults.ImportAllowFixedLengthFile = False
        Me.grdSearchResults.ImportAppendData = True
        Me.grdSearchResults.ImportBypassRowsWithDuplicateData = False
        Me.grdSearchResults.ImportColumns = 0
        Me.grdSearchResults.ImportFileLocation = Nothing
        Me.grdSearchResults.ImportFixedLengthFileFilter = ""
        Me.grdSearchResults.ImportFixedLengthFileFilterCol = -1
        Me.grdSearchResults.ImportMaximumRows = 10000
        Me.grdSearchResults.ImportProcessEveryAcctLine = False
        Me.grdSearchResults.ImportRemoveHeader = True
        Me.grdSearchResults.ImportReturnFixedLengthFileRow = False
        Me.grdSearchResults.InterceptTabs = True
        Me.grdSearchResults.JustCalculateNoOfPages = False
        Me.grdSearchResults.Location = New System.Drawing.Point(10, 10)
        Me.grdSearchResults.MultiSelect = False
        Me.grdSearchResults.Name = "grdSearchResults"
        Me.grdSearchResults.Persistence = False
        Me.grdSearchResults.PresetNewAccountClassColumnWithWildCards = False
        Me.grdSearchResults.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdSearchResults.RowHeight = 22
        Me.grdSearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSearchResults.Size = New System.Drawing.Size(686, 283)
        Me.grdSearchResults.SmartCombo = False
        Me.grdSearchResults.TabIndex = 1
        Me.grdSearchResults.WordWrap = True
        '
        'pnlSearchParms
        '
        Me.pnlSearchParms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchParms.BackColor = System.Drawing.Color.Wheat
        Me.pnlSearchParms.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchParms.Controls.Add(Me.Label1)
        Me.pnlSearchParms.Controls.Add(Me.lstSearchPrograms)
        Me.pnlSearchParms.Controls.Add(Me.txtHelpInfoFrom)
        Me.pnlSearchParms.Controls.Add(Me.Label3)
        Me.pnlSearchParms.Curvature = 10
        Me.pnlSearchParms.Location = New System.Drawing.Point(3, 0)
        Me.pnlSearchParms.Name = "pnlSearchParms"
        Me.pnlSearchParms.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchParms.Size = New System.Drawing.Size(696, 136)
        Me.pnlSearchParms.TabIndex = 0
        '
        'TimerSearch
        '
        Me.TimerSearch.Interval = 1500
        '
        'colHelpDesc
        '
        Me.colHelpDesc.DataPropertyName = "dcolHelpDesc"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colHelpDesc.DefaultCellStyle = DataGridViewCellStyle5
        Me.colHelpDesc.HeaderText = "Document Description"
        Me.colHelpDesc.Name = "colHelpDesc"
        Me.colHelpDesc.ReadOnly = True
        Me.colHelpDesc.ToolTipText = "Short Description of document"
        Me.colHelpDesc.Width = 125
        '
        'colHelpName
        '
        Me.colHelpName.DataPropertyName = "dcolHelpName"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colHelpName.DefaultCellStyle = DataGridViewCellStyle6
        Me.colHelpName.HeaderText = "Document ID"
        Me.colHelpName.Name = "colHelpName"
        Me.colHelpName.ReadOnly = True
        Me.colHelpName.ToolTipText = "Document ID"
        Me.colHelpName.Visible = False
        Me.colHelpName.Width = 87
        '
        'colHelpLoaded
        '
        Me.colHelpLoaded.DataPropertyName = "dcolHelpLoaded"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHelpLoaded.DefaultCellStyle = DataGridViewCellStyle7
        Me.colHelpLoaded.HeaderText = "Already loaded"
        Me.colHelpLoaded.Name = "colHelpLoaded"
        Me.colHelpLoaded.ReadOnly = True
        Me.colHelpLoaded.ToolTipText = "Has this document been downloaded"
        Me.colHelpLoaded.Width = 94
        '
        'colHelpAccess
        '
        Me.colHelpAccess.DataPropertyName = "dcolHelpAccess"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colHelpAccess.DefaultCellStyle = DataGridViewCellStyle21
        Me.colHelpAccess.HeaderText = "Access"
        Me.colHelpAccess.Name = "colHelpAccess"
        Me.colHelpAccess.ReadOnly = True
        Me.colHelpAccess.ToolTipText = "Is access available to this document"
        Me.colHelpAccess.Width = 67
        '
        'colHelpSize
        '
        Me.colHelpSize.DataPropertyName = "dcolHelpSize"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colHelpSize.DefaultCellStyle = DataGridViewCellStyle22
        Me.colHelpSize.HeaderText = "Size"
        Me.colHelpSize.Name = "colHelpSize"
        Me.colHelpSize.Width = 52
        '
        'colHelpUpdateDate
        '
        Me.colHelpUpdateDate.DataPropertyName = "dcolHelpUpdateDate"
        Me.colHelpUpdateDate.HeaderText = "Update Date"
        Me.colHelpUpdateDate.Name = "colHelpUpdateDate"
        Me.colHelpUpdateDate.ToolTipText = "Last Publish or Update date"
        Me.colHelpUpdateDate.Width = 86
        '
        'ucSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.pnlSearchParms)
        Me.DoubleBuffered = True
        Me.Name = "ucSearch"
        Me.Size = New System.Drawing.Size(712, 546)
        Me.pnlSearchResults.ResumeLayout(False)
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchParms.ResumeLayout(False)
        Me.pnlSearchParms.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSearchParms As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents pnlSearchResults As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents txtHelpInfoFrom As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents grdSearchResults As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents rtbDocumentDescription As RichTextBox
    Friend WithEvents lstSearchPrograms As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TimerSearch As Timer
    Friend WithEvents colHelpDesc As DataGridViewTextBoxColumn
    Friend WithEvents colHelpName As DataGridViewTextBoxColumn
    Friend WithEvents colHelpLoaded As DataGridViewTextBoxColumn
    Friend WithEvents colHelpAccess As DataGridViewTextBoxColumn
    Friend WithEvents colHelpSize As DataGridViewTextBoxColumn
    Friend WithEvents colHelpUpdateDate As DataGridViewTextBoxColumn
End Class
