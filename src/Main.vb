' Main window of a unit-polling tool. On load it reads the settings, hands each of ten serial
' ports to Open_COM, loads the unit list and builds two grid-bound tables: one lists the units and
' one shows each unit's poll status. Run fills the status table from every unit and starts Tmr1Min
' for scheduled polling, while Poll Now fills it from the selected units and hands off to
' PollingCall straight away. Both share the pollingAct, pollnow and pollingPointer state with Stop
' and with form closing, which refuses to exit mid-poll. Export writes the phones array as CSV or
' tab text, and Load_Settings reads or rebuilds the settings file the rest depends on.
Imports System.Media
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: Load_Settings must run first because the sys and timing arrays and the
    ''' paths it fills are read later in this handler and by Run, and the unit columns are added
    ''' before binding so the positional column settings have columns to address.
    ''' </summary>
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim index As Integer
        Dim indexColumn, statusindexcolumn As DataColumn

        Load_Settings() ' loads Poll Settings & Emergency Notifications

        ' Loop values 1 to 10 map one-to-one onto SerialPort1 to SerialPort10; Case Else is only
        ' ever reached with index 10, since the loop never leaves 1 to 10.
        For index = 1 To 10
            Select Case index
                Case 1
                    Open_COM(index, SerialPort1)
                Case 2
                    Open_COM(index, SerialPort2)
                Case 3
                    Open_COM(index, SerialPort3)
                Case 4
                    Open_COM(index, SerialPort4)
                Case 5
                    Open_COM(index, SerialPort5)
                Case 6
                    Open_COM(index, SerialPort6)
                Case 7
                    Open_COM(index, SerialPort7)
                Case 8
                    Open_COM(index, SerialPort8)
                Case 9
                    Open_COM(index, SerialPort9)
                Case Else
                    Open_COM(index, SerialPort10)
            End Select
        Next index

        Load_Phones()

        UnitsTable.Columns.Add("Unit Name", Type.GetType("System.String"))
        UnitsTable.Columns.Add("ID Number", Type.GetType("System.String"))
        UnitsTable.Columns.Add("Phone Number", Type.GetType("System.String"))
        ' The Int32 Index column is the primary key, so every unit row needs a distinct Index; Run
        ' and Poll Now copy it into status rows and into pollingPointer to tie each status line
        ' back to its unit.
        indexColumn = UnitsTable.Columns.Add("Index", Type.GetType("System.Int32"))
        UnitsTable.PrimaryKey = New DataColumn() {indexColumn}

        With DGVUnits
            .DataSource = UnitsSet
            .DataMember = "UnitsData"

            ' Column sorting is switched off on the three visible columns so the user cannot
            ' reorder rows by clicking headers, and Columns(3), the Index key, is hidden.
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).Visible = False
        End With

        ' Load_Names runs after the grid is bound; the RowCount checks further down depend on the
        ' rows present once it returns.
        Load_Names()

        firstrun = False

        ' The status table mirrors the unit table: a display label, a status, a description and a
        ' hidden Int32 Index key that carries the unit's Index.
        StatusTable.Columns.Add("Unit", Type.GetType("System.String"))
        StatusTable.Columns.Add("Status", Type.GetType("System.String"))
        StatusTable.Columns.Add("Description", Type.GetType("System.String"))
        statusindexcolumn = StatusTable.Columns.Add("Index", Type.GetType("System.Int32"))
        StatusTable.PrimaryKey = New DataColumn() {statusindexcolumn}


        With DGVStatus
            .DataSource = StatusSet
            .DataMember = "StatusData"

            .Columns(1).Width = 120
            .Columns(3).Visible = False
        End With

        'AutoRun - timing(4)
        If timing.Length > 4 Then
            ' timing(4) is the auto-run flag; when it is true and at least one unit is listed, Run
            ' is clicked from code so scheduled polling starts with no user action. The Length > 4
            ' test needs all five timing entries to be present.
            If CBool(timing(4)) And DGVUnits.RowCount > 0 Then
                cmdRun.PerformClick()
            End If
        Else
            ' A settings line with only four timing entries is grown to five with ReDim Preserve,
            ' auto-run defaults to False, and the settings are saved so the file carries the new
            ' field from then on.
            ReDim Preserve timing(4)
            timing(4) = False
            Save_Settings()
        End If

        ' With no units there is nothing to schedule or poll, so both start buttons are disabled
        ' here.
        If DGVUnits.RowCount = 0 Then
            cmdRun.Enabled = False
            cmdPollNow.Enabled = False
        End If
    End Sub

    Private Sub Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Hides the main window when PollingSetup is already open at the time this form is first
        ' shown.
        If PollingSetup.Visible Then Me.Visible = False
    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' pollingAct marks a poll sequence in progress; closing is cancelled outright, with a
        ' system beep and a status message, and the later checks are skipped.
        If pollingAct Then

            e.Cancel = True
            My.Computer.Audio.PlaySystemSound(SystemSounds.Exclamation)
            lblStatus.Text = "Cannot exit during polling sequence"
            Exit Sub
        End If

        ' When units exist and Tmr1Min is running, scheduled calls are still due, so exiting needs
        ' a Yes; No cancels the close.
        If phones.Length > 0 And Tmr1Min.Enabled = True Then 'auto

            DialogResult = MessageBox.Show("E1600 polling calls will not occur!" & vbCrLf & "Are you sure you want to exit?",
                                           "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If DialogResult = DialogResult.No Then ' - confirms EXIT
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' A non-empty Failures(0, 0) while TmrEmail runs means notifications are queued; the count
        ' shown is the length of the second dimension, e.g. a Failures(1, 2) array reports 3
        ' pending.
        If TmrEmail.Enabled And Failures(0, 0) <> String.Empty Then 'auto

            DialogResult = MessageBox.Show(Failures.GetLength(1) & " Email notifications still pending!" & vbCrLf & "Are you sure you want to exit?",
                                           "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If DialogResult = DialogResult.No Then ' - confirms EXIT
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub mnuFileImport_Click(sender As Object, e As EventArgs) Handles mnuFileImport.Click

        ' importing is raised before Import.Show, so the flag is already set when the import form
        ' opens.
        importing = True
        Import.Show()
    End Sub

    Private Sub mnuFileExport_Click(sender As Object, e As EventArgs) Handles mnuFileExport.Click

        Dim savepath, sep As String
        Dim save As New SaveFileDialog()

        sep = ","
        save.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' Filter order fixes the meaning of FilterIndex: 1 is CSV and 2 is tab text. The default
        ' is 2, so sep becomes vbTab unless the user picks the CSV entry.
        save.Filter = "Comma Separated Variable file (*.csv)|*.csv|Tab Delimited Text file (*.txt)|*.txt"
        save.FilterIndex = 2
        save.RestoreDirectory = True

        If save.ShowDialog() = DialogResult.OK Then
            savepath = save.FileName
            If save.FilterIndex = 2 Then sep = vbTab

            Try
                ' The header is written with append False, so any existing file is overwritten; if
                ' this write fails, the export stops before any unit rows are written.
                My.Computer.FileSystem.WriteAllText(savepath, "Unit Name" & sep & "Phone Number" & sep & "Security Code" & sep & "ID/ Alarm Code 1" & sep &
                                                    "Alarm Code 2" & sep & "Emergency Phone#1" & sep & "Emergency Phone#2" & sep & "Emergency Phone#3" & sep &
                                                    "Emergency Phone#4" & sep & "Emergency Phone#5" & sep & "Central Station Receiver Number" & sep &
                                                    "Central Station Voice Number" & sep & "Information Phone#1" & sep & "Information Phone#2" & sep &
                                                    "Information Phone#3" & sep & "Talk/Listen Delay" & sep & "Call Length" & sep & "Silence Timeout" & sep &
                                                    "Next on RNA" & sep & "Panasonic" & sep & "Next on Busy" & sep & "Pulse Rate" & sep & "Lap Counter" & sep &
                                                    "Announce Delay" & sep & "Repeat" & sep & "Hang up on Dialtone" & sep & "Diagnostics" & sep &
                                                    "Notify Email", False)

            Catch ex As Exception
                MsgBox("Error writing to file: " & ex.Message, MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End Try
            Try
                Dim name, phone, security, id, max, maxanalog, input, min As String
                Dim highlimit, repair, lowlimit, [short], complete, openload, analog As String
                Dim exit1, analogdelay, repeatcomplete, exit2, scanrate, bypass1, bypass2 As String
                Dim icounter, iexit3, iexit4 As String
                Dim grpmin, grpmax, grpid As String

                ' phones is indexed as (field, unit): fields 0 to 27 are read from the first
                ' dimension, and the second runs across units, so GetLength(1) is the unit count.
                For count = 0 To phones.GetLength(1) - 1
                    name = phones(0, count)
                    phone = phones(1, count)
                    security = phones(2, count)
                    id = phones(3, count)
                    max = phones(4, count)
                    maxanalog = phones(5, count)
                    input = phones(6, count)
                    min = phones(7, count)
                    highlimit = phones(8, count)
                    repair = phones(9, count)
                    lowlimit = phones(10, count)
                    [short] = phones(11, count)
                    complete = phones(12, count)
                    openload = phones(13, count)
                    analog = phones(14, count)
                    exit1 = phones(15, count)
                    analogdelay = phones(16, count)
                    repeatcomplete = phones(17, count)
                    exit2 = phones(18, count)
                    scanrate = phones(19, count)
                    bypass1 = phones(20, count)
                    bypass2 = phones(21, count)
                    icounter = phones(22, count)
                    iexit3 = phones(23, count)
                    iexit4 = phones(24, count)
                    grpmin = phones(25, count)
                    grpmax = phones(26, count)
                    grpid = phones(27, count)


                    ' In CSV mode, fields that contain a comma are wrapped in double quotes to
                    ' keep them as one column, e.g. Lobby, East becomes "Lobby, East". Fields 2 to
                    ' 4 and 15 to 26 are written as they are, and field 27 is checked for Nothing
                    ' before Contains is called.
                    If sep = "," Then
                        If phones(0, count).Contains(",") Then name = """" & phones(0, count) & """"
                        If phones(1, count).Contains(",") Then phone = """" & phones(1, count) & """"
                        If phones(5, count).Contains(",") Then maxanalog = """" & phones(5, count) & """"
                        If phones(6, count).Contains(",") Then input = """" & phones(6, count) & """"
                        If phones(7, count).Contains(",") Then min = """" & phones(7, count) & """"
                        If phones(8, count).Contains(",") Then highlimit = """" & phones(8, count) & """"
                        If phones(9, count).Contains(",") Then repair = """" & phones(9, count) & """"
                        If phones(10, count).Contains(",") Then lowlimit = """" & phones(10, count) & """"
                        If phones(11, count).Contains(",") Then [short] = """" & phones(11, count) & """"
                        If phones(12, count).Contains(",") Then complete = """" & phones(12, count) & """"
                        If phones(13, count).Contains(",") Then openload = """" & phones(13, count) & """"
                        If phones(14, count).Contains(",") Then analog = """" & phones(14, count) & """"
                        If phones(27, count) IsNot Nothing AndAlso phones(27, count).Contains(",") Then
                            grpid = """" & phones(27, count) & """"
                        End If
                    End If
                    ' Each unit line is appended with a leading CRLF, so rows follow the header on
                    ' new lines and the file ends without a trailing newline.
                    My.Computer.FileSystem.WriteAllText(savepath, vbCrLf &
                                                                name & sep & phone & sep & security & sep & id & sep & max & sep & maxanalog & sep &
                                                                input & sep & min & sep & highlimit & sep & repair & sep & lowlimit & sep & [short] & sep &
                                                                complete & sep & openload & sep & analog & sep & exit1 & sep & analogdelay & sep &
                                                                repeatcomplete & sep & exit2 & sep & scanrate & sep & bypass1 & sep & bypass2 & sep &
                                                                icounter & sep & iexit3 & sep & iexit4 & sep & grpmin & sep & grpmax & sep &
                                                                grpid, True)
                    ' DoEvents keeps the window responsive during a long export; a failed write
                    ' jumps to the Catch, leaving the rows already written in the file.
                    Application.DoEvents()
                Next

            Catch ex As Exception
                MsgBox("Error writing to file: " & ex.Message, MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub mnuFileViewDataFolder_Click(sender As Object, e As EventArgs) Handles mnuFileViewDataFolder.Click

        ' The folder path is wrapped in quotes so that a path containing spaces reaches Explorer
        ' as a single argument.
        Process.Start("explorer.exe", """" & appdata & """")
    End Sub

    Private Sub mnuFileViewLogFiles_Click(sender As Object, e As EventArgs) Handles mnuFileViewLogFiles.Click

        LogView.Show()
    End Sub

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click

        ' Close raises Main_FormClosing, so the menu exit gets the same polling and pending-call
        ' checks as any other close.
        Me.Close()
    End Sub

    Private Sub mnuToolsUnitsetup_Click(sender As Object, e As EventArgs) Handles mnuToolsUnitsetup.Click

        ' editing is raised before Setup.Show, in the same pattern as the importing, pollingset
        ' and programming flags in the neighbouring menu handlers.
        editing = True
        Setup.Show()
    End Sub

    Private Sub mnuToolsPollingsetup_Click(sender As Object, e As EventArgs) Handles mnuToolsPollingsetup.Click

        pollingset = True
        PollingSetup.Show()
    End Sub

    Private Sub mnuToolsProgram_Click(sender As Object, e As EventArgs) Handles mnuToolsProgram.Click

        programming = True
        Program.Show()
    End Sub

    Private Sub mnuToolsDiagnostics_Click(sender As Object, e As EventArgs) Handles mnuToolsDiagnostics.Click

        ' Diagnostics mode is a toggle. Turning it on needs the entered code to match exactly, and
        ' any other input leaves debug off. On success both this form and Program grow to 1260 by
        ' 480; turning it off needs no code and restores 1000 by 430.
        If Not debug Then
            If InputBox("Please enter security code", "Warning - For Zenvizo Electronics use only") = "YOUR_DIAGNOSTICS_CODE" Then
                debug = True
                mnuToolsDiagnostics.Checked = True
                Me.Width = 1260
                Me.Height = 480
                Program.Width = 1260
                Program.Height = 480
            End If
        Else
            debug = False
            mnuToolsDiagnostics.Checked = False
            Me.Width = 1000
            Me.Height = 430
            Program.Width = 1000
            Program.Height = 430
        End If
    End Sub

    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click

        About.Show()
    End Sub

    Private Sub mnuHelpInstructions_Click(sender As Object, e As EventArgs) Handles mnuHelpInstructions.Click

        Dim thepath As String

        ' The help file is looked for beside the executable and opens at its table of contents.
        thepath = My.Application.Info.DirectoryPath & "\E1600Polling.chm"

        Help.ShowHelp(Me, thepath, HelpNavigator.TableOfContents)
    End Sub

    Private Sub cmdRun_Click(sender As Object, e As EventArgs) Handles cmdRun.Click
        ' Calc_TestTime receives the start date timing(2) as a short date, the frequency timing(0)
        ' and the time of day timing(1) as a short time, and the label below reads nextTestDate
        ' once the call returns. CDate throws if a stored value cannot be parsed as a date.
        Calc_TestTime(FormatDateTime(CDate(timing(2)), DateFormat.ShortDate), timing(0), FormatDateTime(CDate(timing(1)), DateFormat.ShortTime), 0)

        lblStatus.Text = "Next Poll Time: " & FormatDateTime(nextTestDate, DateFormat.LongDate).ToString & " " & FormatDateTime(nextTestDate, DateFormat.LongTime).ToString

        ' Tmr1Min is stopped here and restarted at the end with a 10 ms interval, so its first
        ' tick comes almost at once. The start buttons and setup menus stay disabled while the
        ' schedule runs, and Stop's idle branch turns them back on.
        Tmr1Min.Stop()
        cmdRun.Enabled = False
        cmdPollNow.Enabled = False
        cmdStop.Enabled = True
        mnuFileImport.Enabled = False
        mnuToolsUnitsetup.Enabled = False
        mnuToolsPollingsetup.Enabled = False
        mnuToolsProgram.Enabled = False
        ' DGVLoaded is lowered while StatusTable is cleared and refilled, and raised again only
        ' after every unit has a status row.
        DGVLoaded = False
        StatusTable.Clear()

        ' item's four slots match the status columns. Slots 1 and 2 stay Nothing, so Status and
        ' Description start blank, and one array is reused for every row because Rows.Add copies
        ' its values into a new row.
        Dim item As Object() = New Object(3) {}

        For Each rw As DataGridViewRow In DGVUnits.Rows
            Application.DoEvents()
            ' sys(3) chooses the label shown in the Unit column; e.g. with "Name + ID", a unit
            ' named Pump 2 with ID 0417 shows as "Pump 2 + 0417".
            If sys(3) = "Unit Name" Then
                item(0) = rw.Cells("Unit Name").Value ' building status table -appears on Main Window
            ElseIf sys(3) = "ID Number" Then
                item(0) = rw.Cells("ID Number").Value
            ElseIf sys(3) = "Phone Number" Then
                item(0) = rw.Cells("Phone Number").Value
            ElseIf sys(3) = "Name + ID" Then
                item(0) = rw.Cells("Unit Name").Value & " + " & rw.Cells("ID Number").Value
            ElseIf sys(3) = "Name + Phone" Then
                item(0) = rw.Cells("Unit Name").Value & " + " & rw.Cells("Phone Number").Value
            ElseIf sys(3) = "ID + Phone" Then
                item(0) = rw.Cells("ID Number").Value & " + " & rw.Cells("Phone Number").Value
            End If
            item(3) = rw.Cells("Index").Value

            StatusTable.Rows.Add(item)
        Next

        DGVStatus.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
        DGVStatus.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)

        namesloaded = True
        DGVLoaded = True

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' Each of the ten port test results is checked: an entry of "ERROR" marks that port
        ' DISABLED in PB100List(0, n), and any other value marks it ENABLED.
        For count = 0 To 9 ' HOLDS PB100 Status and Enabled ports
            If PB100Test(count) <> "ERROR" Then
                PB100List(0, count) = "ENABLED"
            Else
                PB100List(0, count) = "DISABLED"
            End If
        Next

        Tmr1Min.Interval = 10
        Tmr1Min.Start()

    End Sub

    Private Sub cmdPollNow_Click(sender As Object, e As EventArgs) Handles cmdPollNow.Click
        ' Poll Now runs only when no sequence is active and at least one unit row is selected;
        ' pollingAct is set at once, so a second click or a close attempt sees the sequence as
        ' running.
        If Not (pollingAct) And DGVUnits.SelectedRows.Count > 0 Then
            pollingAct = True

            pollnow = True
            Dim statusrowindex As Integer
            Dim item As Object() = New Object(3) {}
            StatusTable.Clear()
            statusrowindex = 0
            ' pollingPointer gets one column per selected unit: row 0 holds the unit's Index and
            ' row 1 starts at 0. E.g. three selected rows give pollingPointer(1, 2), with columns
            ' 0 to 2.
            ReDim pollingPointer(1, DGVUnits.SelectedRows.Count - 1)

            ' SelectedRows is walked from its last entry to its first while statusrowindex counts
            ' up, so status rows and pollingPointer columns come out in the reverse of
            ' SelectedRows order.
            For count = DGVUnits.SelectedRows.Count - 1 To 0 Step -1
                Application.DoEvents()
                If sys(3) = "Unit Name" Then
                    item(0) = DGVUnits.SelectedRows(count).Cells("Unit Name").Value
                ElseIf sys(3) = "ID Number" Then
                    item(0) = DGVUnits.SelectedRows(count).Cells("ID Number").Value
                ElseIf sys(3) = "Phone Number" Then
                    item(0) = DGVUnits.SelectedRows(count).Cells("Phone Number").Value
                ElseIf sys(3) = "Name + ID" Then
                    item(0) = DGVUnits.SelectedRows(count).Cells("Unit Name").Value & " + " & DGVUnits.SelectedRows(count).Cells("ID Number").Value
                ElseIf sys(3) = "Name + Phone" Then
                    item(0) = DGVUnits.SelectedRows(count).Cells("Unit Name").Value & " + " & DGVUnits.SelectedRows(count).Cells("Phone Number").Value
                ElseIf sys(3) = "ID + Phone" Then
                    item(0) = DGVUnits.SelectedRows(count).Cells("ID Number").Value & " + " & DGVUnits.SelectedRows(count).Cells("Phone Number").Value
                End If

                item(3) = DGVUnits.SelectedRows(count).Cells("Index").Value

                pollingPointer(0, statusrowindex) = item(3)
                pollingPointer(1, statusrowindex) = 0

                StatusTable.Rows.Add(item)
                statusrowindex += 1
            Next

            DGVStatus.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
            DGVStatus.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)

            Dim addS As String = String.Empty
            ' statusrowindex equals the number of rows added, so the label reads "Polling 1 Unit"
            ' for one unit and "Polling 3 Units" for three.
            If statusrowindex > 1 Then addS = "s"
            lblStatus.Text = "Polling " & DGVUnits.SelectedRows.Count.ToString & " Unit" & addS
            DGVLoaded = True
            mnuFileImport.Enabled = False
            mnuToolsUnitsetup.Enabled = False
            mnuToolsPollingsetup.Enabled = False
            mnuToolsProgram.Enabled = False
            cmdRun.Enabled = False
            cmdPollNow.Enabled = False
            cmdStop.Enabled = True

            For count = 0 To 9 ' HOLDS PB100 Status and Enabled ports
                If PB100Test(count) <> "ERROR" Then
                    PB100List(0, count) = "ENABLED"
                Else
                    PB100List(0, count) = "DISABLED"
                End If
            Next

            ' PollingCall comes last, after the status table, pollingPointer and the port states
            ' have all been filled.
            PollingCall()

        ElseIf pollingAct Then
            ' During an active sequence Poll Now is refused with a message; with nothing selected,
            ' only a hint is shown and nothing changes.
            lblStatus.Text = "Cannot poll during auto sequence"
            Exit Sub
        Else
            lblStatus.Text = "Select units to poll from the list"
        End If
        Exit Sub
    End Sub

    Private Sub cmdStop_Click(sender As Object, e As EventArgs) Handles cmdStop.Click
        ' Stop covers two cases. If the schedule timer is running and no call is in progress, the
        ' timer stops and every control that Run disabled is enabled again.
        If Not (pollingAct) And Tmr1Min.Enabled Then
            Tmr1Min.Stop()
            cmdRun.Enabled = True
            cmdPollNow.Enabled = True
            cmdStop.Enabled = False
            mnuFileImport.Enabled = True
            mnuToolsUnitsetup.Enabled = True
            mnuToolsPollingsetup.Enabled = True
            mnuToolsProgram.Enabled = True
            lblStatus.Text = "Click Run to activate scheduled polling"

        ElseIf pollingAct Then
            ' Mid-sequence, stopped is raised and pollingAct and pollnow are cleared first.
            ' pollingPointer is then cut to its first column, because ReDim Preserve may only
            ' change the last dimension, and Next_Unit is called with False and the reason
            ' "Stopped by User".
            stopped = True
            pollingAct = False
            pollnow = False
            Tmr1Min.Stop()
            ReDim Preserve pollingPointer(1, 0)
            Next_Unit(False, "Stopped by User", 0)

        End If
        Exit Sub

    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads Polling Settings and Email
    ''' </summary>
    Private Sub Load_Settings()
        Dim datafields As String() 'Polling Settings, LogPath & Email Settings
        Dim index As Integer
        Dim emptyfile As Boolean
        ' allusers starts as the Application Data folder under ALLUSERSPROFILE. When that variable
        ' points into ProgramData, the data file paths are built under it and allusers becomes the
        ' profile root itself.
        Dim allusers As String = Environ("ALLUSERSPROFILE") & "\Application Data"

        If (Environ("ALLUSERSPROFILE").Contains("ProgramData")) Then
            appdata = Environ("ALLUSERSPROFILE") & "\Zenvizo\E1600 Polling"
            datfile = appdata & "\E1600polling.dat"
            sysfile = appdata & "\E1600polling.sys"
            netfile = appdata & "\E1600polling.net"
            allusers = Environ("ALLUSERSPROFILE")
        End If

        ' With an existing settings file, a short sys line or a missing email line is filled with
        ' defaults, and emptyfile is raised so the file is saved again once parsing ends.
        If My.Computer.FileSystem.FileExists(sysfile) Then 'INITIAL SETTINGS

            emptyfile = False
            Const tab As String = vbTab
            Dim cnt As Integer = 0
            Using textfile As TextFieldParser = New TextFieldParser(sysfile)
                textfile.SetDelimiters(tab)
                While Not textfile.EndOfData
                    Application.DoEvents()
                    datafields = textfile.ReadFields()
                    If cnt = 0 Then ' set Sys array
                        ' A short sys line is grown in steps, each check seeing the result of the
                        ' one before. E.g. a line of 3 fields gains sys(3) "Unit Name", then
                        ' sys(4) to sys(12) "None", then sys(13) "Month" and sys(14) 4, ending at
                        ' 15 entries.
                        ReDim sys(datafields.Length - 1)
                        Array.Copy(datafields, sys, datafields.Length)
                        If sys.Length < 4 Then
                            ReDim Preserve sys(3)
                            sys(3) = "Unit Name"
                            emptyfile = True
                        End If
                        If sys.Length < 5 Then
                            ReDim Preserve sys(12)
                            For index = 4 To 12
                                sys(index) = "None"
                            Next
                            emptyfile = True
                        End If
                        If sys.Length < 14 Then
                            ReDim Preserve sys(13)
                            sys(13) = "Month"
                            emptyfile = True
                        End If
                        If sys.Length < 15 Then
                            ReDim Preserve sys(14)
                            sys(14) = 4
                            emptyfile = True
                        End If
                    ElseIf cnt = 1 Then ' set Timing array
                        ReDim timing(datafields.Length - 1)
                        Array.Copy(datafields, timing, datafields.Length)
                    ElseIf cnt = 2 Then ' set LogPath
                        logpath = datafields(0)
                    ElseIf cnt = 3 Then 'set email array
                        ReDim email(datafields.Length - 1)
                        Array.Copy(datafields, email, datafields.Length)
                    End If
                    cnt = cnt + 1
                End While
                ' cnt = 3 means the file held exactly three lines and no email line, so email gets
                ' nine default entries and the file is marked for saving.
                If cnt = 3 Then
                    ReDim email(8)
                    email(0) = False
                    email(1) = False
                    email(2) = String.Empty
                    email(3) = String.Empty
                    email(4) = String.Empty
                    email(5) = String.Empty
                    email(6) = False
                    email(7) = String.Empty
                    email(8) = String.Empty
                    emptyfile = True
                End If
            End Using
            ' The save runs after the Using block has disposed the parser, so the reader is
            ' already closed at that point.
            If emptyfile Then Save_Settings()
        Else ' create new if no sys file
            ' Without a settings file, full defaults are built in memory: 15 sys entries, 5 timing
            ' entries with auto-run off, logpath set to the data folder and 9 email entries. The
            ' folders are then created and the new file is saved.
            ReDim sys(14)
            sys(0) = "Auto" '- default
            sys(1) = String.Empty
            sys(2) = "1" '- hour

            sys(3) = "Unit Name"
            For index = 4 To 12
                sys(index) = "None"
            Next
            sys(13) = "Month"
            sys(14) = 4

            ReDim timing(4)
            timing(0) = "Monthly"
            timing(1) = "12:00 AM"
            timing(2) = Date.Today.ToShortDateString
            timing(3) = "60 sec" '- default
            timing(4) = False

            logpath = appdata

            ReDim email(8)
            email(0) = False
            email(1) = False
            email(2) = String.Empty
            email(3) = String.Empty
            email(4) = String.Empty
            email(5) = String.Empty
            email(6) = True
            email(7) = String.Empty
            email(8) = String.Empty

            Try
                ' Directory creation errors are shown to the user but are not fatal, so
                ' Save_Settings still runs afterwards.
                My.Computer.FileSystem.CreateDirectory(allusers & "\Zenvizo")
            Catch ex As Exception
                MessageBox.Show("Error creating Zenvizo directory: " & ex.Message)
            End Try
            Try
                My.Computer.FileSystem.CreateDirectory(appdata)
            Catch ex As Exception
                MessageBox.Show("Error creating E1600 Polling directory: " & ex.Message)
            End Try
            Save_Settings()
        End If

        ' If sys holds fewer than two entries at this point, the same defaults as the no-file
        ' branch are rebuilt, the folders are created again and the settings are saved.
        If sys.Length < 2 Then
            ReDim sys(14)
            sys(0) = "Auto" '- default
            sys(1) = String.Empty
            sys(2) = "1" '- hour

            sys(3) = "Unit Name"
            For index = 4 To 12
                sys(index) = "None"
            Next
            sys(13) = "Month"
            sys(14) = 4

            ReDim timing(4)
            timing(0) = "Monthly"
            timing(1) = "12:00 AM"
            timing(2) = Date.Today.ToShortDateString
            timing(3) = "60 sec" '- default
            timing(4) = False

            logpath = appdata

            ReDim email(8)
            email(0) = False
            email(1) = False
            email(2) = String.Empty
            email(3) = String.Empty
            email(4) = String.Empty
            email(5) = String.Empty
            email(6) = True
            email(7) = String.Empty
            email(8) = String.Empty
            Try
                My.Computer.FileSystem.CreateDirectory(allusers & "\Zenvizo")
            Catch ex As Exception
                MessageBox.Show("Error creating Zenvizo directory: " & ex.Message)
            End Try
            Try
                My.Computer.FileSystem.CreateDirectory(appdata)
            Catch ex As Exception
                MessageBox.Show("Error creating E1600 Polling directory: " & ex.Message)
            End Try
            Save_Settings()
        End If

    End Sub

End Class
