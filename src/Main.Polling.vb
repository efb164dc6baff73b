' Runs scheduled polling that calls units over up to ten PB-100 serial lines. A one-minute timer
' checks whether nextTestDate has come. When it has, it fills the pollingPointer queue with unit
' indexes and zero retry counts, rebuilds the status table if needed, marks each line ENABLED or
' DISABLED from PB100Test, and calls PollingCall. PollingCall gives the queue head to each ENABLED
' line through Get_Unit, which removes that unit from the queue, sends "J" and starts the line's J
' and COM timers. A "J " reply leads to the dial string and a dialing countdown that ends on "K"
' or on timeout. On failure a unit goes back to the end of the queue while its retry count is
' below sys(2).
Imports System.IO.Ports
Imports System.Text
Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms
Imports System.Security.Cryptography

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Main Polling"
    ''' <summary>
    ''' Checks about once a minute whether a scheduled poll is due and, if so, builds the queue and
    ''' status rows and starts PollingCall; it does nothing while another polling, programming,
    ''' editing, importing or setup activity flag is set.
    ''' </summary>
    Private Sub Tmr1Min_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tmr1Min.Tick
        ' Items.Add returns the new item's index, so assigning it to SelectedIndex selects and
        ' scrolls to the newest log line; the same pattern is used for every log entry below.
        lstResults.SelectedIndex = lstResults.Items.Add("Tmr1Min Tick at: " & Now.ToLongTimeString)
        Tmr1Min.Stop()
        ' Re-aims each tick at the next whole minute, so drift does not build up; a tick at
        ' 10:05:17 gives (60 - 17) * 1000 = 43000 ms, so the next tick lands near 10:06:00.
        Tmr1Min.Interval = (60 - Now.Second) * 1000 'fix drift at every sampling...
        Tmr1Min.Start()

        'need to check next testdate if it is less than or equal to now
        'then load up polling array (no need to wait for DGVUnits to load up)
        If phones(1, 0) <> String.Empty AndAlso Not pollingAct And Not programming And Not editing And Not importing And Not pollingset Then
            Dim nextTestDate1, nowDate As Date
            ' Both dates pass through a GeneralDate string and back, which keeps only whole
            ' seconds, so the comparison below works at one-second precision.
            nextTestDate1 = FormatDateTime(nextTestDate, DateFormat.GeneralDate)
            nowDate = FormatDateTime(Now, DateFormat.GeneralDate)
            If nextTestDate1 <= nowDate Then
                pollingAct = True
                ' Row 0 of pollingPointer holds each unit's Index and row 1 its retry count, one
                ' column per unit; the size comes from StatusTable when names are already loaded,
                ' otherwise from DGVUnits.
                ReDim pollingPointer(1, If(namesloaded, StatusTable.Rows.Count - 1, DGVUnits.Rows.Count - 1))
                DGVLoaded = False
                If Not namesloaded Then
                    ' Without loaded names the status table is emptied and refilled from DGVUnits
                    ' in the loop below, so both queue and table follow the grid's row order.
                    StatusTable.Clear()
                End If
                Dim table_row(3) As Object, count As Integer
                count = 0
                If namesloaded Then
                    ' Names already loaded: the existing status rows are kept and only the queue
                    ' is built from them.
                    For Each r As DataGridViewRow In DGVStatus.Rows
                        Application.DoEvents()
                        pollingPointer(0, count) = r.Cells("Index").Value
                        pollingPointer(1, count) = 0
                        count += 1
                    Next
                Else
                    For Each r As DataGridViewRow In DGVUnits.Rows
                        Application.DoEvents()
                        pollingPointer(0, count) = r.Cells("Index").Value
                        pollingPointer(1, count) = 0
                        'copy to Status
                        If sys(3) = "Unit Name" Then
                            ' sys(3) chooses which unit columns form the display text; a value
                            ' matching none of the cases leaves table_row(0) as it was for the
                            ' previous row, because table_row is reused across iterations.
                            table_row(0) = r.Cells("Unit Name").Value
                        ElseIf sys(3) = "ID Number" Then
                            table_row(0) = r.Cells("ID Number").Value
                        ElseIf sys(3) = "Phone Number" Then
                            table_row(0) = r.Cells("Phone Number").Value
                        ElseIf sys(3) = "Name + ID" Then
                            table_row(0) = r.Cells("Unit Name").Value & " + " & r.Cells("ID Number").Value
                        ElseIf sys(3) = "Name + Phone" Then
                            table_row(0) = r.Cells("Unit Name").Value & " + " & r.Cells("Phone Number").Value
                        ElseIf sys(3) = "ID + Phone" Then
                            table_row(0) = r.Cells("ID Number").Value & " + " & r.Cells("Phone Number").Value
                        End If
                        ' Column 3 holds the unit Index, the value PollingCall later passes to
                        ' StatusTable.Rows.Find to locate this row.
                        table_row(3) = r.Cells("Index").Value
                        StatusTable.Rows.Add(table_row)

                        count += 1
                    Next
                End If
                DGVStatus.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
                DGVStatus.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)
                lblStatus.Text = "Running - - -"
                ' Cleared after use, so the next due cycle rebuilds the queue and table from
                ' DGVUnits unless namesloaded is set again.
                namesloaded = False
                DGVLoaded = True
                Me.UseWaitCursor = False
                'at this point, polling pointer has been loaded and status table as well with the E1600 names and numbers
                'populate PB100List from polling pointer
                'now determining if PB100 is working.

                For i = 0 To 9

                    ' Any PB100Test value other than "ERROR" makes the line usable; there is one
                    ' entry for each of the ten lines.
                    If PB100Test(i) <> "ERROR" Then
                        PB100List(0, i) = "ENABLED"
                    Else
                        PB100List(0, i) = "DISABLED"
                    End If
                Next

                ' Starts the first round of calls; later rounds depend on PollingCall being
                ' entered again.
                PollingCall()
                'now continue to 1. load Pollingpointer and Status table to PB100list 2. kickstart available PB100 lines with polling

            End If
        End If


    End Sub
    ''' <summary>
    ''' Gives queued units to free lines, or ends the cycle. It aborts when no line tested OK or
    ''' OLD. It finishes when the queue head is empty and no line is WORKING. Otherwise each ENABLED
    ''' line takes the current queue head through Get_Unit.
    ''' </summary>
    Private Sub PollingCall()

        'PB100List(0, _) must be Enabled, Working, Disabled
        'there must be contacts to call in the PB100List
        'exit condition are when all PB100 are Disabled only
        'works, disabled, newly poleed contacts
        If Not PB100Test.Contains("OK") And Not PB100Test.Contains("OLD") Then
            ' Stops the minute timer so no new cycle starts until polling is restarted.
            stopped = True
            Tmr1Min.Stop()
            ' Shrinks the queue to its first column, keeping that column's values.
            ReDim Preserve pollingPointer(1, 0) ' - previously forgot to close out with an ending 0
            Next_Unit(False, "PB-100 Status Error", 0)
            MsgBox("PB-100 Status Error, check COM port", MsgBoxStyle.OkOnly, "COM Error")
            Exit Sub
        End If
        ' Get_Unit's final ReDim leaves the head as Nothing, which IsNullOrEmpty treats as an
        ' empty queue; units still being dialled keep their line WORKING, so completion waits for
        ' every line to leave that state.
        If String.IsNullOrEmpty(pollingPointer(0, 0)) And PB100List(0, 0) <> "WORKING" _
            And PB100List(0, 1) <> "WORKING" _
            And PB100List(0, 2) <> "WORKING" _
            And PB100List(0, 3) <> "WORKING" _
            And PB100List(0, 4) <> "WORKING" _
            And PB100List(0, 5) <> "WORKING" _
            And PB100List(0, 6) <> "WORKING" _
            And PB100List(0, 7) <> "WORKING" _
            And PB100List(0, 8) <> "WORKING" _
            And PB100List(0, 9) <> "WORKING" Then
            'polling complete
            lblStatus.Text = "Polling Complete"
            ' A scheduled cycle sets the next poll time and e-mails any gathered content; a manual
            ' or stopped run re-enables the controls instead and e-mails only for a manual poll.
            If Not pollnow And Not stopped Then
                Calc_TestTime(timing(2), timing(0), timing(1), 1)
                lblStatus.Text = "Next Poll Time: " & FormatDateTime(nextTestDate, DateFormat.LongDate).ToString & " " & FormatDateTime(nextTestDate, DateFormat.LongTime).ToString
                If EmailContent.Length > 0 Then
                    SendCMail()
                End If
            ElseIf pollnow Or stopped Then
                cmdRun.Enabled = True
                cmdPollNow.Enabled = True
                cmdStop.Enabled = False
                mnuFileImport.Enabled = True
                mnuToolsUnitsetup.Enabled = True
                mnuToolsPollingsetup.Enabled = True
                mnuToolsProgram.Enabled = True
                If pollnow And EmailContent.Length > 0 Then
                    SendCMail()
                End If
            End If
            ' Clearing these flags lets the next minute tick start a new scheduled cycle.
            stopped = False
            pollingAct = False
            pollnow = False
            Exit Sub
        End If
        ' Get_Unit removes the queue head on success, so each later ENABLED line in this loop
        ' receives the next unit; if Get_Unit fails, the same head stays for the next line to try.
        ' WORKING and DISABLED lines are skipped.
        For i = 0 To 9
            'check for enabled and array pollingpoitner is populated
            If (PB100List(0, i) = "ENABLED" And Not String.IsNullOrEmpty(pollingPointer(0, 0))) And pollingPointer(0, 0) >= 0 Then
                'if enabled and there is at least one unit available to poll
                'will skip over working PB100 lines
                Dim table_row(3) As Object, index As Integer
                ' phones is indexed by unit Index, with row 0 as name, row 1 as phone number and
                ' row 3 as ID; this mirrors the sys(3) choice made when the table was first
                ' filled.
                If sys(3) = "Unit Name" Then
                    table_row(0) = phones(0, CInt(pollingPointer(0, 0)))
                ElseIf sys(3) = "ID Number" Then
                    table_row(0) = phones(3, CInt(pollingPointer(0, 0)))
                ElseIf sys(3) = "Phone Number" Then
                    table_row(0) = phones(1, CInt(pollingPointer(0, 0)))
                ElseIf sys(3) = "Name + ID" Then
                    table_row(0) = phones(0, CInt(pollingPointer(0, 0))) & " + " & phones(3, CInt(pollingPointer(0, 0)))
                ElseIf sys(3) = "Name + Phone" Then
                    table_row(0) = phones(0, CInt(pollingPointer(0, 0))) & " + " & phones(1, CInt(pollingPointer(0, 0)))
                ElseIf sys(3) = "ID + Phone" Then
                    table_row(0) = phones(3, CInt(pollingPointer(0, 0))) & " + " & phones(1, CInt(pollingPointer(0, 0)))
                End If
                table_row(1) = "Testing..."
                table_row(2) = "Waiting for unit to answer... "
                table_row(3) = pollingPointer(0, 0)
                ' A unit put back after a failure carries a retry count above zero, and the status
                ' line shows it, e.g. "Retry No. 2".
                If pollingPointer(1, 0) > 0 Then
                    table_row(2) += "Retry No. " & pollingPointer(1, 0)
                End If


                ' Find searches StatusTable's primary key for the unit Index; the whole row is
                ' then replaced and selected so the grid shows the unit now being called.
                Dim dr As DataRow = StatusTable.Rows.Find(table_row(3))
                index = StatusTable.Rows.IndexOf(dr)
                dr.ItemArray = table_row
                DGVStatus.CurrentCell = DGVStatus(0, index)

                'first attempt dial
                Select Case i
                    ' Each case maps line i to its own numbered port and timers, numbered i + 1.
                    Case 0
                        Get_Unit(1, SerialPort1, TmrJ1, TmrCOM1)
                    Case 1
                        Get_Unit(2, SerialPort2, TmrJ2, TmrCOM2)
                    Case 2
                        Get_Unit(3, SerialPort3, TmrJ3, TmrCOM3)
                    Case 3
                        Get_Unit(4, SerialPort4, TmrJ4, TmrCOM4)
                    Case 4
                        Get_Unit(5, SerialPort5, TmrJ5, TmrCOM5)
                    Case 5
                        Get_Unit(6, SerialPort6, TmrJ6, TmrCOM6)
                    Case 6
                        Get_Unit(7, SerialPort7, TmrJ7, TmrCOM7)
                    Case 7
                        Get_Unit(8, SerialPort8, TmrJ8, TmrCOM8)
                    Case 8
                        Get_Unit(9, SerialPort9, TmrJ9, TmrCOM9)
                    Case 9
                        Get_Unit(10, SerialPort10, TmrJ10, TmrCOM10)
                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sends "J" to a line's PB-100 and, on success, moves the queue head onto that line:
    ''' PB100List(1) gets the unit Index and PB100List(2) its retry count for later requeueing.
    ''' </summary>
    Private Sub Get_Unit(PB100 As Integer, SerPort As SerialPort, TmrJ As Timer, TmrCOM As Timer)
        Try
            SerPort.DiscardInBuffer()
            SerPort.DiscardOutBuffer()

            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: buffer flushed")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: buffer flushed")
            'during production, this is how we send
            SerPort.WriteLine("J")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: " & "J")
        Catch ex As Exception
            ' A port error disables only this line and leaves the queue untouched, so another line
            ' can take the same unit.
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " COM port failure clearing count")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
            PB100List(0, PB100 - 1) = "DISABLED"
            Exit Sub
        End Try
        PB100List(0, PB100 - 1) = "WORKING"
        PB100List(1, PB100 - 1) = pollingPointer(0, 0)
        PB100List(2, PB100 - 1) = pollingPointer(1, 0)
        ' Shifts every column left by one and drops the last, e.g. queue [5, 8, 9] becomes [8, 9].
        If pollingPointer.GetLength(1) > 1 Then
            For count = 0 To pollingPointer.GetLength(1) - 2
                For j = 0 To 1
                    pollingPointer(j, count) = pollingPointer(j, count + 1)
                Next
            Next
            ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1) - 2)
        Else
            ' Removing the only unit leaves a single blank column, which PollingCall and the
            ' requeue code read as an empty queue.
            ReDim pollingPointer(1, 0)
        End If

        ' TmrCOM gives the exchange a 30-second window; TmrJ_Routine re-arms TmrJ only while
        ' TmrCOM is still enabled.
        TmrJ.Start()
        TmrCOM.Interval = 30000
        TmrCOM.Start()
    End Sub
    ''' <summary>
    ''' Each J handler stops its own timer before reading, so a slow read cannot overlap the next
    ''' tick.
    ''' </summary>
    Private Sub TmrJ1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ1.Tick
        TmrJ1.Stop()
        TmrJ_Routine(1, SerialPort1, TmrJ1, TmrCOM1, TmrDialing1)
    End Sub
    Private Sub TmrJ2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ2.Tick
        TmrJ2.Stop()
        TmrJ_Routine(2, SerialPort2, TmrJ2, TmrCOM2, TmrDialing2)
    End Sub
    Private Sub TmrJ3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ3.Tick
        TmrJ3.Stop()
        TmrJ_Routine(3, SerialPort3, TmrJ3, TmrCOM3, TmrDialing3)
    End Sub
    Private Sub TmrJ4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ4.Tick
        TmrJ4.Stop()
        TmrJ_Routine(4, SerialPort4, TmrJ4, TmrCOM4, TmrDialing4)
    End Sub
    Private Sub TmrJ5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ5.Tick
        TmrJ5.Stop()
        TmrJ_Routine(5, SerialPort5, TmrJ5, TmrCOM5, TmrDialing5)
    End Sub
    Private Sub TmrJ6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ6.Tick
        TmrJ6.Stop()
        TmrJ_Routine(6, SerialPort6, TmrJ6, TmrCOM6, TmrDialing6)
    End Sub
    Private Sub TmrJ7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ7.Tick
        TmrJ7.Stop()
        TmrJ_Routine(7, SerialPort7, TmrJ7, TmrCOM7, TmrDialing7)
    End Sub
    Private Sub TmrJ8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ8.Tick
        TmrJ8.Stop()
        TmrJ_Routine(8, SerialPort8, TmrJ8, TmrCOM8, TmrDialing8)
    End Sub
    Private Sub TmrJ9_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ9.Tick
        TmrJ9.Stop()
        TmrJ_Routine(9, SerialPort9, TmrJ9, TmrCOM9, TmrDialing9)
    End Sub
    Private Sub TmrJ10_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrJ10.Tick
        TmrJ10.Stop()
        TmrJ_Routine(10, SerialPort10, TmrJ10, TmrCOM10, TmrDialing10)
    End Sub

    ''' <summary>
    ''' Reads the PB-100 reply to "J". A "J " reply leads to sending the dial command and starting
    ''' the dialing countdown. Any other reply resends "J". No reply waits for the next tick.
    ''' </summary>
    Private Sub TmrJ_Routine(PB100 As Integer, SerPort As SerialPort, TmrJ As Timer, TmrCOM As Timer, TmrDialing As Timer)
        Dim response As String = String.Empty
        ' ReadLine blocks the UI thread for up to 500 ms when the device sends nothing.
        SerPort.ReadTimeout = 500
        Try
            response = SerPort.ReadLine()
        Catch ex As Exception
            'No response from PB100 after J
            'are we going through with a timeout result no timer check here)
            If TmrCOM.Enabled Then
                ' A read timeout simply retries on the next TmrJ tick until TmrCOM stops.
                TmrJ.Start()
            End If

            Exit Sub
        End Try
        lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: " & response)
        ' A valid acknowledgement is "J" followed by a space.
        If response.StartsWith("J ") Then


            'J is followed by space, so check response to start with "J "
            'J response is good so go ahead and check if SerialPort is still open before sending D (Dialing)
            Dim d As String = String.Empty, t As String = String.Empty
            ' Clears leftover input and output before dialing so the next read sees only the reply
            ' to the dial command.
            SerPort.DiscardInBuffer()
            SerPort.DiscardOutBuffer()
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: buffer flushed")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: buffer flushed")
            Try
                'This is static D command (Dial prefix from sys(1) followed by the phone#)
                d = "D" & sys(1) & phones(1, PB100List(1, PB100 - 1))

                ' Allows "D" plus at most 30 characters of prefix and number, 31 in all.
                If d.Length > 31 Then
                    Next_Unit(False, "Dialing string too long, 30 digits max", PB100)
                    Exit Sub
                Else
                    SerPort.WriteLine(d)
                End If
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: " & d)
            Catch ex As Exception
                ' Requeues the unit only while its retry count is below sys(2); with sys(2) = 3,
                ' counts 0 to 2 go back in the queue and 3 does not.
                If CInt(PB100List(2, PB100 - 1)) < CDbl(sys(2)) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                    ' A non-empty queue grows by one column; an empty queue reuses its single
                    ' blank column, so the unit always lands in the last column.
                    If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then
                        ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                    End If
                    pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                    pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
                End If
                Next_Unit(False, "PB100 #" & PB100 & " COM port failure dialing", PB100)
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
                PB100List(0, PB100 - 1) = "DISABLED"
                Exit Sub
            End Try

            'new logic 2015.07.13 - use regex to count comma first
            DialingCounter(PB100 - 1) = 15

            ' Sets the dialing countdown to 15 ticks plus 2 per comma in the number and in the
            ' prefix; number "555,,1234" and prefix "9," give 15 + 4 + 2 = 21.
            Dim num As String, pattern As String, count As Integer
            num = phones(1, PB100List(1, PB100 - 1))
            pattern = ","
            Dim r As New System.Text.RegularExpressions.Regex(pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            count = r.Matches(num).Count
            DialingCounter(PB100 - 1) += count * 2
            num = sys(1)
            count = r.Matches(num).Count
            DialingCounter(PB100 - 1) += count * 2

            ' From here TmrDialing_Routine watches for the answer; TmrJ is not restarted.
            TmrDialing.Start()
            Exit Sub

        Else
            'We have a response but NOT "J " so resend "J" command - this is a procedural/logical error
            'RETRY J COMMAND

            Try
                ' An unexpected reply gets another "J", and the next tick reads again.
                SerPort.WriteLine("J")
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: " & "J")
            Catch ex As Exception
                If CInt(PB100List(2, PB100 - 1)) < CDbl(sys(2)) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                    If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then
                        ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                    End If
                    pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                    pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
                End If
                Next_Unit(False, "PB100 #" & PB100 & " COM port failure clearing count", PB100)
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
                PB100List(0, PB100 - 1) = "DISABLED"
                Exit Sub
            End Try
            ' Retries continue only inside the 30-second TmrCOM window.
            If TmrCOM.Enabled Then
                TmrJ.Start()
            End If

        End If

    End Sub
#End Region
#Region "Dialing Status"
    ''' <summary>
    ''' Each dialing handler stops its own timer before the shared routine, which restarts it when
    ''' it must keep waiting.
    ''' </summary>
    Private Sub TmrDialing1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing1.Tick
        TmrDialing1.Stop()
        TmrDialing_Routine(1, SerialPort1, TmrDialing1)
    End Sub
    Private Sub TmrDialing2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing2.Tick
        TmrDialing2.Stop()
        TmrDialing_Routine(2, SerialPort2, TmrDialing2)
    End Sub
    Private Sub TmrDialing3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing3.Tick
        TmrDialing3.Stop()
        TmrDialing_Routine(3, SerialPort3, TmrDialing3)
    End Sub
    Private Sub TmrDialing4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing4.Tick
        TmrDialing4.Stop()
        TmrDialing_Routine(4, SerialPort4, TmrDialing4)
    End Sub
    Private Sub TmrDialing5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing5.Tick
        TmrDialing5.Stop()
        TmrDialing_Routine(5, SerialPort5, TmrDialing5)
    End Sub
    Private Sub TmrDialing6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing6.Tick
        TmrDialing6.Stop()
        TmrDialing_Routine(6, SerialPort6, TmrDialing6)
    End Sub
    Private Sub TmrDialing7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing7.Tick
        TmrDialing7.Stop()
        TmrDialing_Routine(7, SerialPort7, TmrDialing7)
    End Sub
    Private Sub TmrDialing8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing8.Tick
        TmrDialing8.Stop()
        TmrDialing_Routine(8, SerialPort8, TmrDialing8)
    End Sub
    Private Sub TmrDialing9_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing9.Tick
        TmrDialing9.Stop()
        TmrDialing_Routine(9, SerialPort9, TmrDialing9)
    End Sub
    Private Sub TmrDialing10_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrDialing10.Tick
        TmrDialing10.Stop()
        TmrDialing_Routine(10, SerialPort10, TmrDialing10)
    End Sub
    ''' <summary>
    ''' Counts down one tick per call while waiting for "K" after dialing; at zero it requeues the
    ''' unit if retries remain, ends the call through Next_Unit and disables the line.
    ''' </summary>
    Private Sub TmrDialing_Routine(PB100 As Integer, SerPort As SerialPort, TmrDialing As Timer)
        ' The counter set in TmrJ_Routine is the number of ticks allowed before giving up.
        DialingCounter(PB100 - 1) -= 1
        lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DialingCounter: " & DialingCounter(PB100 - 1))

        'check for dialing counter value
        If DialingCounter(PB100 - 1).Equals(0) Then
            'we have timed out on dialing now we need to reset
            If CInt(PB100List(2, PB100 - 1)) < CDbl(sys(2)) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                ' Same requeue rule as in TmrJ_Routine: below sys(2) retries, the unit is appended
                ' to the end of the queue.
                If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then
                    ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                End If
                pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
            End If
            Next_Unit(False, "PB100 #" & PB100 & " Dialing REQ timeout", PB100)
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED")
            PB100List(0, PB100 - 1) = "DISABLED"

            'purpose is completed so don't disturb me!
        Else
            Try
                SerPort.ReadTimeout = 500
                ' Only a line reading exactly "K" moves on to call-progress handling; anything
                ' else keeps waiting.
                If SerPort.ReadLine = "K" Then
                    'alright? - lets call CallProgressPrepSelect() here!
                    CallProgressPrepSelect(PB100)
                Else
                    TmrDialing.Start()
                End If
            Catch ex As Exception
                ' A read timeout counts as "not yet", so the timer restarts and the countdown
                ' continues.
                TmrDialing.Start()
            End Try
        End If
    End Sub
#End Region


End Class
