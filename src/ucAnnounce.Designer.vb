<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAnnounce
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grdAnnounce = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colAnnounceHelpDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnnounceStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnnounceEndDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colViewed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnnounceLink = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnnounceHelpName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rtbDocumentDescription = New System.Windows.Forms.RichTextBox()
        Me.pnlSearchParms = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        Me.btnViewed = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TimerSearch = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSearchResults = New TELTANORSystem.GUI.Controls.TELTANORPanel()
        CType(Me.grdAnnounce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchParms.SuspendLayout()
        Me.pnlSearchResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdAnnounce
        '
        Me.grdAnnounce.AllowAddNew = False
        Me.grdAnnounce.AllowUserToAddRows = False
        Me.grdAnnounce.AllowUserToDeleteRows = False
        Me.grdAnnounce.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.grdAnnounce.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdAnnounce.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdAnnounce.AutoTabInReadOnlyCell = False
        Me.grdAnnounce.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAnnounce.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdAnnounce.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAnnounce.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAnnounceHelpDesc, Me.colAnnounceStartDate, Me.colAnnounceEndDate, Me.colViewed, Me.colAnnounceLink, Me.colAnnounceHelpName})
        Me.grdAnnounce.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Leftjustified
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAnnounce.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdAnnounce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAnnounce.Editable = False
        Me.grdAnnounce.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdAnnounce.FileSaveLocation = ""
        Me.grdAnnounce.GlobalGLDSYSDistrict = Nothing
        Me.grdAnnounce.GridBold = False
        Me.grdAnnounce.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAnnounce.GrowingCombo = False
        Me.grdAnnounce.HeaderBold = False
        Me.grdAnnounce.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAnnounce.ImportAllowFixedLengthFile = False
        Me.grdAnnounce.ImportAppendData = True
        Me.grdAnnounce.ImportBypassRowsWithDuplicateData = False
        Me.grdAnnounce.ImportColumns = 0
        Me.grdAnnounce.ImportFileLocation = Nothing
        Me.grdAnnounce.ImportFixedLengthFileFilter = ""
        Me.grdAnnounce.ImportFixedLengthFileFilterCol = -1
        Me.grdAnnounce.ImportMaximumRows = 10000
        Me.grdAnnounce.ImportProcessEveryAcctLine = False
        Me.grdAnnounce.ImportRemoveHeader = True
        Me.grdAnnounce.ImportReturnFixedLengthFileRow = False
        Me.grdAnnounce.InterceptTabs = True
        Me.grdAnnounce.JustCalculateNoOfPages = False
        Me.grdAnnounce.Location = New System.Drawing.Point(10, 10)
        Me.grdAnnounce.MultiSelect = False
        Me.grdAnnounce.Name = "grdAnnounce"
        Me.grdAnnounce.Persistence = False
        Me.grdAnnounce.PresetNewAccountClassColumnWithWildCards = False
        Me.grdAnnounce.ProcessBackTabKeyPressed = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAnnounce.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdAnnounce.RowHeight = 22
        Me.grdAnnounce.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAnnounce.Size = New System.Drawing.Size(644, 90)
        Me.grdAnnounce.SmartCombo = False
        Me.grdAnnounce.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.grdAnnounce, "Click Annoucement Line to view full description, DoubleClick to Open in Browser")
        Me.grdAnnounce.WordWrap = True
        '
        'colAnnounceHelpDesc
        '
        Me.colAnnounceHelpDesc.DataPropertyName = "dcolAnnounceHelpDesc"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colAnnounceHelpDesc.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAnnounceHelpDesc.HeaderText = "Short Description"
        Me.colAnnounceHelpDesc.Name = "colAnnounceHelpDesc"
        Me.colAnnounceHelpDesc.ReadOnly = True
        Me.colAnnounceHelpDesc.ToolTipText = "Short Description"
        Me.colAnnounceHelpDesc.Width = 104
        '
        'colAnnounceStartDate
        '
        Me.colAnnounceStartDate.DataPropertyName = "dcolAnnounceStartDate"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Format = "d"
        Me.colAnnounceStartDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAnnounceStartDate.HeaderText = "Start Date"
        Me.colAnnounceStartDate.Name = "colAnnounceStartDate"
        Me.colAnnounceStartDate.ReadOnly = True
        Me.colAnnounceStartDate.Width = 74
        '
        'colAnnounceEndDate
        '
        Me.colAnnounceEndDate.DataPropertyName = "dcolAnnounceEndDate"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Format = "d"
        Me.colAnnounceEndDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colAnnounceEndDate.HeaderText = "End Date"
        Me.colAnnounceEndDate.Name = "colAnnounceEndDate"
        Me.colAnnounceEndDate.ReadOnly = True
        Me.colAnnounceEndDate.Width = 71
        '
        'colViewed
        '
        Me.colViewed.DataPropertyName = "dcolViewed"
        Me.colViewed.HeaderText = "Viewed"
        Me.colViewed.Name = "colViewed"
        Me.colViewed.Width = 67
        '
        'colAnnounceLink
        '
        Me.colAnnounceLink.DataPropertyName = "dcolAnnounceLink"
        Me.colAnnounceLink.HeaderText = "Link"
        Me.colAnnounceLink.Name = "colAnnounceLink"
        Me.colAnnounceLink.ReadOnly = True
        Me.colAnnounceLink.Width = 52
        '
        'colAnnounceHelpName
        '
        Me.colAnnounceHelpName.DataPropertyName = "dcolAnnounceHelpName"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colAnnounceHelpName.DefaultCellStyle = DataGridViewCellStyle8
        Me.colAnnounceHelpName.HeaderText = "ID"
        Me.colAnnounceHelpName.Name = "colAnnounceHelpName"
        Me.colAnnounceHelpName.ReadOnly = True
        Me.colAnnounceHelpName.ToolTipText = "Announce ID"
        Me.colAnnounceHelpName.Width = 43
        '
        'rtbDocumentDescription
        '
        Me.rtbDocumentDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbDocumentDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbDocumentDescription.Location = New System.Drawing.Point(10, 100)
        Me.rtbDocumentDescription.Name = "rtbDocumentDescription"
        Me.rtbDocumentDescription.ReadOnly = True
        Me.rtbDocumentDescription.Size = New System.Drawing.Size(644, 378)
        Me.rtbDocumentDescription.TabIndex = 1
        Me.rtbDocumentDescription.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbDocumentDescription, "Description of selected Announcement")
        '
        'pnlSearchParms
        '
        Me.pnlSearchParms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchParms.BackColor = System.Drawing.Color.Wheat
        Me.pnlSearchParms.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchParms.Controls.Add(Me.btnViewed)
        Me.pnlSearchParms.Controls.Add(Me.btnOpen)
        Me.pnlSearchParms.Controls.Add(Me.btnCopy)
        Me.pnlSearchParms.Controls.Add(Me.Label1)
        Me.pnlSearchParms.Curvature = 10
        Me.pnlSearchParms.Location = New System.Drawing.Point(3, 3)
        Me.pnlSearchParms.Name = "pnlSearchParms"
        Me.pnlSearchParms.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchParms.Size = New System.Drawing.Size(664, 56)
        Me.pnlSearchParms.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.pnlSearchParms, "Click Annoucement to view full description, DoubleClick to Open in Browser")
        '
        'btnViewed
        '
        Me.btnViewed.Location = New System.Drawing.Point(247, 26)
        Me.btnViewed.Name = "btnViewed"
        Me.btnViewed.Size = New System.Drawing.Size(108, 28)
        Me.btnViewed.TabIndex = 20
        Me.btnViewed.Text = "Mark as Viewed"
        Me.ToolTip1.SetToolTip(Me.btnViewed, "Click to mark Announcement as Viewed")
        Me.btnViewed.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(104, 26)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(137, 28)
        Me.btnOpen.TabIndex = 18
        Me.btnOpen.Text = "Open Link in Browser"
        Me.ToolTip1.SetToolTip(Me.btnOpen, "Click to open Selected Link with default Browser")
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(10, 26)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(88, 28)
        Me.btnCopy.TabIndex = 17
        Me.btnCopy.Text = "Copy Link"
        Me.ToolTip1.SetToolTip(Me.btnCopy, "Click to copy Link to Clipboard.")
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(337, 20)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Click Annoucement Line to view full description, DoubleClick to Open in Browser"
        Me.ToolTip1.SetToolTip(Me.Label1, "Click Annoucement Line to view description and URL\Link, DoubleClick to Open in Br" &
        "owser")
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
        'pnlSearchResults
        '
        Me.pnlSearchResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchResults.BackColor = System.Drawing.Color.LightBlue
        Me.pnlSearchResults.BorderColor = System.Drawing.Color.Black
        Me.pnlSearchResults.Controls.Add(Me.grdAnnounce)
        Me.pnlSearchResults.Controls.Add(Me.rtbDocumentDescription)
        Me.pnlSearchResults.Curvature = 10
        Me.pnlSearchResults.Location = New System.Drawing.Point(3, 58)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSearchResults.Size = New System.Drawing.Size(664, 488)
        Me.pnlSearchResults.TabIndex = 1
        '
        'ucAnnounce
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.pnlSearchParms)
        Me.DoubleBuffered = True
        Me.Name = "ucAnnounce"
        Me.Size = New System.Drawing.Size(670, 546)
        CType(Me.grdAnnounce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchParms.ResumeLayout(False)
        Me.pnlSearchParms.PerformLayout()
        Me.pnlSearchResults.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlSearchParms As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents pnlSearchResults As TELTANORSystem.GUI.Controls.TELTANORPanel
    Friend WithEvents grdAnnounce As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rtbDocumentDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TimerSearch As System.Windows.Forms.Timer
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnViewed As System.Windows.Forms.Button
    Friend WithEvents colAnnounceHelpDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnnounceStartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnnounceEndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colViewed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnnounceLink As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnnounceHelpName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
