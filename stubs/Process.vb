' Stand-in for the shell start of System.Diagnostics.Process (UseShellExecute), by which the
' program opens its help page, home page and licence page. Mono 6.8 looks up the desktop's opener
' (xdg-open) for a web address or document but never runs it, so every such Start fails with
' "Cannot find the specified file". The program only creates a Process, sets StartInfo.FileName
' and calls Start(). Elsewhere than Windows this hands the name to xdg-open (Debian's xdg-utils),
' with the program's backslashes turned into slashes; on Windows the shell start runs as before.
' Compiled into the program, this type wins over System's, as the OleDb stand-ins do.
Namespace Global.System.Diagnostics

    Friend Class Process
        Public ReadOnly StartInfo As New ProcessStartInfo()

        Public Sub Start()
            Dim psi As ProcessStartInfo = StartInfo
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                psi = New ProcessStartInfo("xdg-open", """" & StartInfo.FileName.Replace("\", "/") & """")
                psi.UseShellExecute = False
            End If
            Type.GetType("System.Diagnostics.Process, System").GetMethod("Start", New Type() {GetType(ProcessStartInfo)}).Invoke(Nothing, New Object() {psi})
        End Sub
    End Class

End Namespace
