' Stand-in for the shell opening a web address, built in off Windows only (see
' src/ClearPrintQueue.vbproj): Debian's Mono 6.8 cannot shell-execute a URL. The form's unqualified
' Process.Start(url) calls resolve here and hand the address to the xdg-open found on PATH
' (stubs/xdg-open plays the browser).
Public Class Process

    Public Shared Function Start(ByVal url As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start("xdg-open", url)
    End Function

End Class
