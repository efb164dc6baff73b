' The designer-managed part of a settings form: it holds the controls for the log type, the e-mail
' notification settings, the SMTP settings and the dialing delay, plus a few state flags, and it
' builds its controls on construction and releases its component container on disposal.
Imports System.Net.Mail
Imports System.Security
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PollingSetup
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Private logpath As String
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents CBLogType As ComboBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents chkEmailNotify As CheckBox
    Friend WithEvents rbConcise As RadioButton
    Friend WithEvents rbIndividual As RadioButton
    Friend WithEvents btnPassword As Button
    Friend WithEvents chkSSL As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSendTo As Polling.RestrictedTextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtUsername As Polling.RestrictedTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSMTPServer As Polling.RestrictedTextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbSMTPPort As ComboBox
    Friend WithEvents btnSendTest As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbEmailRetryLimit As ComboBox
    Friend WithEvents lblDialingDelay As Label
    Friend WithEvents cmbDialingDelay As ComboBox
    Friend WithEvents Label19 As Label
    ''' <summary>
    ''' A VB array bound is the upper index, so this holds 30 flags, indices 0 through 29.
    ''' </summary>
    Private Changed(29) As Boolean
    Private EncPass As String
    Private TestMail As Boolean = False
    Private canClose As Boolean = True

    ''' <summary>
    ''' Every WithEvents control field stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on explicit disposal, and only if it was ever
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form's disposal still runs even if releasing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
