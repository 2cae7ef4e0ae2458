''' <summary>
''' A small window that shows WaitMessage while the main form is being loaded.
''' </summary>
Public Class frmWait
    Inherits System.Windows.Forms.Form

    Private lblWaitMessage As New System.Windows.Forms.Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Me.Text = "ZalnoNia"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(lblWaitMessage)
    End Sub

    Public Property WaitMessage As String
        Get
            Return lblWaitMessage.Text
        End Get
        Set(ByVal value As String)
            lblWaitMessage.Text = value
        End Set
    End Property

End Class
