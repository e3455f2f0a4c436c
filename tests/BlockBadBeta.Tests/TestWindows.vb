Imports System.IO
Imports Microsoft.Win32

' A stand-in Windows folder of each test's own, given to the program through SystemRoot.
Module TestWindows

    Function NewWindowsFolder() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(root & "/system32/drivers/etc")
        Run("ln", "-s system32 """ & root & "/System32""")
        File.WriteAllText(root & "/system32/drivers/etc/Hosts", "127.0.0.1 localhost" & vbLf)
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "SystemRoot", root)
        Return root
    End Function

    ' One site's lines in Hosts, as frmMain writes them.
    Function Entry(site As String) As String
        Return vbNewLine & "127.0.0.1        " & site & Environment.NewLine
    End Function

    Function Run(program As String, arguments As String) As String
        Dim start As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(start)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Module
