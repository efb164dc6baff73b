''' <summary>
''' Stand-in PB-100 boxes (stubs/PB100Box) on serial lines of the test's own, all calling the units
''' of one units file. Dispose stops them.
''' </summary>
Public Class Boxes
    Implements IDisposable

    Private ReadOnly lines As New List(Of Process)
    Public ReadOnly UnitsFile As String
    ''' <summary>The boxes' traffic, for failure messages.</summary>
    Public ReadOnly Trace As New Text.StringBuilder

    Public Sub New(units() As String, ParamArray ports() As String)
        Me.New(Nothing, units, ports)
    End Sub

    ''' <summary>A serial line with nothing on it that answers.</summary>
    Public Shared Function Silent(port As String) As Boxes
        Return New Boxes("sleep 3600", {}, {port})
    End Function

    ''' <summary>A serial line with an old PB-100 on it, which answers every command with E.</summary>
    Public Shared Function Old(port As String) As Boxes
        Dim script As String = Path.Combine(Path.GetTempPath(), "polling-tests", "old-box.sh")
        Directory.CreateDirectory(Path.GetDirectoryName(script))
        File.WriteAllText(script, "while IFS= read -r -d $'\r' c; do printf 'E\r'; done" & vbLf)
        Return New Boxes("bash " & script, {}, {port})
    End Function

    Private Sub New(program As String, units() As String, ports() As String)
        Dim top As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(top, "stubs"))
            top = Path.GetDirectoryName(top.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        UnitsFile = Path.Combine(Path.GetTempPath(), "polling-tests", Guid.NewGuid().ToString("N") & "-units.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(UnitsFile))
        File.WriteAllLines(UnitsFile, units)
        If program Is Nothing Then program = "mono " & Path.Combine(top, "stubs", "PB100Box", "bin", "Debug", "net48", "PB100Box.exe") & " " & UnitsFile
        For Each port As String In ports
            Dim start As New ProcessStartInfo("socat", "PTY,link=" & port & ",raw,echo=0 EXEC:""" & program & """") With {
                .UseShellExecute = False, .RedirectStandardError = True}
            Dim line As Process = Process.Start(start)
            AddHandler line.ErrorDataReceived, Sub(sender, e)
                                                   SyncLock Trace
                                                       Trace.AppendLine(port & " " & e.Data)
                                                   End SyncLock
                                               End Sub
            line.BeginErrorReadLine()
            lines.Add(line)
        Next
        Dim limit As Date = Date.Now.AddSeconds(10)
        Do Until ports.All(AddressOf File.Exists) OrElse Date.Now > limit
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>A unit the boxes can call: phone, security code, ID, answer (normal, quiet, busy, none, stall).</summary>
    Public Shared Function Unit(phone As String, code As String, id As String, answer As String) As String
        Return String.Join(ControlChars.Tab, {phone, code, id, answer})
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each line As Process In lines
            ' SIGTERM, so socat ends its box and removes the line's link.
            If Not line.HasExited Then Process.Start("kill", line.Id.ToString()).WaitForExit()
            line.WaitForExit(5000)
        Next
    End Sub
End Class
