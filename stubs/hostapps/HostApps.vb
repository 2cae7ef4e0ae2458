' Stand-in for the programs that ZalnoNia starts, which can't be had here: the default web
' browser, Windows Explorer and the TELTANOR PDF viewer qssnetpdfviewer.exe. setup.sh puts a
' copy under each of their names; a copy records the name it was started under and its
' arguments in the data root's log folder (log/hostapps.log), so a run shows what was asked.
Module HostApps
    Sub Main(ByVal args() As String)
        Dim root As String = Environment.GetEnvironmentVariable("TELTANOR_DATAROOT")
        If String.IsNullOrEmpty(root) Then root = Path.Combine(Path.GetTempPath(), "teltanor")
        Directory.CreateDirectory(Path.Combine(root, "log"))
        File.AppendAllText(Path.Combine(root, "log", "hostapps.log"),
            Path.GetFileName(Reflection.Assembly.GetEntryAssembly.Location) & " " & String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
