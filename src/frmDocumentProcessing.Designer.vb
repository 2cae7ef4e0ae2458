<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentProcessing
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.pbDownloadProgress = New System.Windows.Forms.ProgressBar()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.lblDownloaded = New System.Windows.Forms.Label()
        Me.lblSaveFileTo = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pbDownloadProgress
        '
        Me.pbDownloadProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbDownloadProgress.Location = New System.Drawing.Point(0, 62)
        Me.pbDownloadProgress.Name = "pbDownloadProgress"
        Me.pbDownloadProgress.Size = New System.Drawing.Size(731, 23)
        Me.pbDownloadProgress.TabIndex = 3
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'lblDownloaded
        '
        Me.lblDownloaded.Location = New System.Drawing.Point(4, 6)
        Me.lblDownloaded.Name = "lblDownloaded"
        Me.lblDownloaded.Size = New System.Drawing.Size(653, 22)
        Me.lblDownloaded.TabIndex = 6
        Me.lblDownloaded.Text = "Initializing Download..."
        '
        'lblSaveFileTo
        '
        Me.lblSaveFileTo.Location = New System.Drawing.Point(4, 31)
        Me.lblSaveFileTo.Name = "lblSaveFileTo"
        Me.lblSaveFileTo.Size = New System.Drawing.Size(653, 26)
        Me.lblSaveFileTo.TabIndex = 8
        Me.lblSaveFileTo.Text = "Save to:"
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(663, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 56)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel Download"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmDocumentProcessing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 85)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblSaveFileTo)
        Me.Controls.Add(Me.lblDownloaded)
        Me.Controls.Add(Me.pbDownloadProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmDocumentProcessing"
        Me.Text = "Download"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbDownloadProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblDownloaded As System.Windows.Forms.Label
    Friend WithEvents lblSaveFileTo As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
