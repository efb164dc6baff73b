''' <summary>
''' Keeps the checkboxes on this dialog and the shared Boolean array Program.SendFilterList in step,
''' with each array entry standing for one checkbox or one group of linked checkboxes. On load the
''' array is copied into the checkboxes, and from then on every CheckedChanged handler writes its
''' checkbox's state back to the entry it owns, so the array stays current without any save step.
''' Several groups of checkboxes are linked both ways, so changing one member changes the rest and
''' all of them write the same index. Clear All and Select All set every checkbox and then overwrite
''' every array entry, including entries with no checkbox here.
''' </summary>
Public Class SendFilter
    Private Sub SendFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Position in the array, which picks the checkbox or group in the Select Case below; only
        ' positions 0 to 14 are matched, so extra entries are skipped and checkboxes past the
        ' array's end keep their designer state.
        Dim iCount As Integer = 0

        ' Arrays are reference types, so this is the same array the handlers write to; that is
        ' harmless here because each handler writes back the value p that was just read.
        Dim arrSendFilter() As Boolean = Program.SendFilterList

        ' Setting Checked raises CheckedChanged only when the value actually changes, so a box
        ' that already matches p leaves the array untouched, and a box that changes writes p
        ' straight back to its own index.
        For Each p As Boolean In arrSendFilter
            Application.DoEvents()
            ' Index to checkbox mapping: 0 to 4 are phones 1 to 5, 5 and 6 are the CS receive and
            ' voice boxes, and 7 to 9 are phones 6 to 8, so chkPhone6 reads index 7, not 5.
            Select Case iCount
                Case 0
                    chkPhone1.Checked = p
                Case 1
                    chkPhone2.Checked = p
                Case 2
                    chkPhone3.Checked = p
                Case 3
                    chkPhone4.Checked = p
                Case 4
                    chkPhone5.Checked = p
                Case 5
                    chkCSRecv.Checked = p
                Case 6
                    chkCSVoice.Checked = p

                ' Phones 6 to 8 come after the two CS entries, so their indices are two higher
                ' than their phone numbers.
                Case 7
                    chkPhone6.Checked = p
                Case 8
                    chkPhone7.Checked = p
                Case 9
                    chkPhone8.Checked = p

                Case 10
                    ' All five boxes of this group share index 10; setting the first already
                    ' cascades through its handler, so the later lines here mostly find the value
                    ' already set.
                    chkAnncDelay.Checked = p
                    chkRepeatAnnc.Checked = p
                    chkHangUponDialTone.Checked = p
                    chkPanasonic.Checked = p
                    chkLapCounter.Checked = p

                Case 11
                    ' The six timing boxes share index 11 in the same way.
                    chkTalkListen.Checked = p
                    chkCallLength.Checked = p
                    chkSilence.Checked = p
                    chkRNA.Checked = p
                    chkBusy.Checked = p
                    chkPulseDial.Checked = p

                Case 12
                    chkSecurity.Checked = p

                Case 13
                    ' chkID1 and chkCSID1 are linked and both stand for index 13.
                    chkID1.Checked = p
                    chkCSID1.Checked = p

                Case 14
                    chkCSID2.Checked = p

            End Select

            ' Advanced for every element, so an array of 15 entries fills positions 0 to 14 once
            ' each.
            iCount = iCount + 1
        Next

    End Sub

    ''' <summary>
    ''' Each False assignment that changes a box fires its handler, which already writes False to
    ''' that box's index; the loop below then covers every entry, including any beyond index 14.
    ''' </summary>
    Private Sub cmdClearAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearAll.Click
        chkAnncDelay.Checked = False
        chkBusy.Checked = False
        chkCallLength.Checked = False
        chkCSID1.Checked = False
        chkCSID2.Checked = False
        chkCSRecv.Checked = False
        chkCSVoice.Checked = False
        chkHangUponDialTone.Checked = False
        chkID1.Checked = False
        chkLapCounter.Checked = False
        chkPanasonic.Checked = False
        chkPhone1.Checked = False
        chkPhone2.Checked = False
        chkPhone3.Checked = False
        chkPhone4.Checked = False
        chkPhone5.Checked = False
        chkPhone6.Checked = False
        chkPhone7.Checked = False
        chkPhone8.Checked = False
        chkPulseDial.Checked = False
        chkRepeatAnnc.Checked = False
        chkRNA.Checked = False
        chkSecurity.Checked = False
        chkSilence.Checked = False
        chkTalkListen.Checked = False
        ' chkReset is cleared here, but Select All never sets it.
        chkReset.Checked = False


        ' Runs to Length - 1, so it adapts to whatever size the shared array has; DoEvents lets
        ' the window process pending messages between iterations.
        For i As Integer = 0 To Program.SendFilterList.Length - 1
            Application.DoEvents()
            Program.SendFilterList(i) = False 'clearing all send flags
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Clear All with True for every linked checkbox and every array entry; chkReset is
    ''' left unchanged.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        chkAnncDelay.Checked = True
        chkBusy.Checked = True
        chkCallLength.Checked = True
        chkCSID1.Checked = True
        chkCSID2.Checked = True
        chkCSRecv.Checked = True
        chkCSVoice.Checked = True
        chkHangUponDialTone.Checked = True
        chkID1.Checked = True
        chkLapCounter.Checked = True
        chkPanasonic.Checked = True
        chkPhone1.Checked = True
        chkPhone2.Checked = True
        chkPhone3.Checked = True
        chkPhone4.Checked = True
        chkPhone5.Checked = True
        chkPhone6.Checked = True
        chkPhone7.Checked = True
        chkPhone8.Checked = True
        chkPulseDial.Checked = True
        chkRepeatAnnc.Checked = True
        chkRNA.Checked = True
        chkSecurity.Checked = True
        chkSilence.Checked = True
        chkTalkListen.Checked = True

        For i As Integer = 0 To Program.SendFilterList.Length - 1
            Application.DoEvents()
            Program.SendFilterList(i) = True
        Next

    End Sub

    ''' <summary>
    ''' Closing needs no save step, because each checkbox change has already been written to
    ''' Program.SendFilterList.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    'sets the value of sent array to False if the phone number is not checked.
    'else, it is set to True
    #Region "Phone Number Options Checks"
    Private Sub chkPhone1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone1.CheckedChanged
        ' Each phone handler owns exactly one index, following the mapping used in the load loop.
        Program.SendFilterList(0) = chkPhone1.Checked
    End Sub

    Private Sub chkPhone2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone2.CheckedChanged
        Program.SendFilterList(1) = chkPhone2.Checked
    End Sub

    Private Sub chkPhone3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone3.CheckedChanged
        Program.SendFilterList(2) = chkPhone3.Checked

    End Sub

    Private Sub chkPhone4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone4.CheckedChanged
        Program.SendFilterList(3) = chkPhone4.Checked
    End Sub

    Private Sub chkPhone5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone5.CheckedChanged
        Program.SendFilterList(4) = chkPhone5.Checked
    End Sub

    Private Sub chkCSRecv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCSRecv.CheckedChanged
        ' Indices 5 and 6 sit between phone 5 and phone 6 in the array.
        Program.SendFilterList(5) = chkCSRecv.Checked
    End Sub

    Private Sub chkCSVoice_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCSVoice.CheckedChanged
        Program.SendFilterList(6) = chkCSVoice.Checked
    End Sub

    Private Sub chkPhone6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone6.CheckedChanged
        ' Phone 6 maps to index 7, as shown in the load loop.
        Program.SendFilterList(7) = chkPhone6.Checked
    End Sub

    Private Sub chkPhone7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone7.CheckedChanged
        Program.SendFilterList(8) = chkPhone7.Checked
    End Sub

    Private Sub chkPhone8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPhone8.CheckedChanged
        Program.SendFilterList(9) = chkPhone8.Checked
    End Sub

#End Region

    'if first check is checked, then all others are checked as well
    'if any check is unchecked, then all checks are unchecked as well
    #Region "Calling parameters grouped"
    ''' <summary>
    ''' Every handler in this group copies its own state to the other four and writes index 10. The
    ''' cascade ends because a box raises CheckedChanged only when its value changes. For example,
    ''' unchecking chkRepeatAnnc unchecks chkAnncDelay, whose handler finds chkRepeatAnnc already
    ''' False and goes on to clear the rest, so each box changes at most once.
    ''' </summary>
    Private Sub chkAnncDelay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnncDelay.CheckedChanged
        chkRepeatAnnc.Checked = chkAnncDelay.Checked
        chkHangUponDialTone.Checked = chkAnncDelay.Checked
        chkPanasonic.Checked = chkAnncDelay.Checked
        chkLapCounter.Checked = chkAnncDelay.Checked
        ' Written after the sibling boxes are updated, so index 10 ends equal to the state shared
        ' by all five.
        Program.SendFilterList(10) = chkAnncDelay.Checked
    End Sub

    Private Sub chkRepeatAnnc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatAnnc.CheckedChanged
        chkAnncDelay.Checked = chkRepeatAnnc.Checked
        chkHangUponDialTone.Checked = chkRepeatAnnc.Checked
        chkPanasonic.Checked = chkRepeatAnnc.Checked
        chkLapCounter.Checked = chkRepeatAnnc.Checked
        Program.SendFilterList(10) = chkRepeatAnnc.Checked
    End Sub

    Private Sub chkHangUponDialTone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHangUponDialTone.CheckedChanged
        chkAnncDelay.Checked = chkHangUponDialTone.Checked
        chkRepeatAnnc.Checked = chkHangUponDialTone.Checked
        chkPanasonic.Checked = chkHangUponDialTone.Checked
        chkLapCounter.Checked = chkHangUponDialTone.Checked
        Program.SendFilterList(10) = chkHangUponDialTone.Checked
    End Sub

    Private Sub chkPanasonic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPanasonic.CheckedChanged
        chkAnncDelay.Checked = chkPanasonic.Checked
        chkRepeatAnnc.Checked = chkPanasonic.Checked
        chkHangUponDialTone.Checked = chkPanasonic.Checked
        chkLapCounter.Checked = chkPanasonic.Checked
        Program.SendFilterList(10) = chkPanasonic.Checked
    End Sub

    Private Sub chkLapCounter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLapCounter.CheckedChanged
        chkAnncDelay.Checked = chkLapCounter.Checked
        chkRepeatAnnc.Checked = chkLapCounter.Checked
        chkHangUponDialTone.Checked = chkLapCounter.Checked
        chkPanasonic.Checked = chkLapCounter.Checked
        Program.SendFilterList(10) = chkLapCounter.Checked
    End Sub
#End Region

    'if first check is checked, then all others are checked as well
    #Region "Timing Parameters Grouped"
    ''' <summary>
    ''' The six timing boxes are linked both ways. Changing any one of them sets the other five to
    ''' match and writes index 11, and the cascade ends in the same way as for the calling group.
    ''' </summary>
    Private Sub chkTalkListen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTalkListen.CheckedChanged
        chkCallLength.Checked = chkTalkListen.Checked
        chkSilence.Checked = chkTalkListen.Checked
        chkRNA.Checked = chkTalkListen.Checked
        chkBusy.Checked = chkTalkListen.Checked
        chkPulseDial.Checked = chkTalkListen.Checked
        Program.SendFilterList(11) = chkTalkListen.Checked
    End Sub

    Private Sub chkCallLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCallLength.CheckedChanged
        chkTalkListen.Checked = chkCallLength.Checked
        chkSilence.Checked = chkCallLength.Checked
        chkRNA.Checked = chkCallLength.Checked
        chkBusy.Checked = chkCallLength.Checked
        chkPulseDial.Checked = chkCallLength.Checked
        Program.SendFilterList(11) = chkCallLength.Checked
    End Sub

    Private Sub chkSilence_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSilence.CheckedChanged
        chkTalkListen.Checked = chkSilence.Checked
        chkCallLength.Checked = chkSilence.Checked
        chkRNA.Checked = chkSilence.Checked
        chkBusy.Checked = chkSilence.Checked
        chkPulseDial.Checked = chkSilence.Checked
        Program.SendFilterList(11) = chkSilence.Checked
    End Sub

    Private Sub chkRNA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRNA.CheckedChanged
        chkTalkListen.Checked = chkRNA.Checked
        chkCallLength.Checked = chkRNA.Checked
        chkSilence.Checked = chkRNA.Checked
        chkBusy.Checked = chkRNA.Checked
        chkPulseDial.Checked = chkRNA.Checked
        Program.SendFilterList(11) = chkRNA.Checked
    End Sub

    Private Sub chkBusy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBusy.CheckedChanged
        chkTalkListen.Checked = chkBusy.Checked
        chkCallLength.Checked = chkBusy.Checked
        chkSilence.Checked = chkBusy.Checked
        chkRNA.Checked = chkBusy.Checked
        chkPulseDial.Checked = chkBusy.Checked
        Program.SendFilterList(11) = chkBusy.Checked
    End Sub

    Private Sub chkPulseDial_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPulseDial.CheckedChanged
        chkTalkListen.Checked = chkPulseDial.Checked
        chkCallLength.Checked = chkPulseDial.Checked
        chkSilence.Checked = chkPulseDial.Checked
        chkRNA.Checked = chkPulseDial.Checked
        chkBusy.Checked = chkPulseDial.Checked
        Program.SendFilterList(11) = chkPulseDial.Checked
    End Sub
#End Region

    ''' <summary>
    ''' A single box with its own index 12 and no linked boxes.
    ''' </summary>
    Private Sub chkSecurity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSecurity.CheckedChanged
        Program.SendFilterList(12) = chkSecurity.Checked
    End Sub


    'linked so that if either checkbox is checked or unchecked, the other will
    'match
    Private Sub chkID1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkID1.CheckedChanged
        ' Two-way link with chkCSID1: the second handler finds the first box already matching, so
        ' the chain stops after one hop, with both writing index 13.
        chkCSID1.Checked = chkID1.Checked
        Program.SendFilterList(13) = chkID1.Checked
    End Sub

    Private Sub chkCSID1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCSID1.CheckedChanged
        chkID1.Checked = chkCSID1.Checked
        Program.SendFilterList(13) = chkCSID1.Checked
    End Sub

    ''' <summary>
    ''' Not linked to chkCSID1; it owns index 14 only.
    ''' </summary>
    Private Sub chkCSID2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCSID2.CheckedChanged
        Program.SendFilterList(14) = chkCSID2.Checked
    End Sub

    Private Sub SendFilter_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' Opens the compiled help file from the application's own directory at a fixed topic.
        Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\E1600Polling.chm", "E1600Polling-AutoProgramming.htm")
        ' Marking the event handled stops it from being passed on for further help processing.
        hlpevent.Handled = True
    End Sub

    Private Sub chkReset_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReset.CheckedChanged
        ' Unchecks itself as soon as it is checked, so the box never stays checked. It is not tied
        ' to any array entry, and the False assignment raises this handler again, which then does
        ' nothing.
        If chkReset.Checked Then chkReset.Checked = False
    End Sub
End Class
