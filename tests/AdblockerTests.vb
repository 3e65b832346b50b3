Imports System.Drawing
Imports adblocker

' One test a job of ../shared/jobs.md, through Form1 as the program creates and loads it.
Public Class AdblockerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test and disposes it afterwards, so every
    ''' test gets a fresh Layout with its own folder, server and settings.
    ''' </summary>
    Private ReadOnly layout As New Layout
    ''' <summary>
    ''' Field initializers run in declaration order, so this reads the list that Layout's
    ''' constructor has just copied into the startup folder; tests compare hosts contents against
    ''' this text.
    ''' </summary>
    Private ReadOnly list As String = File.ReadAllText(Layout.StartupFile("adlist.db"))

    Public Sub Dispose() Implements IDisposable.Dispose
        layout.Dispose()
    End Sub

    ''' <summary>
    ''' Showing the form raises its Load event, so everything Form1 does at start happens here;
    ''' callers must be inside layout.Run so that the form lives on the thread whose message boxes
    ''' get answered.
    ''' </summary>
    Private Shared Function Loaded() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Runs once for each InlineData row: the saved adblock setting decides the button text, label
    ''' and border colour, while the tray menu is expected to be the same in both cases.
    ''' </summary>
    <Theory>
    <InlineData(True, "Enabled", "Adblocker is protecting you from:", 28, 147, 64)>
    <InlineData(False, "Disabled", "Adblocker is not protecting you from:", 226, 63, 63)>
    Public Sub StartShowsTheStatusAndTheTrayMenu(adblock As Boolean, button As String, label As String, r As Integer, g As Integer, b As Integer)
        ' Set before Run so that Form1 reads the value while it loads.
        adblocker.My.Settings.adblock = adblock
        layout.Run(Sub()
                       Dim form = Loaded()
                       Assert.Equal(button, form.Button7.Text)
                       Assert.Equal(label, form.Label12.Text)
                       ' Colours are compared as ARGB integers because Color equality also
                       ' compares whether a colour is named, so equal values could still differ.
                       Assert.Equal(Color.FromArgb(r, g, b).ToArgb(), form.Button7.FlatAppearance.BorderColor.ToArgb())
                       Assert.Equal({"Open", "Check for updates", "About", "Close"}, form.NotifyIcon1.ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                   End Sub)
        ' With the default served versions, a normal start must raise no message box at all.
        Assert.Empty(layout.Messages)
    End Sub

    <Fact>
    Public Sub FirstStartBacksUpTheHostsFileAndInstallsTheList()
        ' first = True sends Form1 down its first-start path, and the left-over
        ' Adblockerupdate.exe checks that this start removes an earlier update download.
        adblocker.My.Settings.first = True
        File.WriteAllText(Layout.StartupFile("Adblockerupdate.exe"), "left over")
        layout.Run(Sub() Loaded())
        Assert.False(File.Exists(Layout.StartupFile("Adblockerupdate.exe")))
        ' The user's own hosts text must be kept as a copy named hosts beside the program before
        ' the list replaces the system hosts file.
        Assert.Equal(Layout.Original, File.ReadAllText(Layout.StartupFile("hosts")))
        Assert.Equal(list, File.ReadAllText(layout.Hosts))
        ' The flag is expected to be cleared, so a later start does not take the backup again.
        Assert.False(adblocker.My.Settings.first)
    End Sub

    <Fact>
    Public Sub ButtonTogglesBlockingAndShowsAFailure()
        adblocker.My.Settings.adblock = False
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' The first click turns blocking on: the list goes into the hosts file, and
                       ' the backup stays untouched.
                       form.Button7.PerformClick()
                       Assert.Equal(list, File.ReadAllText(layout.Hosts))
                       Assert.Equal(Layout.Original, File.ReadAllText(Layout.StartupFile("hosts")))
                       Assert.True(adblocker.My.Settings.adblock)
                       ' The second click turns blocking off by copying the backup back into the
                       ' hosts file.
                       form.Button7.PerformClick()
                       Assert.Equal(Layout.Original, File.ReadAllText(layout.Hosts))
                       Assert.Equal("Disabled", form.Button7.Text)
                       Assert.False(adblocker.My.Settings.adblock)
                       ' With adlist.db gone, turning blocking on must fail: the button stays
                       ' Disabled, and one message box naming the file is expected.
                       File.Delete(Layout.StartupFile("adlist.db"))
                       form.Button7.PerformClick()
                       Assert.Equal("Disabled", form.Button7.Text)
                   End Sub)
        ' Assert.Single also proves that the two earlier clicks raised no message box.
        Assert.Contains("adlist.db", Assert.Single(layout.Messages))
    End Sub

    <Fact>
    Public Sub TrayMenuOpensAboutAndCloses()
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' Hiding the window first shows that Open brings it back, rather than it
                       ' simply having stayed visible.
                       form.Hide()
                       form.OpenToolStripMenuItem.PerformClick()
                       Assert.True(form.Visible)
                       form.AboutToolStripMenuItem.PerformClick()
                       ' About opens as a separate Form3, which Run's cleanup disposes afterwards.
                       Dim about = Application.OpenForms.OfType(Of Form3).Single()
                       Assert.Equal("Version 1.0.0.0", about.Label2.Text)
                       ' This changed setting must be written to disk by Close; Reload after Run
                       ' rereads the saved file and would otherwise return the old value.
                       adblocker.My.Settings.db = "saved"
                       form.CloseToolStripMenuItem.PerformClick()
                       ' Close is expected to end the whole application and leave no forms open.
                       Assert.Empty(Application.OpenForms)
                   End Sub)
        adblocker.My.Settings.Reload()
        Assert.Equal("saved", adblocker.My.Settings.db)
    End Sub

    <Fact>
    Public Sub UserCloseHidesTheWindowToTheTray()
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' Clicking Button1 must only hide the form, not dispose it, so that Open in
                       ' the tray menu can show it again.
                       form.Button1.PerformClick()
                       Assert.False(form.Visible)
                       Assert.False(form.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheckAsksAndReportsAnUnreachableServer()
        layout.Serve("download/xav.txt", "1.0.0.1")
        layout.Reply = "No"
        layout.Run(Sub() Loaded())
        ' Nothing is expected to listen on port 1 of loopback, so the second start's version check
        ' fails and reports the error, which is answered with OK.
        adblocker.My.Settings.Item("updateserver") = "http://127.0.0.1:1/"
        layout.Reply = "OK"
        layout.Run(Sub() Loaded())
        ' Both boxes come in order, one from each start, and nothing else may appear.
        Assert.Equal({"There is a new Telvevik Adblocker update! Do you wish to update?", "Error! Please check your internet connection!"}, layout.Messages)
    End Sub

    <Fact>
    Public Sub YesDownloadsAndStartsTheSetup()
        ' No setup file is served yet, so answering Yes leads to a failed download and an error
        ' box.
        layout.Serve("download/xav.txt", "1.0.0.1")
        layout.Reply = "Yes"
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' Reply is switched after loading, so the question gets Yes and the
                       ' following error box gets OK.
                       layout.Reply = "OK"
                       Layout.PumpUntil(Function() layout.Messages.Count = 2)
                       ' After a failed download, the window stays open.
                       Assert.True(form.Visible)
                   End Sub)
        Assert.Equal("Error! Please check your internet connection!", layout.Messages.Last())
        ' Serving the setup that sits beside the tests lets the second Yes download it.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "telvevik-adblocker-setup.exe"), layout.ServedFile("download/telvevik-adblocker-setup.exe"))
        layout.Reply = "Yes"
        ' Changed just before the update, so that Reload afterwards shows whether the program
        ' saved its settings before closing to run the setup.
        adblocker.My.Settings.db = "before the setup"
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' Once the setup has been downloaded and started, the program is expected
                       ' to close all of its forms.
                       Layout.PumpUntil(Function() Application.OpenForms.Count = 0)
                       Assert.Empty(Application.OpenForms)
                   End Sub)
        ' The download must land in the startup folder as Adblockerupdate.exe, byte for byte.
        Assert.Equal(File.ReadAllBytes(layout.ServedFile("download/telvevik-adblocker-setup.exe")), File.ReadAllBytes(Layout.StartupFile("Adblockerupdate.exe")))
        adblocker.My.Settings.Reload()
        Assert.Equal("before the setup", adblocker.My.Settings.db)
    End Sub

    <Fact>
    Public Sub StartInstallsANewerList()
        ' A list version above the db setting of 1 makes the start fetch addatabase.txt in the
        ' background.
        layout.Serve("adv.txt", "2")
        layout.Serve("addatabase.txt", "0.0.0.0 newer.example" & vbLf)
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' Pumps events until the download's completion has written the hosts file,
                       ' or until ten seconds have passed.
                       Layout.PumpUntil(Function() File.ReadAllText(layout.Hosts).Contains("newer"))
                   End Sub)
        ' The newer list must replace both adlist.db and the hosts file, and its version must be
        ' stored in db.
        Assert.Equal("0.0.0.0 newer.example" & vbLf, File.ReadAllText(Layout.StartupFile("adlist.db")))
        Assert.Equal("0.0.0.0 newer.example" & vbLf, File.ReadAllText(layout.Hosts))
        Assert.Equal("2", adblocker.My.Settings.db)
    End Sub

    <Fact>
    Public Sub CheckForUpdatesSaysUpdatedOrAppliesTheNewList()
        layout.Run(Sub()
                       Dim form = Loaded()
                       ' The served list version 1 equals db and the program version matches, so
                       ' the first check reports the program up to date.
                       form.CheckForUpdatesToolStripMenuItem.PerformClick()
                       ' Serving a newer list between the two clicks makes the second check
                       ' download and apply it.
                       layout.Serve("adv.txt", "3")
                       layout.Serve("addatabase.txt", "0.0.0.0 newest.example" & vbLf)
                       form.CheckForUpdatesToolStripMenuItem.PerformClick()
                       Layout.PumpUntil(Function() File.ReadAllText(layout.Hosts).Contains("newest"))
                   End Sub)
        Assert.Equal({"Telvevik Adblocker is updated!", "Telvevik Adblocker's database has been updated!"}, layout.Messages)
        Assert.Equal("0.0.0.0 newest.example" & vbLf, File.ReadAllText(layout.Hosts))
        Assert.Equal("3", adblocker.My.Settings.db)
    End Sub
End Class
