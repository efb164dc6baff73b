Imports System.Threading.Thread
Imports System.Net
Imports System.Net.Dns
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Security
Imports System.Net.Mail
Imports Microsoft.Win32
Imports ENV = System.Environment
Imports System.Data.SqlClient


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Protected Friend additionalEntropy() As Byte
    Private EmailContent As StringBuilder
    Private Failures(,) As String


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Start values that Load reads before anything else sets them.
        firstrun = True
        ReDim phones(27, 0)
        ReDim PB100Test(9)
        ReDim PB100List(2, 9)
        ReDim pollingPointer(1, 0)
        EmailContent = New StringBuilder
        ReDim Failures(2, 0)
        UnitsTable = UnitsSet.Tables.Add("UnitsData")
        StatusTable = StatusSet.Tables.Add("StatusData")
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Checks each required setting in turn and stops at the first blank or invalid one, logging
    ''' why. Reads email entries 2, 4, 5, 6, 7 and 8, so the array must hold at least nine.
    ''' </summary>
    Private Sub SendCMail()
        'this routine will collect the parts of the email if they appear valid otherwise it will show the user the error
        If String.IsNullOrEmpty(email(2)) Then
            'display error
            lstResults.SelectedIndex = lstResults.Items.Add("Send to address is blank")
            Exit Sub
        End If

        If String.IsNullOrEmpty(email(4)) Then
            'display error
            lstResults.SelectedIndex = lstResults.Items.Add("SMTP Server name is blank")
            Exit Sub
        End If

        If String.IsNullOrEmpty(email(5)) Then
            'display error
            lstResults.SelectedIndex = lstResults.Items.Add("Port number is blank")
            Exit Sub
        End If
        'check value is valid
        Dim TestValue As Integer = -1
        If Integer.TryParse(email(5), TestValue) = False Then
            lstResults.SelectedIndex = lstResults.Items.Add("Port cannot parse to a number between 2 and 65535")
            Exit Sub
        End If
        ' The parsed port is kept in TestValue and passed to the SmtpClient below.
        If TestValue < 2 Or TestValue > 65535 Then
            lstResults.SelectedIndex = lstResults.Items.Add("Port not between 2 and 65535")
            Exit Sub
        End If

        If String.IsNullOrEmpty(email(7)) Then
            'display error
            lstResults.SelectedIndex = lstResults.Items.Add("Email username is blank")
            Exit Sub
        End If

        If String.IsNullOrEmpty(email(8)) Then
            'display error
            lstResults.SelectedIndex = lstResults.Items.Add("Email password is blank")
            Exit Sub
        End If

        Dim Body As String = EmailContent.ToString
        ' The buffer is emptied before sending, so from here on Body is the only copy of the
        ' report. The catch blocks keep it in Failures for the retry, or put it back in the buffer
        ' when the settings cannot be used.
        EmailContent.Clear()

        Try
            Dim SendTo = New MailMessage(email(7), email(2), "Polling Errors Detected", Body)
            Dim SMTPServer As SmtpClient = New SmtpClient(email(4), TestValue)
            ' email(8) is base64 of bytes protected for the local machine. It can only be
            ' unprotected on the same machine with the same additionalEntropy.
            Dim b() As Byte = System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(email(8)), additionalEntropy, DataProtectionScope.LocalMachine)
            ' The protected bytes are UTF-16 text, so they must be decoded with Encoding.Unicode.
            Dim DecryptedPassword As String = New String(Encoding.Unicode.GetChars(b))
            SMTPServer.Credentials = New NetworkCredential(email(7), DecryptedPassword)
            DecryptedPassword = String.Empty
            SMTPServer.DeliveryMethod = SmtpDeliveryMethod.Network
            SMTPServer.EnableSsl = CBool(email(6))
            ' The timeout is in milliseconds: 10000 is 10 seconds.
            SMTPServer.Timeout = 10000
            lstResults.SelectedIndex = lstResults.Items.Add("Sent concise failure email")
            SMTPServer.Send(SendTo)
        Catch ex As SmtpFailedRecipientsException
            lstResults.SelectedIndex = lstResults.Items.Add("SFRsE " & ex.Message)
            Dim RecipientsList As New StringBuilder
            For Each inex As SmtpFailedRecipientException In ex.InnerExceptions
                lstResults.SelectedIndex = lstResults.Items.Add("Error " & CInt(inex.StatusCode) & " For " & inex.FailedRecipient)
                ' Only recipients whose mailbox is busy or unavailable are queued for a retry.
                If inex.StatusCode = SmtpStatusCode.MailboxBusy Or inex.StatusCode = SmtpStatusCode.MailboxUnavailable Then
                    If RecipientsList.Length = 0 Then
                        RecipientsList.Append(inex.FailedRecipient)
                    Else
                        ' Joins the addresses with commas, e.g. "a@x, b@y".
                        RecipientsList.Append(", " & inex.FailedRecipient)
                    End If
                End If
            Next
            If RecipientsList.Length Then
                ' Failures column 0 holds the body, an attempt count of 1 and the recipients to
                ' retry.
                Failures(0, 0) = Body
                Failures(1, 0) = 1
                Failures(2, 0) = RecipientsList.ToString
                lstResults.SelectedIndex = lstResults.Items.Add("Retrying to: " & RecipientsList.ToString)
                TmrEmail.Start()
            End If
        Catch ex As SmtpFailedRecipientException
            lstResults.SelectedIndex = lstResults.Items.Add("SFRE " & ex.Message)
            lstResults.SelectedIndex = lstResults.Items.Add("Error " & CInt(ex.StatusCode) & " For " & ex.FailedRecipient)
            'Catching this allows you to note the address of the failed recipient and alert the user to incorrect email addresses
            If ex.StatusCode = SmtpStatusCode.MailboxBusy Or ex.StatusCode = SmtpStatusCode.MailboxUnavailable Then
                Failures(0, 0) = Body
                Failures(1, 0) = 1
                Failures(2, 0) = ex.FailedRecipient
                lstResults.SelectedIndex = lstResults.Items.Add("Retrying to: " & ex.FailedRecipient)
                TmrEmail.Start()
            End If
        Catch ex As SmtpException
            lstResults.SelectedIndex = lstResults.Items.Add("SE " & ex.Message)
            If ex.StatusCode = SmtpStatusCode.GeneralFailure Then
                Failures(0, 0) = Body
                Failures(1, 0) = 1
                Failures(2, 0) = email(2)
                lstResults.SelectedIndex = lstResults.Items.Add("Retrying to: " & Failures(2, 0))
                TmrEmail.Start()
            End If
        Catch ex As Exception
            ' A password that cannot be unprotected here, or a Use SSL entry that is not a
            ' Boolean: the report goes with the next send.
            lstResults.SelectedIndex = lstResults.Items.Add("E " & ex.Message)
            EmailContent.Insert(0, Body)
        End Try
    End Sub

    Private Sub TmrEmail_Tick(sender As Object, e As EventArgs) Handles TmrEmail.Tick
        ' Stopped first so each tick runs MailCheck only once.
        TmrEmail.Stop()
        MailCheck()
    End Sub

    ''' <summary>
    ''' Sends each pending message in Failures again. A sent one is cleared; a failed one counts the
    ''' try and stays while the count is below the retry limit email(3), else it is dropped.
    ''' </summary>
    Private Sub MailCheck()
        Dim pending As Boolean = False
        For k As Integer = 0 To Failures.GetLength(1) - 1
            If String.IsNullOrEmpty(Failures(0, k)) Then Continue For
            Try
                Dim SendTo = New MailMessage(email(7), Failures(2, k), "Polling Errors Detected", Failures(0, k))
                Dim SMTPServer As SmtpClient = New SmtpClient(email(4), CInt(email(5)))
                Dim b() As Byte = System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(email(8)), additionalEntropy, DataProtectionScope.LocalMachine)
                SMTPServer.Credentials = New NetworkCredential(email(7), New String(Encoding.Unicode.GetChars(b)))
                SMTPServer.DeliveryMethod = SmtpDeliveryMethod.Network
                SMTPServer.EnableSsl = CBool(email(6))
                SMTPServer.Timeout = 10000
                SMTPServer.Send(SendTo)
                lstResults.SelectedIndex = lstResults.Items.Add("Resent failure email to: " & Failures(2, k))
                Failures(0, k) = String.Empty
            Catch ex As Exception
                Failures(1, k) = CInt(Failures(1, k)) + 1
                If Failures(1, k) < Val(email(3)) Then
                    lstResults.SelectedIndex = lstResults.Items.Add("Email retry " & Failures(1, k) & " failed: " & ex.Message)
                    pending = True
                Else
                    lstResults.SelectedIndex = lstResults.Items.Add("Email dropped after " & Failures(1, k) & " tries: " & Failures(2, k))
                    Failures(0, k) = String.Empty
                End If
            End Try
        Next
        If pending Then TmrEmail.Start()
    End Sub
End Class
