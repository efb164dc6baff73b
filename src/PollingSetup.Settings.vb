' Handles this setup form's setting controls by comparing each control's value with the saved
' value in Main.sys, Main.timing or Main.email. The result goes into the matching Changed slot:
' True when the value differs and False when it matches again. The port combos for units 9 and 10
' first close their serial port. They then take the chosen port away from any other unit using it
' and reopen through Open_COM, but only while Main.pollingAct is False. The email section keeps
' the password only as DPAPI ciphertext in EncPass, which the test send decrypts. TestMail and
' canClose record whether the current email settings have passed a test send.
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Security.Cryptography 'to encode email passwords

Partial Public Class PollingSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the port choice for unit 9. The whole handler is skipped while Main.pollingAct is
    ''' True, so ports in use by an active poll are never closed or reassigned from here.
    ''' </summary>
    Private Sub cmbPort9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort9.SelectedIndexChanged

        If Not Main.pollingAct Then

            'check for existing connections to other PB100's and prevent duplication
            Try
                ' Closes this unit's own port first so the port is free to be reopened below; any
                ' error, such as the port already being closed, is ignored.
                Main.SerialPort9.Close()
            Catch ex As Exception

            End Try


            ' "Auto" and "None" are not physical ports, so several units may share them and the
            ' duplicate search is skipped.
            If Not (cmbPort9.SelectedItem = "Auto" Or cmbPort9.SelectedItem = "None") Then
                ' Each block below handles another unit whose combo holds the same port: that unit
                ' gives it up. Its combo is set to "None", its port is closed, and its status
                ' label and zero-based PB100Test slot are set to "ERROR" (unit 2 is index 1). For
                ' example, choosing COM3 here while unit 4 shows COM3 moves unit 4 to "None".
                If cmbPort2.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort2.SelectedItem = "None"

                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If
                If cmbPort3.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort3.SelectedItem = "None"

                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If
                If cmbPort4.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort4.SelectedItem = "None"

                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If
                If cmbPort5.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort5.SelectedItem = "None"

                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If
                If cmbPort6.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort6.SelectedItem = "None"

                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If
                If cmbPort7.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort7.SelectedItem = "None"

                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If
                If cmbPort8.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort8.SelectedItem = "None"

                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If
                ' A clash with unit 1 is settled the other way round: this combo drops to "None"
                ' and unit 9 is marked ERROR, so unit 1 keeps its port. Assigning to cmbPort9
                ' inside its own handler raises this event again with "None" before the outer call
                ' continues.
                If cmbPort9.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort9.SelectedItem = "None"

                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If
                If cmbPort10.SelectedItem = cmbPort9.SelectedItem Then
                    cmbPort10.SelectedItem = "None"

                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If
            End If

                ' Runs for every selection, Auto and None included. DoEvents lets "Checking..."
                ' paint before Open_COM runs on the UI thread.
                lblPBStat9.Text = "Checking..."
                Windows.Forms.Application.DoEvents()
                Open_COM(9, cmbPort9, lblPBStat9, Main.SerialPort9, False)
                ' Changed(16) tracks sys(11); choosing the saved port again clears the flag.
                If Not cmbPort9.SelectedItem = Main.sys(11) Then
                    Changed(16) = True
                Else
                    Changed(16) = False
                End If

        End If

    End Sub

    ''' <summary>
    ''' Same sequence as unit 9, but for unit 10: its own port is SerialPort10, its PB100Test slot
    ''' is 9, and its dirty flag is Changed(17) against sys(12).
    ''' </summary>
    Private Sub cmbPort10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort10.SelectedIndexChanged

        If Not Main.pollingAct Then

            'check for existing connections to other pb100's and prevent duplication
            Try
                Main.SerialPort10.Close()
            Catch ex As Exception

            End Try

            If Not (cmbPort10.SelectedItem = "Auto" Or cmbPort10.SelectedItem = "None") Then

                If cmbPort2.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort2.SelectedItem = "None"

                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If
                If cmbPort3.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort3.SelectedItem = "None"

                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If
                If cmbPort4.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort4.SelectedItem = "None"

                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If
                If cmbPort5.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort5.SelectedItem = "None"

                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If
                If cmbPort6.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort6.SelectedItem = "None"

                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If
                If cmbPort7.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort7.SelectedItem = "None"

                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If
                If cmbPort8.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort8.SelectedItem = "None"

                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If
                If cmbPort9.SelectedItem = cmbPort10.SelectedItem Then
                    cmbPort9.SelectedItem = "None"

                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If
                ' As with unit 9, a clash with unit 1 sends this combo to "None" and re-raises
                ' this event.
                If cmbPort10.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort10.SelectedItem = "None"

                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception

                    End Try

                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If
            End If

                lblPBStat10.Text = "Checking..."
                Windows.Forms.Application.DoEvents()
                Open_COM(10, cmbPort10, lblPBStat10, Main.SerialPort10, False)
                If Not cmbPort10.SelectedItem = Main.sys(12) Then
                    Changed(17) = True
                Else
                    Changed(17) = False
                End If

        End If

    End Sub

    ''' <summary>
    ''' Sets Changed(1) against sys(1). Like every handler below, it writes the flag both ways, so
    ''' undoing an edit clears it.
    ''' </summary>
    Private Sub txtPBX_TextChanged(sender As Object, e As EventArgs) Handles txtPBX.TextChanged

        If Not txtPBX.Text = Main.sys(1) Then
            Changed(1) = True
        Else
            Changed(1) = False
        End If

    End Sub

    Private Sub cmbRecallLimit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecallLimit.SelectedIndexChanged

        If Not cmbRecallLimit.SelectedItem = Main.sys(2) Then
            Changed(2) = True
        Else
            Changed(2) = False
        End If

    End Sub

    ''' <summary>
    ''' The timing array slots 0 to 4 map to Changed(3) through Changed(7) in the handlers that
    ''' follow.
    ''' </summary>
    Private Sub cmbPollingFrequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPollingFrequency.SelectedIndexChanged

        If Not cmbPollingFrequency.SelectedItem = Main.timing(0) Then
            Changed(3) = True
        Else
            Changed(3) = False
        End If


    End Sub

    Private Sub cmbTime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTime.SelectedIndexChanged

        If Not cmbTime.SelectedItem = Main.timing(1) Then
            Changed(4) = True
        Else
            Changed(4) = False
        End If

    End Sub

    Private Sub datStartDate_ValueChanged(sender As Object, e As EventArgs) Handles datStartDate.ValueChanged

        ' CDate converts the saved text, which throws InvalidCastException if the text is not a
        ' date. The test is exact DateTime equality, time of day included.
        If Not datStartDate.Value = CDate(Main.timing(2)) Then
            Changed(5) = True
        Else
            Changed(5) = False
        End If

    End Sub

    Private Sub cmbResponseTimer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbResponseTimer.SelectedIndexChanged

        If Not cmbResponseTimer.SelectedItem = Main.timing(3) Then
            Changed(6) = True
        Else
            Changed(6) = False
        End If

    End Sub

    Private Sub chkAutoStart_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoStart.CheckedChanged

        ' CBool converts the saved text, such as "True" or "False"; text it cannot convert throws.
        If Not chkAutoStart.Checked = CBool(Main.timing(4)) Then
            Changed(7) = True
        Else
            Changed(7) = False
        End If

    End Sub

    Private Sub PollingSetup_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

        ' Opens the compiled help file in the application folder at this form's topic. Setting
        ' Handled stops the help request from passing up to parent controls.
        Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\E1600Polling.chm", "E1600Polling-PollingSetup.htm")
        hlpevent.Handled = True


    End Sub

    Private Sub CBListType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBListType.SelectedIndexChanged

        ' Sets Changed(18) against sys(3).
        If Not CBListType.SelectedItem = Main.sys(3) Then
            Changed(18) = True
        Else
            Changed(18) = False
        End If

    End Sub


    Private Sub CBLogType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBLogType.SelectedIndexChanged

        ' Sets Changed(19) against sys(13).
        If Not CBLogType.SelectedItem = Main.sys(13) Then
            Changed(19) = True
        Else
            Changed(19) = False
        End If

    End Sub

    Private Sub btnPassword_Click(sender As Object, e As EventArgs) Handles btnPassword.Click

        ' InputBox returns an empty string both for Cancel and for an empty entry, so both reach
        ' the error branch and leave EncPass unchanged.
        Dim appPass As String = InputBox("Please enter email password", "Enter Password for sending account")       'prompt user for application password
        If Not String.IsNullOrEmpty(appPass) Then                                                                    'non-blank response
            ' Encrypts the UTF-16 bytes with DPAPI in LocalMachine scope using
            ' Main.additionalEntropy, so only this machine, with the same entropy, can unprotect
            ' the blob. Base64 turns it into text that can be stored like email(8).
            Dim secret() As Byte = ProtectedData.Protect(Encoding.Unicode.GetBytes(appPass), Main.additionalEntropy, _
                                                            DataProtectionScope.LocalMachine)
            EncPass = Convert.ToBase64String(secret)           'create encrypted version of password
        Else
            MsgBox("No blank passwords allowed!", , "Error")

        End If

        ' Compares ciphertext, not the password itself. DPAPI output differs on each call, so
        ' entering the same password again still sets Changed(20) to True.
        If Not EncPass = Main.email(8) Then
            Changed(20) = True
        Else
            Changed(20) = False
        End If


    End Sub

    ''' <summary>
    ''' Checks the username, server, recipients, password and port in that order. The first failure
    ''' focuses the faulty control and exits before anything is sent.
    ''' </summary>
    Private Sub btnSendTest_Click(sender As Object, e As EventArgs) Handles btnSendTest.Click
        'test notifications

        If String.IsNullOrEmpty(txtUsername.Text) Then                  'check for valid username
            MsgBox("Username is blank!", , "Error")
            txtUsername.Focus()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtSMTPServer.Text) Then                'check for SMTP server address
            MsgBox("SMTP Server name is blank!", , "Error")
            txtSMTPServer.Focus()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtSendTo.Text) Then                      'check to see if there are to addresses
            ' The MsgBox answer is stored in the form's DialogResult property. MsgBoxResult.No and
            ' DialogResult.No share the value 7, so the comparison matches a No answer.
            DialogResult = MsgBox("Send to address is blank, is this correct?", vbYesNo, "Error")
            If DialogResult = Windows.Forms.DialogResult.No Then
                txtSendTo.Focus()
                Exit Sub
            End If
        Else            'check to make sure there are no trailing commas
            txtSendTo.Text = Trim(txtSendTo.Text)         'trim blank spaces
            Do While Strings.Right(txtSendTo.Text, 1) = Chr(44)                               'check the right-most character
                txtSendTo.Text = Strings.Left(txtSendTo.Text, txtSendTo.TextLength - 1)
            Loop
            Do While Strings.Left(txtSendTo.Text, 1) = Chr(44)                                'check left most character
                txtSendTo.Text = Strings.Right(txtSendTo.Text, txtSendTo.TextLength - 1)
            Loop
        End If

        If String.IsNullOrEmpty(EncPass) Then                   'password not stored
            MsgBox("Password is blank!", , "Error")
            btnPassword.Focus()
            Exit Sub
        End If

        ' For example, "587" passes, "1" and "70000" fail the range test, and "smtp" fails
        ' TryParse.
        Dim tmpport As Integer = -1    'check SMTP port
        If Not Integer.TryParse(cmbSMTPPort.Text, tmpport) Then
            MsgBox("Port must be a number between 2 and 65535.", , "Error")
            cmbSMTPPort.Focus()
            Exit Sub
        Else
            If tmpport < 2 Or tmpport > 65535 Then
                MsgBox("Port must be a number between 2 and 65535.", , "Error")
                cmbSMTPPort.Focus()
                Exit Sub
            End If
        End If

        ' Fewer than 5 characters, such as an empty list the user confirmed above, counts as no
        ' recipients. The test is then marked passed without sending anything.
        If txtSendTo.TextLength < 5 Then    'no recipients specified
            TestMail = True
            canClose = True
            Exit Sub
        End If

        ' Reverses btnPassword_Click with the same entropy, scope and UTF-16 decoding. The plain
        ' password exists only in decpass for the rest of this method.
        Dim secret As Byte() = ProtectedData.Unprotect(Convert.FromBase64String(EncPass), Main.additionalEntropy, DataProtectionScope.LocalMachine)           'unencrypt to memory using same encryption key
        Dim decpass As String = New String(Encoding.Unicode.GetChars(secret))           'write to string

        btnSendTest.Text = "Sending..."
        btnSendTest.Enabled = False
        ' Both flags are set before sending. On failure the Catch resets only TestMail, so
        ' canClose stays True.
        TestMail = True
        canClose = True
        Try
            Dim mymsg As New Mail.MailMessage(txtUsername.Text, txtSendTo.Text, "Polling Errors Detected", "This is a test of the email notification function." & vbCrLf & vbCrLf & "Message sent successfully.")
            'send the email
            Dim mymail As New Mail.SmtpClient(txtSMTPServer.Text, Convert.ToInt32(cmbSMTPPort.Text)) With {.Credentials = New Net.NetworkCredential(txtUsername.Text, decpass), .DeliveryMethod = Mail.SmtpDeliveryMethod.Network, _
                                                                                             .EnableSsl = chkSSL.Checked, .Timeout = 10000}
            ' Send is synchronous on the UI thread and gives up after the 10000 ms timeout, which
            ' is 10 seconds.
            mymail.Send(mymsg)      'send it!
            mymsg = Nothing         'dump the contents
            decpass = String.Empty  'dump the decrypted password
        Catch ex As Exception
            TestMail = False        'failed, enable checking
            decpass = String.Empty  'clean up password string
            MsgBox(ex.Message)

        End Try

        ' Restores the button after both success and failure.
        btnSendTest.Enabled = True
        btnSendTest.Text = "Send Test Email"

    End Sub

    Private Sub txtSMTPServer_TextChanged(sender As Object, e As EventArgs) Handles txtSMTPServer.TextChanged

        ' Setting TestMail False here and in the handlers down to chkSSL means any change to the
        ' server, username, recipients, port or SSL needs a new successful test.
        If Not txtSMTPServer.Text = Main.email(4) Then
            Changed(21) = True
            TestMail = False
        Else
            Changed(21) = False
        End If


    End Sub

    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged

        ' Sets Changed(22) against email(7) and invalidates any earlier test.
        If Not txtUsername.Text = Main.email(7) Then
            Changed(22) = True
            TestMail = False
        Else
            Changed(22) = False
        End If


    End Sub

    Private Sub txtSendTo_TextChanged(sender As Object, e As EventArgs) Handles txtSendTo.TextChanged

        ' Also runs when btnSendTest_Click trims the text, so trimming alone can set Changed(23)
        ' and clear TestMail.
        If Not txtSendTo.Text = Main.email(2) Then
            Changed(23) = True
            TestMail = False
        Else
            Changed(23) = False
        End If

    End Sub

    Private Sub cmbSMTPPort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSMTPPort.SelectedIndexChanged

        ' Uses Text rather than SelectedItem. Only a list selection raises this event, so a port
        ' typed by hand does not run this check.
        If Not cmbSMTPPort.Text = Main.email(5) Then
            Changed(24) = True
            TestMail = False
        Else
            Changed(24) = False
        End If

    End Sub

    Private Sub chkSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSSL.CheckedChanged

        ' Sets Changed(25) against email(6), converted with CBool, and clears TestMail.
        If Not chkSSL.Checked = CBool(Main.email(6)) Then
            Changed(25) = True
            TestMail = False
        Else
            Changed(25) = False
        End If

    End Sub


    ''' <summary>
    ''' rbIndividual and rbConcise share Changed(26) against email(1), which is True when concise is
    ''' saved, so this handler inverts the test. With "True" saved, selecting Individual gives True
    ''' = True here and False ≠ True in rbConcise_CheckedChanged, so both set Changed(26) True.
    ''' </summary>
    Private Sub rbIndividual_CheckedChanged(sender As Object, e As EventArgs) Handles rbIndividual.CheckedChanged

        If Not rbIndividual.Checked = CBool(Main.email(1)) Then
            Changed(26) = False
        Else
            Changed(26) = True
        End If

    End Sub

    Private Sub rbConcise_CheckedChanged(sender As Object, e As EventArgs) Handles rbConcise.CheckedChanged

        ' A mismatch with email(1) means the saved choice differs, so Changed(26) is set True.
        If Not rbConcise.Checked = CBool(Main.email(1)) Then
            Changed(26) = True
        Else
            Changed(26) = False
        End If

    End Sub

    Private Sub chkEmailNotify_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmailNotify.CheckedChanged

        ' Sets Changed(27) against email(0).
        If Not chkEmailNotify.Checked = CBool(Main.email(0)) Then
            Changed(27) = True
        Else
            Changed(27) = False
        End If

        ' Enabling notifications marks the email settings as untested. Disabling them sets
        ' canClose True, and enabling them again does not clear canClose.
        If chkEmailNotify.Checked = True Then       'notifications are active
            TestMail = False                        'flag email as not yet tested
        Else
            canClose = True     'allow the form to close since notifications are not selected
        End If

    End Sub


    Private Sub cmbEmailRetryLimit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEmailRetryLimit.SelectedIndexChanged

        ' Sets Changed(28) against email(3).
        If Not cmbEmailRetryLimit.SelectedItem = Main.email(3) Then
            Changed(28) = True
        Else
            Changed(28) = False
        End If

    End Sub

    Private Sub cmbDialingDelay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDialingDelay.SelectedIndexChanged
        ' Sets Changed(29) against sys(14).
        If Not cmbDialingDelay.SelectedItem = Main.sys(14) Then
            Changed(29) = True
        Else
            Changed(29) = False
        End If

    End Sub


End Class
