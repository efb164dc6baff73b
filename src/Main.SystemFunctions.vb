' Stores the form's settings and unit list in tab-separated text files, finds and checks PB100
' boxes on serial ports, fills the units grid and works out the next scheduled test. Save_Settings
' writes the sys, timing, logpath and email values, and Load_Phones and Save_Phones move the unit
' records between datfile and the two-dimensional phones array. Load_Names then copies phones into
' UnitsTable for the grid, and both it and Save_Settings pick the visible grid columns from
' sys(3). Open_COM takes a box's port setting from sys, can search all ports for the box, records
' the result in PB100Test and leaves its message in ComNote or ComErr for TmrNote or TmrErr to
' show. Calc_TestTime sets nextTestDate and logs each step to lstResults.
Imports System
Imports System.Collections.Generic
Imports System.Reflection.Assembly
Imports System.IO
Imports System.Data
Imports System.Text
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports Microsoft.Win32

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "System Variables"

#Region "Passed Variables"
#End Region

#Region "Misc"

#End Region

#Region "Globals"
    Dim datfile As String
    Dim sysfile As String
    ''' <summary>
    ''' Saved by Save_Settings as one tab-separated line. Entry 3 holds the grid display mode.
    ''' Open_COM reads a box's port from entry 0 for box 1 and from entry box + 2 for later boxes;
    ''' for example, box 2 uses entry 4.
    ''' </summary>
    Friend sys() As String
    Friend timing() As String
    Friend logpath As String
    Friend email() As String
    ''' <summary>
    ''' The first dimension holds a unit's 28 fields (0 to 27) and the second holds the unit index.
    ''' Load_Names reads field 0 as the name, 1 as the phone number and 3 as the ID.
    ''' </summary>
    Friend phones(,) As String
    ''' <summary>
    ''' Load_Phones sizes this on first run, with its upper bound equal to the number of units
    ''' loaded.
    ''' </summary>
    Friend newsecurity() As String
    ''' <summary>
    ''' Written by Calc_TestTime as the start time on the next date that fits the schedule.
    ''' </summary>
    Friend nextTestDate As Date
    Dim firstrun As Boolean
    ''' <summary>
    ''' One result per box, indexed by box number - 1. Open_COM sets it to "OK", "OLD" or "ERROR".
    ''' </summary>
    Friend PB100Test() As String
    ''' <summary>
    ''' Open_COM leaves its message text here and starts a timer, and the timer's tick shows the
    ''' message box.
    ''' </summary>
    Dim ComErr As String
    Dim ComNote As String
    Dim UnitsTable As DataTable
    Dim UnitsSet As New DataSet("Units")
    Dim StatusSet As New DataSet("Status")
    Dim appdata As String
    Dim netfile As String
    Friend importing As Boolean
    Friend editing As Boolean
    Friend pollingset As Boolean
    Friend programming As Boolean
    Friend debug As Boolean
    Dim stopped As Boolean
    Dim pollnow As Boolean
    Dim namesloaded As Boolean
    Dim DGVLoaded As Boolean
    ''' <summary>
    ''' One dialing countdown per PB100, index = box number - 1.
    ''' </summary>
    Dim DialingCounter(9) As Integer

#End Region

#End Region


