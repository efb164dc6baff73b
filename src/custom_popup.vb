''' <summary>
''' Popup form whose two buttons close it, reporting OK or Skip-as-Cancel through DialogResult to
''' the code that showed it.
''' </summary>
Public Class custom_popup

    Private Sub popupBtnOK_Click(sender As Object, e As EventArgs) Handles popupBtnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub popupBtnSkip_Click(sender As Object, e As EventArgs) Handles popupBtnSkip.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
