' Moves the polling settings between the shared arrays on Main (sys, timing, email) and the
' controls of this form, and guards against leaving with unsaved edits. On load, Main is hidden,
' the ten port lists are filled from the serial ports found plus "Auto" or "None", and every
' control is set from the arrays. On save, each of the ten ports is passed to Open_COM, the
' controls are written back to the same array slots, Main.Save_Settings runs and the Changed flags
' are cleared. Closing checks Changed and canClose, and shows Main again only when the close is
' allowed.
Partial Public Class PollingSetup
    Inherits System.Windows.Forms.Form

    Private Sub PollingSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hidden here and shown again by FormClosing only when the close goes through.
        Main.Visible = False
        ' Starts with one empty slot, so the first port found fills index 0 without a resize, and
        ' each later port grows the array by one.
        Dim portList() As String = New String(0) {}
        Dim i As Integer = 0
        Try
            For Each port As String In System.IO.Ports.SerialPort.GetPortNames
                ' Lets the form process window messages while the port names are copied.
                Application.DoEvents()
                ' For example, with COM1 and COM3 found, the array holds both after the loop with
                ' i = 2, then grows to three with "Auto" and to four with "None".
                If i > 0 Then ReDim Preserve portList(portList.Length)
                portList(portList.Length - 1) = port
                i = i + 1
            Next
            ' Port 1 gets "Auto" but not "None", while ports 2 to 10 get both, so only port 1 must
            ' always name a port. With no ports found, "Auto" takes the array's one empty slot.
            If i > 0 Then ReDim Preserve portList(portList.Length)
            portList(portList.Length - 1) = "Auto"
            cmbPort1.Items.AddRange(portList)
            ReDim Preserve portList(portList.Length)
            portList(portList.Length - 1) = "None"
            cmbPort2.Items.AddRange(portList)
            cmbPort3.Items.AddRange(portList)
            cmbPort4.Items.AddRange(portList)
            cmbPort5.Items.AddRange(portList)
            cmbPort6.Items.AddRange(portList)
            cmbPort7.Items.AddRange(portList)
            cmbPort8.Items.AddRange(portList)
            cmbPort9.Items.AddRange(portList)
            cmbPort10.Items.AddRange(portList)

            ' Sorting after the items are added reorders the port names together with "Auto" and
            ' "None", so their position depends on the names found.
            cmbPort1.Sorted = True
            cmbPort2.Sorted = True
            cmbPort3.Sorted = True
            cmbPort4.Sorted = True
            cmbPort5.Sorted = True
            cmbPort6.Sorted = True
            cmbPort7.Sorted = True
            cmbPort8.Sorted = True
            cmbPort9.Sorted = True
            cmbPort10.Sorted = True
            'set settings
            'setup
            cmbPort1.SelectedItem = Main.sys(0)
            txtPBX.Text = Main.sys(1)
            cmbRecallLimit.SelectedItem = Main.sys(2)
            CBListType.SelectedItem = Main.sys(3)
            cmbPort2.SelectedItem = Main.sys(4)
            cmbPort3.SelectedItem = Main.sys(5)
            cmbPort4.SelectedItem = Main.sys(6)
            cmbPort5.SelectedItem = Main.sys(7)
            cmbPort6.SelectedItem = Main.sys(8)
            cmbPort7.SelectedItem = Main.sys(9)
            cmbPort8.SelectedItem = Main.sys(10)
            cmbPort9.SelectedItem = Main.sys(11)
            cmbPort10.SelectedItem = Main.sys(12)
            CBLogType.SelectedItem = Main.sys(13)
            ' A stored dialing delay of 3 or less is shown as 4; for example, a stored 2 selects
            ' 4.
            If Main.sys(14) > 3 Then
                cmbDialingDelay.SelectedItem = Main.sys(14)
            Else
                cmbDialingDelay.SelectedItem = 4
            End If

            'Display Connected Port Status
            lblPBStat1.Text = Main.PB100Test(0)
            lblPBStat2.Text = Main.PB100Test(1)
            lblPBStat3.Text = Main.PB100Test(2)
            lblPBStat4.Text = Main.PB100Test(3)
            lblPBStat5.Text = Main.PB100Test(4)
            lblPBStat6.Text = Main.PB100Test(5)
            lblPBStat7.Text = Main.PB100Test(6)
            lblPBStat8.Text = Main.PB100Test(7)
            lblPBStat9.Text = Main.PB100Test(8)
            lblPBStat10.Text = Main.PB100Test(9)

            'timing
            cmbPollingFrequency.SelectedItem = Main.timing(0)
            cmbTime.SelectedItem = Main.timing(1)
            datStartDate.Value = Main.timing(2)
            cmbResponseTimer.SelectedItem = Main.timing(3)
            chkAutoStart.Checked = Main.timing(4)
            ' The log path and the encrypted password have no control of their own and are kept in
            ' form fields so that saving writes them back unchanged.
            logpath = Main.logpath

            'email
            chkEmailNotify.Checked = Main.email(0)
            ' The stored flag picks one of the two radio buttons: True selects concise, anything
            ' else selects individual.
            If Main.email(1) = True Then rbConcise.Checked = True Else rbIndividual.Checked = True
            txtSendTo.Text = Main.email(2)
            cmbEmailRetryLimit.SelectedItem = Main.email(3)
            txtSMTPServer.Text = Main.email(4)
            cmbSMTPPort.Text = Main.email(5)
            chkSSL.Checked = Main.email(6)
            txtUsername.Text = Main.email(7)
            EncPass = Main.email(8)

        Catch ex As Exception
            ' Any failure in the try block stops at that line, so the controls after it keep their
            ' designer values.
            MsgBox("An error occurred loading ports or settings. Make sure a PB-100 is connected and the sys file exists.")
        End Try
    End Sub

    Private Sub PollingSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Changed holds one Boolean flag per edited value, and any True flag triggers the save
        ' prompt.
        If Changed.Contains(True) Then
            ' The result is stored in the form's own DialogResult property and compared below.
            DialogResult = MsgBox("Values have been changed, do you want to save the new settings?", vbCritical + vbAbortRetryIgnore + vbOKCancel, "Values Changed")
            If DialogResult = Windows.Forms.DialogResult.Yes Then cmdSave.PerformClick()
            If DialogResult = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling leaves the form open and skips the canClose check.
                e.Cancel = True
                Exit Sub
            ElseIf DialogResult = Windows.Forms.DialogResult.No Then
                canClose = True
            End If
        End If

        ' When canClose is False, the close is cancelled even after the prompt has been answered.
        If canClose = True Then
            ' Reverses the hiding of Main done when the form loaded.
            Main.pollingset = False
            Main.Visible = True
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saving is refused while Main reports that polling is active.
        If Main.pollingAct = False Then
            '  Save setup

            '  Test Email Address
            Dim response As System.Windows.Forms.DialogResult
            ' Asks about a test email only when one of the Changed flags 20, 21, 22, 24 or 25 is
            ' set, notification is checked and TestMail is not yet set.
            If (Changed(20) Or Changed(21) Or Changed(22) Or Changed(24) Or Changed(25)) And chkEmailNotify.Checked And TestMail = False Then
                Dim messageBoxVB As New custom_popup()
                response = messageBoxVB.ShowDialog()    ' Shows MessageBoxForm
                '  This code checks which message box button the user clicked.
                If response = Windows.Forms.DialogResult.OK Then ' User chose to test prior to saving
                    ' Choosing to test returns without saving and keeps canClose False, so the
                    ' form still cannot be closed.
                    canClose = False
                    Exit Sub
                ElseIf response = Windows.Forms.DialogResult.Cancel Then
                    canClose = True
                    ' Setting TestMail stops this prompt from showing again on later saves; any
                    ' other result falls through to the save.
                    TestMail = True
                End If
            End If
            ' Each pass pairs the port list, status label and serial port with the same number,
            ' and Case Else handles port 10.
            For loopvar As Integer = 1 To 10
                Select Case loopvar
                    Case 1
                        Open_COM(loopvar, cmbPort1, lblPBStat1, Main.SerialPort1, True)
                    Case 2
                        Open_COM(loopvar, cmbPort2, lblPBStat2, Main.SerialPort2, True)
                    Case 3
                        Open_COM(loopvar, cmbPort3, lblPBStat3, Main.SerialPort3, True)
                    Case 4
                        Open_COM(loopvar, cmbPort4, lblPBStat4, Main.SerialPort4, True)
                    Case 5
                        Open_COM(loopvar, cmbPort5, lblPBStat5, Main.SerialPort5, True)
                    Case 6
                        Open_COM(loopvar, cmbPort6, lblPBStat6, Main.SerialPort6, True)
                    Case 7
                        Open_COM(loopvar, cmbPort7, lblPBStat7, Main.SerialPort7, True)
                    Case 8
                        Open_COM(loopvar, cmbPort8, lblPBStat8, Main.SerialPort8, True)
                    Case 9
                        Open_COM(loopvar, cmbPort9, lblPBStat9, Main.SerialPort9, True)
                    Case Else
                        Open_COM(loopvar, cmbPort10, lblPBStat10, Main.SerialPort10, True)
                End Select
            Next
            Try
                ' The ports are handed to Open_COM before this block, so a failure while writing
                ' the arrays does not undo that step.
                Main.sys(0) = cmbPort1.SelectedItem
                Main.sys(1) = txtPBX.Text
                Main.sys(2) = cmbRecallLimit.SelectedItem
                Main.sys(3) = CBListType.SelectedItem
                Main.sys(4) = cmbPort2.SelectedItem
                Main.sys(5) = cmbPort3.SelectedItem
                Main.sys(6) = cmbPort4.SelectedItem
                Main.sys(7) = cmbPort5.SelectedItem
                Main.sys(8) = cmbPort6.SelectedItem
                Main.sys(9) = cmbPort7.SelectedItem
                Main.sys(10) = cmbPort8.SelectedItem
                Main.sys(11) = cmbPort9.SelectedItem
                Main.sys(12) = cmbPort10.SelectedItem
                Main.sys(13) = CBLogType.SelectedItem
                Main.sys(14) = cmbDialingDelay.SelectedItem

                Main.timing(0) = cmbPollingFrequency.SelectedItem
                Main.timing(1) = cmbTime.SelectedItem
                Main.timing(2) = datStartDate.Value
                Main.timing(3) = cmbResponseTimer.SelectedItem
                Main.timing(4) = chkAutoStart.Checked
                Main.logpath = logpath

                Main.email(0) = chkEmailNotify.Checked
                Main.email(1) = rbConcise.Checked
                Main.email(2) = txtSendTo.Text
                Main.email(3) = cmbEmailRetryLimit.SelectedItem
                Main.email(4) = txtSMTPServer.Text
                Main.email(5) = cmbSMTPPort.Text
                Main.email(6) = chkSSL.Checked
                Main.email(7) = txtUsername.Text
                Main.email(8) = EncPass

                ' Runs only after all three arrays and logpath hold the new values.
                Main.Save_Settings()
                ' Passes the start date, polling frequency and time just saved, in that order,
                ' followed by 0.
                Main.Calc_TestTime(Main.timing(2), Main.timing(0), Main.timing(1), 0)
                ' Clearing every flag means a later close finds no changes and does not prompt; if
                ' an earlier line throws, the flags stay set.
                Array.Clear(Changed, 0, Changed.Length)
                '  Reset Timer interval
                If Main.Tmr1Min.Enabled = True Then
                    Main.lblStatus.Text = "Next Poll Time: " & FormatDateTime(Main.nextTestDate, DateFormat.LongDate).ToString & " " & FormatDateTime(Main.nextTestDate, DateFormat.LongTime).ToString
                    Main.Tmr1Min.Stop()
                    Main.Tmr1Min.Interval = 5000
                    Main.Tmr1Min.Start()
                End If
            Catch ex As Exception
                ' Catches errors from the array writes, the save, the test time calculation and
                ' the timer reset alike.
                MessageBox.Show("An error occurred trying to save the settings to E1600polling.sys" & ex.Message)
            End Try

        Else
            ' Nothing is saved and no Changed flag is cleared in this case.
            MessageBox.Show("Cannot change settings during polling", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
End Class
