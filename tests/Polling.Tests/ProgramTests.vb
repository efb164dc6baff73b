''' <summary>
''' Tools > Auto Program through the real Program form and a stand-in PB-100 box on /dev/ttyUSB8.
''' </summary>
Public Class ProgramTests
    ''' <summary>
    ''' Every test here uses a single box on this port.
    ''' </summary>
    Private Const Port1 As String = "/dev/ttyUSB8"

    ''' <summary>Opens Tools > Auto Program and sets Send Filter: every phase, or only those given.</summary>
    Private Shared Function OpenProgram(main As Global.Polling.Main, Optional only As Func(Of Global.Polling.SendFilter, CheckBox) = Nothing) As Global.Polling.Program
        main.mnuToolsProgram.PerformClick()
        Dim program As Global.Polling.Program = Global.Polling.My.MyProject.Forms.Program
        program.cmdFilter.PerformClick()
        Dim filter As Global.Polling.SendFilter = Global.Polling.My.MyProject.Forms.SendFilter
        If only Is Nothing Then
            filter.cmdSelectAll.PerformClick()
        Else
            filter.cmdClearAll.PerformClick()
            only(filter).Checked = True
        End If
        filter.cmdClose.PerformClick()
        Return program
    End Function

    Private Shared Function Sent(program As Global.Polling.Program) As String()
        ' Keeps results lines that start with "T: D" and drops the first three characters, so "T:
        ' D#7" yields "D#7".
        Return program.lstResults.Items.Cast(Of String).Where(Function(l) l.StartsWith("T: D")).Select(Function(l) l.Substring(3)).ToArray()
    End Function

    Private Shared Function StandInUnit(boxes As Boxes, phone As String) As String()
        ' Reads the box units file, takes the first line that starts with the phone followed by a
        ' tab and splits it on tabs: phone, code, ID, behaviour, then any "NN=value" entries.
        Return File.ReadAllLines(boxes.UnitsFile).First(Function(l) l.StartsWith(phone & vbTab)).Split(ControlChars.Tab)
    End Function

    <Fact>
    Public Sub SendAllProgramsEveryPhaseIntoTwoUnits()
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal"), Boxes.Unit("5551002", "123456", "1002", "quiet")}, Port1)
            ' The extra fields after the ID land one slot later on the box: the second extra goes
            ' to 00, the third to 01 and the seventh to 05, as the asserts below check; empty
            ' extras produce no entry.
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001", "", "9,#5P1", "5552002", "", "", "", "5553003"),
                                                Files.UnitLine("South", "5551002", "123456", "1002")}, Port1)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       Dim program As Global.Polling.Program = OpenProgram(main)
                       program.cmdSendAll.PerformClick()
                       Ui.Pump(Function() program.lblStatus.Text = "Complete", 240)

                       Assert.Equal({"Pass", "Pass"}, program.DGVStatus.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Status").Value)))
                       ' Three success lines with the " P" suffix: the log's first line plus one
                       ' per programmed unit.
                       Assert.Equal(3, Files.LogLines(data, "success", " P").Length)
                       Dim north() As String = StandInUnit(boxes, "5551001")
                       Assert.Contains("00=9,#5P1", north)
                       Assert.Contains("01=5552002", north)
                       Assert.Contains("05=5553003", north)
                       Assert.Contains("20=1001", north)
                       ' Slots 17 and 18 are checked with fixed values that North's UnitLine does
                       ' not supply.
                       Assert.Contains("17=001210", north)
                       Assert.Contains("18=234721", north)
                       Assert.Contains("20=1002", StandInUnit(boxes, "5551002"))
                       Assert.Equal("D#7", Sent(program).Last())
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub WrongSecurityCodeFailsAndIsRetried()
        ' The box expects 111111 while the unit line sends 123456, so entering the code fails.
        Using boxes As New Boxes({Boxes.Unit("5551001", "111111", "1001", "normal")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001")}, Port1, recall:="1")
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       Dim program As Global.Polling.Program = OpenProgram(main)
                       program.cmdSendAll.PerformClick()
                       Ui.Pump(Function() program.lblStatus.Text = "Complete", 120)

                       Dim failures() As String = Files.LogLines(data, "failure", " P").Skip(1).ToArray()
                       Assert.Equal(2, failures.Length)
                       Assert.EndsWith(vbTab & "North" & vbTab & "Fail" & vbTab & "One beep returned; Entering Security Code", failures(0))
                       Assert.EndsWith("One beep returned; Entering Security Code, Retry No. 1", failures(1))
                       ' A length of 1 + 3 = 4 means only phone, code, ID and behaviour remain, so
                       ' no slot was written on either try.
                       Assert.Equal(1, StandInUnit(boxes, "5551001").Length - 3)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub WatchdogTimeoutDuringAStatusReadEndsTheUnitOnce()
        Using boxes As New Boxes({Boxes.Unit("5551003", "123456", "1003", "busy")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("Busy", "5551003", "123456", "1003")}, Port1, recall:="0")
            Ui.Run(Sub()
                       Dim program As Global.Polling.Program = OpenProgram(Ui.Start(data))
                       ' The watchdog runs out while the box's first status is being read.
                       Ui.ExpireWhenLogged(program.lstResults, "T: P", program.TmrCOM)
                       program.cmdSendAll.PerformClick()
                       Ui.Pump(Function() program.lblStatus.Text = "Complete", 60)
                       ' The extra wait gives a late second failure line the chance to appear
                       ' before Assert.Single counts the lines.
                       Ui.Wait(1)

                       Assert.Equal(1, program.TmrCOM.Interval)
                       Assert.EndsWith(vbTab & "Busy" & vbTab & "Fail" & vbTab & "Response Timeout; Entering Security Code", Assert.Single(Files.LogLines(data, "failure", " P").Skip(1)))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SendWithNoUnitSelectedAndSendAllWithNoUnitsStartNothing()
        Using boxes As New Boxes({}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001")}, Port1)
            Ui.Run(Sub()
                       Dim program As Global.Polling.Program = OpenProgram(Ui.Start(data))
                       ' Send with no selected row must not start a run, so Stop stays disabled.
                       program.DGVUnits.ClearSelection()
                       program.cmdSend.PerformClick()
                       Assert.False(program.cmdStop.Enabled)
                       program.cmdClose.PerformClick()

                       ' A second Main with no units at all; Send All must neither enable Stop nor
                       ' log "T: J".
                       program = OpenProgram(Ui.Start(Files.Prepare({}, Port1)))
                       program.cmdSendAll.PerformClick()
                       Assert.False(program.cmdStop.Enabled)
                       Assert.DoesNotContain("T: J", program.lstResults.Items.Cast(Of String))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SendFilterSendsOnlyTheTickedPhasesAndThePendingSecurityCode()
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001", "", "5554004", "5555005")}, Port1)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' A new code pending from Unit Setup.
                       main.newsecurity(0) = "654321"
                       Dim program As Global.Polling.Program = OpenProgram(main, Function(filter) filter.chkPhone2)
                       program.cmdSendAll.PerformClick()
                       Ui.Pump(Function() program.lblStatus.Text = "Complete", 120)

                       ' Skip(2) passes over the first two dial lines; after them only the new
                       ' code, phone 2 into slot 01 and "D#7" may be sent, so 5554004 never
                       ' reaches the box.
                       Assert.Equal({"D654321#19", "D5555005#01", "D#7"}, Sent(program).Skip(2))
                       Assert.Equal("654321", StandInUnit(boxes, "5551001")(1))
                       Assert.Equal({"5551001", "654321", "1001", "normal", "01=5555005"}, StandInUnit(boxes, "5551001"))
                       Assert.Equal("654321", File.ReadAllLines(Path.Combine(Ui.AppFolder(data), "E1600polling.dat"))(0).Split(ControlChars.Tab)(2))
                       Assert.Equal(String.Empty, main.newsecurity(0))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsTheRunAndCloseIsRefusedWhileProgramming()
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001")}, Port1)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       Dim program As Global.Polling.Program = OpenProgram(main)
                       program.cmdSendAll.PerformClick()
                       ' Close and Stop are tried only once at least three dial lines show that
                       ' programming is under way.
                       Ui.Pump(Function() Sent(program).Length >= 3, 60)

                       ' Close during programming must raise the refusal message and leave the
                       ' form visible.
                       program.cmdClose.PerformClick()
                       Ui.Pump(Function() Ui.Dialogs.Count > 0, 5)
                       Assert.Equal("Cannot exit while programming!", Ui.Dialogs(0))
                       Assert.True(program.Visible)

                       program.cmdStop.PerformClick()
                       Ui.Pump(Function() program.lblStatus.Text = "Stopped", 30)
                       Assert.Contains(Files.LogLines(data, "failure", " P"), Function(l) l.EndsWith(vbTab & "North" & vbTab & "Fail" & vbTab & "Programming stopped by User"))
                       ' Once stopped, Close hides the Program form while Main stays visible.
                       program.cmdClose.PerformClick()
                       Assert.False(program.Visible)
                       Assert.True(main.Visible)
                   End Sub)
        End Using
    End Sub

End Class
