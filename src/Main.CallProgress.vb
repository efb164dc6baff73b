' Runs one dialing cycle per PB100 box, where each box is a serial port plus its own set of form
' timers, and boxes 1 to 10 share the same routines through per-box Tick handlers. A call advances
' only by timer ticks. CallProgressPrep sends Q and arms the response timeout (TmrCOM) and status
' polling; polling sends P until the status byte reports progress, then TmrStar sends D* and TmrID
' reads the ID back. Every ending goes through Next_Unit, which logs the unit, hangs up and starts
' TmrCPC, whose tick frees the box for PollingCall or sends a disabled box to TmrRecov. Failures
' that may be retried first put the unit and its retry count back on pollingPointer.
Imports System.IO.Ports

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While False, status polling and recovery stop rescheduling themselves; Next_Unit with box 0
    ''' clears it when a round ends.
    ''' </summary>
    Friend pollingAct As Boolean
    ''' <summary>
    ''' Queue of units still to call: row 0 holds a unit index, row 1 its retry count, one column
    ''' per entry. An empty or Nothing (0, 0) slot means the queue is empty, so the first requeue
    ''' fills column 0 instead of growing the array.
    ''' </summary>
    Private pollingPointer(,) As Object

    ''' <summary>
    ''' One column per box, at index box number minus one: row 0 holds the state string (ENABLED,
    ''' WORKING or DISABLED), row 1 the unit index being called, row 2 that unit's retry count.
    ''' </summary>
    Private PB100List(,) As String
    ''' <summary>
    ''' Rows are keyed by unit index for Rows.Find, and columns run label, status, description,
    ''' unit, because TmrStar_Routine and Log_Unit both overwrite whole ItemArrays in that order.
    ''' </summary>
    Private StatusTable As DataTable

#Region "Call Progress------------------------------------------------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' Maps a box number to its own port and timers; any value outside 1 to 9, 0 included, lands on
    ''' box 10.
    ''' </summary>
    Private Sub CallProgressPrepSelect(PB100 As Integer)
        Select Case PB100
            Case 1
                CallProgressPrep(1, SerialPort1, TmrCOM1, TmrCallProgress1)
            Case 2
                CallProgressPrep(2, SerialPort2, TmrCOM2, TmrCallProgress2)
            Case 3
                CallProgressPrep(3, SerialPort3, TmrCOM3, TmrCallProgress3)
            Case 4
                CallProgressPrep(4, SerialPort4, TmrCOM4, TmrCallProgress4)
            Case 5
                CallProgressPrep(5, SerialPort5, TmrCOM5, TmrCallProgress5)
            Case 6
                CallProgressPrep(6, SerialPort6, TmrCOM6, TmrCallProgress6)
            Case 7
                CallProgressPrep(7, SerialPort7, TmrCOM7, TmrCallProgress7)
            Case 8
                CallProgressPrep(8, SerialPort8, TmrCOM8, TmrCallProgress8)
            Case 9
                CallProgressPrep(9, SerialPort9, TmrCOM9, TmrCallProgress9)
            Case Else
                CallProgressPrep(10, SerialPort10, TmrCOM10, TmrCallProgress10)
        End Select
    End Sub

    ''' <summary>
    ''' Starts a call on one box. If Q cannot be written, the box is taken as unreachable: the unit
    ''' is requeued with its retry count unchanged, the call ends as a failure and the box is marked
    ''' DISABLED, which its coming TmrCPC tick turns into recovery attempts.
    ''' </summary>
    Private Sub CallProgressPrep(PB100 As Integer, SerPort As SerialPort, TmrCOM As Timer, TmrCallProgress As Timer)
        Dim Tmes As String = String.Empty
        Dim Rmes As String = String.Empty

        'COM Transmit ****************************************************************************************************
        Try
            Tmes = "Q"
            SerPort.WriteLine(Tmes)
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: " & Tmes)
        Catch ex As Exception
            ' Requeue rule used throughout this file: only while the retry count is below sys(2)
            ' and not negative. With sys(2) = 3, a unit on retry 2 goes back on the queue and one
            ' on retry 3 does not. Port failures like this one keep the count, so a faulty box
            ' does not use up the unit's retries.
            If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                ' ReDim Preserve with the old length as the new upper bound adds exactly one
                ' column: a queue of length 2 becomes 3 and the entry goes to column 2.
                If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
            End If

            Next_Unit(False, "PB100 #" & PB100 & " Call Progress reset timeout", PB100)
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
            ' Set after Next_Unit has started TmrCPC; that timer ticks only after this handler
            ' returns, so TmrCPC_Routine sees DISABLED and starts recovery instead of freeing the
            ' box.
            PB100List(0, PB100 - 1) = "DISABLED"
            Exit Sub
        End Try

        Try
            ' The reply to Q is only logged; a failed read is ignored and the call goes on to
            ' polling.
            Rmes = SerPort.ReadLine()
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: " & Rmes)

        Catch ex As Exception

        End Try

        TmrCOM.Stop()
        ' Response timeout: the first three characters of timing(3) are read as whole seconds, so
        ' a value starting "045" gives 45 * 1000 = 45000 ms. Stopping first makes the countdown
        ' start again from its full length.
        TmrCOM.Interval = CInt(timing(3).Substring(0, 3)) * 1000
        TmrCOM.Start()

        ' The first status poll comes one second after Q; the routine below sets 500 ms for later
        ' polls.
        TmrCallProgress.Interval = 1000
        TmrCallProgress.Start()
    End Sub

    ''' <summary>
    ''' Each Tick handler in this file stops its own timer first, so the routine it calls alone
    ''' decides whether and when that timer runs again.
    ''' </summary>
    Private Sub TmrCallProgress1_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress1.Tick
        TmrCallProgress1.Stop()
        TmrCallProgress_Routine(1, SerialPort1, TmrCOM1, TmrCallProgress1, TmrStar1)
    End Sub

    Private Sub TmrCallProgress2_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress2.Tick
        TmrCallProgress2.Stop()
        TmrCallProgress_Routine(2, SerialPort2, TmrCOM2, TmrCallProgress2, TmrStar2)
    End Sub

    Private Sub TmrCallProgress3_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress3.Tick
        TmrCallProgress3.Stop()
        TmrCallProgress_Routine(3, SerialPort3, TmrCOM3, TmrCallProgress3, TmrStar3)
    End Sub

    Private Sub TmrCallProgress4_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress4.Tick
        TmrCallProgress4.Stop()
        TmrCallProgress_Routine(4, SerialPort4, TmrCOM4, TmrCallProgress4, TmrStar4)
    End Sub

    Private Sub TmrCallProgress5_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress5.Tick
        TmrCallProgress5.Stop()
        TmrCallProgress_Routine(5, SerialPort5, TmrCOM5, TmrCallProgress5, TmrStar5)
    End Sub

    Private Sub TmrCallProgress6_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress6.Tick
        TmrCallProgress6.Stop()
        TmrCallProgress_Routine(6, SerialPort6, TmrCOM6, TmrCallProgress6, TmrStar6)
    End Sub

    Private Sub TmrCallProgress7_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress7.Tick
        TmrCallProgress7.Stop()
        TmrCallProgress_Routine(7, SerialPort7, TmrCOM7, TmrCallProgress7, TmrStar7)
    End Sub

    Private Sub TmrCallProgress8_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress8.Tick
        TmrCallProgress8.Stop()
        TmrCallProgress_Routine(8, SerialPort8, TmrCOM8, TmrCallProgress8, TmrStar8)
    End Sub

    Private Sub TmrCallProgress9_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress9.Tick
        TmrCallProgress9.Stop()
        TmrCallProgress_Routine(9, SerialPort9, TmrCOM9, TmrCallProgress9, TmrStar9)
    End Sub

    Private Sub TmrCallProgress10_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress10.Tick
        TmrCallProgress10.Stop()
        TmrCallProgress_Routine(10, SerialPort10, TmrCOM10, TmrCallProgress10, TmrStar10)
    End Sub

    ''' <summary>
    ''' Polls a box's call status once. It acts only while the response timeout is still counting
    ''' and polling is active; otherwise it returns without restarting TmrCallProgress, which ends
    ''' the poll chain for that box.
    ''' </summary>
    Private Sub TmrCallProgress_Routine(PB100 As Integer, SerPort As SerialPort, TmrCOM As Timer, TmrCallProgress As Timer, TmrStar As Timer)
        Dim Tmes As String = String.Empty
        Dim Rmes As String = String.Empty
        ' Only Rarr(0) to Rarr(2) are filled, one per status byte.
        Dim Rarr(10) As Integer

        If TmrCOM.Enabled = True And pollingAct = True Then
            'COM Transmit ****************************************************************************************************
            Try
                Tmes = "P"
                SerPort.WriteLine(Tmes)
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: " & Tmes)
            Catch ex As Exception
                If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                    If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                    pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                    pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
                End If

                ' Same failure path as a failed Q: requeue with the same count, end the call,
                ' disable the box.
                Next_Unit(False, "PB100 #" & PB100 & " Call Progress REQ timeout", PB100)
                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
                PB100List(0, PB100 - 1) = "DISABLED"
                Exit Sub
            End Try

            Try
                Dim Rs As String = String.Empty

                SerPort.ReadTimeout = 500
                ' Exactly three bytes are read, each waiting up to 500 ms. DoEvents lets the form
                ' and the other units' timers run between bytes, so another unit's Tick handler
                ' can run in the middle of this loop. When this box's own call has ended there
                ' (its TmrCOM stopped by Next_Unit), the poll ends with it.
                For c As Integer = 0 To 2
                    Application.DoEvents()
                    If Not TmrCOM.Enabled Then Exit Sub
                    Rarr(c) = SerPort.ReadByte()
                    ' The middle byte is logged in binary because its bits carry the call state,
                    ' e.g. 12 shows as "1100"; the outer bytes are logged as characters.
                    If c = 1 Then
                        Rs &= Convert.ToString(Rarr(c), 2) & " "
                    Else
                        Rs &= Convert.ToChar(Rarr(c)) & " "
                    End If
                Next

                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: " & Rs)

                ' Bits are tested in the order 8, 16, 4, and the first set one wins: a status byte
                ' of 12 (8 + 4) starts the ID step rather than reporting busy. Bits 8 and 16 lead
                ' to the same step.
                If (Rarr(1) And 8) <> 0 Then
                    ' TmrStar fires in 100 ms to send D*; returning here without restarting
                    ' TmrCallProgress ends status polling for this call.
                    TmrStar.Interval = 100
                    TmrStar.Start()
                    Exit Sub
                ElseIf (Rarr(1) And 16) <> 0 Then
                    TmrStar.Interval = 100
                    TmrStar.Start()
                    Exit Sub
                ElseIf (Rarr(1) And 4) <> 0 Then
                    ' Busy: the unit is requeued with its retry count raised by one, so each busy
                    ' signal uses up one of the sys(2) retries.
                    If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                        If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                        pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                        pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1) + 1
                    End If

                    Next_Unit(False, "PB100 #" & PB100 & " Busy signal detected", PB100)
                    Exit Sub
                End If
            Catch ex As TimeoutException
                ' A byte missing for 500 ms is not a failure: the whole P poll is repeated in 500
                ' ms, and TmrCOM bounds how long this can go on.
                TmrCallProgress.Interval = 500
                TmrCallProgress.Start()
                Exit Sub
            Catch ex As Exception
                ' Any other read error is treated as a box fault, on the same path as a failed
                ' write.
                If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                    If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                    pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                    pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
                End If
                Next_Unit(False, "PB100 #" & PB100 & " Call Progress ACK timeout", PB100)

                lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
                PB100List(0, PB100 - 1) = "DISABLED"
                Exit Sub
            End Try

            ' A status byte with none of bits 4, 8 or 16 set: poll again in 500 ms.
            TmrCallProgress.Interval = 500
            TmrCallProgress.Start()
        End If
    End Sub
#End Region

#Region "Errors Timers-----------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' TmrCOM ticks only when a call is still open at its response timeout, because Next_Unit stops
    ''' it on every other ending.
    ''' </summary>
    Private Sub TmrCOM1_Tick(sender As Object, e As EventArgs) Handles TmrCOM1.Tick
        TmrCOM1.Stop()
        TmrCOM_Routine(1)
    End Sub

    Private Sub TmrCOM2_Tick(sender As Object, e As EventArgs) Handles TmrCOM2.Tick
        TmrCOM2.Stop()
        TmrCOM_Routine(2)
    End Sub

    Private Sub TmrCOM3_Tick(sender As Object, e As EventArgs) Handles TmrCOM3.Tick
        TmrCOM3.Stop()
        TmrCOM_Routine(3)
    End Sub

    Private Sub TmrCOM4_Tick(sender As Object, e As EventArgs) Handles TmrCOM4.Tick
        TmrCOM4.Stop()
        TmrCOM_Routine(4)
    End Sub

    Private Sub TmrCOM5_Tick(sender As Object, e As EventArgs) Handles TmrCOM5.Tick
        TmrCOM5.Stop()
        TmrCOM_Routine(5)
    End Sub

    Private Sub TmrCOM6_Tick(sender As Object, e As EventArgs) Handles TmrCOM6.Tick
        TmrCOM6.Stop()
        TmrCOM_Routine(6)
    End Sub

    Private Sub TmrCOM7_Tick(sender As Object, e As EventArgs) Handles TmrCOM7.Tick
        TmrCOM7.Stop()
        TmrCOM_Routine(7)
    End Sub

    Private Sub TmrCOM8_Tick(sender As Object, e As EventArgs) Handles TmrCOM8.Tick
        TmrCOM8.Stop()
        TmrCOM_Routine(8)
    End Sub

    Private Sub TmrCOM9_Tick(sender As Object, e As EventArgs) Handles TmrCOM9.Tick
        TmrCOM9.Stop()
        TmrCOM_Routine(9)
    End Sub

    Private Sub TmrCOM10_Tick(sender As Object, e As EventArgs) Handles TmrCOM10.Tick
        TmrCOM10.Stop()
        TmrCOM_Routine(10)
    End Sub

    ''' <summary>
    ''' Response timeout: the unit is requeued with retry + 1 under the usual limit and the call
    ''' ends as a failure. The box itself is not disabled, so its TmrCPC tick frees it as usual.
    ''' </summary>
    Private Sub TmrCOM_Routine(PB100 As Integer)
        If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
            If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
            pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
            pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1) + 1
        End If

        Next_Unit(False, "PB100 #" & PB100 & " Response timeout", PB100)
    End Sub

    Private Sub TmrStar1_Tick(sender As Object, e As EventArgs) Handles TmrStar1.Tick
        TmrStar1.Stop()
        TmrStar_Routine(1, SerialPort1, TmrStar1, TmrCOM1, TmrID1)
    End Sub

    Private Sub TmrStar2_Tick(sender As Object, e As EventArgs) Handles TmrStar2.Tick
        TmrStar2.Stop()
        TmrStar_Routine(2, SerialPort2, TmrStar2, TmrCOM2, TmrID2)
    End Sub

    Private Sub TmrStar3_Tick(sender As Object, e As EventArgs) Handles TmrStar3.Tick
        TmrStar3.Stop()
        TmrStar_Routine(3, SerialPort3, TmrStar3, TmrCOM3, TmrID3)
    End Sub

    Private Sub TmrStar4_Tick(sender As Object, e As EventArgs) Handles TmrStar4.Tick
        TmrStar4.Stop()
        TmrStar_Routine(4, SerialPort4, TmrStar4, TmrCOM4, TmrID4)
    End Sub

    Private Sub TmrStar5_Tick(sender As Object, e As EventArgs) Handles TmrStar5.Tick
        TmrStar5.Stop()
        TmrStar_Routine(5, SerialPort5, TmrStar5, TmrCOM5, TmrID5)
    End Sub

    Private Sub TmrStar6_Tick(sender As Object, e As EventArgs) Handles TmrStar6.Tick
        TmrStar6.Stop()
        TmrStar_Routine(6, SerialPort6, TmrStar6, TmrCOM6, TmrID6)
    End Sub

    Private Sub TmrStar7_Tick(sender As Object, e As EventArgs) Handles TmrStar7.Tick
        TmrStar7.Stop()
        TmrStar_Routine(7, SerialPort7, TmrStar7, TmrCOM7, TmrID7)
    End Sub

    Private Sub TmrStar8_Tick(sender As Object, e As EventArgs) Handles TmrStar8.Tick
        TmrStar8.Stop()
        TmrStar_Routine(8, SerialPort8, TmrStar8, TmrCOM8, TmrID8)
    End Sub

    Private Sub TmrStar9_Tick(sender As Object, e As EventArgs) Handles TmrStar9.Tick
        TmrStar9.Stop()
        TmrStar_Routine(9, SerialPort9, TmrStar9, TmrCOM9, TmrID9)
    End Sub

    Private Sub TmrStar10_Tick(sender As Object, e As EventArgs) Handles TmrStar10.Tick
        TmrStar10.Stop()
        TmrStar_Routine(10, SerialPort10, TmrStar10, TmrCOM10, TmrID10)
    End Sub

    Private Sub TmrStar_Routine(PB100 As Integer, SerPort As SerialPort, TmrStar As Timer, TmrCOM As Timer, TmrID As Timer)
        ' Raw follows StatusTable's column order: label, status, description, unit key.
        Dim Raw(3) As Object

        'Call back Raw
        If sys(3) = "Unit Name" Then
            Raw(0) = phones(0, PB100List(1, PB100 - 1))

        ElseIf sys(3) = "ID Number" Then
            Raw(0) = phones(3, PB100List(1, PB100 - 1))

        ElseIf sys(3) = "Phone Number" Then
            Raw(0) = phones(1, PB100List(1, PB100 - 1))

        ElseIf sys(3) = "Name + ID" Then
            Raw(0) = phones(0, PB100List(1, PB100 - 1)) & " + " & phones(3, PB100List(1, PB100 - 1))

        ElseIf sys(3) = "Name + Phone" Then
            Raw(0) = phones(0, PB100List(1, PB100 - 1)) & " + " & phones(1, PB100List(1, PB100 - 1))

        ElseIf sys(3) = "ID + Phone" Then
            Raw(0) = phones(3, PB100List(1, PB100 - 1)) & " + " & phones(1, PB100List(1, PB100 - 1))
        End If
        Raw(1) = "Testing..."
        Raw(2) = "Waiting for ID Response... "
        Raw(3) = PB100List(1, PB100 - 1)

        'Add retry detect and append Raw
        If PB100List(2, PB100 - 1) > 0 Then Raw(2) += "Retry No. " & PB100List(2, PB100 - 1)

        'Access and append StatusTable
        Dim StatusTableRow As DataRow
        Dim StatusTableRowIndex As Integer
        ' The unit needs a row in StatusTable keyed by its index; its position moves DGVStatus's
        ' current cell onto the unit now under test.
        StatusTableRow = StatusTable.Rows.Find(Raw(3))
        StatusTableRowIndex = StatusTable.Rows.IndexOf(StatusTableRow)
        StatusTableRow.ItemArray = Raw
        Me.DGVStatus.CurrentCell = Me.DGVStatus.Item(0, StatusTableRowIndex)

        Try
            ' A failed D* takes the same path as a failed Q or P: requeue with the same count, end
            ' the call, disable the box.
            SerPort.WriteLine("D*")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: D*")
        Catch ex As Exception
            If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1)
            End If
            Next_Unit(False, "PB100 #" & PB100 & " TmrStar Dial timeout", PB100)
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " DISABLED ex.message: " & ex.Message)
            PB100List(0, PB100 - 1) = "DISABLED"
            Exit Sub
        End Try

        ' While the response timeout runs, D* goes out again every 15 s until TmrID gets a non-K
        ' answer and stops TmrStar.
        TmrStar.Interval = 15000

        If TmrCOM.Enabled Then TmrStar.Start()

        ' TmrID is started only when idle, so a repeated D* does not restart a read that is
        ' already waiting.
        If TmrCOM.Enabled = True And TmrID.Enabled = False Then TmrID.Start()
    End Sub

    Private Sub TmrID1_Tick(sender As Object, e As EventArgs) Handles TmrID1.Tick
        TmrID1.Stop()
        TmrID_Routine(1, SerialPort1, TmrCOM1, TmrID1, TmrStar1)
    End Sub

    Private Sub TmrID2_Tick(sender As Object, e As EventArgs) Handles TmrID2.Tick
        TmrID2.Stop()
        TmrID_Routine(2, SerialPort2, TmrCOM2, TmrID2, TmrStar2)
    End Sub

    Private Sub TmrID3_Tick(sender As Object, e As EventArgs) Handles TmrID3.Tick
        TmrID3.Stop()
        TmrID_Routine(3, SerialPort3, TmrCOM3, TmrID3, TmrStar3)
    End Sub

    Private Sub TmrID4_Tick(sender As Object, e As EventArgs) Handles TmrID4.Tick
        TmrID4.Stop()
        TmrID_Routine(4, SerialPort4, TmrCOM4, TmrID4, TmrStar4)
    End Sub

    Private Sub TmrID5_Tick(sender As Object, e As EventArgs) Handles TmrID5.Tick
        TmrID5.Stop()
        TmrID_Routine(5, SerialPort5, TmrCOM5, TmrID5, TmrStar5)
    End Sub

    Private Sub TmrID6_Tick(sender As Object, e As EventArgs) Handles TmrID6.Tick
        TmrID6.Stop()
        TmrID_Routine(6, SerialPort6, TmrCOM6, TmrID6, TmrStar6)
    End Sub

    Private Sub TmrID7_Tick(sender As Object, e As EventArgs) Handles TmrID7.Tick
        TmrID7.Stop()
        TmrID_Routine(7, SerialPort7, TmrCOM7, TmrID7, TmrStar7)
    End Sub

    Private Sub TmrID8_Tick(sender As Object, e As EventArgs) Handles TmrID8.Tick
        TmrID8.Stop()
        TmrID_Routine(8, SerialPort8, TmrCOM8, TmrID8, TmrStar8)
    End Sub

    Private Sub TmrID9_Tick(sender As Object, e As EventArgs) Handles TmrID9.Tick
        TmrID9.Stop()
        TmrID_Routine(9, SerialPort9, TmrCOM9, TmrID9, TmrStar9)
    End Sub

    Private Sub TmrID10_Tick(sender As Object, e As EventArgs) Handles TmrID10.Tick
        TmrID10.Stop()
        TmrID_Routine(10, SerialPort10, TmrCOM10, TmrID10, TmrStar10)
    End Sub

    ''' <summary>
    ''' Reads the unit's answer to D*. A "K" line is skipped; the unit's own ID passes it, any other
    ''' line fails it under the usual retry rule. Either way the repeat dial stops.
    ''' </summary>
    Private Sub TmrID_Routine(PB100 As Integer, SerPort As SerialPort, TmrCOM As Timer, TmrID As Timer, TmrStar As Timer)
        Dim response As String = String.Empty
        SerPort.ReadTimeout = 500
        Try
            ' Waits up to 500 ms for a whole line; a timeout lands in the catch below.
            response = SerPort.ReadLine()
        Catch ex As Exception
            ' No ID yet; keep waiting while the response time lasts.
            If TmrCOM.Enabled Then TmrID.Start()
            Exit Sub
        End Try
        lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: " & response)
        If response = "K" Then
            If TmrCOM.Enabled Then TmrID.Start()
            Exit Sub
        End If

        ' TmrStar is stopped before the verdict so no further D* goes out once an answer has come.
        TmrStar.Stop()
        ' Compared as text with row 3 of phones for the unit this box is calling.
        If response = phones(3, PB100List(1, PB100 - 1)) Then
            Next_Unit(True, "ID Verified", PB100)
        Else
            ' A wrong ID counts as a retry: the unit is requeued with retry + 1 under the usual
            ' limit.
            If CInt(PB100List(2, PB100 - 1)) < sys(2) And CInt(PB100List(2, PB100 - 1)) >= 0 Then
                If Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then ReDim Preserve pollingPointer(1, pollingPointer.GetLength(1))
                pollingPointer(0, pollingPointer.GetLength(1) - 1) = PB100List(1, PB100 - 1)
                pollingPointer(1, pollingPointer.GetLength(1) - 1) = PB100List(2, PB100 - 1) + 1
            End If
            Next_Unit(False, "PB100 #" & PB100 & " Wrong ID received: " & response, PB100)
        End If
    End Sub
#End Region

#Region "Unit Results-------------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' PB100 1 to 10 ends that box's call: its timers stop, its unit is logged and hung up, and its
    ''' TmrCPC starts the pause before the next call. Any requeue must be done before this call.
    ''' PB100 0 ends the whole round: every box still in a call is logged and hung up (with none in
    ''' a call, the queue's head unit is logged), the queue is emptied and the controls return to idle.
    ''' </summary>
    Private Sub Next_Unit(ByVal success As Boolean, ByVal reason As String, ByVal PB100 As Integer)
        Dim parts As Object()
        If PB100 > 0 Then
            parts = PB100_Parts(PB100)
            ' Indexes 1 to 7 include TmrCPC (index 7); it is stopped here and started again below,
            ' so the pause after a call always runs its full interval.
            For t As Integer = 1 To 7
                parts(t).Stop()
            Next
            Log_Unit(success, reason, PB100List(1, PB100 - 1), PB100List(2, PB100 - 1))
            Hang_Up(PB100, parts(0))
            ' The box stays WORKING through the pause; its TmrCPC tick frees it.
            parts(7).Start()
            Exit Sub
        End If

        Dim logged As Boolean = False
        For i As Integer = 1 To 10
            If PB100List(0, i - 1) = "WORKING" Then
                parts = PB100_Parts(i)
                ' A box in its pause has logged its unit already.
                Dim inCall As Boolean = Not parts(7).Enabled
                ' The stops come after inCall is read, because stopping TmrCPC clears Enabled and
                ' every box would then look as if it were in a call.
                For t As Integer = 1 To 7
                    parts(t).Stop()
                Next
                If inCall Then
                    Log_Unit(success, reason, PB100List(1, i - 1), PB100List(2, i - 1))
                    Hang_Up(i, parts(0))
                    logged = True
                End If
                ' Boxes in their pause are freed here too, since their stopped TmrCPC will no
                ' longer tick. DISABLED boxes keep that state; their TmrRecov is not stopped, but
                ' TmrRecov_Routine returns without restarting once pollingAct is False.
                PB100List(0, i - 1) = "ENABLED"
            End If
        Next
        If Not logged And Not String.IsNullOrEmpty(pollingPointer(0, 0)) Then
            ' The head unit is logged with the retry count stored in the queue.
            Log_Unit(success, reason, pollingPointer(0, 0), pollingPointer(1, 0))
        End If
        ' Leaves one column with both slots Nothing, which the empty-queue test reads as empty.
        ReDim pollingPointer(1, 0)

        ' The round's reason goes to the status label and the controls go back to idle: run and
        ' menus on, stop off, and the stopped, pollingAct and pollnow flags cleared.
        lblStatus.Text = reason
        cmdRun.Enabled = True
        cmdPollNow.Enabled = True
        cmdStop.Enabled = False
        mnuFileImport.Enabled = True
        mnuToolsUnitsetup.Enabled = True
        mnuToolsPollingsetup.Enabled = True
        mnuToolsProgram.Enabled = True
        stopped = False
        pollingAct = False
        pollnow = False
    End Sub

    ''' <summary>
    ''' Writes one unit's result to lstResults, its status row and the polling log, and queues a
    ''' failure for e-mail when notification is on.
    ''' </summary>
    Private Sub Log_Unit(ByVal success As Boolean, ByVal reason As String, ByVal unit As Integer, ByVal retry As Integer)
        ' The time is read once, so the list, status row, file name and log line all carry the
        ' same stamp.
        Dim td = Now
        Dim tdate As String = Format(td, "MM/dd/yyyy")
        Dim ttime As String = Format(td, "hh:mm:ss tt")
        ' The file names that LogView reads: "yyyy-MMM success.log", or the week number when sys(13)
        ' is not "Month".
        Dim logname As String = logpath & "\" & td.Year.ToString & "-" & Format(td, "MMM")
        ' Weeks count Sunday as the first day and week 1 as the week holding 1 January, giving
        ' names such as "<year>-10" instead of "<year>-Mar".
        If sys(13) <> "Month" Then logname = logpath & "\" & td.Year.ToString & "-" & DatePart("ww", td, vbSunday, vbFirstJan1).ToString
        Dim status As String = "Fail"
        If success Then status = "Pass"
        ' For example "Busy signal detected, Retry No. 1".
        If retry > 0 Then reason = reason & ", Retry No. " & retry

        lstResults.SelectedIndex = lstResults.Items.Add("Unit: " & phones(0, unit))
        lstResults.SelectedIndex = lstResults.Items.Add("Phone: " & phones(1, unit))
        lstResults.SelectedIndex = lstResults.Items.Add("ID: " & phones(3, unit))
        lstResults.SelectedIndex = lstResults.Items.Add("Result: " & reason)
        lstResults.SelectedIndex = lstResults.Items.Add(tdate & " " & ttime)
        lstResults.SelectedIndex = lstResults.Items.Add(String.Empty)

        ' The status row already holds the unit's label in the form sys(3) chose.
        Dim dr As DataRow = StatusTable.Rows.Find(unit)
        ' Keeps the label column and replaces status and description; "Fail" turns the row red
        ' through DGVStatus_CellFormatting, while "Pass" leaves the default colors.
        dr.ItemArray = New Object() {dr(0), status, reason, unit}
        DGVStatus.CurrentCell = DGVStatus(0, StatusTable.Rows.IndexOf(dr))

        ' Tab-separated in the same order as the header written below.
        Dim line As String = tdate & vbTab & ttime & vbTab & dr(0) & vbTab & status & vbTab & reason & vbCrLf
        ' Both files get their header line when new, so LogView finds the pair.
        For Each logfile As String In {logname & " success.log", logname & " failure.log"}
            If Not My.Computer.FileSystem.FileExists(logfile) Then
                My.Computer.FileSystem.WriteAllText(logfile, "Date" & vbTab & "Time" & vbTab & "Unit Name" & vbTab & "Status" & vbTab & "Description" & vbCrLf, False)
            End If
        Next
        ' The line is appended to just one of the pair: success.log on Pass, failure.log on Fail.
        My.Computer.FileSystem.WriteAllText(logname & If(success, " success.log", " failure.log"), line, True)

        ' Concise mail is sent by PollingCall at the end of the round; individual mail goes now.
        If Not success And CBool(email(0)) Then
            ' Failed lines collect in EmailContent; with email(1) off, SendCMail is called for
            ' each failure as it happens.
            EmailContent.Append(line)
            If Not CBool(email(1)) Then SendCMail()
        End If
    End Sub

    Private Sub Hang_Up(PB100 As Integer, SerPort As SerialPort)
        ' Hang-up errors are ignored so the round still moves on.
        Try
            SerPort.WriteLine("H")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: H")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One box's serial port and call timers: port, TmrJ, TmrCOM, TmrDialing, TmrCallProgress,
    ''' TmrStar, TmrID, TmrCPC.
    ''' </summary>
    Private Function PB100_Parts(PB100 As Integer) As Object()
        ' Like CallProgressPrepSelect, any number outside 1 to 9 gives box 10. Next_Unit relies on
        ' this order: index 0 is the port and index 7 is TmrCPC.
        Select Case PB100
            Case 1
                Return {SerialPort1, TmrJ1, TmrCOM1, TmrDialing1, TmrCallProgress1, TmrStar1, TmrID1, TmrCPC1}
            Case 2
                Return {SerialPort2, TmrJ2, TmrCOM2, TmrDialing2, TmrCallProgress2, TmrStar2, TmrID2, TmrCPC2}
            Case 3
                Return {SerialPort3, TmrJ3, TmrCOM3, TmrDialing3, TmrCallProgress3, TmrStar3, TmrID3, TmrCPC3}
            Case 4
                Return {SerialPort4, TmrJ4, TmrCOM4, TmrDialing4, TmrCallProgress4, TmrStar4, TmrID4, TmrCPC4}
            Case 5
                Return {SerialPort5, TmrJ5, TmrCOM5, TmrDialing5, TmrCallProgress5, TmrStar5, TmrID5, TmrCPC5}
            Case 6
                Return {SerialPort6, TmrJ6, TmrCOM6, TmrDialing6, TmrCallProgress6, TmrStar6, TmrID6, TmrCPC6}
            Case 7
                Return {SerialPort7, TmrJ7, TmrCOM7, TmrDialing7, TmrCallProgress7, TmrStar7, TmrID7, TmrCPC7}
            Case 8
                Return {SerialPort8, TmrJ8, TmrCOM8, TmrDialing8, TmrCallProgress8, TmrStar8, TmrID8, TmrCPC8}
            Case 9
                Return {SerialPort9, TmrJ9, TmrCOM9, TmrDialing9, TmrCallProgress9, TmrStar9, TmrID9, TmrCPC9}
            Case Else
                Return {SerialPort10, TmrJ10, TmrCOM10, TmrDialing10, TmrCallProgress10, TmrStar10, TmrID10, TmrCPC10}
        End Select
    End Function
#End Region

#Region "PB-100 Status-------------------------------------------------------------------------------------------------------"
    Private Sub TmrCPC1_Tick(sender As Object, e As EventArgs) Handles TmrCPC1.Tick
        TmrCPC1.Stop()
        TmrCPC_Routine(1, TmrRecov1)
    End Sub

    Private Sub TmrCPC2_Tick(sender As Object, e As EventArgs) Handles TmrCPC2.Tick
        TmrCPC2.Stop()
        TmrCPC_Routine(2, TmrRecov2)
    End Sub

    Private Sub TmrCPC3_Tick(sender As Object, e As EventArgs) Handles TmrCPC3.Tick
        TmrCPC3.Stop()
        TmrCPC_Routine(3, TmrRecov3)
    End Sub

    Private Sub TmrCPC4_Tick(sender As Object, e As EventArgs) Handles TmrCPC4.Tick
        TmrCPC4.Stop()
        TmrCPC_Routine(4, TmrRecov4)
    End Sub

    Private Sub TmrCPC5_Tick(sender As Object, e As EventArgs) Handles TmrCPC5.Tick
        TmrCPC5.Stop()
        TmrCPC_Routine(5, TmrRecov5)
    End Sub

    Private Sub TmrCPC6_Tick(sender As Object, e As EventArgs) Handles TmrCPC6.Tick
        TmrCPC6.Stop()
        TmrCPC_Routine(6, TmrRecov6)
    End Sub

    Private Sub TmrCPC7_Tick(sender As Object, e As EventArgs) Handles TmrCPC7.Tick
        TmrCPC7.Stop()
        TmrCPC_Routine(7, TmrRecov7)
    End Sub

    Private Sub TmrCPC8_Tick(sender As Object, e As EventArgs) Handles TmrCPC8.Tick
        TmrCPC8.Stop()
        TmrCPC_Routine(8, TmrRecov8)
    End Sub

    Private Sub TmrCPC9_Tick(sender As Object, e As EventArgs) Handles TmrCPC9.Tick
        TmrCPC9.Stop()
        TmrCPC_Routine(9, TmrRecov9)
    End Sub

    Private Sub TmrCPC10_Tick(sender As Object, e As EventArgs) Handles TmrCPC10.Tick
        TmrCPC10.Stop()
        TmrCPC_Routine(10, TmrRecov10)
    End Sub

    ''' <summary>
    ''' The pause after a call is over: a box still WORKING is free for the next unit; a box that a
    ''' caller marked DISABLED starts trying to recover.
    ''' </summary>
    Private Sub TmrCPC_Routine(PB100 As Integer, TmrRecov As Timer)
        ' A box still WORKING after its pause becomes ENABLED before PollingCall runs. A box in
        ' any other state is left as it is.
        If PB100List(0, PB100 - 1) = "WORKING" Then
            PB100List(0, PB100 - 1) = "ENABLED"
            PollingCall()
        ElseIf PB100List(0, PB100 - 1) = "DISABLED" Then
            TmrRecov.Start()
        End If
    End Sub

    Private Sub TmrRecov1_Tick(sender As Object, e As EventArgs) Handles TmrRecov1.Tick
        TmrRecov1.Stop()
        TmrRecov_Routine(1, SerialPort1, TmrRecov1)
    End Sub

    Private Sub TmrRecov2_Tick(sender As Object, e As EventArgs) Handles TmrRecov2.Tick
        TmrRecov2.Stop()
        TmrRecov_Routine(2, SerialPort2, TmrRecov2)
    End Sub

    Private Sub TmrRecov3_Tick(sender As Object, e As EventArgs) Handles TmrRecov3.Tick
        TmrRecov3.Stop()
        TmrRecov_Routine(3, SerialPort3, TmrRecov3)
    End Sub

    Private Sub TmrRecov4_Tick(sender As Object, e As EventArgs) Handles TmrRecov4.Tick
        TmrRecov4.Stop()
        TmrRecov_Routine(4, SerialPort4, TmrRecov4)
    End Sub

    Private Sub TmrRecov5_Tick(sender As Object, e As EventArgs) Handles TmrRecov5.Tick
        TmrRecov5.Stop()
        TmrRecov_Routine(5, SerialPort5, TmrRecov5)
    End Sub

    Private Sub TmrRecov6_Tick(sender As Object, e As EventArgs) Handles TmrRecov6.Tick
        TmrRecov6.Stop()
        TmrRecov_Routine(6, SerialPort6, TmrRecov6)
    End Sub

    Private Sub TmrRecov7_Tick(sender As Object, e As EventArgs) Handles TmrRecov7.Tick
        TmrRecov7.Stop()
        TmrRecov_Routine(7, SerialPort7, TmrRecov7)
    End Sub

    Private Sub TmrRecov8_Tick(sender As Object, e As EventArgs) Handles TmrRecov8.Tick
        TmrRecov8.Stop()
        TmrRecov_Routine(8, SerialPort8, TmrRecov8)
    End Sub

    Private Sub TmrRecov9_Tick(sender As Object, e As EventArgs) Handles TmrRecov9.Tick
        TmrRecov9.Stop()
        TmrRecov_Routine(9, SerialPort9, TmrRecov9)
    End Sub

    Private Sub TmrRecov10_Tick(sender As Object, e As EventArgs) Handles TmrRecov10.Tick
        TmrRecov10.Stop()
        TmrRecov_Routine(10, SerialPort10, TmrRecov10)
    End Sub

    ''' <summary>
    ''' Asks a disabled box for its model. Any answer enables it again for the round; without one it
    ''' stays disabled and tries again while polling runs.
    ''' </summary>
    Private Sub TmrRecov_Routine(PB100 As Integer, SerPort As SerialPort, TmrRecov As Timer)
        ' Once polling stops, the recovery chain ends here without restarting TmrRecov.
        If Not pollingAct Then Exit Sub
        Dim response As String
        Try
            ' Bytes left over from the failed call are dropped so they cannot be taken as the
            ' answer to q.
            SerPort.DiscardInBuffer()
            SerPort.WriteLine("q")
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " T: q")
            SerPort.ReadTimeout = 500
            response = SerPort.ReadLine()
        Catch ex As Exception
            lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " still DISABLED")
            TmrRecov.Start()
            Exit Sub
        End Try
        lstResults.SelectedIndex = lstResults.Items.Add("PB100 #" & PB100 & " R: " & response)
        ' Any line counts as a sign of life; the box is made ENABLED and PollingCall runs with it
        ' available.
        PB100List(0, PB100 - 1) = "ENABLED"
        PollingCall()
    End Sub

    Private Sub TmrUpdatePBStat_Tick(sender As Object, e As EventArgs) Handles TmrUpdatePBStat.Tick
        ' As Label1 tells: an enabled box's check box is enabled, a disabled one's disabled and a
        ' working one's checked.
        Dim boxes() As CheckBox = {CBPB1, CBPB2, CBPB3, CBPB4, CBPB5, CBPB6, CBPB7, CBPB8, CBPB9, CBPB10}
        For i As Integer = 0 To 9
            ' WORKING gives an enabled, checked box; ENABLED an enabled, unchecked one; DISABLED a
            ' disabled, unchecked one.
            boxes(i).Enabled = PB100List(0, i) <> "DISABLED"
            boxes(i).Checked = PB100List(0, i) = "WORKING"
        Next
    End Sub

    Private Sub DGVStatus_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGVStatus.CellFormatting
        If DGVLoaded = True Then
            ' The range check skips header cells, whose RowIndex is -1.
            If e.RowIndex >= 0 AndAlso e.RowIndex <= DGVStatus.Rows.Count - 1 Then
                Dim backcolor As Color = SystemColors.Window
                Dim forecolor As Color = SystemColors.ControlText
                ' Every cell in a row takes its colors from that row's Status: "Testing..." gives
                ' green, "Fail" red, and anything else, "Pass" included, the default window
                ' colors.
                If DGVStatus.Rows(e.RowIndex).Cells.Item("Status").Value.ToString = "Testing..." Then
                    backcolor = Color.Green
                    forecolor = Color.White
                ElseIf DGVStatus.Rows(e.RowIndex).Cells.Item("Status").Value.ToString = "Fail" Then
                    backcolor = Color.Red
                    forecolor = Color.White
                End If
                e.CellStyle.BackColor = backcolor
                e.CellStyle.ForeColor = forecolor
            End If
        End If
    End Sub

    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResults.SelectedIndexChanged
        ' Every Add in this file sets SelectedIndex, so this runs after each message and removes
        ' the oldest entries, keeping the list at 1000 items.
        Do While lstResults.Items.Count > 1000
            lstResults.Items.RemoveAt(0)
        Loop
    End Sub
#End Region
End Class
