Imports System.Collections.Generic
Imports System.Net
Imports System.Threading

' What each test lays out and takes away again: a working folder holding the hosts stand-in (the code's
' C:\Windows\System32\drivers\etc\hosts under MONO_IOMAP=all), adlist.db in Application.StartupPath, a folder
' served on 127.0.0.1 as the update and list servers, and the settings. Run runs the test on the tests' UI thread
' and answers each message box the way Reply says, noting its text in Messages.
Public Class Layout
    Implements IDisposable

    ''' <summary>
    ''' Text of the user's hosts file before any test; tests compare the hosts file and its backup
    ''' against it.
    ''' </summary>
    Public Const Original As String = "127.0.0.1 localhost # the user's own hosts file" & vbLf
    ''' <summary>
    ''' A unique folder name for each Layout, so every test starts from empty files; Dispose deletes
    ''' the folder as a whole.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "adblocker-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Hosts As String = Path.Combine(Folder, "C:/Windows/System32/drivers/etc/hosts")
    ''' <summary>
    ''' Base address of the local HTTP server; it ends in a slash because HttpListener prefixes
    ''' must.
    ''' </summary>
    Public ReadOnly Url As String
    ''' <summary>
    ''' Texts of the answered message boxes, in the order they appeared.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Caption of the button AnswerBoxes clicks, compared with the &amp; mnemonic marks removed.
    ''' </summary>
    Public Reply As String = "OK"
    Private ReadOnly listener As New HttpListener
    ''' <summary>
    ''' Restored in Dispose, because the constructor moves the current directory into Folder.
    ''' </summary>
    Private ReadOnly oldFolder As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(Hosts))
        File.WriteAllText(Hosts, Original)
        Serve("download/xav.txt", "1.0.0.0")
        Serve("adv.txt", "1")
        ' Overwrites any adlist.db left in the startup folder with the copy that ships beside the
        ' tests.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "adlist.db"), StartupFile("adlist.db"), True)
        Environment.CurrentDirectory = Folder
        ' Port 0 makes the system pick a free port; the port is released again right away so that
        ' HttpListener can bind it.
        Dim port As New Sockets.TcpListener(IPAddress.Loopback, 0)
        port.Start()
        Url = "http://127.0.0.1:" & CType(port.LocalEndpoint, IPEndPoint).Port & "/"
        port.Stop()
        listener.Prefixes.Add(Url)
        listener.Start()
        ' A background thread answers requests without blocking the tests and does not keep the
        ' process alive.
        Dim server As New Thread(AddressOf Answer) With {.IsBackground = True}
        server.Start()
        ' My.Settings is shared by all tests, so every value a test may have changed is set back
        ' here.
        With adblocker.My.Settings
            .first = False
            .adblock = True
            .db = "1"
            .Item("updateserver") = Url & "download/"
            .Item("listserver") = Url
        End With
    End Sub

    ''' <summary>
    ''' Creates subfolders for names such as download/xav.txt; tests also call it partway through to
    ''' change what the server returns next.
    ''' </summary>
    Public Sub Serve(name As String, text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(ServedFile(name)))
        File.WriteAllText(ServedFile(name), text)
    End Sub

    Public Function ServedFile(name As String) As String
        Return Path.Combine(Folder, "www", name)
    End Function

    Public Shared Function StartupFile(name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>
    ''' Maps each request path onto the www folder, returning the file's bytes, or 404 when the file
    ''' is absent.
    ''' </summary>
    Private Sub Answer()
        Try
            Do
                ' GetContext blocks until a request arrives; listener.Close in Dispose makes it
                ' throw, and the Catch clauses below then end the thread quietly.
                Dim context = listener.GetContext()
                Dim name = ServedFile(context.Request.Url.AbsolutePath.TrimStart("/"c))
                If File.Exists(name) Then
                    Dim data = File.ReadAllBytes(name)
                    context.Response.OutputStream.Write(data, 0, data.Length)
                Else
                    context.Response.StatusCode = 404
                End If
                context.Response.Close()
            Loop
        Catch ex As HttpListenerException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ' One UI thread for all tests: Mono's WindowsFormsSynchronizationContext posts to the thread it first ran on.
    Private Shared ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' Started once per process, on first use of Layout; every test runs on this one thread.
    ''' </summary>
    Private Shared ReadOnly ui As Thread = StartUi()

    Private Shared Function StartUi() As Thread
        Dim thread As New Thread(Sub()
                                     SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                     ' Waits until Run adds work, then runs each queued test
                                     ' action in turn, one at a time.
                                     For Each test In work.GetConsumingEnumerable()
                                         test()
                                     Next
                                 End Sub) With {.IsBackground = True}
        ' The apartment state is set before Start because it cannot be changed once the thread is
        ' running.
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    ''' <summary>
    ''' Queues the test for the UI thread and blocks the caller until the test and its cleanup are
    ''' done, then rethrows any failure on the calling thread so the test framework sees it.
    ''' </summary>
    Public Sub Run(test As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        work.Add(Sub()
                     ' A Windows Forms timer ticks on this thread's message loop, so it also fires
                     ' inside a modal message box's own loop and can answer the box.
                     Dim boxes As New System.Windows.Forms.Timer With {.Interval = 50}
                     AddHandler boxes.Tick, AddressOf AnswerBoxes
                     boxes.Start()
                     Try
                         test()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     boxes.Dispose()
                     ' ToList takes a copy first, because disposing a form removes it from
                     ' OpenForms during the loop.
                     For Each form In Application.OpenForms.Cast(Of Form).ToList()
                         form.Dispose()
                     Next
                     ' Processes the messages left by the disposed forms before the next test
                     ' starts.
                     Application.DoEvents()
                     done.Set()
                 End Sub)
        done.WaitOne()
        ' Wrapping keeps the original exception as InnerException, along with its stack trace.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        ' Message boxes are recognised by the class name of Mono's form, and their text is read
        ' from a private field through reflection.
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            ' First throws when no button has Reply's caption, so Reply must name a button that
            ' the open box offers.
            box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = Reply).PerformClick()
        Next
    End Sub

    ' Lets the form's downloads and events run until done says they are over, for ten seconds at most.
    Public Shared Sub PumpUntil(done As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(10)
        While Not done() AndAlso DateTime.Now < until
            ' DoEvents runs queued messages, including download completions posted back to this
            ' thread.
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener ends Answer's loop.
        listener.Close()
        Environment.CurrentDirectory = oldFolder
        Directory.Delete(Folder, True)
        ' Removes files a test may leave in the startup folder; File.Delete does nothing when a
        ' file is missing.
        For Each name In {"adlist.db", "adlist2.db", "hosts", "Adblockerupdate.exe"}
            File.Delete(StartupFile(name))
        Next
        ' Locates the folder where the settings were saved through private fields of the
        ' configuration library, then deletes it, and its parent when that is left empty, so no
        ' saved settings outlive the test.
        Dim provider = GetType(System.Configuration.LocalFileSettingsProvider).Assembly.GetType("System.Configuration.CustomizableFileSettingsProvider")
        Dim saved = CStr(provider.GetField("userLocalPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing))
        If String.IsNullOrEmpty(saved) OrElse Not Directory.Exists(saved) Then Return
        Directory.Delete(saved, True)
        If Not Directory.EnumerateFileSystemEntries(Path.GetDirectoryName(saved)).Any() Then Directory.Delete(Path.GetDirectoryName(saved))
    End Sub
End Class
