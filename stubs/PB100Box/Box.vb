' Stand-in for a PB-100 dialer box, its phone line and the E1600 units it can call. One process is
' one box: it reads the box's commands (9600 8N1, each ending in CR) on standard input and writes
' the box's answers on standard output; socat joins the two to a pseudo-terminal that the program
' opens as its serial port. Every answer is computed from the command and the units file, which
' is read at each dial, so several boxes and later calls see what was programmed.
'
' Units file (argument 1): one unit a line, tab-separated: phone number, security code, ID, how
' the unit answers (normal, quiet, busy, none, or stall: the box stalls on the dial to it and
' sends no K, as a box that stops answering does), then the values programmed into it as NN=value.
' Lines starting with # are notes. A number that no line ends with rings unanswered.
Module Box
    Private unitsFile As String
    Private output As Stream
    ''' <summary>idle, ringing or answered.</summary>
    Private state As String = "idle"
    Private answerAt As Date
    ''' <summary>The called unit's line in the units file (-1 for none) and its fields.</summary>
    Private unitLine As Integer = -1
    Private unit() As String
    ''' <summary>Beeps heard since the last J; -1 when no count is ready.</summary>
    Private beeps As Integer = -1
    ''' <summary>True once the unit has taken its security code, until D#7 or hang-up.</summary>
    Private programming As Boolean

    Sub Main(args() As String)
        unitsFile = args(0)
        Dim input As Stream = Console.OpenStandardInput()
        output = Console.OpenStandardOutput()
        Dim command As New StringBuilder
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            If b = 13 Then
                Answer(command.ToString())
                command.Clear()
            ElseIf b <> 10 Then
                command.Append(ChrW(b))
            End If
        Loop
    End Sub

    Private Sub Send(text As String)
        Dim bytes() As Byte = Encoding.GetEncoding(28591).GetBytes(text & vbCr)
        output.Write(bytes, 0, bytes.Length)
        output.Flush()
        Console.Error.WriteLine("  R: " & text.Replace(vbNullChar, "<0>"))
    End Sub

    Private Sub Answer(command As String)
        Console.Error.WriteLine("T: " & command)
        If command.Length = 0 Then Exit Sub
        Select Case command(0)
            Case "q"c
                Send("PB100")
            Case "J"c
                ' 32 and up: no count ready. An idle box so answers "J ".
                Send("J" & ChrW(If(beeps < 0, 32, beeps)))
                beeps = -1
            Case "Q"c
                Send("Q")
            Case "P"c
                Send("P" & ChrW(Progress()))
            Case "H"c
                state = "idle"
                programming = False
            Case "D"c
                If state = "idle" Then
                    Dial(command.Substring(1))
                Else
                    Tones(command.Substring(1))
                End If
        End Select
    End Sub

    ''' <summary>Dials: commas are two-second pauses; "K" when done, then the line rings.
    ''' A stall unit's dial gets no K.</summary>
    Private Sub Dial(number As String)
        Threading.Thread.Sleep(200 + 2000 * number.Count(Function(c) c = ","c))
        unitLine = -1
        Dim lines() As String = File.ReadAllLines(unitsFile)
        For n As Integer = 0 To lines.Length - 1
            Dim fields() As String = lines(n).Split(ControlChars.Tab)
            If lines(n).StartsWith("#") OrElse fields.Length < 4 OrElse fields(0).Length = 0 Then Continue For
            If number.EndsWith(fields(0)) AndAlso (unitLine < 0 OrElse fields(0).Length > unit(0).Length) Then
                unitLine = n
                unit = fields
            End If
        Next
        If unitLine >= 0 AndAlso unit(3) = "stall" Then Exit Sub
        state = "ringing"
        answerAt = Now.AddSeconds(1)
        beeps = -1
        Send("K")
    End Sub

    ''' <summary>Call progress: 8 answered, 16 answered quietly, 4 busy, 0 ringing.</summary>
    Private Function Progress() As Integer
        If state = "idle" OrElse unitLine < 0 Then Return 0
        Select Case unit(3)
            Case "busy"
                Return 4
            Case "normal", "quiet"
                If state = "ringing" AndAlso Now >= answerAt Then
                    state = "answered"
                    programming = unit(1).Length = 0
                End If
                If state = "answered" Then Return If(unit(3) = "quiet", 16, 8)
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Tones sent in a call. "*" asks the unit for its ID. Otherwise the unit hears its security
    ''' code (2 beeps when right, 1 when wrong), a value for a programming step as value#NN (2 beeps
    ''' once stored, 1 when refused), or #7, which ends programming.
    ''' </summary>
    Private Sub Tones(digits As String)
        Send("K")
        If state <> "answered" Then Exit Sub
        If digits = "*" Then
            Send(unit(2))
            Exit Sub
        End If

        ' Values arrive escaped: ** is *, *# is #, *7 is a comma, *6 is P.
        Dim value As New StringBuilder
        Dim stepNo As String = Nothing
        Dim i As Integer = 0
        Do While i < digits.Length
            If digits(i) = "*"c AndAlso i + 1 < digits.Length Then
                Select Case digits(i + 1)
                    Case "*"c, "#"c
                        value.Append(digits(i + 1))
                    Case "7"c
                        value.Append(",")
                    Case "6"c
                        value.Append("P")
                    Case Else
                        value.Append(digits, i, 2)
                End Select
                i += 2
            ElseIf digits(i) = "#"c Then
                stepNo = digits.Substring(i + 1)
                Exit Do
            Else
                value.Append(digits(i))
                i += 1
            End If
        Loop

        If stepNo Is Nothing Then
            programming = value.ToString() = unit(1)
            beeps = If(programming, 2, 1)
        ElseIf stepNo = "7" Then
            programming = False
        ElseIf programming AndAlso stepNo.Length = 2 AndAlso stepNo.All(AddressOf Char.IsDigit) Then
            Store(stepNo, value.ToString())
            beeps = 2
        Else
            beeps = 1
        End If
    End Sub

    ''' <summary>Keeps a programmed value in the units file; #19 is the new security code.</summary>
    Private Sub Store(stepNo As String, value As String)
        If stepNo = "19" Then
            unit(1) = value
        Else
            Dim kept As List(Of String) = unit.Where(Function(f, n) n < 4 OrElse Not f.StartsWith(stepNo & "=")).ToList()
            kept.Add(stepNo & "=" & value)
            unit = kept.ToArray()
        End If
        Dim lines() As String = File.ReadAllLines(unitsFile)
        lines(unitLine) = String.Join(ControlChars.Tab, unit)
        File.WriteAllLines(unitsFile, lines)
    End Sub
End Module
