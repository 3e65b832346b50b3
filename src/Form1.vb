Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Net
Imports System.IO
''' <summary>
''' Keeps a downloaded block list installed as the Windows hosts file. It lets the user switch
''' blocking on and off, check for program and list updates, and drag the borderless window.
''' Button7's caption ("Enabled" or "Disabled") acts as the live switch state and is mirrored in
''' My.Settings.adblock. The download handlers read that caption to decide whether a fresh list goes
''' straight into the hosts file. On load, version strings fetched from the update and list servers
''' are compared with Application.ProductVersion and My.Settings.db, and a mismatch starts an
''' asynchronous download whose completion handler finishes the work. New lists land in adlist2.db
''' and are then copied over adlist.db, while the earlier hosts file is kept as "hosts" beside the
''' executable for restoring.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Each WebClient has its own completion handler, so the list download reports to the user when
    ''' started from the menu (checkListDownload) and stays silent when started at load
    ''' (startListDownload).
    ''' </summary>
    Dim WithEvents checkListDownload As New WebClient
    Dim WithEvents setupDownload As New WebClient
    Dim WithEvents startListDownload As New WebClient

    ''' <summary>
    ''' Drag state for moving the window by FormMenu; mousex and mousey hold the cursor's offset
    ''' from the form's top-left corner while the button is down.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Keeping the offset rather than the raw position holds the grabbed point under the
        ' cursor: cursor X=500 over Left=420 gives 80, so moving the cursor to 600 sets Left to
        ' 520.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top

    End Sub

    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove

        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If

    End Sub

    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close by the user only hides the form so the tray icon can reopen it; Application.Exit
        ' and other close reasons let the form close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub setupDownload_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles setupDownload.DownloadFileCompleted
        ' A failed or cancelled installer download stops here, and the running version stays open.
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            MsgBox("Error! Please check your internet connection!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Starts the downloaded installer and exits; on a later launch with the first flag set,
        ' Form1_Load deletes Adblockerupdate.exe.
        Process.Start(Application.StartupPath + "\Adblockerupdate.exe")
        My.Settings.Save()
        Application.Exit()
    End Sub


    Private Sub checkListDownload_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles checkListDownload.DownloadFileCompleted
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            ' The list version was stored before the download began, so clearing it makes the next
            ' comparison mismatch and the list is fetched again.
            My.Settings.db = ""
            MsgBox("Error! Please check your internet connection!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            ' adlist.db is replaced only once a finished download exists in adlist2.db, so a
            ' failed download leaves the previous list in place.
            System.IO.File.Copy(Application.StartupPath + "\adlist2.db", Application.StartupPath + "\adlist.db", True)
            System.IO.File.Delete(Application.StartupPath + "\adlist2.db")
            ' A new list reaches the hosts file only while blocking is on; otherwise it waits in
            ' adlist.db until Button7 enables blocking.
            If Button7.Text = "Enabled" Then
                System.IO.File.Copy(Application.StartupPath + "\adlist.db", "C:\Windows\System32\drivers\etc\hosts", True)
            End If
            MsgBox("Telvevik Adblocker's database has been updated!", MsgBoxStyle.Information)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same steps as checkListDownload's handler but without any messages, because it runs from the
    ''' load-time check.
    ''' </summary>
    Private Sub startListDownload_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles startListDownload.DownloadFileCompleted
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            My.Settings.db = ""
            Exit Sub
        End If
        Try
            System.IO.File.Copy(Application.StartupPath + "\adlist2.db", Application.StartupPath + "\adlist.db", True)
            System.IO.File.Delete(Application.StartupPath + "\adlist2.db")
            If Button7.Text = "Enabled" Then
                System.IO.File.Copy(Application.StartupPath + "\adlist.db", "C:\Windows\System32\drivers\etc\hosts", True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Upgrade pulls settings forward from the previously installed version, and runs only when
        ' the leftover installer is found after a self-update.
        If My.Settings.first = True Then
            If System.IO.File.Exists(Application.StartupPath + "\Adblockerupdate.exe") = True Then
                System.IO.File.Delete(Application.StartupPath + "\Adblockerupdate.exe")
                My.Settings.Upgrade()
            End If
        End If

        If My.Settings.first Then
            Try
                If My.Settings.adblock Then
                    ' The current hosts file is saved beside the executable before being
                    ' overwritten, so Button7 can restore it when blocking is turned off.
                    System.IO.File.Copy("C:\Windows\System32\drivers\etc\hosts", Application.StartupPath + "\hosts", True)
                    System.IO.File.Copy(Application.StartupPath + "\adlist.db", "C:\Windows\System32\drivers\etc\hosts", True)
                End If

            Catch ex As Exception

            End Try
            ' first is cleared even when the copies throw, so this install step does not run again
            ' on later launches.
            My.Settings.first = False
        End If

        ' The caption is set from the saved flag because the rest of the form reads Button7.Text
        ' as the switch state.
        If My.Settings.adblock Then
            Button7.Text = "Enabled"
            Label12.Text = "Adblocker is protecting you from:"
            Button7.FlatAppearance.BorderColor = Color.FromArgb(28, 147, 64)
        Else
            Button7.Text = "Disabled"
            Label12.Text = "Adblocker is not protecting you from:"
            Button7.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
        End If


        Dim wc As WebClient
        Dim versionnum As String
        Try
            wc = New WebClient()
            versionnum = wc.DownloadString(My.Settings.updateserver + "xav.txt")
            If Application.ProductVersion <> versionnum Then
                Dim qresult = MsgBox("There is a new Telvevik Adblocker update! Do you wish to update?", MsgBoxStyle.YesNo, "New program update!")
                If qresult = MsgBoxResult.Yes Then
                    setupDownload.DownloadFileAsync(New Uri(My.Settings.updateserver + "telvevik-adblocker-setup.exe"), Application.StartupPath + "\Adblockerupdate.exe")
                    ' Returning skips the list check; the app exits once the installer download
                    ' completes.
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox("Error! Please check your internet connection!", MsgBoxStyle.Exclamation)
        End Try

        Try
            Dim wcn As WebClient
            Dim versionnumn As String
            wcn = New WebClient()
            versionnumn = wcn.DownloadString(My.Settings.listserver + "adv.txt")
            ' The new version is stored before the download finishes; the completion handler
            ' resets it to empty if the download fails.
            If My.Settings.db <> versionnumn Then
                My.Settings.db = versionnumn
                startListDownload.DownloadFileAsync(New Uri(My.Settings.listserver + "addatabase.txt"), Application.StartupPath + "\adlist2.db")
            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        My.Settings.Save()
        Application.Exit()
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click


        Try
            Dim wc As WebClient
            Dim versionnum As String
            wc = New WebClient()
            versionnum = wc.DownloadString(My.Settings.updateserver + "xav.txt")
            ' Same version comparison as in Form1_Load, but a matching version falls through
            ' without a message and the list check reports its result.
            If Application.ProductVersion = versionnum Then
            Else
                Dim qresult = MsgBox("There is a new Telvevik Adblocker update! Do you wish to update?", MsgBoxStyle.YesNo, "New program update!")
                If qresult = MsgBoxResult.Yes Then
                    setupDownload.DownloadFileAsync(New Uri(My.Settings.updateserver + "telvevik-adblocker-setup.exe"), Application.StartupPath + "\Adblockerupdate.exe")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox("Error! Please check your internet connection!", MsgBoxStyle.Exclamation)
        End Try

        Try
            Dim wcn As WebClient
            Dim versionnumn As String
            wcn = New WebClient()
            versionnumn = wcn.DownloadString(My.Settings.listserver + "adv.txt")
            ' Matching list versions report that the list is current; otherwise checkListDownload
            ' fetches it and shows its own message when done.
            If My.Settings.db = versionnumn Then
                MsgBox("Telvevik Adblocker is updated!", MsgBoxStyle.Information)
            Else
                My.Settings.db = versionnumn
                checkListDownload.DownloadFileAsync(New Uri(My.Settings.listserver + "addatabase.txt"), Application.StartupPath + "\adlist2.db")
            End If


        Catch ex As Exception
            MsgBox("Error! Please check your internet connection!", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Me.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Form3.Show()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Try
            ' Enabling saves the current hosts file and then installs adlist.db; disabling copies
            ' the saved file back. The caption, colour and setting change only after the copies
            ' succeed, so a failed copy leaves the state unchanged and shows the exception text.
            If Button7.Text = "Disabled" Then
                System.IO.File.Copy("C:\Windows\System32\drivers\etc\hosts", Application.StartupPath + "\hosts", True)
                System.IO.File.Copy(Application.StartupPath + "\adlist.db", "C:\Windows\System32\drivers\etc\hosts", True)
                Button7.Text = "Enabled"
                Button7.FlatAppearance.BorderColor = Color.FromArgb(28, 147, 64)
                Label12.Text = "Adblocker is protecting you from:"
                My.Settings.adblock = True
            ElseIf Button7.Text = "Enabled" Then
                System.IO.File.Copy(Application.StartupPath + "\hosts", "C:\Windows\System32\drivers\etc\hosts", True)
                Button7.Text = "Disabled"
                Button7.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
                Label12.Text = "Adblocker is not protecting you from:"
                My.Settings.adblock = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

End Class
