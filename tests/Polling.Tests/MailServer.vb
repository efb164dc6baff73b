Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Debian's python3-aiosmtpd on 127.0.0.1 and a free port, keeping every message it receives.
''' Dispose stops it.
''' </summary>
Public Class MailServer
    Implements IDisposable

    ''' <summary>
    ''' The aiosmtpd process; its standard output holds every message it prints.
    ''' </summary>
    Private ReadOnly server As Process
    Private ReadOnly output As New Text.StringBuilder
    Public ReadOnly Port As Integer

    ''' <summary>
    ''' With no port given, FreePort picks one. The constructor returns only once a TCP connect to
    ''' that port succeeds, or throws after 10 seconds.
    ''' </summary>
    Public Sub New(Optional port As Integer = 0)
        Me.Port = If(port = 0, FreePort(), port)
        ' -u makes Python write its output unbuffered, so each printed line reaches the handler as
        ' soon as it is printed.
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-u -m aiosmtpd -n -l 127.0.0.1:" & Me.Port) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        AddHandler server.OutputDataReceived, Sub(sender, e)
                                                  SyncLock output
                                                      output.AppendLine(e.Data)
                                                  End SyncLock
                                              End Sub
        server.BeginOutputReadLine()
        ' Standard error is read and thrown away so that a full pipe cannot block the server.
        server.BeginErrorReadLine()
        Dim limit As Date = Date.Now.AddSeconds(10)
        Do
            Try
                Using probe As New TcpClient("127.0.0.1", Me.Port)
                End Using
                Exit Do
            Catch ex As SocketException
                ' After the limit, the last SocketException from the connect attempt is rethrown
                ' to the test.
                If Date.Now > limit Then Throw
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    ''' <summary>A port that nothing listens on now.</summary>
    Public Shared Function FreePort() As Integer
        ' Port 0 lets the system pick an unused port. The listener is stopped at once, so the port
        ' is only known to be free at the moment of the check.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim free As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return free
    End Function

    ''' <summary>Every message received so far, headers and body as the server printed them.</summary>
    Public Function Messages() As String()
        SyncLock output
            ' Splitting on the separator line and skipping the first piece drops any text printed
            ' before the first message, leaving one string per message.
            Return output.ToString().Split({"---------- MESSAGE FOLLOWS ----------"}, StringSplitOptions.None).Skip(1).ToArray()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill, then wait up to five seconds for the process to end.
        If Not server.HasExited Then server.Kill()
        server.WaitForExit(5000)
    End Sub
End Class

''' <summary>
''' An SMTP server on 127.0.0.1 whose every mailbox is busy: it answers each recipient with 450 and
''' everything else with 250. Dispose stops it.
''' </summary>
Public Class BusyMailServer
    Implements IDisposable

    Private ReadOnly listener As TcpListener

    ''' <summary>
    ''' Binds the given port on loopback. ReuseAddress lets it bind even while closed connections
    ''' from an earlier server still hold the port.
    ''' </summary>
    Public Sub New(port As Integer)
        listener = New TcpListener(IPAddress.Loopback, port)
        ' The port was the last mail server's; its closed connections may still hold it.
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
        Dim serve As New Threading.Thread(
            Sub()
                ' Serves one connection at a time. It sends a 220 greeting, answers every RCPT
                ' with 450 and every other line with 250, and stops at QUIT, answering 221, or
                ' when the client closes.
                Do
                    Try
                        Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream(),
                              reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.NewLine = vbCrLf, .AutoFlush = True}
                            writer.WriteLine("220 busy.test")
                            Dim line As String = reader.ReadLine()
                            Do Until line Is Nothing OrElse line.StartsWith("QUIT")
                                writer.WriteLine(If(line.StartsWith("RCPT"), "450 Mailbox busy", "250 OK"))
                                line = reader.ReadLine()
                            Loop
                            If line IsNot Nothing Then writer.WriteLine("221 Bye")
                        End Using
                    Catch ex As IOException
                    Catch ex As Exception
                        Exit Do
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        ' A background thread, so it cannot keep the test process alive.
        serve.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener ends the serving thread through its next failed accept.
        listener.Stop()
    End Sub
End Class
