''' <summary>
''' Downloads the latest archive for the product named on the command line and installs it next to
''' the running program, then relaunches that program when the form closes. Load pings the download
''' site, then GitHub, to pick the archive URL and a source label, storing them in remoteUri and
''' SourceMsg. DownloadStart and the download event handler read both fields, so Load must run
''' first. When the download completes, the current executable is renamed aside and the archive is
''' extracted into the startup folder. On close, leftover archives get timestamped names, report
''' files are moved and the executable is started again.
''' </summary>
Public Class UpdateForm
	''' <summary>
	''' The default holds only until Load replaces it with the command-line text.
	''' </summary>
	Public Shared SoftwareType As String = "Billing"
	Public WithEvents downloader As Net.WebClient
    Public remoteUri As String
	Public SourceMsg As String = ""

	''' <summary>
	''' A failed ping and a thrown exception both come back as False, so callers see only a Boolean.
	''' </summary>
	Public Function HaveInternetConnection() As Boolean
		Try
			Return My.Computer.Network.Ping("www.google.com")
		Catch
			Return False
		End Try
	End Function
	Public Function WebSiteActiveStatus() As Boolean
		Try
			Return My.Computer.Network.Ping("www.solvotor.example")
		Catch
			Return False
		End Try
	End Function
	Public Function GitHubActiveStatus() As Boolean
		Try
			Return My.Computer.Network.Ping("www.GitHub.com")
		Catch
			Return False
		End Try
	End Function




	Private Sub UpdateForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Try
			reShape(Me, 20)
			' Command() returns the whole argument string. The comparisons below trim it and
			' uppercase it, so " pharmacy " selects the Pharmacy archive, and anything else,
			' including an empty string, selects Billing.
			SoftwareType = Microsoft.VisualBasic.Command()
			' The download site is preferred and GitHub is the second choice. When neither
			' answers, the download-site URLs are still used, so remoteUri is set in all three
			' branches.
			If WebSiteActiveStatus() = True Then
				SourceMsg = " from Solvotor.example "
				btn_SiteLink.Text = "www.solvotor.example/download"
				If Trim(UCase(SoftwareType)) = "RESTAURANT" Then
					remoteUri = "http://www.solvotor.example/download/file?name=Restaurant.rar"
				ElseIf Trim(UCase(SoftwareType)) = "PHARMACY" Then
					remoteUri = "http://www.solvotor.example/download/file?name=Pharmacy.rar"
				Else
					remoteUri = "http://www.solvotor.example/download/file?name=Billing.rar"
				End If

			ElseIf GitHubActiveStatus() = True Then
				btn_SiteLink.Text = "www.github.com/Solvotor"
				SourceMsg = " from GitHub.com "
				If Trim(UCase(SoftwareType)) = "RESTAURANT" Then
					remoteUri = "https://raw.githubusercontent.com/SolvoTor/LatestFile/main/Restaurant.rar"
				ElseIf Trim(UCase(SoftwareType)) = "PHARMACY" Then
					remoteUri = "https://raw.githubusercontent.com/SolvoTor/LatestFile/main/Pharmacy.rar"
				Else
					remoteUri = "https://raw.githubusercontent.com/SolvoTor/LatestFile/main/Billing.rar"
				End If

			Else
				SourceMsg = " from Solvotor.example "
				btn_SiteLink.Text = "www.solvotor.example/download"
				If Trim(UCase(SoftwareType)) = "RESTAURANT" Then
					remoteUri = "http://www.solvotor.example/download/file?name=Restaurant.rar"
				ElseIf Trim(UCase(SoftwareType)) = "PHARMACY" Then
					remoteUri = "http://www.solvotor.example/download/file?name=Pharmacy.rar"
				Else
					remoteUri = "http://www.solvotor.example/download/file?name=Billing.rar"
				End If
			End If
			' This check runs after the URL is chosen, so the URL is set even when offline, and
			' the update button is left enabled.
			If HaveInternetConnection() = False Then
				lbl_Msg.Text = "No Internet Access"
				btn_Update.Enabled = True
				Exit Sub
			End If
		Catch ex As Exception
		End Try
	End Sub

	Public Sub DownloadStart()

		If HaveInternetConnection() = False Then
			lbl_Msg.Text = "No Internet Access"
			btn_Update.Enabled = True
			Exit Sub
		End If
		Try
			' Every product's archive is saved as Billing.rar, and the completion handler reads it
			' back under that same name.
			Dim local As String = IO.Path.Combine(Application.StartupPath, "Billing.rar")
			lbl_Msg.Cursor = Cursors.Default
			lbl_Msg.Text = "Initializing" & SourceMsg
			Me.ProgressBar1.Visible = True

			' This sets a process-wide setting, so it affects every later connection made through
			' ServicePointManager.
			System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12 Or Net.SecurityProtocolType.Ssl3
			' Assigning a new client to the WithEvents field moves the Handles wiring over to this
			' instance.
			downloader = New Net.WebClient
			downloader.DownloadFileAsync(New Uri(remoteUri), local)
		Catch ex As Exception
			lbl_Msg.Text = ex.Message
		End Try
	End Sub

	''' <summary>
	''' The progress and completion events share this handler, and the runtime type of e decides
	''' which case runs. Events that arrive after the label reads "successfully", or while the
	''' button text contains "STOP", are ignored.
	''' </summary>
	Private Sub downloader_DownloadProgressChanged(sender As Object, e As Object) Handles downloader.DownloadProgressChanged, downloader.DownloadFileCompleted
		Try
			If InStr(Trim(UCase(lbl_Msg.Text)), "SUCCESSFULLY") > 0 Or InStr(Trim(UCase(btn_Update.Text)), "STOP") > 0 Then
				Exit Sub
			End If
			If TypeOf e Is Net.DownloadProgressChangedEventArgs Then
				' For example, 42 percent sets the bar to 42 and the label to "Downloading", the
				' source and "42%".
				Me.ProgressBar1.Value = e.ProgressPercentage
				lbl_Msg.Text = "Downloading " & SourceMsg & e.ProgressPercentage.ToString & "%"
			ElseIf e.Error IsNot Nothing Then
				lbl_Msg.Text = e.Error.Message
			Else
				Dim Path As String = Application.StartupPath
				Dim RarFilePath As String = IO.Path.Combine(Trim(Path), "Billing.rar")
				lbl_Msg.Text = "Download Successfully" & SourceMsg
				downloader.Dispose()
				' The pattern gives day-month-year, then the hour on a 12-hour clock, the minutes
				' and an AM/PM marker.
				Dim TimeStamp = Format(Now, "dd-MM-yyyy_hh_mm_tt")
				lbl_Msg.Text = "Installing....." & SoftwareType & SourceMsg
				' The old executable is renamed before extraction so the archive can write a fresh
				' Billing.exe, and the old copy stays under its timestamped name.
				If My.Computer.FileSystem.FileExists(Path & "\Billing.exe") = True Then
					My.Computer.FileSystem.RenameFile(Path & "\Billing.exe", "Billing-" & TimeStamp & ".exe")
					lbl_Msg.Text = "Renamed"
				End If

				UnRar(Path, RarFilePath)
				lbl_Msg.Text = "Updated Successfully" & SourceMsg

			End If


		Catch ex As Exception
			lbl_Msg.Text = ex.Message
		End Try
	End Sub

	Private Sub btn_Update_Click(sender As Object, e As EventArgs) Handles btn_Update.Click
		btn_Update.Enabled = False
		DownloadStart()
	End Sub

	Private Sub UpdateForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
		Try
			Dim TimeStamp As String = Format(Now, "dd-MM-yyyy_hh_mm_tt")
			' Because of the ElseIf chain, only the first of the three product archives found is
			' renamed. The Updater archive is checked on its own.
			If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Billing.rar") = True Then
				My.Computer.FileSystem.RenameFile(Application.StartupPath & "\Billing.rar", "Billing-" & TimeStamp & ".rar")
			ElseIf My.Computer.FileSystem.FileExists(Application.StartupPath & "\Pharmacy.rar") = True Then
				My.Computer.FileSystem.RenameFile(Application.StartupPath & "\Pharmacy.rar", "Pharmacy-" & TimeStamp & ".rar")
			ElseIf My.Computer.FileSystem.FileExists(Application.StartupPath & "\Restaurant.rar") = True Then
				My.Computer.FileSystem.RenameFile(Application.StartupPath & "\Restaurant.rar", "Restaurant-" & TimeStamp & ".rar")
			End If
			If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Updater.rar") = True Then
				My.Computer.FileSystem.RenameFile(Application.StartupPath & "\Updater.rar", "Updater-" & TimeStamp & ".rar")
			End If
			' Reports are moved before the relaunch, so the restarted program finds them in the
			' Reports folder.
			MoveReportsFilesToReportsFolder()
			If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Billing.exe") = True Then
				Process.Start(Trim(Application.StartupPath) & "\Billing.exe")
			End If

		Catch ex As Exception
		End Try
	End Sub

	Private Sub MoveReportsFilesToReportsFolder()
		' Any file whose lowercased name contains ".rdlc" is moved. An existing copy in Reports is
		' deleted first because File.Move throws when the target exists.
		For Each File In System.IO.Directory.GetFiles(Application.StartupPath)
			If InStr(File.ToLower, ".rdlc") > 0 Then
				Dim strFileName As String = System.IO.Path.GetFileName(File)
				Dim strPathName As String = System.IO.Path.Combine(Application.StartupPath & "/Reports/", strFileName)
				If IO.File.Exists(strPathName) Then
					IO.File.Delete(strPathName)
				End If
				System.IO.File.Move(File, strPathName)
			End If
		Next
	End Sub

	Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click

		Me.Close()
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		Me.Close()
	End Sub

	Private Sub btn_SiteLink_Click(sender As Object, e As EventArgs) Handles btn_SiteLink.Click
		' The site is pinged again on each click rather than reusing the choice made at Load. The
		' GitHub fallback always opens the Billing archive.
		If WebSiteActiveStatus() = True Then
			Process.Start("http://solvotor.example/download")
		Else
			Process.Start("https://raw.githubusercontent.com/SolvoTor/LatestFile/main/Billing.rar")
		End If
	End Sub
End Class
