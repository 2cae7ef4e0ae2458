' Stand-in for the vendor framework's TELTANORNetBase helpers: the status strip, the form
' printer, the exception manager and the core routines.
Namespace TELTANORNetBase

    ''' <summary>A status strip at the bottom of a form with the panels SetUpStatusStrips asks for.</summary>
    Public Class TELTANORStatusStripManager
        Private ReadOnly _Owner As Form
        Private ReadOnly _Strip As New StatusStrip
        Private ReadOnly _Message As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _Usersec As New ToolStripStatusLabel
        Private ReadOnly _Progress As New ToolStripProgressBar With {.Visible = False}
        Private ReadOnly _DataAccessMode As New ToolStripStatusLabel

        Public Sub New(ByVal owner As Form)
            _Owner = owner
        End Sub

        Public ReadOnly Property ProgressbarPanel As ToolStripProgressBar
            Get
                Return _Progress
            End Get
        End Property

        Public ReadOnly Property DataAccessModePanel As ToolStripStatusLabel
            Get
                Return _DataAccessMode
            End Get
        End Property

        ''' <summary>Adds the chosen panels: message, usersec string, progress, data access mode, user, server, date, program, version.</summary>
        Public Sub SetUpStatusStrips(ByVal showMessage As Boolean, ByVal showUsersec As Boolean, ByVal showProgress As Boolean, ByVal showDataAccessMode As Boolean,
                                     ByVal showUser As Boolean, ByVal showServer As Boolean, ByVal showDate As Boolean, ByVal showProgram As Boolean, ByVal showVersion As Boolean,
                                     ByVal mode As ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode, ByVal formMode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE)
            If showMessage Then _Strip.Items.Add(_Message)
            If showUsersec Then _Strip.Items.Add(_Usersec)
            If showProgress Then _Strip.Items.Add(_Progress)
            _DataAccessMode.Text = formMode.ToString
            If showDataAccessMode Then _Strip.Items.Add(_DataAccessMode)
            If showUser Then _Strip.Items.Add(New ToolStripStatusLabel(TELTANORClass.UserName))
            If showServer Then _Strip.Items.Add(New ToolStripStatusLabel(TELTANORClass.Server & ":" & TELTANORClass.Port))
            If showDate Then _Strip.Items.Add(New ToolStripStatusLabel(Today.ToShortDateString))
            If showProgram Then _Strip.Items.Add(New ToolStripStatusLabel(ApplicationFriendlyName))
            If showVersion Then _Strip.Items.Add(New ToolStripStatusLabel(Application.ProductVersion))
            _Strip.Enabled = mode = ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.Active
            _Owner.Controls.Add(_Strip)
        End Sub

        Public Sub setProgress(ByVal progress As Integer)
            _Progress.Value = Math.Max(_Progress.Minimum, Math.Min(_Progress.Maximum, progress))
        End Sub

        Public Sub setStatusMessage(ByVal message As String)
            _Message.Text = If(message, "")
        End Sub

        Public Sub setUsersecString(ByVal text As String)
            _Usersec.Text = text
        End Sub
    End Class

    ''' <summary>There is no printer here: the form's picture, taken from the screen, is saved in the QCC user folder instead.</summary>
    Public Class TELTANORFormPrinter
        Public Shared Sub PrintForm(ByVal theForm As Form, ByVal landscape As Boolean, ByVal fitToPage As Boolean)
            Directory.CreateDirectory(TELTANORPathDataQCCUser)
            Dim fileName As String = Path.Combine(TELTANORPathDataQCCUser, theForm.Name & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".png")
            Using picture As New Bitmap(theForm.Width, theForm.Height)
                Using screen As Graphics = Graphics.FromImage(picture)
                    screen.CopyFromScreen(theForm.Bounds.Location, Point.Empty, theForm.Size)
                End Using
                picture.Save(fileName, Imaging.ImageFormat.Png)
            End Using
            GUI.GlobalDialogs.MessageBox.Show("The screen was printed to " & fileName, "Print Screen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub
    End Class

    ''' <summary>Logs exceptions in the data root's log folder and tells the user.</summary>
    Public Class TELTANORExceptionManager
        Public Shared Function GetExceptionDetail(ByVal ex As Exception) As String
            Return ex.GetType.FullName & ": " & ex.Message & vbCrLf & ex.StackTrace
        End Function

        Public Shared Sub LogException(ByVal ex As Exception, ByVal showMessage As Boolean)
            Directory.CreateDirectory(Path.Combine(TELTANORPathDataRoot, "log"))
            File.AppendAllText(Path.Combine(TELTANORPathDataRoot, "log", "exceptions.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & GetExceptionDetail(ex) & vbCrLf)
            If showMessage Then GUI.GlobalDialogs.MessageBox.Show(ex.Message, ApplicationFriendlyName & " - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>There is no mail server: the message it would send is written to the log folder.</summary>
        Public Shared Sub EmailException(ByVal ex As Exception)
            Directory.CreateDirectory(Path.Combine(TELTANORPathDataRoot, "log"))
            File.WriteAllText(Path.Combine(TELTANORPathDataRoot, "log", "exception_mail_" & Now.ToString("yyyyMMdd_HHmmss") & ".txt"),
                "Subject: " & ApplicationFriendlyName & " exception for " & TELTANORClass.UserName & " (CID " & TELTANORClass.CID & ")" & vbCrLf & vbCrLf & GetExceptionDetail(ex))
        End Sub

        Public Shared Sub TELTANORUnhandledApplicationExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            LogException(CType(e.ExceptionObject, Exception), True)
        End Sub

        Public Shared Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            LogException(e.Exception, True)
        End Sub
    End Class

    Public Module CoreRoutines
        ''' <summary>Keeps a form at least the given size and its top-left corner on the screen.</summary>
        Public Sub ValidateFormSizing(ByVal theForm As Form, ByVal minWidth As Integer, ByVal minHeight As Integer, ByVal p4 As Integer, ByVal p5 As Integer, ByVal p6 As Integer, ByVal p7 As Integer, ByVal p8 As Integer, ByVal p9 As Integer)
            If theForm.WindowState <> FormWindowState.Normal Then Exit Sub
            If theForm.Width < minWidth Then theForm.Width = minWidth
            If theForm.Height < minHeight Then theForm.Height = minHeight
            Dim area As Rectangle = Screen.FromControl(theForm).WorkingArea
            theForm.Left = Math.Max(area.Left, Math.Min(theForm.Left, area.Right - 50))
            theForm.Top = Math.Max(area.Top, Math.Min(theForm.Top, area.Bottom - 50))
        End Sub

        ''' <summary>The value cut or padded with padChar to length; Nothing counts as "".</summary>
        Public Function GetFixedLengthString(ByVal value As String, ByVal length As Integer, ByVal padChar As Char, ByVal padRight As Boolean) As String
            value = If(value, "")
            If value.Length > length Then Return value.Substring(0, length)
            If padRight Then Return value.PadRight(length, padChar)
            Return value.PadLeft(length, padChar)
        End Function

        Public Sub SetupFormCaption(ByVal theForm As Form, ByVal title As String, ByVal user As String, ByVal system As String)
            theForm.Text = title & If(user.Trim.Length > 0, " - " & user.Trim, "") & " [" & system & "]"
        End Sub
    End Module

End Namespace
