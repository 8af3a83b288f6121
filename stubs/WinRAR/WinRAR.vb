' Stand-in for WinRAR (not WinRAR): "WinRAR.exe X <archive> <folder>" extracts the archive into the
' folder by handing on to bsdtar (Debian's libarchive-tools); run with no arguments it registers
' itself under HKEY_CLASSES_ROOT\WinRAR\Shell\Open\Command, as WinRAR's setup would.
Module WinRAR
    Function Main(ByVal args() As String) As Integer
        If args.Length = 0 Then
            Dim command = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("WinRAR\Shell\Open\Command")
            command.SetValue("", """" & Reflection.Assembly.GetExecutingAssembly().Location & """ ""%1""")
            command.Close()
            Return 0
        End If
        Dim bsdtar = Process.Start("bsdtar", "-xf """ & args(1) & """ -C """ & args(2) & """")
        bsdtar.WaitForExit()
        Return bsdtar.ExitCode
    End Function
End Module
