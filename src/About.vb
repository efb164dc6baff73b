Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TextBox1.Text = _
            vbCrLf & My.Application.Info.Title & vbCrLf & vbCrLf & _
            My.Application.Info.Copyright & vbCrLf & _
            vbCrLf & _
            "Version " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString
        Me.LnkViking.Links.Clear()
        ' Makes characters 0 to 24 of the label clickable, carrying the address as LinkData for
        ' the click handler.
        Me.LnkViking.Links.Add(0, 25, "www.contosodevice.example")
        ' Moving the caret to the end with zero length leaves none of the text highlighted.
        Me.TextBox1.Select(Me.TextBox1.TextLength, 0)
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub About_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Set after the form appears so keyboard focus lands on the close button.
        Me.BtnClose.Focus()
    End Sub

    Private Sub LnkViking_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkViking.LinkClicked
        ' Change the color of the link text by setting Visited 
        ' to true.
        Me.LnkViking.Links(Me.LnkViking.Links.IndexOf(e.Link)).Visited = True

        ' Retrieve the target URL from the LinkData property.
        Dim stURL As String = e.Link.LinkData
        ' If the value looks like a URL, navigate to it.
        If Nothing <> stURL And stURL.StartsWith("www") Then
            Process.Start(stURL)
        End If

    End Sub
    
    Private Sub About_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\E1600Polling.chm", "E1600Polling-About.htm")
        ' Marking the event handled stops it from passing on to parent controls.
        hlpevent.Handled = True
    End Sub

End Class
