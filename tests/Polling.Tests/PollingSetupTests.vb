Imports System.Security.Cryptography

''' <summary>
''' Tools > Polling Setup and the failure e-mail, through the real forms, stand-in PB-100 boxes and
''' Debian's aiosmtpd.
''' </summary>
Public Class PollingSetupTests
    ''' <summary>
    ''' Pseudo-terminal paths for the boxes. Port3 carries the old box that answers every command
    ''' with E.
    ''' </summary>
    Private Const Port1 As String = "/dev/ttyUSB8"
    Private Const Port2 As String = "/dev/ttyUSB9"
    Private Const Port3 As String = "/dev/ttyUSB7"

    ''' <summary>
    ''' Opens Polling Setup through the main form's menu and returns the form's default instance.
    ''' </summary>
    Private Shared Function OpenSetup(main As Global.Polling.Main) As Global.Polling.PollingSetup
        main.mnuToolsPollingsetup.PerformClick()
        Return Global.Polling.My.MyProject.Forms.PollingSetup
    End Function

    ''' <summary>
    ''' Every field on the setup tabs is changed and saved. A second start of Main must read each
    ''' value back from the settings file.
    ''' </summary>
    <Fact>
    Public Sub SaveWritesEverySettingAndMainReadsThemOnItsNextStart()
        Using boxes As New Boxes({}, Port1)
            Dim data As String = Files.Prepare({}, Port1)
            Ui.Run(Sub()
                       Dim setup As Global.Polling.PollingSetup = OpenSetup(Ui.Start(data))
                       setup.txtPBX.Text = "9,"
                       setup.cmbRecallLimit.SelectedItem = "3"
                       setup.cmbPollingFrequency.SelectedItem = "Weekly"
                       setup.cmbTime.SelectedItem = "3:00 AM"
                       setup.datStartDate.Value = New Date(2026, 1, 5)
                       setup.cmbResponseTimer.SelectedItem = "90 sec"
                       setup.cmbDialingDelay.SelectedItem = "6"
                       setup.CBListType.SelectedItem = "Name + ID"
                       setup.CBLogType.SelectedItem = "Week"
                       setup.chkAutoStart.Checked = True
                       setup.TabControl1.SelectedTab = setup.TabPage3
                       setup.chkEmailNotify.Checked = True
                       setup.rbIndividual.Checked = True
                       setup.txtSendTo.Text = "ops@example.test"
                       setup.cmbEmailRetryLimit.SelectedItem = "4"
                       setup.txtSMTPServer.Text = "127.0.0.1"
                       setup.cmbSMTPPort.Text = "2525"
                       setup.chkSSL.Checked = False
                       setup.txtUsername.Text = "polling@example.test"
                       ' The queued text answers the password prompt that btnPassword raises.
                       Ui.Replies.Enqueue("secret")
                       setup.btnPassword.PerformClick()
                       ' The untested e-mail settings bring up the test prompt; the user skips the test.
                       Ui.Replies.Enqueue("Skip Test")
                       setup.cmdSave.PerformClick()
                       setup.cmdClose.PerformClick()
                       ' The dialog texts go into the failure message, so a refused save shows why
                       ' it was refused.
                       Assert.False(setup.Visible, String.Join(" | ", Ui.Dialogs))

                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' sys(0) to sys(4) hold port 1, the PBX prefix, the recall limit, the list
                       ' type and port 2, which stays "None".
                       Assert.Equal({Port1, "9,", "3", "Name + ID", "None"}, main.sys.Take(5))
                       ' sys(13) and sys(14), the last two fields of the line Files.Prepare
                       ' writes, hold the log type and the dialing delay.
                       Assert.Equal({"Week", "6"}, main.sys.Skip(13))
                       Assert.Equal({"Weekly", "3:00 AM", "90 sec", "True"}, {main.timing(0), main.timing(1), main.timing(3), main.timing(4)})
                       ' The start date is compared as a date because the settings file keeps it
                       ' as short-date text.
                       Assert.Equal(New Date(2026, 1, 5), CDate(main.timing(2)))
                       ' Individual mail is stored as "False" in the concise field, email(1). The
                       ' password in email(8) is left for the next check.
                       Assert.Equal({"True", "False", "ops@example.test", "4", "127.0.0.1", "2525", "False", "polling@example.test"}, main.email.Take(8))
                       ' The password is saved as Base64 of data protected with machine scope,
                       ' over the UTF-16 bytes of the text typed.
                       Dim password() As Byte = ProtectedData.Unprotect(Convert.FromBase64String(main.email(8)), Nothing, DataProtectionScope.LocalMachine)
                       Assert.Equal("secret", Text.Encoding.Unicode.GetString(password))
                       ' "Name + ID" shows the first two grid columns and hides the third.
                       Assert.True(main.DGVUnits.Columns(0).Visible And main.DGVUnits.Columns(1).Visible)
                       Assert.False(main.DGVUnits.Columns(2).Visible)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedChangesAsksFirst()
        Using boxes As New Boxes({}, Port1)
            Dim data As String = Files.Prepare({}, Port1)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       Dim setup As Global.Polling.PollingSetup = OpenSetup(main)
                       ' Changing the recall limit marks the form changed, so Close must ask
                       ' before it goes.
                       setup.cmbRecallLimit.SelectedItem = "5"
                       ' "Cancel" keeps the setup form open with nothing saved. The next Close,
                       ' answered "Yes", saves the change and closes the form.
                       Ui.Replies.Enqueue("Cancel")
                       setup.cmdClose.PerformClick()
                       Assert.Equal("Values have been changed, do you want to save the new settings?", Ui.Dialogs.Last())
                       Assert.True(setup.Visible)
                       Ui.Replies.Enqueue("Yes")
                       setup.cmdClose.PerformClick()
                       Assert.False(setup.Visible)
                       Assert.True(main.Visible)
                       Assert.Equal("5", main.sys(2))
                       ' The recall limit is field 2 of the settings file's first line, and it
                       ' must be written to disk as well as to main.sys.
                       Assert.Equal("5", File.ReadAllLines(Path.Combine(Ui.AppFolder(data), "E1600polling.sys"))(0).Split(ControlChars.Tab)(2))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PortsShowTheBoxStatusAndAutoFindsTheBoxPastAnOldOne()
        ' The old box's line is made last, so the port lists name it first.
        Using boxes As New Boxes({}, Port1), silent As Boxes = Boxes.Silent(Port2), old As Boxes = Boxes.Old(Port3)
            ' "Auto" for port 1 makes Main search the serial lines at start.
            Dim data As String = Files.Prepare({}, "Auto")
            Ui.Run(Sub()
                       ' PB-100 #1 on Auto: the search at start asks the old box first, then finds the box.
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' The start-up search reports through a dialog, so the test waits for the
                       ' first one.
                       Ui.Pump(Function() Ui.Dialogs.Count > 0, 10)
                       Assert.Equal("Found PB-100 #1 on " & Port1, Ui.Dialogs.Single())
                       ' The log line holding the old box's E reply shows it was asked and passed
                       ' over before Port1 was found.
                       Assert.Contains("PB100 #1 R: E", main.lstResults.Items.Cast(Of String))
                       ' PB100Test(0) holds the first box's status, and Auto has been replaced by
                       ' the port that was found.
                       Assert.Equal({Port1, "OK"}, {main.sys(0), main.PB100Test(0)})

                       Dim setup As Global.Polling.PollingSetup = OpenSetup(main)
                       setup.cmbPort1.SelectedItem = Port1
                       Assert.Equal("OK", setup.lblPBStat1.Text)
                       ' A line with nothing answering gives ERROR and a port error dialog naming
                       ' the box and port.
                       setup.cmbPort2.SelectedItem = Port2
                       Assert.Equal("ERROR", setup.lblPBStat2.Text)
                       Assert.StartsWith("COM port error: (PB100 #2 " & Port2 & ")", Ui.Dialogs.Last())

                       ' Picking Auto in setup runs the search again and puts the found port back
                       ' into the list.
                       setup.cmbPort1.SelectedItem = "Auto"
                       Assert.Equal("Found PB-100 on " & Port1, Ui.Dialogs.Last())
                       Assert.Equal(Port1, setup.cmbPort1.SelectedItem)
                       Assert.Equal("OK", setup.lblPBStat1.Text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SendTestEmailReachesTheServerAndABlankUserNameIsRefused()
        Using mail As New MailServer()
            Dim data As String = Files.Prepare({})
            Ui.Run(Sub()
                       Dim setup As Global.Polling.PollingSetup = OpenSetup(Ui.Start(data))
                       setup.TabControl1.SelectedTab = setup.TabPage3
                       setup.txtSMTPServer.Text = "127.0.0.1"
                       setup.cmbSMTPPort.Text = mail.Port.ToString()
                       setup.chkSSL.Checked = False
                       setup.txtSendTo.Text = "ops@example.test"
                       Ui.Replies.Enqueue("secret")
                       setup.btnPassword.PerformClick()

                       ' A blank user name is refused before anything is sent, so no message
                       ' reaches the server here.
                       setup.btnSendTest.PerformClick()
                       Assert.Equal("Username is blank!", Ui.Dialogs.Last())
                       setup.txtUsername.Text = "polling@example.test"
                       setup.btnSendTest.PerformClick()
                       ' The server prints a message only once it is fully received, so the test
                       ' waits for it.
                       Ui.Pump(Function() mail.Messages().Length > 0, 15)

                       Dim message As String = Assert.Single(mail.Messages())
                       Assert.Contains("From: polling@example.test", message)
                       Assert.Contains("To: ops@example.test", message)
                       Assert.Contains("This is a test of the email notification function.", message)
                   End Sub)
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub APollingRoundMailsItsFailures(concise As Boolean)
        ' The second box's unit answers with ID 2005 while the unit file expects 1005, so both
        ' units fail.
        Using boxes As New Boxes({Boxes.Unit("5551003", "123456", "1003", "busy"), Boxes.Unit("5551005", "123456", "2005", "normal")}, Port1), mail As New MailServer()
            ' Recall 0 stops each unit after one try.
            Dim data As String = Files.Prepare({Files.UnitLine("Busy", "5551003", "123456", "1003"), Files.UnitLine("Wrong", "5551005", "123456", "1005")},
                                               Port1, recall:="0", email:=Files.Email(concise, mail.Port))
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' Selecting every row makes Poll Now call both units.
                       main.DGVUnits.SelectAll()
                       main.cmdPollNow.PerformClick()
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)
                       ' Concise mail puts both failures into one message; otherwise each failure
                       ' gets its own message.
                       Ui.Pump(Function() mail.Messages().Length = If(concise, 1, 2), 15)
                       ' One more second lets any extra message arrive before the count is
                       ' checked.
                       Ui.Wait(1)

                       Dim messages() As String = mail.Messages()
                       Assert.Equal(If(concise, 1, 2), messages.Length)
                       Assert.All(messages, Sub(m) Assert.Contains("Subject: Polling Errors Detected", m))
                       ' The failure log lines go into the mail body with their tab separators.
                       Assert.Contains(messages, Function(m) m.Contains(vbTab & "Busy" & vbTab & "Fail" & vbTab & "PB100 #1 Busy signal detected"))
                       Assert.Contains(messages, Function(m) m.Contains(vbTab & "Wrong" & vbTab & "Fail" & vbTab & "PB100 #1 Wrong ID received: 2005"))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AFailedSendIsRetriedUntilSentOrDroppedAtTheLimit()
        ' The server for this port is started only part way through, so the first sends fail.
        Dim port As Integer = MailServer.FreePort()
        Using boxes As New Boxes({Boxes.Unit("5551003", "123456", "1003", "busy")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("Busy", "5551003", "123456", "1003")}, Port1, recall:="0", email:=Files.Email(True, port))
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' A one-second interval makes the retries come quickly.
                       main.TmrEmail.Interval = 1000
                       Dim log As Func(Of IEnumerable(Of String)) = Function() main.lstResults.Items.Cast(Of String)

                       ' No server: the message is retried once and dropped at the limit of two tries.
                       main.cmdPollNow.PerformClick()
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)
                       ' The retry limit is Files.Email's default of "2", so one retry follows the
                       ' first failed send before the drop.
                       Assert.Contains("Retrying to: ops@example.test", log())
                       Ui.Pump(Function() log().Contains("Email dropped after 2 tries: ops@example.test"), 20)
                       Assert.False(main.TmrEmail.Enabled)

                       ' The server comes up before the retry: the message is sent and cleared.
                       main.cmdPollNow.PerformClick()
                       ' The poll must end with the retry timer armed. The server is then started
                       ' on the port before that retry fires.
                       Ui.Pump(Function() main.cmdPollNow.Enabled And main.TmrEmail.Enabled, 60)
                       Using mail As New MailServer(port)
                           Ui.Pump(Function() log().Contains("Resent failure email to: ops@example.test"), 20)
                           Ui.Pump(Function() mail.Messages().Length > 0, 10)
                           Assert.Contains("PB100 #1 Busy signal detected", Assert.Single(mail.Messages()))
                       End Using
                       ' A sent retry clears the pending message and stops the timer.
                       Assert.False(main.TmrEmail.Enabled)

                       ' A busy mailbox: the message is retried too, and dropped at the limit.
                       Using busy As New BusyMailServer(port)
                           main.cmdPollNow.PerformClick()
                           Ui.Pump(Function() log().Contains("Error 450 For ops@example.test"), 60)
                           ' The count reaches two because the first drop is still in the log from
                           ' the opening phase.
                           Ui.Pump(Function() log().Count(Function(l) l = "Email dropped after 2 tries: ops@example.test") = 2, 30)
                       End Using
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AReportThatItsPasswordCannotSendIsKeptForTheNextSend()
        Using boxes As New Boxes({Boxes.Unit("5551003", "123456", "1003", "busy")}, Port1), mail As New MailServer()
            ' Settings brought from another machine: its protected password cannot be read here.
            Dim email() As String = Files.Email(False, mail.Port)
            ' Base64 of plain bytes instead of protected data, so the password cannot be
            ' unprotected on this machine and the first report cannot be sent.
            email(8) = Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("protected elsewhere"))
            Dim data As String = Files.Prepare({Files.UnitLine("Busy", "5551003", "123456", "1003")}, Port1, recall:="0", email:=email)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       main.cmdPollNow.PerformClick()
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)
                       ' Nothing reaches the server from the first round.
                       Assert.Empty(mail.Messages())

                       ' The password is set again; the next failure's mail carries both reports.
                       Dim setup As Global.Polling.PollingSetup = OpenSetup(main)
                       setup.TabControl1.SelectedTab = setup.TabPage3
                       ' Setting and saving the password again lets the next send go through.
                       Ui.Replies.Enqueue("secret")
                       setup.btnPassword.PerformClick()
                       Ui.Replies.Enqueue("Skip Test")
                       setup.cmdSave.PerformClick()
                       setup.cmdClose.PerformClick()
                       main.cmdPollNow.PerformClick()
                       Ui.Pump(Function() mail.Messages().Length > 0, 60)
                       ' Splitting on the report text gives one more piece than it has matches.
                       ' Two matches means the unsent report went out together with the new one in
                       ' a single message.
                       Assert.Equal(2, Assert.Single(mail.Messages()).Split({"PB100 #1 Busy signal detected"}, StringSplitOptions.None).Length - 1)
                   End Sub)
        End Using
    End Sub

End Class
