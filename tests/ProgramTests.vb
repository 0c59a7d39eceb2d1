Imports System.Net
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program started as a user starts it, in a folder of its own, with a TCP client and a real SMTP
' server; menus are clicked and keys typed on the display.
Public Class ProgramTests

    <Fact>
    Public Sub Start_ListensOnTheSettingsPort_AndFileExitEndsIt()
        ' The second free port has no server on it, since this test sends no mail.
        Dim listen = FreePort()
        Using p As New RunningProgram(Settings(listen, FreePort()))
            Assert.True(Connects(listen))
            ' Clicks at pixel positions inside the main window: the menu at (25,12), then after a
            ' second the item at (60,61), so the test depends on the form's layout.
            Xdo("search --sync --name ""^GARRETRA Send Mail$"" mousemove --window %1 25 12 click 1 sleep 1 mousemove --window %1 60 61 click 1")
            ' The program must end by itself within 15 seconds; Dispose would otherwise kill it.
            Assert.True(p.Process.WaitForExit(15000))
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithNoSettingsFile_ListensOnTheFirstRunPort()
        ' Nothing means no settings file is written, so the program must fall back to port 1450.
        Using p As New RunningProgram(Nothing)
            Assert.True(Connects(1450))
        End Using
    End Sub

    <Fact>
    Public Sub Relay_MailsSubjectAndBody_OrTheDefaultSubject_KeepsTextAfterTheBacktick_AndNothingWithoutIt()
        Dim listen = FreePort(), mailPort = FreePort()
        Using smtp As New MailServer(mailPort), p As New RunningProgram(Settings(listen, mailPort))
            Assert.True(Connects(listen))
            ' A backtick ends a message; text before the first colon becomes the subject and the
            ' rest the body.
            p.Send(listen, "Greeting:Hello there`")
            ' WaitForMail takes the running total of messages received, not the number of new
            ' ones, so each later wait asks for one more.
            Dim mail = smtp.WaitForMail(1)
            Assert.Contains("From: sender@example.org", mail)
            Assert.Contains("To: recipient@example.org", mail)
            Assert.Contains("Subject: Greeting", mail)
            Assert.Contains(vbCrLf & "Hello there", mail)
            ' With no colon, the settings file's default subject, "Relayed", is used.
            p.Send(listen, "Only a body`")
            mail = smtp.WaitForMail(2)
            Assert.Contains("Subject: Relayed", mail)
            Assert.Contains(vbCrLf & "Only a body", mail)
            Dim log = File.ReadAllText(Path.Combine(p.Folder, "Eventlog.txt"))
            Assert.Contains("GARRETRA Send Mail Event Logfile", log)
            Assert.Contains("Greeting: to recipient@example.org", log)
            Assert.Contains("Relayed: to recipient@example.org", log)

            ' A colon after the backtick belongs to the next message, and the rest of the text waits for its backtick.
            p.Send(listen, "Hello`Next:tw")
            Assert.Contains(vbCrLf & "Hello", smtp.WaitForMail(3))
            p.Send(listen, "o`")
            mail = smtp.WaitForMail(4)
            Assert.Contains("Subject: Next", mail)
            ' "tw" from the earlier send and "o" from this one must be joined into "two".
            Assert.Contains(vbCrLf & "two", mail)

            ' Text with no backtick is never relayed, so after three seconds the total must still
            ' be four.
            p.Send(listen, "No closing mark")
            Thread.Sleep(3000)
            Assert.Equal(4, smtp.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SendFailure_IsLoggedAndTheNextMessageIsRelayed()
        Dim listen = FreePort(), mailPort = FreePort()
        Using p As New RunningProgram(Settings(listen, mailPort))
            Assert.True(Connects(listen))
            ' Nothing listens on mailPort yet, so this send fails and must appear in the error
            ' log.
            p.Send(listen, "Down:Not delivered`")
            Dim errorLog = Path.Combine(p.Folder, "Errorlog.txt")
            Assert.True(SpinWait.SpinUntil(Function() File.Exists(errorLog) AndAlso File.ReadAllText(errorLog).Contains("Error:"), 20000))
            Assert.Contains("GARRETRA Send Mail Error Logfile", File.ReadAllText(errorLog))
            ' A server started on the same port afterwards shows that relaying goes on after a
            ' failure.
            Using smtp As New MailServer(mailPort)
                p.Send(listen, "Up:Delivered`")
                Assert.Contains("Subject: Up", smtp.WaitForMail(1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Setup_PortFieldKeepsDigitsAndBackspace_AndTheNewListenPortTakesConnections()
        Dim listen = FreePort(), newPort = FreePort()
        Using p As New RunningProgram(Settings(listen, FreePort()))
            Assert.True(Connects(listen))
            ' Same menu, then the item at (68,39), which opens the setup window.
            Xdo("search --sync --name ""^GARRETRA Send Mail$"" mousemove --window %1 25 12 click 1 sleep 1 mousemove --window %1 68 39 click 1")
            ' The 9 must be accepted and then erased by Backspace, and the x rejected, so the
            ' field ends up holding the new port number.
            Xdo("search --sync --name ""^Setup$"" sleep 1 type 9")
            Xdo("key BackSpace type x" & newPort)
            ' No --sync here because the window already exists; (85,405) is the OK button's
            ' position.
            Xdo("search --name ""^Setup$"" mousemove --window %1 85 405 click 1")
            Assert.True(Connects(newPort))
            ' OK must both restart listening on the new port and write that port to the settings
            ' file.
            Assert.Contains("Listen Port:" & newPort & vbCrLf, File.ReadAllText(Path.Combine(p.Folder, "GARRETRASend.dat")))
        End Using
    End Sub

    ' True once something listens on the port, tried for up to 30 seconds.
    Friend Shared Function Connects(ByVal port As Integer) As Boolean
        ' SpinUntil reruns the lambda until it returns True or 30000 ms pass; each refused
        ' connection sleeps 200 ms, and a successful one is closed at once.
        Return SpinWait.SpinUntil(Function()
                                      Try
                                          Using c As New TcpClient("127.0.0.1", port)
                                              Return True
                                          End Using
                                      Catch ex As SocketException
                                          Thread.Sleep(200)
                                          Return False
                                      End Try
                                  End Function, 30000)
    End Function

    Friend Shared Function FreePort() As Integer
        ' Port 0 lets the OS pick an unused loopback port, which is read and then released for the
        ' caller.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    Private Shared Function Settings(ByVal listen As Integer, ByVal mailPort As Integer) As String
        ' Settings in the program's "Key:value" line format, with the mail host on loopback so a
        ' MailServer on mailPort receives the mail.
        Return "CONFIGURATION" & vbCrLf & "Listen Port:" & listen & vbCrLf & "Mail Client:127.0.0.1" & vbCrLf &
            "Mail Port:" & mailPort & vbCrLf & "SSL:False" & vbCrLf & "User Name:relay" & vbCrLf & "Password:bd" & vbCrLf &
            "From:sender@example.org" & vbCrLf & "To:recipient@example.org" & vbCrLf & "Default Subject:Relayed" & vbCrLf
    End Function

    Friend Shared Sub Xdo(ByVal args As String)
        ' Every xdotool run must end within 20 seconds, so a search --sync that never finds its
        ' window fails the test instead of hanging.
        Assert.True(Process.Start("xdotool", args).WaitForExit(20000))
    End Sub
End Class

' TalnoTra.exe run with mono from a folder of its own, as its start command runs it.
Friend Class RunningProgram
    Implements IDisposable
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Process As Process

    Public Sub New(ByVal settingsFile As String)
        Directory.CreateDirectory(Folder)
        Dim built = AppDomain.CurrentDomain.BaseDirectory
        ' Copies the program and the System.*.dll files beside the test build into the new folder,
        ' where it then reads and writes its settings and logs.
        For Each f In Directory.GetFiles(built, "System.*.dll").Concat({Path.Combine(built, "TalnoTra.exe")})
            File.Copy(f, Path.Combine(Folder, Path.GetFileName(f)))
        Next
        If settingsFile IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "GARRETRASend.dat"), settingsFile)
        Dim start As New ProcessStartInfo("mono", "TalnoTra.exe") With {.WorkingDirectory = Folder, .UseShellExecute = False}
        ' Makes Mono ignore letter case and backslash separators in file paths.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Process = Process.Start(start)
    End Sub

    Public Sub Send(ByVal port As Integer, ByVal text As String)
        Using c As New TcpClient("127.0.0.1", port)
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(text)
            c.GetStream().Write(bytes, 0, bytes.Length)
            ' Keeps the connection open half a second before Using closes it.
            Threading.Thread.Sleep(500)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The process may already have ended, as after File, Exit; waiting afterwards ensures it
        ' is gone before the next test starts.
        If Not Process.HasExited Then Process.Kill()
        Process.WaitForExit()
    End Sub
End Class

' Debian's aiosmtpd on a loopback port; each message it receives is printed between its markers.
Friend Class MailServer
    Implements IDisposable
    Private ReadOnly Server As Process
    Private ReadOnly Output As New Text.StringBuilder

    Public Sub New(ByVal port As Integer)
        ' -u turns off output buffering so each printed line reaches the redirected stream at
        ' once; -l sets the listen address and port.
        Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-u -m aiosmtpd -n -l 127.0.0.1:" & port) With {
                               .UseShellExecute = False, .RedirectStandardOutput = True})
        ' Lines arrive on another thread, so appends lock Output, the same lock taken by Count and
        ' WaitForMail.
        AddHandler Server.OutputDataReceived, Sub(s, e)
                                                  SyncLock Output
                                                      Output.Append(e.Data).Append(vbCrLf)
                                                  End SyncLock
                                              End Sub
        Server.BeginOutputReadLine()
        ' The constructor returns only once the server accepts connections.
        Assert.True(ProgramTests.Connects(port))
    End Sub

    Public Function Count() As Integer
        SyncLock Output
            ' Counts end markers by how much shorter the text gets with them removed: two markers
            ' of 11 characters remove 22, and 22 \ 11 gives 2.
            Return (Output.Length - Output.ToString().Replace("END MESSAGE", "").Length) \ "END MESSAGE".Length
        End SyncLock
    End Function

    Public Function WaitForMail(ByVal messages As Integer) As String
        Assert.True(Threading.SpinWait.SpinUntil(Function() Count() >= messages, 20000))
        SyncLock Output
            Dim all = Output.ToString()
            ' Returns the text from the last start marker on, so only the newest message is
            ' checked.
            Return all.Substring(all.LastIndexOf("MESSAGE FOLLOWS"))
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
    End Sub
End Class
