''' <summary>
''' The File menu through the real forms: Export, Import, View Log Files, View Data Folder, Exit.
''' </summary>
Public Class FileMenuTests
    ''' <summary>
    ''' The path that the Boxes helper links a pseudo-terminal to, and that Files.Prepare writes
    ''' into the settings file as the first PB-100's port.
    ''' </summary>
    Private Const Port1 As String = "/dev/ttyUSB8"

    ''' <summary>
    ''' Reads the "Unit Name" cell of each grid row in row order, so a test can compare the list the
    ''' main form shows against expected names.
    ''' </summary>
    Private Shared Function Names(grid As DataGridView) As IEnumerable(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Unit Name").Value))
    End Function

    ''' <summary>
    ''' The unit file of a data folder, one tab-separated line per unit, as Files.Prepare writes it
    ''' and the program rewrites it.
    ''' </summary>
    Private Shared Function UnitFile(data As String) As String()
        Return File.ReadAllLines(Path.Combine(Ui.AppFolder(data), "E1600polling.dat"))
    End Function

    <Theory>
    <InlineData(".csv")>
    <InlineData(".txt")>
    Public Sub ExportThenImportRestoresTheUnitList(extension As String)
        ' The first unit's name and its sixth field ("9,#5P1", given through UnitLine's extra
        ' fields after an empty fifth) both hold commas. The CSV export must therefore quote them,
        ' and the tab export must give the lines back unchanged.
        Dim units() As String = {Files.UnitLine("North, Main St", "5551001", "123456", "1001", "", "9,#5P1"), Files.UnitLine("South", "5551002", "654321", "1002")}
        Dim data As String = Files.Prepare(units)
        Dim exported As String = Path.Combine(Path.GetTempPath(), "polling-tests", Guid.NewGuid().ToString("N") & extension)
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   Ui.Replies.Enqueue(exported)
                   main.mnuFileExport.PerformClick()

                   Dim lines() As String = File.ReadAllLines(exported)
                   ' One header line plus one line per unit.
                   Assert.Equal(3, lines.Length)
                   If extension = ".csv" Then
                       Assert.StartsWith("Unit Name,Phone Number,Security Code,ID/ Alarm Code 1,", lines(0))
                       Assert.StartsWith("""North, Main St"",5551001,123456,1001,,""9,#5P1"",,", lines(1))
                   Else
                       ' The tab header has 28 fields, the same count UnitLine gives each unit
                       ' line.
                       Assert.Equal(28, lines(0).Split(ControlChars.Tab).Length)
                       Assert.Equal(units, lines.Skip(1))
                   End If

                   ' Another start with no units reads the file back through File > Import.
                   Dim other As String = Files.Prepare({})
                   ' A second start on a fresh, empty data folder. The import must make its unit
                   ' file equal the first folder's lines, names included.
                   main = Ui.Start(other)
                   main.mnuFileImport.PerformClick()
                   Dim import As Global.Polling.Import = Global.Polling.My.MyProject.Forms.Import
                   ' The queued path is the answer the Browse dialog takes, and it must land in
                   ' the file box.
                   Ui.Replies.Enqueue(exported)
                   import.cmdBrowse.PerformClick()
                   Assert.Equal(exported, import.txtFile.Text)
                   import.cmdImport.PerformClick()
                   import.cmdClose.PerformClick()

                   Assert.Equal({"North, Main St", "South"}, Names(main.DGVUnits))
                   Assert.Equal(units, UnitFile(other))
                   ' The main form's importing flag must be cleared once the Import form has been
                   ' closed.
                   Assert.False(main.importing)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportRefusesAFileThatIsNotAUnitFileAndKeepsTheList()
        Dim units() As String = {Files.UnitLine("North", "5551001", "123456", "1001")}
        Dim data As String = Files.Prepare(units)
        Dim notes As String = Path.Combine(Path.GetTempPath(), "polling-tests", Guid.NewGuid().ToString("N") & ".txt")
        Dim shortLine As String = Path.Combine(Path.GetTempPath(), "polling-tests", Guid.NewGuid().ToString("N") & ".txt")
        ' A single line with two fields, which fails at the header check.
        File.WriteAllText(notes, "Shopping list" & vbTab & "milk")
        File.WriteAllLines(shortLine, {String.Join(vbTab, Enumerable.Repeat("Unit Name", 28)), "South" & vbTab & "5551002"})
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   main.mnuFileImport.PerformClick()
                   Dim import As Global.Polling.Import = Global.Polling.My.MyProject.Forms.Import
                   import.txtFile.Text = notes
                   import.cmdImport.PerformClick()
                   Assert.EndsWith("The header line is not that of a unit file", Ui.Dialogs.Last())
                   import.txtFile.Text = shortLine
                   import.cmdImport.PerformClick()
                   Assert.EndsWith("Line 2 does not hold 28 fields", Ui.Dialogs.Last())

                   Assert.Equal({"North"}, Names(main.DGVUnits))
                   Assert.Equal(units, UnitFile(data))
               End Sub)
    End Sub

    <Theory>
    <InlineData("Month")>
    <InlineData("Week")>
    Public Sub ViewLogFilesShowsThePollingAndProgrammingLogs(logType As String)
        ' One box on Port1 calling one normal unit whose number, code and ID match the unit file.
        Using boxes As New Boxes({Boxes.Unit("5551001", "123456", "1001", "normal")}, Port1)
            Dim data As String = Files.Prepare({Files.UnitLine("North", "5551001", "123456", "1001")}, Port1, logType:=logType)
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       ' Program the unit with nothing ticked in Send Filter, then poll it.
                       main.mnuToolsProgram.PerformClick()
                       Dim program As Global.Polling.Program = Global.Polling.My.MyProject.Forms.Program
                       ' Clearing every item in Send Filter before Send All still lets the
                       ' programming run reach "Complete" and write one programming log line.
                       program.cmdFilter.PerformClick()
                       Global.Polling.My.MyProject.Forms.SendFilter.cmdClearAll.PerformClick()
                       Global.Polling.My.MyProject.Forms.SendFilter.cmdClose.PerformClick()
                       program.cmdSendAll.PerformClick()
                       ' Pump keeps the UI running until the condition holds or the limit passes.
                       Ui.Pump(Function() program.lblStatus.Text = "Complete", 60)
                       program.cmdClose.PerformClick()
                       main.cmdPollNow.PerformClick()
                       ' Poll Now is disabled while a poll runs, so its coming back enabled marks
                       ' the poll's end.
                       Ui.Pump(Function() main.cmdPollNow.Enabled, 60)

                       main.mnuFileViewLogFiles.PerformClick()
                       Dim logs As Global.Polling.LogView = Global.Polling.My.MyProject.Forms.LogView
                       ' Month logs are titled with the month name. Week logs use week numbers
                       ' counted from 1 January with Sunday as the first day. For example, 8
                       ' January in a year that starts on a Sunday is "Week #2".
                       Dim period As String = If(logType = "Month", Format(Date.Today, "MMMM"), "Week #" & DatePart("ww", Date.Today, vbSunday, vbFirstJan1)) & " " & Date.Today.Year
                       Assert.Equal("Log files for: " & period, logs.TextBox1.Text)
                       Assert.Equal("North", Assert.Single(logs.DGVSuccess.Rows.Cast(Of DataGridViewRow)).Cells("Unit").Value)

                       ' A new line in the log shows without a click.
                       main.cmdPollNow.PerformClick()
                       ' The second poll adds its row while the log window is open, and the window
                       ' must show it without any button being pressed.
                       Ui.Pump(Function() logs.DGVSuccess.Rows.Count = 2, 60)

                       ' The back button moves one period to the past, where no log file exists.
                       ' The forward button returns to the current period.
                       logs.BtnMinusMonth.PerformClick()
                       Assert.StartsWith("No Log files for ", logs.TextBox1.Text)
                       Assert.Equal(0, logs.DGVSuccess.Rows.Count)
                       logs.BtnAddMonth.PerformClick()
                       Assert.Equal("Log files for: " & period, logs.TextBox1.Text)

                       ' BtnView switches the window to the programming log, which holds the
                       ' single line from the earlier Send All.
                       logs.BtnView.PerformClick()
                       Assert.Equal("Log File View (Programming)", logs.Text)
                       Assert.Equal("Programming Complete", Assert.Single(logs.DGVSuccess.Rows.Cast(Of DataGridViewRow)).Cells("Description").Value)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ViewLogFilesShowsAPeriodWhoseFailureLogIsMissing()
        Dim data As String = Files.Prepare({})
        ' Only a success log is written, named year, short month name and " success.log", with a
        ' header and one line. No failure log exists for the period.
        File.WriteAllLines(Path.Combine(Ui.AppFolder(data), Date.Today.Year & "-" & Format(Date.Today, "MMM") & " success.log"),
                           {"Date" & vbTab & "Time" & vbTab & "Unit Name" & vbTab & "Status" & vbTab & "Description",
                            Format(Date.Today, "MM/dd/yyyy") & vbTab & "10:00:00 AM" & vbTab & "North" & vbTab & "Pass" & vbTab & "ID Verified"})
        Ui.Run(Sub()
                   Ui.Start(data).mnuFileViewLogFiles.PerformClick()
                   Dim logs As Global.Polling.LogView = Global.Polling.My.MyProject.Forms.LogView
                   Assert.Equal("North", Assert.Single(logs.DGVSuccess.Rows.Cast(Of DataGridViewRow)).Cells("Unit").Value)
                   Assert.Equal(0, logs.DGVFailure.Rows.Count)
                   ' A missing failure log must leave the grid empty without disabling the period
                   ' or view buttons.
                   Assert.True(logs.BtnAddMonth.Enabled And logs.BtnMinusMonth.Enabled And logs.BtnView.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewDataFolderShowsTheFolder()
        Dim data As String = Files.Prepare({})
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   main.mnuFileViewDataFolder.PerformClick()
                   ' The expected path is the data folder with the program's folder joined by
                   ' backslashes, as the program builds it.
                   Dim explorer As Process = Ui.ExplorerStarted(data & "\Zenvizo\E1600 Polling")
                   ' The stand-in lists the folder and stays open.
                   Ui.Wait(2)
                   Assert.False(explorer.HasExited)
                   explorer.Kill()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitIsRefusedDuringPollingAndAsksFirstWhenPollingIsArmedOrMailIsPending()
        Using boxes As New Boxes({Boxes.Unit("5551003", "123456", "1003", "busy")}, Port1)
            ' A busy unit with recall 0 fails after one try. The mail settings point at a free
            ' port with nothing listening and a retry limit of 3, so the failure mail stays
            ' pending with its timer running.
            Dim data As String = Files.Prepare({Files.UnitLine("Busy", "5551003", "123456", "1003")}, Port1, recall:="0", email:=Files.Email(True, MailServer.FreePort(), "3"))
            Ui.Run(Sub()
                       Dim main As Global.Polling.Main = Ui.Start(data)
                       main.cmdRun.PerformClick()
                       ' pollingAct is true while a polling round runs.
                       Ui.Pump(Function() main.pollingAct, 10)
                       main.mnuFileExit.PerformClick()
                       Assert.Equal("Cannot exit during polling sequence", main.lblStatus.Text)
                       Assert.True(main.Visible)

                       ' The round ends with scheduled polling armed and its failure mail not sent.
                       Ui.Pump(Function() Not main.pollingAct And main.TmrEmail.Enabled, 60)
                       ' "Yes" answers the armed-polling question and "No" the pending-mail
                       ' question. The exit stops at the second prompt, and the form stays
                       ' visible.
                       Ui.Replies.Enqueue("Yes")
                       Ui.Replies.Enqueue("No")
                       main.mnuFileExit.PerformClick()
                       Assert.Equal({"E1600 polling calls will not occur!" & vbCrLf & "Are you sure you want to exit?",
                                     "1 Email notifications still pending!" & vbCrLf & "Are you sure you want to exit?"}, Ui.Dialogs)
                       Assert.True(main.Visible)

                       ' A third Exit is expected to close and dispose the main form.
                       main.mnuFileExit.PerformClick()
                       Assert.True(main.IsDisposed)
                   End Sub)
        End Using
    End Sub

End Class
