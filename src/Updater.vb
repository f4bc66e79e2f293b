Imports System.Net

Public Class Updater

    ''' <summary>
    ''' Each character read from the version file is shifted down by this many character codes. For
    ''' example, a stored code of 79 becomes 49, the digit "1".
    ''' </summary>
    Dim EncryptionFactor As Integer = 30
    Dim CurrentVersion As String
    Dim NewVersion As String
    ''' <summary>
    ''' The download-completed handler sets this to 1, and the timer polls it so the downloaded
    ''' installer is launched only once the file is fully written.
    ''' </summary>
    Dim UpdateDone As Integer = 0

    ''' <summary>
    ''' Builds CurrentVersion by subtracting EncryptionFactor from every character of conf_check in
    ''' the current directory. A missing or unreadable file lands in the catch and leaves the label
    ''' empty.
    ''' </summary>
    Public Sub Decrypt()

        Try

            LabelCurrentVersion.Text = ""
            Dim EncryptedVersion As String = My.Computer.FileSystem.ReadAllText(My.Computer.FileSystem.CurrentDirectory + "\conf_check")

            For Each T As String In EncryptedVersion
                Me.CurrentVersion += Chr(Asc(T) - Me.EncryptionFactor)

            Next

            LabelCurrentVersion.Text = CurrentVersion

        Catch ex As Exception

            MsgBox("Invalid data! - Error 908", MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Navigate returns before the page loads, so Decrypt finishes on this UI thread before
    ''' DocumentCompleted fires. CurrentVersion is therefore set before CheckVersion compares it.
    ''' </summary>
    Private Sub Updater_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        System.Diagnostics.Process.Start("rundll32.exe", "InetCpl.cpl,ClearMyTracksByProcess 8")
        WebBrowser1.Navigate("https://www.updates.example/sharez/app/version.html")
        WebBrowser1.Refresh(WebBrowserRefreshOption.Completely)
        WebBrowser1.Navigate("https://www.updates.example/sharez/app/version.html")
        Decrypt()
        TimerCheckDownload.Start()

    End Sub

    Public WithEvents download As System.Net.WebClient

    ''' <summary>
    ''' Equal strings mean the installed program is current, so it is started. Any difference,
    ''' including an empty page value, starts an asynchronous download of update.exe, whose progress
    ''' and completion arrive through the download handlers.
    ''' </summary>
    Public Sub CheckVersion()

        If Me.CurrentVersion = Me.NewVersion Then

            MsgBox("You have the latest update!", MsgBoxStyle.Information)

            Try
                Process.Start(My.Computer.FileSystem.CurrentDirectory + "\Sharez.exe")
                Me.Close()

            Catch ex As Exception

                MsgBox("Sharez not found! - Error 910", MsgBoxStyle.Critical)
                Me.Close()

            End Try

        Else

            Try

                download = New System.Net.WebClient
                download.DownloadFileAsync(New Uri("https://www.updates.example/sharez/app/update.exe"), My.Computer.FileSystem.CurrentDirectory + "\update.exe")

            Catch ex As Exception

                MsgBox("Server failed! - Error 906", MsgBoxStyle.Critical)
                TimerCheckDownload.Stop()
                Me.Close()

            End Try

        End If

    End Sub

    Private Sub download_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles download.DownloadProgressChanged

        ProgressBar1.Value = e.ProgressPercentage

    End Sub

    Private Sub download_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles download.DownloadFileCompleted

        ' A cancelled or failed download leaves UpdateDone at 0 and closes the form, so the timer
        ' never launches a partial file.
        If e.Cancelled OrElse e.Error IsNot Nothing Then

            MsgBox("Server failed! - Error 906", MsgBoxStyle.Critical)
            TimerCheckDownload.Stop()
            Me.Close()
            Return

        End If

        UpdateDone = 1

    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        Try

            ' If no element has id "version", GetElementById returns Nothing and this call throws,
            ' which routes to the catch below.
            NewVersion = WebBrowser1.Document.GetElementById("version").GetAttribute("value")
            LabelNewVersion.Text = NewVersion
            CheckVersion()

        Catch ex As Exception

            MsgBox("Can't contact update server! - Error 907", MsgBoxStyle.Critical)
            TimerCheckDownload.Stop()
            Me.Close()

        End Try

    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The download finishes independently of the UI, so this tick checks the flag. The form closes
    ''' right after update.exe is started.
    ''' </summary>
    Private Sub TimerCheckDownload_Tick(sender As Object, e As EventArgs) Handles TimerCheckDownload.Tick

        If UpdateDone = 1 Then

            Try

                Process.Start(My.Computer.FileSystem.CurrentDirectory + "\update.exe")
                Me.Close()
                UpdateDone = 0

            Catch ex As Exception

                MsgBox("Can't find file or corrupt! - Error 909", MsgBoxStyle.Critical)
                Me.Close()

            End Try

        End If

    End Sub
End Class
