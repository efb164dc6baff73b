Option Strict On
Option Explicit On

Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Public Class RestrictedTextBox
    Inherits TextBox

    Private m_CharactersAllowed As String = " abcdefghijklmnopqrstuvwxyz1234567890"
    Private lastText As String = String.Empty
    Private m_CaseInsensitive As Boolean = True

    Public Property CharactersAllowed() As String
        Get
            Return m_CharactersAllowed
        End Get
        Set(ByVal Value As String)
            m_CharactersAllowed = Value
        End Set
    End Property

    Public Property CaseInsensitive() As Boolean
        Get
            Return m_CaseInsensitive
        End Get
        Set(ByVal Value As Boolean)
            m_CaseInsensitive = Value
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        Dim allowedChars As String = m_CharactersAllowed
        Dim checkText As String = Me.Text
        If Me.CaseInsensitive = True Then
            allowedChars = allowedChars.ToLower()
            checkText = checkText.ToLower()
        End If
        ' Empty text passes because All is true for no characters. A single disallowed character
        ' rejects the whole edit. Only the user's edits, in the focused box, are refused: text that
        ' the program puts in, such as a unit read from its file, is kept as it is.
        If Me.Focused And checkText.All(Function(c) allowedChars.IndexOf(c) > -1) = False Then
            ' The caret goes back to where the typed or pasted characters began, and never before
            ' the start of the text, where an assignment to Text leaves it.
            Dim currentCursorPos As Integer = Math.Max(0, Me.SelectionStart - Math.Max(1, Me.TextLength - lastText.Length))
            Dim cachedLen As Integer = Me.SelectionLength
            ' Assigning Text re-enters this method. The restored text normally passes the check,
            ' and that pass raises TextChanged.
            Me.Text = lastText
            Me.Select(currentCursorPos, cachedLen)
        Else
            lastText = Me.Text
            ' Only accepted text reaches TextChanged listeners.
            MyBase.OnTextChanged(e)
        End If
    End Sub

End Class
