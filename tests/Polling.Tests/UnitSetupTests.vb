''' <summary>
''' Tools > Unit Setup through the real Setup form.
''' </summary>
Public Class UnitSetupTests

    ''' <summary>Types into a box as a user does: the box gets the focus, then the text.</summary>
    Private Shared Sub Enter(box As Control, text As String)
        ' Setting ActiveControl first moves the focus as a user would, so the focus events of the
        ' box being left and of this box run before the new text arrives.
        box.FindForm().ActiveControl = box
        box.Text = text
    End Sub

    ''' <summary>Clicks a button as a user does: the focus moves to it first.</summary>
    Private Shared Sub Click(button As Button)
        ' Moving the focus off the last edited box first lets any handling tied to leaving that
        ' box finish before the button's handler reads the fields.
        button.FindForm().ActiveControl = button
        button.PerformClick()
    End Sub

    ''' <summary>
    ''' The menu item shows Setup through the My.Forms default instance, so the test reads back that
    ''' same instance; Ui.Reset clears it between tests.
    ''' </summary>
    Private Shared Function OpenSetup(main As Global.Polling.Main) As Global.Polling.Setup
        main.mnuToolsUnitsetup.PerformClick()
        Return Global.Polling.My.MyProject.Forms.Setup
    End Function

    ''' <summary>
    ''' Splits each line of the unit file on tabs, giving one array of fields per unit; field 0 is
    ''' the unit name, which the assertions below rely on.
    ''' </summary>
    Private Shared Function Units(data As String) As String()()
        Return File.ReadAllLines(Path.Combine(Ui.AppFolder(data), "E1600polling.dat")).Select(Function(l) l.Split(ControlChars.Tab)).ToArray()
    End Function

    <Fact>
    Public Sub EditsEveryFieldOnEveryTabAndSavesTheList()
        ' Files.Prepare gets no unit lines here, so the first unit is made with cmdAdd.
        Dim data As String = Files.Prepare({})
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   Dim setup As Global.Polling.Setup = OpenSetup(main)
                   Click(setup.cmdAdd)
                   Enter(setup.txtName, "North")
                   Enter(setup.txtPhoneNo, "5551001")
                   Enter(setup.txtSecurityCode, "123456")
                   Enter(setup.txtNewSecurityCode, "654321")
                   Enter(setup.txtID1, "1001")
                   setup.chkDiag.Checked = False
                   setup.TabControl1.SelectedTab = setup.TabPage2
                   Enter(setup.txtPhone1, "9,#5P1")
                   Enter(setup.txtPhone2, "5552002")
                   Enter(setup.txtPhone3, "5552003")
                   Enter(setup.txtPhone4, "5552004")
                   Enter(setup.txtPhone5, "5552005")
                   setup.TabControl1.SelectedTab = setup.TabPage3
                   Enter(setup.txtPhone6, "5553006")
                   Enter(setup.txtPhone7, "5553007")
                   Enter(setup.txtPhone8, "5553008")
                   setup.TabControl1.SelectedTab = setup.TabPage4
                   Enter(setup.txtCSRecv, "5554010")
                   Enter(setup.txtCSVoice, "5554011")
                   Enter(setup.txtCSID2, "2002")
                   setup.TabControl1.SelectedTab = setup.TabPage5
                   setup.cmbTalkListen.SelectedItem = ".5 sec"
                   setup.cmbCallLength.SelectedItem = "5 min"
                   setup.cmbSilence.SelectedItem = "30 sec"
                   setup.cmbRNA.SelectedItem = "4"
                   setup.cmbPanasonic.SelectedItem = "Enabled"
                   setup.cmbBusy.SelectedItem = "Disabled"
                   setup.cmbPulseDial.SelectedItem = "20 PPS"
                   setup.cmbLapCounter.SelectedItem = "3"
                   setup.cmbAnncDelay.SelectedItem = "10"
                   setup.cmbRepeatAnnc.SelectedItem = "2"
                   setup.cmbHangUponDialTone.SelectedItem = "Disabled"
                   setup.TabControl1.SelectedTab = setup.TabPage6
                   Enter(setup.txtEmails, "a@example.test, b@example.test,")
                   Click(setup.cmdSave)

                   ' The file's field order differs from the tabs: name, phone, security code,
                   ' ID1, CS ID2, phones 1 to 5, CS receive and voice, phones 6 to 8, the eleven
                   ' combo values, the diagnostic box as False, then the e-mails without their
                   ' trailing comma.
                   Assert.Equal({"North", "5551001", "123456", "1001", "2002", "9,#5P1", "5552002", "5552003", "5552004", "5552005", "5554010", "5554011",
                                 "5553006", "5553007", "5553008", ".5 sec", "5 min", "30 sec", "4", "Enabled", "Disabled", "20 PPS", "3", "10", "2", "Disabled",
                                 "False", "a@example.test, b@example.test"}, Units(data)(0))
                   ' The new security code is not in the saved line; Main holds it in newsecurity,
                   ' index 0 for the first unit.
                   Assert.Equal("654321", main.newsecurity(0))

                   ' Copy North onto a new unit, which keeps its own name; add one more, sort, remove it.
                   setup.TabControl1.SelectedTab = setup.TabPage1
                   ' Copy takes North's fields; Paste onto the new unit named Alpha copies them
                   ' but leaves the name Alpha.
                   Click(setup.cmdCopy)
                   Click(setup.cmdAdd)
                   Enter(setup.txtName, "Alpha")
                   Click(setup.cmdPaste)
                   Click(setup.cmdAdd)
                   ' Sorting by name puts (New Unit) first because the parenthesis sorts before
                   ' letters, so row 0 below is the blank unit that gets removed.
                   Click(setup.cmdSortUnits)
                   Assert.Equal({"(New Unit)", "Alpha", "North"}, setup.DGVUnits.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Unit Name").Value)))
                   setup.DGVUnits.CurrentCell = setup.DGVUnits(0, 0)
                   Click(setup.cmdRemove)
                   Click(setup.cmdSave)
                   Click(setup.cmdClose)

                   Dim saved()() As String = Units(data)
                   Assert.Equal({"Alpha", "North"}, saved.Select(Function(u) u(0)))
                   ' Apart from the name, Alpha's saved fields equal North's, showing Paste copied
                   ' every other field.
                   Assert.Equal(saved(1).Skip(1), saved(0).Skip(1))
                   Assert.True(main.Visible)
                   Assert.Equal({"Alpha", "North"}, main.DGVUnits.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Unit Name").Value)))
                   Assert.True(main.cmdPollNow.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewErrorsFlagsABlankFieldAndAnEmptiedListStopsPolling()
        Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001")})
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   Dim setup As Global.Polling.Setup = OpenSetup(main)
                   Enter(setup.txtPhoneNo, "")
                   Click(setup.cmdSave)
                   ' Saving with a blank field still enables View Errors, whose dialog text
                   ' Ui.Dialogs captures.
                   Assert.True(setup.cmdViewErrors.Enabled)
                   Click(setup.cmdViewErrors)
                   Assert.Contains("North: (Phone Number Blank)", Ui.Dialogs.Last())

                   ' Closing with errors asks first; No keeps the window open.
                   Ui.Replies.Enqueue("No")
                   ' The No reply is queued before the click because the confirmation is modal and
                   ' Ui's timer answers it while the click is still running.
                   Click(setup.cmdClose)
                   Assert.Equal("Errors detected, do you still want to exit the Unit Setup window?", Ui.Dialogs.Last())
                   Assert.True(setup.Visible)

                   ' Removing the only unit leaves an empty list, which is saved and then carried
                   ' back to Main on close.
                   Click(setup.cmdRemove)
                   Click(setup.cmdSave)
                   Click(setup.cmdClose)
                   Assert.False(setup.Visible)
                   Assert.Equal(0, main.DGVUnits.Rows.Count)
                   Assert.False(main.cmdRun.Enabled Or main.cmdPollNow.Enabled)
                   ' Starting Main again on the same folder shows that the emptied list came from
                   ' the saved file, not only from the open form.
                   Dim restarted As Global.Polling.Main = Ui.Start(data)
                   Assert.Equal(0, restarted.DGVUnits.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub AListWhoseFirstNameIsBlankShowsEveryUnitAndFieldsTheBoxesRefuseAreKept()
        ' The first unit's name is empty and the second holds an accented letter and a dash,
        ' values the Setup boxes would not accept from typing.
        Dim data As String = Files.Prepare({Files.UnitLine("", "5551001", "123456", "1001"), Files.UnitLine("Café", "555-1002", "123456", "1002")})
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   ' A blank name is listed under a placeholder instead of hiding the list, and
                   ' Poll Now still turns on.
                   Assert.Equal({"(Error - Name Blank)", "Café"}, main.DGVUnits.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Unit Name").Value)))
                   Assert.True(main.cmdPollNow.Enabled)

                   Dim setup As Global.Polling.Setup = OpenSetup(main)
                   Assert.Equal(2, setup.DGVUnits.Rows.Count)
                   Assert.True(setup.cmdViewErrors.Enabled)
                   ' A user cannot type an accented letter or a dash into these boxes; the unit's own are shown and kept.
                   setup.DGVUnits.CurrentCell = setup.DGVUnits(0, 1)
                   ' The cell at column 0, row 1 selects the second unit, whose stored values fill
                   ' the boxes unchanged.
                   Assert.Equal({"Café", "555-1002", "1002"}, {setup.txtName.Text, setup.txtPhoneNo.Text, setup.txtID1.Text})
                   Click(setup.cmdSave)
                   ' Saving writes back the accented name and the dashed number as they were.
                   Assert.Equal({"Café", "555-1002"}, Units(data)(1).Take(2))
                   Click(setup.cmdClose)

                   ' The Program form, opened from its menu item, also lists both units, the blank
                   ' name included.
                   main.mnuToolsProgram.PerformClick()
                   Assert.Equal(2, Global.Polling.My.MyProject.Forms.Program.DGVUnits.Rows.Count)
               End Sub)
    End Sub

End Class
