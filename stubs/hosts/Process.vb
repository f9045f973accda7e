' Stand-in for Windows' shell opening a web address: under Mono 6.8, Process.Start(url) gives up
' ("Cannot find the specified file") before it tries the xdg-open it finds on PATH. Compiled into
' syreDex.exe when not building on Windows, so the program's unqualified Process.Start calls bind
' here: a web address goes to xdg-open, anything else to the runtime's Process.Start unchanged.
Friend Class Process
    Shared Function Start(ByVal FileName As String, Optional ByVal Arguments As String = "") As System.Diagnostics.Process
        If FileName.Contains("://") OrElse FileName.StartsWith("www.") Then
            Return System.Diagnostics.Process.Start("xdg-open", """" & FileName & """")
        End If
        Return System.Diagnostics.Process.Start(FileName, Arguments)
    End Function
End Class
