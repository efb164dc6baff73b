''' <summary>
''' Polling through the real Main form and stand-in PB-100 boxes on /dev/ttyUSB8 and /dev/ttyUSB9.
''' </summary>
Public Class PollingTests
    ''' <summary>
    ''' Tests that pass both constants to Boxes and Files.Prepare run two boxes; tests that pass
    ''' only Port1 run with a single box.
    ''' </summary>
    Private Const Port1 As String = "/dev/ttyUSB8"
    Private Const Port2 As String = "/dev/ttyUSB9"

    ''' <summary>
    ''' Convert.ToString turns a cell value of Nothing into an empty string too, so pump conditions
    ''' can compare against "Pass" or "Fail" before the round has filled the grid.
    ''' </summary>
    Private Shared Function StatusOf(main As Global.Polling.Main, row As Integer) As String
        ' A round's rows are added before their status is set: no row or no status yet reads "".
        If row >= main.DGVStatus.Rows.Count Then Return String.Empty
        Return Convert.ToString(main.DGVStatus.Rows(row).Cells("Status").Value)
    End Function

    <Fact>
    Public Sub PollNowPassesTwoUnitsOnTwoBoxes()
        ' Each Boxes.Unit gives phone, security code, ID and a behaviour word; the Using block
        ' disposes the boxes only after Ui.Run has returned.
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal"), Boxes.Unit("5551002", "123456", "1002", "quiet")}, Port1, Port2)
            ' The unit lines repeat the phone, code and ID of the box units, so both calls can
            ' verify; the returned data path is what Ui.Start and Files.LogLines take later.
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001"), Files.UnitLine("South", "5551002", "123456", "1002")}, Port1, Port2)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' Both box checks must read OK straight after Ui.Start, before any poll is
                       ' asked for.
                       Assert.Equal({"OK", "OK"}, main.PB100Test.Take(2))
                       main.DGVUnits.SelectAll()
                       main.cmdPollNow.PerformClick()
                       ' The round is awaited in two stages: first CBPB1 and CBPB2 must both
                       ' become checked, then cmdPollNow must be enabled again, with limits of 10
                       ' and 60.
                       Ui.Pump(Function() main.CBPB1.Checked And main.CBPB2.Checked, 10)
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)

                       Assert.Equal("Polling Complete", main.lblStatus.Text)
                       Assert.Equal({"Pass", "Pass"}, {StatusOf(main, 0), StatusOf(main, 1)})
                       Dim success() As String = Files.LogLines(data, "success")
                       ' Three lines for two passing units: the log's first line plus one per
                       ' unit, the same first line that the failure test skips with Skip(1).
                       Assert.Equal(3, success.Length)
                       Assert.Contains(success, Function(l) l.Contains(vbTab & "North" & vbTab & "Pass" & vbTab & "ID Verified"))
                       Assert.Contains(success, Function(l) l.Contains(vbTab & "South" & vbTab & "Pass" & vbTab & "ID Verified"))
                       ' The two units can go to either box, so each box only has to have dialled
                       ' one of the two phones.
                       Assert.Contains(main.lstResults.Items.Cast(Of String), Function(l) l = "PB100 #1 T: D5551002" Or l = "PB100 #1 T: D5551001")
                       Assert.Contains(main.lstResults.Items.Cast(Of String), Function(l) l = "PB100 #2 T: D5551002" Or l = "PB100 #2 T: D5551001")
                   End Sub)
        End Using
    End Sub


    <Fact>
    Public Sub FailuresAreRetriedUpToTheRecallLimitAndLogged()
        ' The stand-in's unit at 5551005 answers with ID 2005; nothing answers 5559999; 5551003 is busy.
        Using boxes As New Boxes({Boxes.Unit("5551005", "123456", "2005", "normal"), Boxes.Unit("5551003", "123456", "1003", "busy")}, Port1, Port2)
            ' Recall 1 gives each unit one first try and one retry, so three failing units must
            ' leave 3 × 2 = 6 failure lines; "10 sec" bounds the wait on the unit nobody answers.
            Dim data As String = Files.Prepare({Files.UnitLine("Wrong", "5551005", "123456", "1005"), Files.UnitLine("Silent", "5559999", "123456", "1009"),
                                                Files.UnitLine("Busy", "5551003", "123456", "1003")}, Port1, Port2, recall:="1", response:="10 sec")
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       main.DGVUnits.SelectAll()
                       main.cmdPollNow.PerformClick()
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 120)

                       Assert.Equal({"Fail", "Fail", "Fail"}, {StatusOf(main, 0), StatusOf(main, 1), StatusOf(main, 2)})
                       ' Skip(1) drops the log's first line so only per-call lines are counted.
                       Dim failures() As String = Files.LogLines(data, "failure").Skip(1).ToArray()
                       Assert.Equal(6, failures.Length)
                       For Each unit In {"Wrong", "Silent", "Busy"}
                           Dim tries() As String = failures.Where(Function(l) l.Contains(vbTab & unit & vbTab & "Fail" & vbTab)).ToArray()
                           Assert.Equal(2, tries.Length)
                           ' The first try carries no retry suffix; the second must end with ",
                           ' Retry No. 1".
                           Assert.DoesNotContain("Retry No.", tries(0))
                           Assert.EndsWith(", Retry No. 1", tries(1))
                       Next
                       Assert.Contains(failures, Function(l) l.Contains(vbTab & "Wrong" & vbTab) And l.Contains("Wrong ID received: 2005"))
                       Assert.Contains(failures, Function(l) l.Contains(vbTab & "Silent" & vbTab) And l.Contains("Response timeout"))
                       Assert.Contains(failures, Function(l) l.Contains(vbTab & "Busy" & vbTab) And l.Contains("Busy signal detected"))
                       ' With no unit passing, the success log holds only its first line.
                       Assert.Single(Files.LogLines(data, "success"))

                       ' The Results grid shows a failed unit in red.
                       Dim row As Integer = main.DGVStatus.Rows.Cast(Of DataGridViewRow).First(Function(r) Not r.Selected).Index
                       ' Column 1 with cutOverflow False gives the whole cell's rectangle even if
                       ' it is partly scrolled out.
                       Dim cell As Drawing.Rectangle = main.DGVStatus.GetCellDisplayRectangle(1, row, False)
                       Using shot As New Drawing.Bitmap(main.DGVStatus.Width, main.DGVStatus.Height)
                           main.DGVStatus.DrawToBitmap(shot, New Drawing.Rectangle(0, 0, shot.Width, shot.Height))
                           ' The pixel is taken 3 in from the right edge at mid-height, away from
                           ' the grid lines and the text, and must match red exactly in ARGB.
                           Assert.Equal(Drawing.Color.Red.ToArgb(), shot.GetPixel(cell.Right - 3, cell.Top + cell.Height \ 2).ToArgb())
                       End Using
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ABoxThatLeavesADialUnacknowledgedIsDisabledThenRecoversAndPollsOn()
        ' The stand-in box stalls on the dial to 5551006 and sends no K.
        Using boxes As New Boxes({Boxes.Unit("5551006", "123456", "1006", "stall"), Boxes.Unit("5551001", "123456", "1001", "normal")}, Port1)
            ' Recall limit 0: the stalled unit is not queued again, so the round ends after North.
            Dim data As String = Files.Prepare({Files.UnitLine("Stalled", "5551006", "123456", "1006"), Files.UnitLine("North", "5551001", "123456", "1001")}, Port1, recall:="0")
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       main.DGVUnits.SelectAll()
                       main.cmdPollNow.PerformClick()
                       ' The Stalled row is checked straight after the click with no pump, so the
                       ' round's first row is added synchronously.
                       Assert.Equal("Stalled", main.DGVStatus.Rows(0).Cells(0).Value)
                       ' First the DISABLED message must appear within 40, then CBPB1 must become
                       ' disabled within 2 more.
                       Ui.Pump(Function() main.lstResults.Items.Contains("PB100 #1 DISABLED"), 40)
                       Ui.Pump(Function() Not main.CBPB1.Enabled, 2)
                       Assert.Contains(Files.LogLines(data, "failure"), Function(l) l.Contains(vbTab & "Stalled" & vbTab & "Fail" & vbTab & "PB100 #1 Dialing REQ timeout"))

                       ' Recovery is shown by the order of lstResults: a "T: q" line answered at
                       ' once by "R: PB100", and a dial to North at or after that point.
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)
                       Dim results As List(Of String) = main.lstResults.Items.Cast(Of String).ToList()
                       Dim asked As Integer = results.IndexOf("PB100 #1 T: q")
                       Assert.Equal("PB100 #1 R: PB100", results(asked + 1))
                       Assert.Contains("PB100 #1 T: D5551001", results.Skip(asked))
                       ' Recall 0 leaves Stalled with one failed try, while North still passes on
                       ' the same box after it recovers.
                       Assert.Equal({"Fail", "Pass"}, {StatusOf(main, 0), StatusOf(main, 1)})
                       Assert.Equal("Polling Complete", main.lblStatus.Text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ResponseTimeoutDuringAStatusReadEndsTheCallOnce()
        Using boxes As New Boxes({Boxes.Unit("5551003", "123456", "1003", "busy")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("Busy", "5551003", "123456", "1003")}, Port1, recall:="0")
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' The response time runs out while the box's first status is being read.
                       Ui.ExpireWhenLogged(main.lstResults, "PB100 #1 T: P", main.TmrCOM1)
                       ' Recall 0 means a single call, so exactly one failure line after the first
                       ' must follow the forced expiry; a second line would mean the timeout ended
                       ' the call twice.
                       main.cmdPollNow.PerformClick()
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)

                       ' An interval of 1 at the end shows the timer was not set back to a longer
                       ' interval by the round.
                       Assert.Equal(1, main.TmrCOM1.Interval)
                       Assert.EndsWith(vbTab & "Busy" & vbTab & "Fail" & vbTab & "PB100 #1 Response timeout", Assert.Single(Files.LogLines(data, "failure").Skip(1)))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PollNowAsksForASelectionAndStopEndsTheRoundAndLogsTheUnitItStopped()
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("Silent", "5559999", "123456", "1009")}, Port1)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' With nothing selected, Poll Now must only set the prompt text: pollingAct
                       ' stays False and Stop stays disabled.
                       main.DGVUnits.ClearSelection()
                       main.cmdPollNow.PerformClick()
                       Assert.Equal("Select units to poll from the list", main.lblStatus.Text)
                       Assert.False(main.pollingAct Or main.cmdStop.Enabled)

                       main.DGVUnits.Rows(0).Selected = True
                       main.cmdPollNow.PerformClick()
                       ' Stop is pressed while the call to the unmatched phone is still under way,
                       ' after the line "PB100 #1 T: P" has been logged.
                       Ui.Pump(Function() main.lstResults.Items.Contains("PB100 #1 T: P"), 20)
                       main.cmdStop.PerformClick()

                       ' These are checked with no pump after the click, so Stop restores the
                       ' buttons and menu, clears pollingAct and logs the stopped unit
                       ' synchronously.
                       Assert.True(main.cmdRun.Enabled And main.cmdPollNow.Enabled And main.mnuToolsProgram.Enabled)
                       Assert.False(main.cmdStop.Enabled)
                       Assert.False(main.pollingAct)
                       Assert.Equal("Fail", StatusOf(main, 0))
                       Assert.Contains(Files.LogLines(data, "failure"), Function(l) l.Contains(vbTab & "Silent" & vbTab & "Fail" & vbTab & "Stopped by User"))
                       ' No new results line may appear in the 3 that follow, so nothing keeps
                       ' working on the box after Stop.
                       Dim calls As Integer = main.lstResults.Items.Count
                       Ui.Wait(3)
                       Assert.Equal(calls, main.lstResults.Items.Count)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RunPollsEveryUnitWhenDueAndShowsTheNextPollTime()
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal"), Boxes.Unit("5551002", "123456", "1002", "normal")}, Port1, Port2)
            ' Prepare starts the monthly schedule today at 12:00 AM, so the first poll is due at once.
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001"), Files.UnitLine("South", "5551002", "123456", "1002")}, Port1, Port2)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       main.cmdRun.PerformClick()
                       ' pollingAct must turn True within 10 and back to False within 60, which
                       ' brackets one scheduled round.
                       Ui.Pump(Function() main.pollingAct, 10)
                       Ui.Pump(Function() Not main.pollingAct, 60)

                       Assert.Equal({"Pass", "Pass"}, {StatusOf(main, 0), StatusOf(main, 1)})
                       ' The next poll must be exactly 28 days after today with no time part, and
                       ' the status text must start with that date in long format.
                       Assert.Equal(Date.Today.AddDays(28), main.nextTestDate)
                       Assert.StartsWith("Next Poll Time: " & FormatDateTime(Date.Today.AddDays(28), DateFormat.LongDate), main.lblStatus.Text)
                       ' After the round, scheduled mode stays on: the minute timer and Stop
                       ' remain enabled and Run stays disabled.
                       Assert.True(main.Tmr1Min.Enabled And main.cmdStop.Enabled)
                       Assert.False(main.cmdRun.Enabled)
                   End Sub)
        End Using
    End Sub


    <Fact>
    Public Sub AutoStartRunsScheduledPollingWhenTheProgramOpens()
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001")}, Port1, autoStart:=True)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' No button is clicked: autoStart alone must enable the minute timer and
                       ' Stop during Ui.Start, and a Pass must follow within 60.
                       Assert.True(main.Tmr1Min.Enabled And main.cmdStop.Enabled)
                       Ui.Pump(Function() StatusOf(main, 0) = "Pass", 60)
                   End Sub)
        End Using
    End Sub

End Class