#Region "System Functions"

    Protected Friend Sub Save_Settings()
        ' Opening in replace mode empties the file as soon as the writer is created, before any
        ' line below has been built.
        Dim w As StreamWriter = New StreamWriter(sysfile, False) 'Open in replace mode

        Dim sysdat As New StringBuilder
        Dim timingdat As New StringBuilder
        Dim maildat As New StringBuilder

        For Each s As String In sys
            Application.DoEvents()
            sysdat.Append(s & vbTab)
        Next
        ' Drops the trailing tab. Unlike the two loops below, this has no length check, so sys
        ' must hold at least one entry.
        sysdat.Remove(sysdat.Length - 1, 1)

        For Each s As String In timing
            Application.DoEvents()
            timingdat.Append(s & vbTab)
        Next
        If timingdat.Length > 0 Then timingdat.Remove(timingdat.Length - 1, 1)

        For Each s As String In email
            Application.DoEvents()
            maildat.Append(s & vbTab)
        Next
        If maildat.Length > 0 Then maildat.Remove(maildat.Length - 1, 1)

        Try
            ' The file holds four lines in a fixed order: sys fields, timing fields, the log path
            ' and the email fields, each list joined by tabs.
            w.Write(sysdat.ToString & vbNewLine)
            w.Write(timingdat.ToString & vbNewLine)
            w.Write(logpath.ToString & vbNewLine)
            w.Write(maildat.ToString & vbNewLine)
            w.Close() 'File written... and closed...
        Catch ex As Exception
            MessageBox.Show("Error saving settings to file: " & ex.Message)
            w.Close()
        End Try

        'Set grid columns
        If (DGVUnits.Columns.Count > 3) Then
            If sys(3) = "Unit Name" Then
                DGVUnits.Columns.Item(0).Visible = True
                DGVUnits.Columns.Item(1).Visible = False
                DGVUnits.Columns.Item(2).Visible = False
            ElseIf sys(3) = "ID Number" Then
                DGVUnits.Columns.Item(0).Visible = False
                DGVUnits.Columns.Item(1).Visible = True
                DGVUnits.Columns.Item(2).Visible = False
            ElseIf sys(3) = "Phone Number" Then
                DGVUnits.Columns.Item(0).Visible = False
                DGVUnits.Columns.Item(1).Visible = False
                DGVUnits.Columns.Item(2).Visible = True
            ElseIf sys(3) = "Name + ID" Then
                DGVUnits.Columns.Item(0).Visible = True
                DGVUnits.Columns.Item(1).Visible = True
                DGVUnits.Columns.Item(2).Visible = False
            ElseIf sys(3) = "Name + Phone" Then
                DGVUnits.Columns.Item(0).Visible = True
                DGVUnits.Columns.Item(1).Visible = False
                DGVUnits.Columns.Item(2).Visible = True
            ElseIf sys(3) = "ID + Phone" Then
                DGVUnits.Columns.Item(0).Visible = False
                DGVUnits.Columns.Item(1).Visible = True
                DGVUnits.Columns.Item(2).Visible = True

            End If
        End If
    End Sub

    Private Sub Open_COM(ByVal PB100No As Integer, ByVal SerPort As Ports.SerialPort)
        ' Maps the box number to its port entry in sys. Box 1 gives 0, and box 2 gives 1 + 3 = 4,
        ' so entries 1 to 3 are skipped.
        Dim testnum As Integer = PB100No - 1
        If testnum > 0 Then testnum += 3
        Dim response As String = String.Empty
        ' With fewer than two settings loaded, no port is touched.
        If sys.Length < 2 Then Exit Sub
        If sys(testnum) = "Auto" Then
            'Search for comports
            Dim NewPorts() As Object
            Dim j As Integer = 0
            ' NewPorts starts with one empty slot, and the array only grows after the first port
            ' has been stored.
            ReDim NewPorts(0)
            For Each s As String In IO.Ports.SerialPort.GetPortNames
                Application.DoEvents()
                ' Any port name already held in sys, such as a port set for another box, is left
                ' out of the search.
                If Not sys.Contains(s) Then
                    'Add th port into the list
                    If j > 0 Then
                        ReDim Preserve NewPorts(NewPorts.Length)
                    End If
                    NewPorts(j) = s
                    lstResults.SelectedIndex = lstResults.Items.Add(s)
                    j = j + 1

                End If
            Next
            ' If the single slot is still empty, no port was left to try.
            If NewPorts.Length = 1 And String.IsNullOrEmpty(NewPorts(0)) Then
                ComNote = "No available Com ports found!"
                TmrNote.Start()
                Exit Sub
            End If
            'Runthrough comports looking for a PB100-Model
            Dim tempstring As String = String.Empty
            Dim GotIt As Boolean
            Dim Finished As Boolean
            Dim Init As Boolean
            ' Each pass probes NewPorts(0) and then shifts the list left by one. When a box
            ' answers, the shift is skipped, so NewPorts(0) still names the port that answered
            ' when the loop ends.
            Do
                Application.DoEvents()
                GotIt = False
                Try
                    SerPort.PortName = NewPorts(0)
                    SerPort.BaudRate = 9600
                    SerPort.Parity = IO.Ports.Parity.None
                    SerPort.DataBits = 8
                    SerPort.StopBits = IO.Ports.StopBits.One
                    SerPort.Handshake = IO.Ports.Handshake.RequestToSend
                    SerPort.ReadTimeout = 500
                    SerPort.WriteTimeout = 500
                    SerPort.NewLine = vbCr
                    SerPort.Open()
                Catch ex As Exception
                    ' GotIt is set when the port cannot be opened or written, and that port is
                    ' then skipped.
                    GotIt = True
                End Try
                If Not GotIt Then
                    Try
                        SerPort.DiscardInBuffer()
                        SerPort.DiscardOutBuffer()
                        lstResults.SelectedIndex = lstResults.Items.Add(NewPorts(0) & " R: buffer flushed")
                        lstResults.SelectedIndex = lstResults.Items.Add(NewPorts(0) & " T: buffer flushed")
                        lstResults.SelectedIndex = lstResults.Items.Add(NewPorts(0))
                        ' The box is asked with "q" and must answer with a line ending in a
                        ' carriage return within 500 ms. "PB100" marks the box current; "E" marks
                        ' it "OLD" and keeps that port as a fallback.
                        SerPort.WriteLine("q")
                        lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100No.ToString & " T: q")
                    Catch ex As Exception
                        GotIt = True
                        SerPort.Close()
                    End Try
                    If Not GotIt Then
                        Try
                            response = SerPort.ReadLine()
                            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100No.ToString & " R: " & response)
                            If response = "PB100" Then
                                PB100Test(PB100No - 1) = "OK"
                                Init = True
                                ComNote = "Found PB-100 #" & PB100No.ToString & " on " & NewPorts(0)
                                TmrNote.Start()
                            ElseIf response = "E" Then
                                PB100Test(PB100No - 1) = "OLD"
                                tempstring = NewPorts(0)
                            End If
                            ' Any other port is closed, so that the next one can be probed.
                            If Not Init Then SerPort.Close()
                        Catch ex As Exception
                            SerPort.Close()
                        End Try
                    End If
                End If
                ' When only one port remains and it did not answer "PB100", the search ends.
                If NewPorts.Length > 1 Then
                    If Not Init Then
                        For r As Integer = 0 To NewPorts.Length - 2
                            NewPorts(r) = NewPorts(r + 1)
                        Next
                        ReDim Preserve NewPorts(NewPorts.Length - 2)
                    End If
                Else
                    Finished = True
                End If
            Loop Until Init Or Finished
            If Init Then
                ' The port that answered stays open, and its name replaces "Auto" in sys and is
                ' saved.
                sys(testnum) = NewPorts(0)
                Save_Settings()
            ElseIf Not String.IsNullOrEmpty(tempstring) Then

                ' No box answered "PB100", so the last port that answered "E" is saved in place of
                ' "Auto". The call below then takes the fixed-port branch with that name.
                sys(testnum) = tempstring
                ComNote = "Probably found PB100 #" & PB100No.ToString & " on " & tempstring
                TmrNote.Start()
                Save_Settings()
                ' Opens the old box's port again, which the search closed.
                Open_COM(PB100No, SerPort)
            Else
                ComNote = "PB-100 not found"
                TmrNote.Start()
            End If
        ElseIf sys(testnum) = "None" Or sys(testnum) = Nothing Then
            Exit Sub
        Else
            Try
                ' Uses the same line settings as the search: 9600 baud, 8 data bits, no parity,
                ' one stop bit, RTS handshake, 500 ms timeouts and a carriage-return line ending.
                SerPort.PortName = sys(testnum)
                SerPort.BaudRate = 9600
                SerPort.Parity = IO.Ports.Parity.None
                SerPort.DataBits = 8
                SerPort.StopBits = IO.Ports.StopBits.One
                SerPort.Handshake = IO.Ports.Handshake.RequestToSend
                SerPort.ReadTimeout = 500
                SerPort.WriteTimeout = 500
                SerPort.NewLine = vbCr
                SerPort.Open()
            Catch ex As Exception
                PB100Test(PB100No - 1) = "ERROR"
                ComErr = "COM port failed to initialize. Error: (PB100 #" & PB100No.ToString & " " & sys(testnum).ToString & ")" & vbNewLine & ex.Message
                TmrErr.Start()
                Exit Sub
            End Try
            Try
                SerPort.DiscardInBuffer()
                SerPort.DiscardOutBuffer()
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100No.ToString & " R: buffer flushed")
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100No.ToString & " T: buffer flushed")
                SerPort.WriteLine("q")
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100No.ToString & " T: q")
            Catch ex As Exception
                PB100Test(PB100No - 1) = "ERROR"
                ComErr = "COM port error: (PB100 #" & PB100No.ToString & " " & sys(testnum).ToString & ")" & vbNewLine & ex.Message
                TmrErr.Start()
                Exit Sub
            End Try
            Try
                response = SerPort.ReadLine()
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100No.ToString & " R: " & response)
                If response = "PB100" Then
                    PB100Test(PB100No - 1) = "OK"
                ElseIf response = "E" Then
                    PB100Test(PB100No - 1) = "OLD"
                Else
                    ' Any reply other than "PB100" or "E" counts as no box on this port.
                    PB100Test(PB100No - 1) = "ERROR"
                    ComErr = "PB100 #" & PB100No.ToString & " not found (" & sys(testnum).ToString & ")"
                    TmrErr.Start()
                End If
            Catch ex As Exception
                PB100Test(PB100No - 1) = "ERROR"
                ComErr = "COM port error: (PB100 #" & PB100No.ToString & " " & sys(testnum).ToString & ")" & vbNewLine & ex.Message
                TmrErr.Start()
            End Try
        End If


    End Sub

    Private Sub TmrErr_Tick(sender As Object, e As EventArgs) Handles TmrErr.Tick
        ' Stopping the timer first makes the message appear once per start.
        TmrErr.Stop()
        MessageBox.Show(ComErr, "COM error")
        ' After the error, the polling setup form is brought forward on its second tab.
        My.Forms.PollingSetup.Visible = True
        My.Forms.PollingSetup.Activate()
        My.Forms.PollingSetup.TabControl1.SelectedTab = My.Forms.PollingSetup.TabPage2
    End Sub

    Private Sub TmrNote_Tick(sender As Object, e As EventArgs) Handles TmrNote.Tick
        ' Stopped first so that each note is shown once.
        TmrNote.Stop()
        MessageBox.Show(ComNote, "Auto Search")
    End Sub

    Protected Friend Sub Load_Phones()
        Dim row() As String
        row = New String(0) {}
        Dim err As Boolean
        err = False
        Dim counter As Integer = 0

        ' A missing file is created empty. The loop below then reads nothing, and phones keeps
        ' whatever it held before.
        If Not My.Computer.FileSystem.FileExists(datfile) Then
            My.Computer.FileSystem.WriteAllText(datfile, String.Empty, False)
        End If

        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(datfile)
            ' Each tab-separated line of datfile becomes one unit.
            MyReader.SetDelimiters({vbTab})
            Do While Not MyReader.EndOfData
                Application.DoEvents()
                Try
                    row = MyReader.ReadFields()
                Catch ex As Exception
                    MessageBox.Show("Error during read: " & ex.Message)
                    err = True
                End Try
                ' A line that cannot be read adds no unit.
                If err = True Then Exit Sub
                ' ReDim Preserve can only resize the last dimension, which is why units sit in the
                ' second dimension. The first line creates one column, and each later line adds
                ' one more.
                If counter = 0 Then ReDim phones(27, 0)
                If counter > 0 Then ReDim Preserve phones(27, phones.GetLength(1))
                Try
                    Dim x As Integer = 0
                    For Each s As String In row
                        Application.DoEvents()
                        ' Field x of the line goes to row x of the newest column. A line with more
                        ' than 28 fields runs past row 27, is reported and stops the load.
                        phones(x, phones.GetLength(1) - 1) = row(x)
                        x = x + 1
                    Next
                Catch ex As Exception
                    MessageBox.Show("Error during transfer: " & ex.Message)
                    err = True
                End Try
                counter = counter + 1
                If err = True Then Exit Sub
            Loop
        End Using
        If firstrun Then ReDim newsecurity(phones.GetLength(1))
    End Sub

    Protected Friend Sub Save_Phones()
        Dim w As StreamWriter = New StreamWriter(datfile, False) 'Open in replace mode

        Dim sbphones As New StringBuilder

        ' Writes each unit as one line of 28 tab-separated fields, the layout Load_Phones reads
        ' back.
        For x As Integer = 0 To phones.GetLength(1) - 1 'Columns
            Application.DoEvents()
            For y As Integer = 0 To 27 'Rows
                Application.DoEvents()
                sbphones.Append(phones(y, x))
                ' Tabs go only between fields, so each line has no trailing tab before its line
                ' break.
                If y < 27 Then sbphones.Append(vbTab)
            Next
            sbphones.AppendLine()
        Next

        Try
            w.Write(sbphones) 'Write To File
            w.Close() 'File written... and closed...
        Catch ex As Exception
            MessageBox.Show("Error writing datfile: " & ex.Message)
        End Try
    End Sub

    Protected Friend Sub Load_Names()
        UnitsTable.Clear()

        ' A single unit with an empty name is taken to mean there are no units: the grid stays
        ' empty and both run buttons are disabled.
        If Not String.IsNullOrEmpty(phones(0, 0)) Or phones.GetLength(1) > 1 Then
            ' One array is reused for every unit. Rows.Add copies its values into a new row, so
            ' later changes to the array do not alter rows already added.
            Dim rowValues = New Object(3) {}

            For x As Integer = 0 To phones.GetLength(1) - 1
                Application.DoEvents()
                ' A blank field shows as placeholder text instead of an empty cell.
                Dim tempstring As String = "(Error - Name Blank)"
                If Not String.IsNullOrEmpty(phones(0, x)) Then tempstring = phones(0, x)
                rowValues(0) = tempstring
                tempstring = "(Error - ID Number Blank)"
                If Not String.IsNullOrEmpty(phones(3, x)) Then tempstring = phones(3, x)
                rowValues(1) = tempstring
                tempstring = "(Error - Phone Number Blank)"
                If Not String.IsNullOrEmpty(phones(1, x)) Then tempstring = phones(1, x)
                rowValues(2) = tempstring
                ' The fourth value is the unit's index in phones, which links a grid row back to
                ' its record.
                rowValues(3) = x
                UnitsTable.Rows.Add(rowValues)
            Next
            'Set grid columns
            If sys(3) = "Unit Name" Then
                DGVUnits.Columns.Item(0).Visible = True
                DGVUnits.Columns.Item(1).Visible = False
                DGVUnits.Columns.Item(2).Visible = False
                ' The current cell is always set in a column that was just made visible, because
                ' the grid refuses a current cell in a hidden column.
                DGVUnits.CurrentCell = DGVUnits.Item(0, 0)
            ElseIf sys(3) = "ID Number" Then
                DGVUnits.Columns.Item(0).Visible = False
                DGVUnits.Columns.Item(1).Visible = True
                DGVUnits.Columns.Item(2).Visible = False
                DGVUnits.CurrentCell = DGVUnits.Item(1, 0)
            ElseIf sys(3) = "Phone Number" Then
                DGVUnits.Columns.Item(0).Visible = False
                DGVUnits.Columns.Item(1).Visible = False
                DGVUnits.Columns.Item(2).Visible = True
                DGVUnits.CurrentCell = DGVUnits.Item(2, 0)
            ElseIf sys(3) = "Name + ID" Then
                DGVUnits.Columns.Item(0).Visible = True
                DGVUnits.Columns.Item(1).Visible = True
                DGVUnits.Columns.Item(2).Visible = False
                DGVUnits.CurrentCell = DGVUnits.Item(0, 0)
            ElseIf sys(3) = "Name + Phone" Then
                DGVUnits.Columns.Item(0).Visible = True
                DGVUnits.Columns.Item(1).Visible = False
                DGVUnits.Columns.Item(2).Visible = True
                DGVUnits.CurrentCell = DGVUnits.Item(0, 0)
            ElseIf sys(3) = "ID + Phone" Then
                DGVUnits.Columns.Item(0).Visible = False
                DGVUnits.Columns.Item(1).Visible = True
                DGVUnits.Columns.Item(2).Visible = True
                DGVUnits.CurrentCell = DGVUnits.Item(1, 0)
            End If
            ' Both run buttons are turned on only when at least one unit was loaded.
            cmdRun.Enabled = True
            cmdPollNow.Enabled = True
        Else
            'Set grid columns
            If (DGVUnits.Columns.Count > 3) Then
                If sys(3) = "Unit Name" Then
                    DGVUnits.Columns.Item(0).Visible = True
                    DGVUnits.Columns.Item(1).Visible = False
                    DGVUnits.Columns.Item(2).Visible = False
                ElseIf sys(3) = "ID Number" Then
                    DGVUnits.Columns.Item(0).Visible = False
                    DGVUnits.Columns.Item(1).Visible = True
                    DGVUnits.Columns.Item(2).Visible = False
                ElseIf sys(3) = "Phone Number" Then
                    DGVUnits.Columns.Item(0).Visible = False
                    DGVUnits.Columns.Item(1).Visible = False
                    DGVUnits.Columns.Item(2).Visible = True
                ElseIf sys(3) = "Name + ID" Then
                    DGVUnits.Columns.Item(0).Visible = True
                    DGVUnits.Columns.Item(1).Visible = True
                    DGVUnits.Columns.Item(2).Visible = False
                ElseIf sys(3) = "Name + Phone" Then
                    DGVUnits.Columns.Item(0).Visible = True
                    DGVUnits.Columns.Item(1).Visible = False
                    DGVUnits.Columns.Item(2).Visible = True
                ElseIf sys(3) = "ID + Phone" Then
                    DGVUnits.Columns.Item(0).Visible = False
                    DGVUnits.Columns.Item(1).Visible = True
                    DGVUnits.Columns.Item(2).Visible = True

                End If
            End If
            cmdRun.Enabled = False
            cmdPollNow.Enabled = False
        End If
    End Sub

    Protected Friend Sub Calc_TestTime(ByVal StartDate As Date, ByVal Freq As String, ByVal StartTime _
                                       As DateTime, Optional ByVal offset As Integer = 0)
        ' Counts whole days from StartDate to today moved by offset days.
        Dim days As Long = DateDiff(DateInterval.Day, StartDate, DateAdd(DateInterval.Day, offset, Today.Date))
        Dim quotient As Long
        Dim blip As Integer = 0
        ' For each frequency, blip is the number of days to the next whole cycle since StartDate.
        ' For example, "Weekly" with days = 10 gives 10 Mod 7 = 3 and blip = 7 - 3 = 4. A day that
        ' falls on a cycle gives 0.
        Select Case Freq
            Case "Every 2 days"
                quotient = days Mod 2
                If quotient = 0 Then Exit Select
                blip = (2 - quotient)
            Case "Every 3 days"
                quotient = days Mod 3
                If quotient = 0 Then Exit Select
                blip = (3 - quotient)
            Case "Every 4 days"
                quotient = days Mod 4
                If quotient = 0 Then Exit Select
                blip = (4 - quotient)
            Case "Every 5 days"
                quotient = days Mod 5
                If quotient = 0 Then Exit Select
                blip = (5 - quotient)
            Case "Every 6 days"
                quotient = days Mod 6
                If quotient = 0 Then Exit Select
                blip = (6 - quotient)
            Case "Weekly"
                quotient = days Mod 7
                If quotient = 0 Then Exit Select
                blip = (7 - quotient)
            Case "Bi-Monthly"
                quotient = days Mod 14
                If quotient = 0 Then Exit Select
                blip = (14 - quotient)
            ' "Monthly" uses a fixed 28-day cycle, not calendar months. A frequency not listed
            ' leaves blip at 0, so the test falls on the offset day itself.
            Case "Monthly"
                quotient = days Mod 28
                If quotient <> 0 Then blip = (28 - quotient)
        End Select

        ' When StartDate is still ahead, the first test is StartDate at StartTime, and blip is not
        ' used.
        If days < 0 Then
            ' Date and time are joined as text and turned back into a Date, so the conversion
            ' follows the current culture's date format.
            nextTestDate = FormatDateTime(StartDate & " " & StartTime, DateFormat.GeneralDate)
        Else
            nextTestDate = FormatDateTime(DateAdd(DateInterval.Day, blip, DateAdd(DateInterval.Day, offset, Today.Date)) _
                                          & " " & StartTime, DateFormat.GeneralDate)
        End If

        ' Logs the values used so that a schedule can be checked from the results list.
        lstResults.SelectedIndex = lstResults.Items.Add("Days: " & days)
        lstResults.SelectedIndex = lstResults.Items.Add("Freq: " & Freq)
        lstResults.SelectedIndex = lstResults.Items.Add("Blip: " & blip)
        lstResults.SelectedIndex = lstResults.Items.Add("NextTestDate: " & nextTestDate)
    End Sub

#End Region

End Class
