''' <summary>
''' Shows the success and failure log files for one month or week in two grids, with buttons to step
''' through periods and to switch between the polling and programming logs. Every path (load, the
''' step buttons, the view toggle and the timer) ends in CheckLogFile, which builds the file name
''' from LogDate and ProgView and either hands off to GetData or clears both tables. GetData reads
''' both tab-separated files into the bound tables, records each file's last write time and starts
''' TmrUpdate. The timer then compares those times with the files on disk and reloads when either
''' file has been written since. The step and view buttons stay disabled while a load is running.
''' </summary>
Public Class LogView
    ''' <summary>
    ''' Any day inside the period being shown; only its year, month or week number is used to build
    ''' file names.
    ''' </summary>
    Dim LogDate As Date = Today
    Dim SuccessSet As New DataSet("Success")
    Dim SuccessTable As DataTable = SuccessSet.Tables.Add("SuccessData")
    Dim FailureSet As New DataSet("Failure")
    Dim FailureTable As DataTable = FailureSet.Tables.Add("FailureData")

    ''' <summary>
    ''' Last write times from the most recent load, which the timer compares against to detect new
    ''' log entries.
    ''' </summary>
    Dim SuccessDate As Date
    Dim FailureDate As Date

    ''' <summary>
    ''' Full paths of the loaded files, kept so the timer can recheck them without rebuilding the
    ''' names.
    ''' </summary>
    Dim successname As String
    Dim failurename As String

    ''' <summary>
    ''' Set by the timer before a reload so that the grids then select their last rows, where new
    ''' entries appear.
    ''' </summary>
    Dim ViewUpdate As Boolean = False
    ''' <summary>
    ''' False shows the polling logs and True shows the programming logs, whose file names carry a "
    ''' P" marker.
    ''' </summary>
    Dim ProgView As Boolean = False

    Private Sub LogView_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The five columns match the first five tab-separated fields of each log line, in order.
        ' The Date and Time columns are typed, so the text fields are converted when rows are
        ' added.
        SuccessTable.Columns.Add("Date", Type.GetType("System.DateTime"))
        SuccessTable.Columns.Add("Time", Type.GetType("System.DateTime"))
        SuccessTable.Columns.Add("Unit", Type.GetType("System.String"))
        SuccessTable.Columns.Add("Status", Type.GetType("System.String"))
        SuccessTable.Columns.Add("Description", Type.GetType("System.String"))

        With DGVSuccess
            .DataSource = SuccessSet
            .DataMember = "SuccessData"
            ' Both columns hold full DateTime values; the formats show only the date part in one
            ' column and only the time part in the other.
            .Columns("Date").DefaultCellStyle.Format = "dddd, MMM d"
            .Columns("Time").DefaultCellStyle.Format = "h:mm tt"
        End With

        FailureTable.Columns.Add("Date", Type.GetType("System.DateTime"))
        FailureTable.Columns.Add("Time", Type.GetType("System.DateTime"))
        FailureTable.Columns.Add("Unit", Type.GetType("System.String"))
        FailureTable.Columns.Add("Status", Type.GetType("System.String"))
        FailureTable.Columns.Add("Description", Type.GetType("System.String"))

        With DGVFailure
            .DataSource = FailureSet
            .DataMember = "FailureData"
            .Columns("Date").DefaultCellStyle.Format = "dddd, MMM d"
            .Columns("Time").DefaultCellStyle.Format = "h:mm tt"
        End With

        CheckLogFile()
    End Sub

    Private Sub BtnAddMonth_Click(sender As System.Object, e As System.EventArgs) Handles BtnAddMonth.Click
        ' Main.sys(13) equal to "Month" selects monthly logs; any other value steps by seven days
        ' through weekly logs.
        If Main.sys(13) = "Month" Then
            LogDate = LogDate.AddMonths(1)
        Else
            LogDate = LogDate.AddDays(7)
        End If
        CheckLogFile()
        DGVSuccess.Focus()
    End Sub

    Private Sub BtnMinusMonth_Click(sender As System.Object, e As System.EventArgs) Handles BtnMinusMonth.Click
        If Main.sys(13) = "Month" Then
            LogDate = LogDate.AddMonths(-1)
        Else
            LogDate = LogDate.AddDays(-7)
        End If
        CheckLogFile()
        DGVSuccess.Focus()
    End Sub

    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub CheckLogFile()
        Dim logmonth As String
        Dim logyear As String
        Dim logweek As String

        ' Disabling these prevents a second load from starting while DoEvents in GetData lets
        ' clicks through. The timer also checks them to tell whether a load is running.
        BtnAddMonth.Enabled = False
        BtnMinusMonth.Enabled = False
        BtnView.Enabled = False

        logyear = Format(LogDate, "yyyy")
        logmonth = Format(LogDate, "MMM")
        ' The week number counts weeks starting on Sunday, with week 1 being the week containing
        ' January 1. It is not zero-padded, so a weekly name looks like "year-12 success.log".
        logweek = DatePart("ww", LogDate, vbSunday, vbFirstJan1).ToString
        ' The marker is a space or " P" placed straight before "success.log", giving "year-Mon
        ' success.log" or "year-Mon Psuccess.log".
        Dim prog As String = " "
        If ProgView Then prog = " P"

        ' The success log alone decides whether the period has data, and GetData treats a missing
        ' failure log as empty.
        If Main.sys(13) = "Month" Then
            'Monthly Logfiles
            If My.Computer.FileSystem.FileExists(Main.logpath & "\" & logyear & "-" & logmonth & prog & "success.log") Then
                GetData(logmonth, logyear)
            Else
                SuccessTable.Clear()
                FailureTable.Clear()
                TextBox1.Text = "No Log files for " & Format(LogDate, "MMMM") & " " & logyear
                ' Stopping the timer here keeps it from checking the names of a period that is no
                ' longer shown.
                TmrUpdate.Stop()
                BtnAddMonth.Enabled = True
                BtnMinusMonth.Enabled = True
                BtnView.Enabled = True
            End If
        Else
            'Weekly Logfiles
            If My.Computer.FileSystem.FileExists(Main.logpath & "\" & logyear & "-" & logweek & prog & "success.log") Then
                GetData(logweek, logyear)
            Else
                SuccessTable.Clear()
                FailureTable.Clear()
                TextBox1.Text = "No Log files for Week #" & DatePart("ww", LogDate, vbSunday, vbFirstJan1).ToString & " " & logyear
                TmrUpdate.Stop()
                BtnAddMonth.Enabled = True
                BtnMinusMonth.Enabled = True
                BtnView.Enabled = True
            End If
        End If
    End Sub

    Private Sub GetData(ByVal GDmonth As String, ByVal GDyear As String)

        Dim prog As String = " "
        If ProgView Then prog = " P"
        ' GDmonth holds either the month abbreviation or the week number, depending on which
        ' branch of CheckLogFile made the call.
        successname = Main.logpath & "\" & GDyear & "-" & GDmonth & prog & "success.log"

        If Main.sys(13) = "Month" Then
            TextBox1.Text = "Log files for: " & Format(LogDate, "MMMM") & " " & GDyear
        Else
            TextBox1.Text = "Log files for: Week #" & DatePart("ww", LogDate, vbSunday, vbFirstJan1).ToString & " " & GDyear
        End If
        'Success File Load
        Dim strDelimiter As String = vbTab
        Dim strcurrentRow As String()

        SuccessTable.Clear()
        FailureTable.Clear()
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser( _
                successname)
            MyReader.SetDelimiters(New String() {strDelimiter})
            ' x counts lines read, so the first line of each file, the header, is skipped.
            Dim x As Integer = 0
            While Not MyReader.EndOfData
                ' Keeps the form responsive while large files load, and this is the reason the
                ' buttons are disabled beforehand.
                Application.DoEvents()
                strcurrentRow = MyReader.ReadFields()
                If x > 0 Then
                    ' Fields past the fifth are dropped to fit the five table columns; a line with
                    ' 7 fields keeps indexes 0 to 4.
                    If strcurrentRow.Length > 5 Then
                        ReDim Preserve strcurrentRow(4)
                    End If
                    SuccessTable.Rows.Add(strcurrentRow)
                End If
                x = x + 1
            End While
        End Using

        DGVSuccess.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
        DGVSuccess.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)
        DGVSuccess.AutoResizeColumn(2, DataGridViewAutoSizeColumnMode.AllCells)
        DGVSuccess.AutoResizeColumn(3, DataGridViewAutoSizeColumnMode.AllCells)

        SuccessDate = My.Computer.FileSystem.GetFileInfo(successname).LastWriteTime

        'Failure File Load
        failurename = Main.logpath & "\" & GDyear & "-" & GDmonth & prog & "failure.log"
        ' A period can have a success log and no failure log yet; its failure view stays empty.
        If My.Computer.FileSystem.FileExists(failurename) Then
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser( _
                    failurename)
                MyReader.SetDelimiters(New String() {strDelimiter})
                Dim x As Integer = 0
                While Not MyReader.EndOfData
                    Application.DoEvents()
                    strcurrentRow = MyReader.ReadFields()
                    If x > 0 Then
                        If strcurrentRow.Length > 5 Then
                            ReDim Preserve strcurrentRow(4)
                        End If
                        FailureTable.Rows.Add(strcurrentRow)
                    End If
                    x = x + 1
                End While
            End Using
        End If
        DGVFailure.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
        DGVFailure.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)
        DGVFailure.AutoResizeColumn(2, DataGridViewAutoSizeColumnMode.AllCells)
        DGVFailure.AutoResizeColumn(3, DataGridViewAutoSizeColumnMode.AllCells)

        ' GetFileInfo works even if the failure log is absent, so a failure log created later
        ' still counts as newer on a timer tick.
        FailureDate = My.Computer.FileSystem.GetFileInfo(failurename).LastWriteTime

        TmrUpdate.Start()

        ' A reload started by the timer moves selection to the newest rows. Loads from the buttons
        ' or the form leave the position alone.
        If ViewUpdate Then
            ViewUpdate = False
            If DGVSuccess.Rows.Count > 0 Then DGVSuccess.CurrentCell = DGVSuccess(0, DGVSuccess.Rows.Count - 1)
            If DGVFailure.Rows.Count > 0 Then DGVFailure.CurrentCell = DGVFailure(0, DGVFailure.Rows.Count - 1)
        End If

        BtnAddMonth.Enabled = True
        BtnMinusMonth.Enabled = True
        BtnView.Enabled = True

    End Sub

    Private Sub TmrUpdate_Tick(sender As System.Object, e As System.EventArgs) Handles TmrUpdate.Tick
        ' A disabled step button means a load is in progress, so that tick is skipped rather than
        ' starting a reload inside DoEvents.
        If BtnAddMonth.Enabled Then
            Dim tmpSDate As Date = My.Computer.FileSystem.GetFileInfo(successname).LastWriteTime
            Dim tmpFDate As Date = My.Computer.FileSystem.GetFileInfo(failurename).LastWriteTime
            ' A write to either file causes a reload of both grids through CheckLogFile, which
            ' rebuilds the names from the current LogDate and view.
            If tmpSDate > SuccessDate Or tmpFDate > FailureDate Then
                ViewUpdate = True
                CheckLogFile()
            End If
        End If
    End Sub

    Private Sub LogView_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\E1600Polling.chm", _
                      "E1600Polling-ViewLogFiles.htm")
        hlpevent.Handled = True
    End Sub

    Private Sub BtnView_Click(sender As System.Object, e As System.EventArgs) Handles BtnView.Click
        ' Toggling the view reloads the same period with the other set of file names.
        If ProgView Then
            ProgView = False
            Me.Text = "Log File View (Polling)"
            BtnView.Text = "View Programming"
        Else
            ProgView = True
            Me.Text = "Log File View (Programming)"
            BtnView.Text = "View Polling"
        End If
        CheckLogFile()
        DGVSuccess.Focus()
    End Sub
End Class
