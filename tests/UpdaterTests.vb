' Runs uPdATER.exe under mono as its users do, in a folder each test owns, and drives its window with
' xdotool. Needs a display (xvfb-run) and stubs/setup.sh run first (hosts, WinRAR stand-in).
Public Class UpdaterTests
    ''' <summary>
    ''' The test build folder: the updater and its System assemblies are copied from here, and the
    ''' archives and Website.exe are served from here.
    ''' </summary>
    Private ReadOnly Output As String = AppDomain.CurrentDomain.BaseDirectory

    Private Function NewAppFolder() As String
        ' A space in the name, as in "Program Files".
        Dim folder = Path.Combine(Path.GetTempPath(), "uPdATER " & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each file In Directory.GetFiles(Output)
            ' StartsWith also catches files such as uPdATER.exe.config that sit beside the
            ' executable.
            If Path.GetFileName(file).StartsWith("uPdATER.exe") OrElse Path.GetFileName(file).StartsWith("System.") Then
                IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
            End If
        Next
        Return folder
    End Function

    Private Function Run(fileName As String, arguments As String, folder As String, Optional registryPath As String = Nothing) As Process
        Dim info As New ProcessStartInfo(fileName, arguments) With {.UseShellExecute = False, .WorkingDirectory = folder}
        ' MONO_IOMAP=all lets Mono match file names case-insensitively and treat backslashes as
        ' separators, so Windows-style paths in the updater resolve on Linux.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        ' MONO_REGISTRY_PATH points Mono's registry emulation at the given folder, so the child
        ' process sees only the keys stored there.
        If registryPath IsNot Nothing Then info.EnvironmentVariables("MONO_REGISTRY_PATH") = registryPath
        Return Process.Start(info)
    End Function

    Private Sub WaitFor(condition As Func(Of Boolean))
        ' Polls every 200 ms and gives up with a TimeoutException after 60 seconds; a condition
        ' already true on the first check returns at once.
        Dim watch = Stopwatch.StartNew()
        While Not condition()
            If watch.Elapsed.TotalSeconds > 60 Then Throw New TimeoutException()
            Threading.Thread.Sleep(200)
        End While
    End Sub

    ' Waits for the updater's window, or one of its controls showing the given text, and returns its id.
    Private Function UpdaterWindow(updater As Process, Optional name As String = "^uPdATER$") As String
        Dim window = ""
        WaitFor(Function()
                    ' The name is a regular expression, so the default anchors match a title of
                    ' exactly uPdATER; the id is passed out through the captured variable.
                    Dim search = Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --pid " & updater.Id & " --name """ & name & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    window = search.StandardOutput.ReadToEnd().Trim()
                    search.WaitForExit()
                    Return window <> ""
                End Function)
        Return window
    End Function

    Private Sub PressKeys(updater As Process, keys As String)
        Dim window = UpdaterWindow(updater)
        ' Waits a second after the window is found before sending keys to it.
        Threading.Thread.Sleep(1000)
        Process.Start("xdotool", "key --window " & window & " " & keys).WaitForExit()
    End Sub

    <Fact>
    Public Sub StartOpensTheUpdaterWindow()
        Dim updater = Run("mono", "uPdATER.exe Pharmacy", NewAppFolder())
        Try
            Assert.NotEqual("", UpdaterWindow(updater))
        Finally
            updater.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub LoadCutsTheWindowCornersRound()
        ' Builds the form in this test process without showing it through Run, so its Region can
        ' be read directly.
        Using form As New uPdATER.UpdateForm()
            form.Show()
            ' A rounded region leaves the top-left pixel outside while the centre stays inside.
            Assert.False(form.Region.IsVisible(0, 0))
            Assert.True(form.Region.IsVisible(form.Width \ 2, form.Height \ 2))
        End Using
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub UpdateDownloadsTheArchiveSetsBillingAsideAndExtractsIt()
        Dim folder = NewAppFolder()
        IO.File.WriteAllText(Path.Combine(folder, "Billing.exe"), "old")
        Dim website = Run("mono", "Website.exe """ & Path.Combine(Output, "Archives") & """", Output)
        Dim updater = Run("mono", "uPdATER.exe Pharmacy", folder)
        Try
            PressKeys(updater, "Return")
            ' Invoice.rdlc appearing marks extraction as under way, and the half-second pause lets
            ' the other files finish before they are compared.
            WaitFor(Function() IO.File.Exists(Path.Combine(folder, "Invoice.rdlc")))
            Threading.Thread.Sleep(500)
            ' The archive chosen by the Pharmacy argument is saved as Billing.rar, and it must
            ' match the served bytes exactly.
            Assert.Equal(IO.File.ReadAllBytes(Path.Combine(Output, "Archives", "Pharmacy.rar")), IO.File.ReadAllBytes(Path.Combine(folder, "Billing.rar")))
            Dim setAside = Directory.GetFiles(folder, "Billing-*.exe")
            ' In Like, each # matches one digit, so the old Billing.exe must be renamed with a
            ' timestamp that ends in AM or PM.
            Assert.True(Path.GetFileName(setAside.Single()) Like "Billing-##-##-####_##_##_[AP]M.exe")
            Assert.Equal("old", IO.File.ReadAllText(setAside.Single()))
            Assert.Equal("#!/bin/sh" & vbLf & "echo Pharmacy" & vbLf, IO.File.ReadAllText(Path.Combine(folder, "Billing.exe")))
            Assert.Equal("<Report>Pharmacy</Report>" & vbLf, IO.File.ReadAllText(Path.Combine(folder, "Invoice.rdlc")))
        Finally
            website.Kill()
            website.WaitForExit()
            updater.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateExtractsAnArchiveSentWithoutItsLength()
        Dim folder = NewAppFolder()
        ' Here the test is the website itself, so it can answer with chunked encoding and no
        ' Content-Length.
        Dim website As New Net.HttpListener
        website.Prefixes.Add("http://*:80/")
        website.Start()
        Dim updater = Run("mono", "uPdATER.exe Restaurant", folder)
        Try
            PressKeys(updater, "Return")
            ' Blocks until the updater sends its request after Return is pressed; the request path
            ' is not checked.
            Dim context = website.GetContext()
            Dim data = IO.File.ReadAllBytes(Path.Combine(Output, "Archives", "Restaurant.rar"))
            context.Response.SendChunked = True
            context.Response.OutputStream.Write(data, 0, data.Length)
            context.Response.Close()
            WaitFor(Function() IO.File.Exists(Path.Combine(folder, "Invoice.rdlc")))
            Threading.Thread.Sleep(500)
            Assert.Equal("<Report>Restaurant</Report>" & vbLf, IO.File.ReadAllText(Path.Combine(folder, "Invoice.rdlc")))
        Finally
            website.Close()
            updater.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateSaysSoWhenWinRARIsMissing()
        Dim folder = NewAppFolder()
        Dim website = Run("mono", "Website.exe """ & Path.Combine(Output, "Archives") & """", Output)
        ' An empty registry of its own for the updater: WinRAR is not registered there.
        Dim updater = Run("mono", "uPdATER.exe Billing", folder, folder)
        Try
            PressKeys(updater, "Return")
            ' The message text becomes the window name searched for, so a match proves the updater
            ' showed it.
            Assert.NotEqual("", UpdaterWindow(updater, "^WinRAR is not installed$"))
        Finally
            website.Kill()
            website.WaitForExit()
            updater.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub NotNowFilesTheArchivesMovesReportsAndStartsBilling()
        Dim folder = NewAppFolder()
        IO.File.WriteAllText(Path.Combine(folder, "Billing.rar"), "billing")
        IO.File.WriteAllText(Path.Combine(folder, "Updater.rar"), "updater")
        IO.File.WriteAllText(Path.Combine(folder, "Invoice.rdlc"), "new")
        Directory.CreateDirectory(Path.Combine(folder, "Reports"))
        IO.File.WriteAllText(Path.Combine(folder, "Reports", "Invoice.rdlc"), "older")
        ' A shell script stands in for Billing.exe and creates the started marker, which shows the
        ' updater launched it.
        IO.File.WriteAllText(Path.Combine(folder, "Billing.exe"), "#!/bin/sh" & vbLf & "touch '" & folder & "/started'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(folder, "Billing.exe") & """").WaitForExit()
        ' Run with no argument; Tab then Return presses the control after the one that has focus
        ' first.
        Dim updater = Run("mono", "uPdATER.exe", folder)
        PressKeys(updater, "Tab Return")
        WaitFor(Function() IO.File.Exists(Path.Combine(folder, "started")))
        ' The updater must exit on its own within 30 seconds after starting Billing.
        Assert.True(updater.WaitForExit(30000))
        For Each name In {"Billing", "Updater"}
            Assert.False(IO.File.Exists(Path.Combine(folder, name & ".rar")))
            ' Each archive must be gone under its plain name and present once under a timestamped
            ' name.
            Assert.True(Path.GetFileName(Directory.GetFiles(folder, name & "-*.rar").Single()) Like name & "-##-##-####_##_##_[AP]M.rar")
        Next
        Assert.False(IO.File.Exists(Path.Combine(folder, "Invoice.rdlc")))
        ' The root Invoice.rdlc replaces the older copy in Reports.
        Assert.Equal("new", IO.File.ReadAllText(Path.Combine(folder, "Reports", "Invoice.rdlc")))
    End Sub
End Class
