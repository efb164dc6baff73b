' Programs a list of units over Main.SerialPort1, one unit at a time, using a chain of WinForms
' timers instead of blocking loops. A run starts when cmdSend_Click or cmdSendAll_Click fills
' programPointer and the status table, then calls ProgramCall. ProgramCall wakes the device with
' "J", TmrJ_Tick dials, TmrDialing_Tick waits for "K", and CallProgressPrep with
' TmrCallProgress_Tick polls until the call is answered. SecurityCode then sends the unit's code,
' and TmrBeeps_Tick and Phased take turns walking through the numbered phases, each sending one
' configuration string and judging the beep count that comes back. Every ending, success or
' failure, goes through Next_Unit, which stops all timers, writes a log line, shifts the queue and
' uses TmrCPC to start the next unit, while the shared stopreq and programAct flags let the user
' stop the run at the next tick.
Imports System.Text.RegularExpressions

Public Class Program
    ''' <summary>
    ''' Work queue for the run. Row 0 holds a column number of Main.phones, row 1 holds the retry
    ''' count for that attempt, and column 0 is always the unit in progress. A failed attempt may
    ''' append a new column for the same unit with the count raised by one, so retries run after the
    ''' units already waiting.
    ''' </summary>
    Dim programPointer(1, 0) As Object
    ''' <summary>
    ''' True from the moment a run is queued until Next_Unit empties the queue or cmdStop clears it.
    ''' While it is set the form refuses to close, the filter window cannot open and neither send
    ''' button starts a second run.
    ''' </summary>
    Dim programAct As Boolean
    ''' <summary>
    ''' Declared Friend so that code outside this form can set it. Element n gates phase n + 2 in
    ''' Phased, so elements 0 through 14 cover phases 2 through 16; a False entry makes that phase
    ''' skip sending. For example SendFilterList(11) gates the phase 13 timing string.
    ''' </summary>
    Friend SendFilterList(14) As Boolean
    ''' <summary>
    ''' Number of TmrDialing ticks left before dialing is treated as a timeout. TmrJ_Tick sets it
    ''' and TmrDialing_Tick counts it down to zero.
    ''' </summary>
    Dim DialingCounter As Integer
    ''' <summary>
    ''' Step of the current unit. It is -1 while the security code is entered, and 0 through 18
    ''' while Phased works through the programming strings; Decode_Phase turns it into readable text
    ''' for status and log messages.
    ''' </summary>
    Dim phase As Integer
    ''' <summary>
    ''' Selects which half of TmrBeeps_Tick runs: False waits for a text line starting with "K",
    ''' True reads the three byte beep report that follows.
    ''' </summary>
    Dim KResponse As Boolean = False
    ''' <summary>
    ''' Per unit pending security codes, indexed like the columns of Main.phones. A non-empty entry
    ''' makes phase 1 send it, and phase 2 clears it here and in Main once it has been stored.
    ''' </summary>
    Dim newsecurity() As Object
    ''' <summary>
    ''' Stop request set by cmdStop_Click. Each timer handler checks it on entry, cuts the queue
    ''' down to the current column and calls Next_Unit, which then ends the run and clears the flag
    ''' again.
    ''' </summary>
    Dim stopreq As Boolean = False
    ''' <summary>
    ''' Holds one status row per queued unit. Rows are keyed by the Index column, so every step
    ''' finds its row with Rows.Find and rewrites it in place.
    ''' </summary>
    Dim StatusSet As New System.Data.DataSet("Status")
    Dim StatusTable As System.Data.DataTable = StatusSet.Tables.Add("StatusData")
    ''' <summary>
    ''' Set by SecurityCode when the unit has no security code, so that the next beep report read by
    ''' TmrBeeps_Tick is counted as two beeps whatever bytes arrive.
    ''' </summary>
    Dim BlankSecurity As Boolean = False
    ''' <summary>
    ''' Counts how many times TmrBeeps_Tick has re-sent "J" while waiting for a readable beep count;
    ''' above 20 the unit fails with a beep response timeout.
    ''' </summary>
    Dim JCount As Integer
    ''' <summary>
    ''' Guards DGVStatus_CellFormatting while the status table is being cleared and refilled, so
    ''' formatting does not run against half-built rows.
    ''' </summary>
    Dim DGVLoaded As Boolean = False
    Dim UnitsSet As New System.Data.DataSet("Units")
    Dim UnitsTable As System.Data.DataTable = UnitsSet.Tables.Add("UnitsData")

    '------------------------------------------------------------------------------------------------------------------------------
    'This is considered the "MAIN" function.
    'It's kind of a "RESET".

    Private Sub Program_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Main is hidden while this form is open; Program_FormClosing makes it visible again.
        Main.Visible = False

        'Load the units into the table.
        UnitsTable.Columns.Add("Unit Name", System.Type.GetType("System.String"))
        UnitsTable.Columns.Add("ID Number", System.Type.GetType("System.String"))
        UnitsTable.Columns.Add("Phone Number", System.Type.GetType("System.String"))
        ' Index stores the column number of the unit in Main.phones. As primary key it lets rows
        ' be found by unit number, and it stays hidden as grid column 3.
        Dim PrimaryColumn As System.Data.DataColumn = UnitsTable.Columns.Add("Index", System.Type.GetType("System.Int32"))
        UnitsTable.PrimaryKey = New DataColumn() {PrimaryColumn}

        'Bind data source to dataview
        With DGVUnits
            ' Binding through the DataSet with a DataMember makes the grid build its columns in
            ' the order they were added to the table, so Columns(0) to Columns(3) are Unit Name,
            ' ID Number, Phone Number and Index.
            .DataSource = UnitsSet
            .DataMember = "UnitsData"

            'Prevent sort
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

            'Hide unneeded columns
            .Columns(3).Visible = False
        End With

        ' The unit list is treated as empty when it holds one unit whose name is blank. In that
        ' case no rows are added and CurrentCell is left alone.
        If Not String.IsNullOrEmpty(Main.phones(0, 0)) Or Main.phones.GetLength(1) > 1 Then
            ' The four values follow the table's column order: name, ID, phone and the Main.phones
            ' column number.
            Dim values(3) As Object
            For unit As Integer = 0 To Main.phones.GetLength(1) - 1
                ' A blank field is replaced with placeholder text so the unit still gets a row and
                ' can be selected. The placeholder is shown only in the grid; dialing and logging
                ' later read Main.phones directly, not these cells.
                Dim UnitNameStr As String = "(Error - Name Blank)"
                If Not String.IsNullOrEmpty(Main.phones(0, unit)) Then UnitNameStr = Main.phones(0, unit)
                values(0) = UnitNameStr
                Dim IDNumberStr As String = "(Error - ID Number Blank)"
                If Not String.IsNullOrEmpty(Main.phones(3, unit)) Then IDNumberStr = Main.phones(3, unit)
                values(1) = IDNumberStr
                Dim PhoneNumberStr As String = "(Error - Phone Number Blank)"
                If Not String.IsNullOrEmpty(Main.phones(1, unit)) Then PhoneNumberStr = Main.phones(1, unit)
                values(2) = PhoneNumberStr
                ' The loop counter is the unit's column in Main.phones, which becomes the key that
                ' ties the grid row, the queue and the status row together.
                values(3) = unit
                UnitsTable.Rows.Add(values)
            Next

            ' Main.sys(3) names which of the three fields label a unit; the same six strings are
            ' tested wherever a unit label is built. The current cell is put in the first visible
            ' column of row 0, because a DataGridView does not accept a hidden cell as current. If
            ' Main.sys(3) matches none of the six, all three columns stay visible and the current
            ' cell is left alone.
            If Main.sys(3) = "Unit Name" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = False
                DGVUnits.CurrentCell = DGVUnits(0, 0)
            ElseIf Main.sys(3) = "ID Number" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = False
                DGVUnits.CurrentCell = DGVUnits(1, 0)
            ElseIf Main.sys(3) = "Phone Number" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = True
                DGVUnits.CurrentCell = DGVUnits(2, 0)
            ElseIf Main.sys(3) = "Name + ID" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = False
                DGVUnits.CurrentCell = DGVUnits(0, 0)
            ElseIf Main.sys(3) = "Name + Phone" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = True
                DGVUnits.CurrentCell = DGVUnits(0, 0)
            ElseIf Main.sys(3) = "ID + Phone" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = True
                DGVUnits.CurrentCell = DGVUnits(1, 0)
            End If
        Else
            ' Same column layout for an empty list, but with no rows there is no cell to make
            ' current.
            If Main.sys(3) = "Unit Name" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = False
            ElseIf Main.sys(3) = "ID Number" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = False
            ElseIf Main.sys(3) = "Phone Number" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = True
            ElseIf Main.sys(3) = "Name + ID" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = False
            ElseIf Main.sys(3) = "Name + Phone" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = True
            ElseIf Main.sys(3) = "ID + Phone" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = True
            End If
        End If

        ' Copies the pending codes one by one into this form's array at the same indexes, calling
        ' DoEvents so the window stays responsive on a long list.
        ReDim newsecurity(UBound(Main.newsecurity))
        For i As Integer = 0 To UBound(Main.newsecurity)
            Application.DoEvents()
            newsecurity(i) = Main.newsecurity(i)
        Next

        'Load the status table.
        StatusTable.Columns.Add("Unit", System.Type.GetType("System.String"))
        StatusTable.Columns.Add("Status", System.Type.GetType("System.String"))
        StatusTable.Columns.Add("Description", System.Type.GetType("System.String"))
        Dim PColumn As System.Data.DataColumn = StatusTable.Columns.Add("Index", System.Type.GetType("System.Int32"))
        StatusTable.PrimaryKey = New DataColumn() {PColumn}

        'Bind data source to dataview
        With DGVStatus
            .DataSource = StatusSet
            .DataMember = "StatusData"

            'Hide unneeded columns
            .Columns(3).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Main.debug chooses the larger window size; otherwise the form uses the smaller one.
    ''' </summary>
    Private Sub Program_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If Main.debug = True Then
            Width = 1050
            Height = 430
        Else
            Width = 800
            Height = 390
        End If
    End Sub

    ''' <summary>
    ''' Closing is refused while a run is active; otherwise Main.programming is cleared and Main is
    ''' shown again.
    ''' </summary>
    Private Sub Program_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If programAct = False Then
            Main.programming = False
            Main.Visible = True
        Else
            MsgBox("Cannot exit while programming!", , Nothing)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The filter window opens only when no run is active, since Phased reads SendFilterList during
    ''' every unit.
    ''' </summary>
    Private Sub cmdFilter_Click(sender As Object, e As EventArgs) Handles cmdFilter.Click
        If programAct = False Then
            SendFilter.Show()
        Else
            lblStatus.Text = "Cannot change filter, already programming!"
        End If
    End Sub

    ''' <summary>
    ''' A run starts only when this form is idle and Main.pollingAct is False; otherwise the label
    ''' says which of the two blocked it.
    ''' </summary>
    Private Sub cmdSend_Click(sender As Object, e As EventArgs) Handles cmdSend.Click
        If programAct = False And Main.pollingAct = False Then
            ' With no unit selected there is nothing to queue.
            If DGVUnits.SelectedRows.Count = 0 Then Exit Sub
            ' Formatting is suspended until the status rows are rebuilt below.
            DGVLoaded = False
            ' Only values(0) and values(3) are filled here, so each new status row starts with
            ' empty Status and Description cells.
            Dim values(3) As Object
            StatusTable.Clear()
            Dim i As Integer = 0
            ' One queue column per selected row; every column starts with a retry count of 0.
            ReDim programPointer(1, DGVUnits.SelectedRows.Count - 1)
            ' Walking SelectedRows from its last entry down to its first reverses the collection's
            ' order; the queue and the status table are both filled in that same order, so they
            ' line up.
            For q As Integer = DGVUnits.SelectedRows.Count - 1 To 0 Step -1
                Application.DoEvents()
                If Main.sys(3) = "Unit Name" Then
                    values(0) = DGVUnits.SelectedRows(q).Cells.Item("Unit Name").Value
                ElseIf Main.sys(3) = "ID Number" Then
                    values(0) = DGVUnits.SelectedRows(q).Cells.Item("ID Number").Value
                ElseIf Main.sys(3) = "Phone Number" Then
                    values(0) = DGVUnits.SelectedRows(q).Cells.Item("Phone Number").Value
                ElseIf Main.sys(3) = "Name + ID" Then
                    values(0) = DGVUnits.SelectedRows(q).Cells.Item("Unit Name").Value & " + " & DGVUnits.SelectedRows(q).Cells.Item("ID Number").Value
                ElseIf Main.sys(3) = "Name + Phone" Then
                    values(0) = DGVUnits.SelectedRows(q).Cells.Item("Unit Name").Value & " + " & DGVUnits.SelectedRows(q).Cells.Item("Phone Number").Value
                ElseIf Main.sys(3) = "ID + Phone" Then
                    values(0) = DGVUnits.SelectedRows(q).Cells.Item("ID Number").Value & " + " & DGVUnits.SelectedRows(q).Cells.Item("Phone Number").Value
                End If
                ' The hidden Index cell gives the unit's Main.phones column, which is what the
                ' queue stores.
                values(3) = DGVUnits.SelectedRows(q).Cells.Item("Index").Value
                programPointer(0, i) = values(3)
                programPointer(1, i) = 0
                StatusTable.Rows.Add(values)
                i = i + 1
            Next
            DGVStatus.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
            DGVStatus.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)
            ' Formatting resumes and programAct is set before ProgramCall, so any click during the
            ' run is turned away as already programming.
            DGVLoaded = True
            programAct = True
            ' i now equals the number of queued units, for example 3 when three rows were
            ' selected.
            lblStatus.Text = "Programming " & i & " Selected Units"
            cmdStop.Enabled = True
            ProgramCall()
        Else
            If programAct = False Then
                lblStatus.Text = "Cannot program while Polling!"
            Else
                lblStatus.Text = "Already programming!"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as cmdSend_Click, but queues every grid row in displayed order; with an empty grid it
    ''' does nothing.
    ''' </summary>
    Private Sub cmdSendAll_Click(sender As Object, e As EventArgs) Handles cmdSendAll.Click
        If programAct = False And Main.pollingAct = False Then
            If DGVUnits.Rows.Count = 0 Then Exit Sub
            DGVLoaded = False
            Dim values(3) As Object
            StatusTable.Clear()
            Dim i As Integer = 0
            ' Queue sized to the full grid, every unit with retry count 0.
            ReDim programPointer(1, DGVUnits.Rows.Count - 1)
            For Each row As DataGridViewRow In DGVUnits.Rows
                Application.DoEvents()
                If Main.sys(3) = "Unit Name" Then
                    values(0) = row.Cells.Item("Unit Name").Value
                ElseIf Main.sys(3) = "ID Number" Then
                    values(0) = row.Cells.Item("ID Number").Value
                ElseIf Main.sys(3) = "Phone Number" Then
                    values(0) = row.Cells.Item("Phone Number").Value
                ElseIf Main.sys(3) = "Name + ID" Then
                    values(0) = row.Cells.Item("Unit Name").Value & " + " & row.Cells.Item("ID Number").Value
                ElseIf Main.sys(3) = "Name + Phone" Then
                    values(0) = row.Cells.Item("Unit Name").Value & " + " & row.Cells.Item("Phone Number").Value
                ElseIf Main.sys(3) = "ID + Phone" Then
                    values(0) = row.Cells.Item("ID Number").Value & " + " & row.Cells.Item("Phone Number").Value
                End If
                values(3) = row.Cells.Item("Index").Value
                programPointer(0, i) = values(3)
                programPointer(1, i) = 0
                StatusTable.Rows.Add(values)
                i = i + 1
            Next
            DGVStatus.AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
            DGVStatus.AutoResizeColumn(1, DataGridViewAutoSizeColumnMode.AllCells)
            DGVLoaded = True
            programAct = True
            lblStatus.Text = "Programming All Units"
            cmdStop.Enabled = True
            ProgramCall()
        Else
            If programAct = False Then
                lblStatus.Text = "Cannot program while Polling!"
            Else
                lblStatus.Text = "Already programming!"
            End If
        End If
    End Sub

    ''' <summary>
    ''' programAct is cleared at once so the buttons free up, while stopreq is seen by the next
    ''' timer tick, which ends the unit through Next_Unit. Both serial buffers are discarded so a
    ''' read still waiting does not pick up bytes from the stopped exchange.
    ''' </summary>
    Private Sub cmdStop_Click(sender As Object, e As EventArgs) Handles cmdStop.Click
        If programAct = True Then
            stopreq = True
            programAct = False
            Main.SerialPort1.DiscardInBuffer()
            Main.SerialPort1.DiscardOutBuffer()
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts the unit in queue column 0. It marks the status row as sending, checks the security
    ''' code length, flushes the port, sends "J" and starts TmrJ to wait for the reply, with TmrCOM
    ''' as a 30 second watchdog over the whole exchange.
    ''' </summary>
    Private Sub ProgramCall()
        ' When Main reports an error for the first entry of PB100Test, the queue is cut to the
        ' current column and stopreq is set, so Next_Unit ends the whole run as stopped instead of
        ' trying the next unit.
        If Main.PB100Test(0).Equals("ERROR") Then
            ReDim Preserve programPointer(1, 0)
            stopreq = True
            Next_Unit(False, "PB-100 #1 Status Error")
            MsgBox("PB-100 #1 Status Error, check COM port", , "COM Error")
            Exit Sub
        End If

        ' Builds the label the same way the queue builders did, but from Main.phones rather than
        ' the grid cells.
        Dim values(3) As Object
        If Main.sys(3) = "Unit Name" Then
            values(0) = Main.phones(0, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID Number" Then
            values(0) = Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Phone Number" Then
            values(0) = Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + ID" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + Phone" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID + Phone" Then
            values(0) = Main.phones(3, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        End If
        values(1) = "Sending..."
        values(2) = "Waiting for unit to answer... "
        values(3) = programPointer(0, 0)
        ' Rows.Find uses the Index primary key; IndexOf gives the row position used to move the
        ' grid's current cell to this unit.
        Dim PrimaryColumn As DataRow = StatusTable.Rows.Find(values(3))
        Dim RowIndex As Integer = StatusTable.Rows.IndexOf(PrimaryColumn)
        PrimaryColumn.ItemArray = values
        DGVStatus.CurrentCell = DGVStatus(0, RowIndex)

        ' Phase -1 marks the security code stage, which Decode_Phase reports as "Entering Security
        ' Code".
        phase = -1

        ' The port is opened on demand, so the first unit of a run also opens it.
        If Main.SerialPort1.IsOpen = False Then Main.SerialPort1.Open()
        Dim x As String = String.Empty
        Dim y As String = String.Empty
        ' A stored code must be empty or exactly six characters. For example a five character code
        ' fails the unit with "Security Code Invalid" before anything is sent, and no retry is
        ' queued for it.
        If Main.phones(2, programPointer(0, 0)).ToString.Length > 0 And Main.phones(2, programPointer(0, 0)).ToString.Length <> 6 Then
            Next_Unit(False, "Security Code Invalid")
            Exit Sub
        End If

        Try
            'Fix floating "Jack"
            Main.SerialPort1.DiscardInBuffer()
            Main.SerialPort1.DiscardOutBuffer()
            lstResults.SelectedIndex = lstResults.Items.Add("R: buffer flushed")
            lstResults.SelectedIndex = lstResults.Items.Add("T: buffer flushed")
            Main.SerialPort1.WriteLine("J")
            lstResults.SelectedIndex = lstResults.Items.Add("T: J")
        Catch ex As Exception
            ' Retry rule used by every failure path: while this attempt's count is below
            ' Main.sys(2), a new column with the same unit and count + 1 is appended to the queue.
            ' With Main.sys(2) equal to 2, the counts run 0, 1, 2, giving three attempts in all
            ' before the unit is dropped.
            If programPointer(1, 0) < Main.sys(2) Then
                ReDim Preserve programPointer(1, programPointer.GetLength(1))
                programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
            End If
            Next_Unit(False, "Serial port failure")
            Exit Sub
        End Try
        ' JCount is cleared for the beep stage, and TmrJ begins polling for the device's answer to
        ' "J".
        JCount = 0
        TmrJ.Start()

        ' TmrCOM is the overall watchdog. Later steps restart it whenever the device makes
        ' progress, and the polling handlers keep themselves going only while it is still enabled.
        TmrCOM.Interval = 30000
        TmrCOM.Start()
    End Sub

    ''' <summary>
    ''' Each timer handler stops its own timer first, so no second tick arrives while this one
    ''' blocks in ReadLine for up to 500 ms.
    ''' </summary>
    Private Sub TmrJ_Tick(sender As Object, e As EventArgs) Handles TmrJ.Tick
        TmrJ.Stop()
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        End If
        Dim receive As String = String.Empty
        Main.SerialPort1.ReadTimeout = 500
        Try
            ' A read timeout throws here; polling continues on the next tick while the watchdog
            ' runs, and once TmrCOM has fired the chain simply ends.
            receive = Main.SerialPort1.ReadLine
        Catch ex As Exception
            If TmrCOM.Enabled = True Then
                TmrJ.Start()
            End If
            Exit Sub
        End Try
        lstResults.SelectedIndex = lstResults.Items.Add("R: " & receive)
        ' A reply starting with "J " means the device is ready, so the buffers are flushed and the
        ' dial command "D" + Main.sys(1) + phone number is sent.
        If receive.StartsWith("J ") Then
            Dim stringtosend As String = String.Empty
            Dim number As String = String.Empty
            Main.SerialPort1.DiscardInBuffer()
            Main.SerialPort1.DiscardOutBuffer()
            lstResults.SelectedIndex = lstResults.Items.Add("R: buffer flushed")
            lstResults.SelectedIndex = lstResults.Items.Add("T: buffer flushed")
            Try
                stringtosend = "D" & Main.sys(1) & Main.phones(1, programPointer(0, 0))
                Main.SerialPort1.WriteLine(stringtosend)
                lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
            Catch ex As Exception
                ' Same retry rule as in ProgramCall before the unit is failed.
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, "Serial port failure")
                Exit Sub
            End Try
            DialingCounter = 15 '1 = 1 second
            ' Each comma in the phone number and in Main.sys(1) adds two ticks to the dialing
            ' allowance. For example, a phone number with two commas and an empty Main.sys(1)
            ' gives 15 + 2 * 2 = 19 ticks.
            Dim txt As String = Main.phones(1, programPointer(0, 0))
            Dim regex As String = ","
            Dim Input As New Regex(regex, RegexOptions.IgnoreCase)
            Dim p As Integer = Input.Matches(txt).Count
            DialingCounter += p * 2
            txt = Main.sys(1)
            p = Input.Matches(txt).Count
            DialingCounter += p * 2
            TmrDialing.Start()
        Else
            ' Any other reply gets another "J" and another TmrJ tick, until a "J " reply arrives
            ' or the watchdog fires.
            Try
                'DO NOT DISCARD BUFFERS HERE!
                'EVERYTHING WILL FAIL
                Main.SerialPort1.WriteLine("J")
                lstResults.SelectedIndex = lstResults.Items.Add("T: J")
            Catch ex As Exception
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, "Serial port failure")
                Exit Sub
            End Try
            TmrJ.Start()
        End If
    End Sub

    ''' <summary>
    ''' Counts down DialingCounter once per tick and reads one line; a "K" line restarts the
    ''' watchdog and moves on to call progress checking. When the counter reaches exactly 0 the unit
    ''' fails with a dialing timeout, subject to the usual retry rule.
    ''' </summary>
    Private Sub TmrDialing_Tick(sender As Object, e As EventArgs) Handles TmrDialing.Tick
        TmrDialing.Stop()
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        End If
        Dim receive As String
        DialingCounter -= 1
        lstResults.SelectedIndex = lstResults.Items.Add("DialingCounter: " & DialingCounter)
        If DialingCounter.Equals(0) Then
            If programPointer(1, 0) < Main.sys(2) Then
                ReDim Preserve programPointer(1, programPointer.GetLength(1))
                programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
            End If
            Next_Unit(False, "Dialing REQ timeout")
            Exit Sub
        End If
        Try
            Main.SerialPort1.ReadTimeout = 500
            ' A read timeout throws into the Catch below, which schedules another tick while the
            ' watchdog is running.
            receive = Main.SerialPort1.ReadLine
            If receive = "K" Then
                lstResults.SelectedIndex = lstResults.Items.Add("R: " & receive)
                ' Call progress starts only if the watchdog has not already ended this unit.
                If TmrCOM.Enabled = True Then
                    TmrCOM.Stop()
                    TmrCOM.Start()
                    CallProgressPrep()
                End If
            End If
        Catch ex As Exception
            If TmrCOM.Enabled = True Then
                TmrDialing.Start()
            End If
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Sends "Q" and reads one reply line synchronously, using the ReadTimeout set by the previous
    ''' step; a timeout fails the unit as "Call Progress reset timeout". On success TmrCallProgress
    ''' makes its first poll after one second.
    ''' </summary>
    Private Sub CallProgressPrep()
        Dim receive As String = String.Empty
        Dim stringtosend As String = String.Empty
        Dim AsciiValue(10) As Integer
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        End If
        Try
            stringtosend = "Q"
            Main.SerialPort1.WriteLine(stringtosend)
            lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
            receive = Main.SerialPort1.ReadLine
            lstResults.SelectedIndex = lstResults.Items.Add("R: " & receive)
        Catch ex As Exception
            If programPointer(1, 0) < Main.sys(2) Then
                ReDim Preserve programPointer(1, programPointer.GetLength(1))
                programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
            End If
            Next_Unit(False, "Call Progress reset timeout")
            Exit Sub
        End Try
        TmrCallProgress.Interval = 1000
        TmrCallProgress.Start()
    End Sub

    ''' <summary>
    ''' Polls the call state by sending "P" and reading a three byte reply. Bits in the middle byte
    ''' choose the outcome: 8 means a normal answer, 16 a quiet answer, and both go on to
    ''' SecurityCode; 4 means busy and fails the unit. Because 8 is tested first, a byte of 12 (8 +
    ''' 4) counts as answered. With none of these bits set, polling repeats every 500 ms.
    ''' </summary>
    Private Sub TmrCallProgress_Tick(sender As Object, e As EventArgs) Handles TmrCallProgress.Tick
        TmrCallProgress.Stop()
        Dim stringtosend As String = String.Empty
        Dim receive As String = String.Empty
        Dim AsciiValue(10) As Integer
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        End If

        ' Polling stops quietly once the watchdog has fired or the run has been stopped.
        If TmrCOM.Enabled = True And programAct = True Then
            Try
                stringtosend = "P"
                Main.SerialPort1.WriteLine(stringtosend)
                lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
            Catch ex As Exception
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, "Call Progress REQ timeout")
                Exit Sub
            End Try
            Try
                Dim bytesText As String = String.Empty
                Main.SerialPort1.ReadTimeout = 500
                For i As Integer = 0 To 2
                    Application.DoEvents()
                    ' The watchdog may have ended this unit during DoEvents.
                    If Not TmrCOM.Enabled Then Exit Sub
                    ' ReadByte throws on timeout, which the outer Catch turns into "Call Progress
                    ' ACK timeout".
                    AsciiValue(i) = Main.SerialPort1.ReadByte 'read a byte
                    If i = 1 Then
                        ' The middle byte is logged in binary so the tested bits can be read off;
                        ' for example 8 appears as "1000". The other two bytes are logged as
                        ' characters.
                        bytesText = bytesText & Convert.ToString(AsciiValue(i), 2) & " "
                    Else
                        bytesText = bytesText & Convert.ToChar(AsciiValue(i)) & " "
                    End If
                Next i
                lstResults.SelectedIndex = lstResults.Items.Add("R: " & bytesText)
                If (AsciiValue(1) And 8) <> 0 Then
                    lstResults.SelectedIndex = lstResults.Items.Add("Normal Call Answered")
                    SecurityCode()
                    Exit Sub
                ElseIf (AsciiValue(1) And 16) <> 0 Then
                    lstResults.SelectedIndex = lstResults.Items.Add("Quiet Call Answered")
                    SecurityCode()
                    Exit Sub
                ElseIf (AsciiValue(1) And 4) <> 0 Then
                    If programPointer(1, 0) < Main.sys(2) Then
                        ReDim Preserve programPointer(1, programPointer.GetLength(1))
                        programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                        programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                    End If
                    Next_Unit(False, "Busy signal detected")
                    Exit Sub
                End If
            Catch ex As Exception
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, "Call Progress ACK timeout")
                Exit Sub
            End Try
            TmrCallProgress.Interval = 500
            TmrCallProgress.Start()
        End If
    End Sub

    ''' <summary>
    ''' The watchdog has expired. The failure text names the step that was running, for example at
    ''' phase 3 it reads "Response Timeout; Second Emergency Phone Number".
    ''' </summary>
    Private Sub TmrCOM_Tick(sender As Object, e As EventArgs) Handles TmrCOM.Tick
        TmrCOM.Stop()
        If programPointer(1, 0) < Main.sys(2) Then
            ReDim Preserve programPointer(1, programPointer.GetLength(1))
            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
        End If
        Next_Unit(False, Decode_Phase("Response Timeout; "))
    End Sub

    ''' <summary>
    ''' Sends the unit's stored security code as "D" + code, then restarts the watchdog and starts
    ''' TmrBeeps to read the unit's beep answer.
    ''' </summary>
    Private Sub SecurityCode()
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            programAct = False
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        End If
        Dim values(3) As Object
        If Main.sys(3) = "Unit Name" Then
            values(0) = Main.phones(0, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID Number" Then
            values(0) = Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Phone Number" Then
            values(0) = Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + ID" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + Phone" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID + Phone" Then
            values(0) = Main.phones(3, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        End If
        values(1) = "Sending..."
        ' With phase still -1, Decode_Phase gives "Entering Security Code" as the description.
        values(2) = Decode_Phase()
        values(3) = programPointer(0, 0)
        Dim PrimaryColumn As DataRow = StatusTable.Rows.Find(values(3))
        Dim RowIndex As Integer = StatusTable.Rows.IndexOf(PrimaryColumn)
        PrimaryColumn.ItemArray = values
        DGVStatus.CurrentCell = DGVStatus(0, RowIndex)

        Dim stringtosend As String = String.Empty
        Dim number As String = String.Empty

        ' With no stored code the unit is not sent a code. KResponse is set so TmrBeeps reads a
        ' beep report straight away, BlankSecurity makes that report count as accepted, and "J" is
        ' sent in place of the dial string; the jump skips building the "D" command.
        If Main.phones(2, programPointer(0, 0)).Length.Equals(0) Then
            KResponse = True
            BlankSecurity = True
            JCount = 0
            stringtosend = "J"
            GoTo SkipStringtosend
        End If
        stringtosend = "D" & Main.phones(2, programPointer(0, 0))
SkipStringtosend:
        Try
            Main.SerialPort1.WriteLine(stringtosend)
            lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
        Catch ex As Exception
            If programPointer(1, 0) < Main.sys(2) Then
                ReDim Preserve programPointer(1, programPointer.GetLength(1))
                programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
            End If
            Next_Unit(False, Decode_Phase("Serial port error; "))
            Exit Sub
        End Try
        ' Beep polling starts only while the watchdog is alive, and the watchdog gets a fresh 30
        ' seconds for this step.
        If TmrCOM.Enabled = True Then
            TmrCOM.Stop()
            TmrCOM.Start()
            TmrBeeps.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs in two states chosen by KResponse. In the first it waits for a line starting with "K",
    ''' then switches state and sends "J" to request the beep report. In the second it reads three
    ''' bytes and uses the middle one as the beep count x, which decides whether to advance the
    ''' phase, fail the unit or ask again.
    ''' </summary>
    Private Sub TmrBeeps_Tick(sender As Object, e As EventArgs) Handles TmrBeeps.Tick
        TmrBeeps.Stop()
        Dim receive As String = String.Empty
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        End If
        Dim AsciiValue() As Integer
        Main.SerialPort1.ReadTimeout = 500
        If KResponse = False Then
            Try
                ' A read timeout just schedules another tick while the watchdog runs.
                receive = Main.SerialPort1.ReadLine
            Catch ex As Exception
                If TmrCOM.Enabled = True Then
                    TmrBeeps.Start()
                End If
                Exit Sub
            End Try
            lstResults.SelectedIndex = lstResults.Items.Add("R: " & receive)

            If receive.StartsWith("K") Then
                KResponse = True
                JCount = 0
                ' At phase 17 the "K" line is itself the answer to "D#7", so no beep report is
                ' requested; the phase moves to 18, where Phased reports success.
                If phase = 17 Then
                    KResponse = False
                    If TmrCOM.Enabled = True Then
                        TmrCOM.Stop()
                        TmrCOM.Start()
                        phase += 1
                        Phased()
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
                Try
                    Main.SerialPort1.WriteLine("J")
                    lstResults.SelectedIndex = lstResults.Items.Add("T: J")
                Catch ex As Exception
                    If programPointer(1, 0) < Main.sys(2) Then
                        ReDim Preserve programPointer(1, programPointer.GetLength(1))
                        programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                        programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                    End If
                    Next_Unit(False, Decode_Phase("Serial port error; "))
                    Exit Sub
                End Try
                If TmrCOM.Enabled = True Then
                    TmrBeeps.Start()
                Else
                    Exit Sub
                End If
            End If
        Else

            ' The array is rebuilt on every pass, so a byte whose read times out stays 0. If the
            ' middle byte times out, x is 0 and the unit fails with "No beeps returned".
            ReDim AsciiValue(10)
            Dim SAscii As String = String.Empty
            ' Each of the three byte reads may wait up to 600 ms, and a timeout is swallowed so
            ' all three positions are always tried.
            Main.SerialPort1.ReadTimeout = 600
            Dim j As Integer
            Dim x As Integer
            For j = 0 To 2
                Try
                    AsciiValue(j) = Main.SerialPort1.ReadByte
                Catch ex As Exception
                End Try         'read a byte
                If j = 1 Then
                    ' Only the middle byte is shown as a number, and it becomes the beep count x.
                    SAscii = SAscii & CDec(AsciiValue(j)) & " "
                    x = CDec(AsciiValue(j))
                Else
                    SAscii = SAscii & Convert.ToChar(AsciiValue(j)) & " "
                End If
            Next j
            ' For a unit without a security code the count is forced to 2, so phase -1 moves on to
            ' phase 0 as if a code had been accepted.
            If BlankSecurity = True Then
                x = 2
                BlankSecurity = False
                SAscii &= " BlankSecurity"
            End If
            lstResults.SelectedIndex = lstResults.Items.Add("R: " & SAscii)

            ' A count from 4 to 29 fails the unit; counts of 30 or more fall through to the last
            ' branch, which asks again.
            If 30 > x And x > 3 Then
                KResponse = False
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, Decode_Phase("Four or more beeps returned; "))
                Exit Sub
            ElseIf x = 3 Then
                KResponse = False
                If phase <> -1 Then
                    If programPointer(1, 0) < Main.sys(2) Then
                        ReDim Preserve programPointer(1, programPointer.GetLength(1))
                        programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                        programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                    End If
                    Next_Unit(False, Decode_Phase("Three beeps returned; "))
                    Exit Sub
                Else
                    If TmrCOM.Enabled = True Then
                        TmrCOM.Stop()
                        TmrCOM.Start()
                        phase += 1
                        Phased()
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf x = 2 Then
                KResponse = False
                If TmrCOM.Enabled = True Then
                    TmrCOM.Stop()
                    TmrCOM.Start()
                    phase += 1
                    Phased()
                    Exit Sub
                Else
                    Exit Sub
                End If
            ElseIf x = 1 Then
                KResponse = False
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, Decode_Phase("One beep returned; "))
                Exit Sub
            ElseIf x = 0 Then
                KResponse = False
                If programPointer(1, 0) < Main.sys(2) Then
                    ReDim Preserve programPointer(1, programPointer.GetLength(1))
                    programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                    programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                End If
                Next_Unit(False, Decode_Phase("No beeps returned; "))
                Exit Sub
            Else
                ' Any other count, such as 30 or more, is treated as not yet readable: "J" is sent
                ' again and the report is reread. The 21st such pass fails the unit as a beep
                ' response timeout, so at most 20 extra "J" commands are sent.
                If TmrCOM.Enabled = True Then
                    JCount += 1
                    If JCount > 20 Then
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Beep Response Timeout; "))
                        Exit Sub
                    Else
                        Try
                            Main.SerialPort1.WriteLine("J")
                            lstResults.SelectedIndex = lstResults.Items.Add("T: J")
                        Catch ex As Exception
                            If programPointer(1, 0) < Main.sys(2) Then
                                ReDim Preserve programPointer(1, programPointer.GetLength(1))
                                programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                                programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                            End If
                            Next_Unit(False, Decode_Phase("Serial port error; "))
                            Exit Sub
                        End Try
                        TmrBeeps.Start() 'Puts you back through loop to see what the beep will be
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sends the programming string for the current phase. After a string is sent, TmrBeeps_Tick
    ''' waits for the beep report and on two beeps raises phase and calls this method again. A phase
    ''' with nothing to send raises phase itself and comes back through TmrPhase, so a skipped step
    ''' costs one timer interval instead of a round trip to the unit.
    ''' </summary>
    Private Sub Phased()
        Dim values(3) As Object
        If Main.sys(3) = "Unit Name" Then
            values(0) = Main.phones(0, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID Number" Then
            values(0) = Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Phone Number" Then
            values(0) = Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + ID" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + Phone" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID + Phone" Then
            values(0) = Main.phones(3, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        End If
        values(1) = "Sending..."
        ' The description shows the step about to run, taken from Decode_Phase.
        values(2) = Decode_Phase()
        values(3) = programPointer(0, 0)
        Dim PrimaryColumn As DataRow = StatusTable.Rows.Find(values(3))
        Dim RowIndex As Integer = StatusTable.Rows.IndexOf(PrimaryColumn)
        PrimaryColumn.ItemArray = values
        DGVStatus.CurrentCell = DGVStatus(0, RowIndex)

        Dim stringtosend As String = String.Empty
        Select Case phase
            ' Phase 0 sends nothing and passes straight on to phase 1.
            Case Is = 0
                phase += 1
                TmrPhase.Start()
                Exit Sub
            Case Is = 1 'First programming string
                ' Phase 1 sends the pending new code only when one exists for this unit; otherwise
                ' it moves on.
                If Not String.IsNullOrEmpty(newsecurity(programPointer(0, 0))) Then
                    Try
                        stringtosend = "D" & newsecurity(programPointer(0, 0)) & "#19"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If
            Case Is = 2 'Second programming string
                If Not String.IsNullOrEmpty(newsecurity(programPointer(0, 0))) Then
                    ' Phase 2 runs only after phase 1 was accepted, so when a pending code exists
                    ' it is now stored as the unit's code, cleared in both arrays and saved. Later
                    ' phases and any retry of this unit then use the new code.
                    Main.phones(2, programPointer(0, 0)) = newsecurity(programPointer(0, 0))
                    Main.newsecurity(programPointer(0, 0)) = String.Empty
                    newsecurity(programPointer(0, 0)) = String.Empty
                    Main.Save_Phones()
                End If
                'the third programming string
                'row # 6
                If SendFilterList(0) = True Then
                    Try
                        ' Escapes special characters for the dial string: "*" is doubled first so
                        ' the stars added by the later replacements are not doubled again, then
                        ' "#" becomes "*#", "," becomes "*7" and "P" becomes "*6". For example
                        ' "9,5#" becomes "9*75*#" and is sent as "D9*75*##00". Replace is case
                        ' sensitive, so a lowercase "p" passes unchanged.
                        Dim filter As String = Main.phones(5, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#00"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If
            ' Phases 3 to 11 repeat the phase 2 pattern, each reading the next Main.phones row (6
            ' to 14), using SendFilterList(phase - 2) and ending with codes "#01" to "#09".
            Case Is = 3 'Fourth programming string
                If SendFilterList(1) = True Then
                    Try
                        Dim filter As String = Main.phones(6, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#01"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 4 'Fifth programming string
                If SendFilterList(2) = True Then
                    Try
                        Dim filter As String = Main.phones(7, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#02"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 5 'Sixth programming string
                If SendFilterList(3) = True Then
                    Try
                        Dim filter As String = Main.phones(8, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#03"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 6 '7th
                If SendFilterList(4) = True Then
                    Try
                        Dim filter As String = Main.phones(9, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#04"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 7 '8th
                If SendFilterList(5) = True Then
                    Try
                        Dim filter As String = Main.phones(10, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#05"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 8 '9th
                If SendFilterList(6) = True Then
                    Try
                        Dim filter As String = Main.phones(11, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#06"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 9 '#10
                If SendFilterList(7) = True Then
                    Try
                        Dim filter As String = Main.phones(12, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#07"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 10 '#11
                If SendFilterList(8) = True Then
                    Try
                        Dim filter As String = Main.phones(13, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#08"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 11 '#12
                If SendFilterList(9) = True Then
                    Try
                        Dim filter As String = Main.phones(14, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#").Replace(",", "*7").Replace("P", "*6")
                        stringtosend = "D" & filter & "#09"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            ' Phase 12 builds the "#17" options string from Main.phones rows 23, 24, 25, 19 and
            ' 22, joined with no separators.
            Case Is = 12 '#13
                If SendFilterList(10) = True Then
                    'note.. or on and off but you only want it to be either one.
                    Dim securitylevel As String
                    ' "Auto" and an empty value both give "00", and "1" to "9" are padded to two
                    ' digits; any other text is sent unchanged.
                    If Not String.IsNullOrEmpty(Main.phones(23, programPointer(0, 0))) Then
                        Select Case Main.phones(23, programPointer(0, 0))
                            Case "Auto"
                                securitylevel = "00"
                            Case "1"
                                securitylevel = "01"
                            Case "2"
                                securitylevel = "02"
                            Case "3"
                                securitylevel = "03"
                            Case "4"
                                securitylevel = "04"
                            Case "5"
                                securitylevel = "05"
                            Case "6"
                                securitylevel = "06"
                            Case "7"
                                securitylevel = "07"
                            Case "8"
                                securitylevel = "08"
                            Case "9"
                                securitylevel = "09"
                            Case Else
                                securitylevel = Main.phones(23, programPointer(0, 0))
                        End Select
                    Else
                        securitylevel = "00" '00-09 'Normal operation
                    End If
                    Dim maxringertime As String
                    ' "Cont" and an empty value both send "0"; any other value is sent as stored.
                    If Not String.IsNullOrEmpty(Main.phones(24, programPointer(0, 0))) Then
                        If Main.phones(24, programPointer(0, 0)) = "Cont" Then
                            maxringertime = "0"
                        Else
                            maxringertime = Main.phones(24, programPointer(0, 0))
                        End If
                    Else
                        maxringertime = "0" '0-15 'min 0 max 15 minutes maybe...
                    End If

                    'Something Weird Going On With This
                    Dim voiceannouncer As String
                    If Main.phones(25, programPointer(0, 0)) = "Disabled" Then
                        voiceannouncer = "1" 'don't ask questions its backwards
                    Else
                        voiceannouncer = "2"
                    End If

                    Dim wavedetector As String
                    If Main.phones(19, programPointer(0, 0)) = "Enabled" Then
                        wavedetector = "2"
                    Else
                        wavedetector = "1"
                    End If

                    Dim desiredrings As String
                    ' "Disabled" and an empty value both send "0"; any other value is sent as
                    ' stored.
                    If Not String.IsNullOrEmpty(Main.phones(22, programPointer(0, 0))) Then
                        If Main.phones(22, programPointer(0, 0)) = "Disabled" Then
                            desiredrings = "0"
                        Else
                            desiredrings = Main.phones(22, programPointer(0, 0))
                        End If
                    Else
                        desiredrings = "0" '0-16 'rings key1

                    End If
                    ' For example "Auto", "Cont", an announcer not marked "Disabled", a wave
                    ' detector not marked "Enabled" and 3 rings give "D000213#17". Since the
                    ' fields have no separators, a two digit ringer time such as "12" shifts every
                    ' later field by one place.
                    stringtosend = "D" & securitylevel & maxringertime & voiceannouncer & wavedetector & desiredrings & "#17"
                    Try
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            ' Phase 13 builds the "#18" timing string from Main.phones rows 15 to 18, 20 and 21.
            ' Any value not listed in a Select falls back to that Select's default digit.
            Case Is = 13 '#16
                If SendFilterList(11) = True Then
                    Try
                        Dim senddelay As String
                        Select Case Main.phones(15, programPointer(0, 0))
                            Case ".1 sec"
                                senddelay = "1"
                            Case ".3 sec"
                                senddelay = "3"
                            Case ".4 sec"
                                senddelay = "4"
                            Case ".5 sec"
                                senddelay = "5"
                            Case ".6 sec"
                                senddelay = "6"
                            Case ".7 sec"
                                senddelay = "7"
                            Case ".8 sec"
                                senddelay = "8"
                            Case ".9 sec"
                                senddelay = "9"
                            Case Else
                                senddelay = "2" '.2 sec
                        End Select

                        Dim newalarmtime As String
                        Select Case Main.phones(16, programPointer(0, 0))
                            Case "1 min"
                                newalarmtime = "1"
                            Case "2 min"
                                newalarmtime = "2"
                            Case "4 min"
                                newalarmtime = "4"
                            Case "5 min"
                                newalarmtime = "5"
                            Case "6 min"
                                newalarmtime = "6"
                            Case "7 min"
                                newalarmtime = "7"
                            Case "8 min"
                                newalarmtime = "8"
                            Case "9 min"
                                newalarmtime = "9"
                            Case "Disabled"
                                newalarmtime = "0"
                            Case Else
                                newalarmtime = "3" '3 min

                        End Select

                        Dim silencetimeout As String
                        Select Case Main.phones(17, programPointer(0, 0))
                            Case "10 sec"
                                silencetimeout = "1"
                            Case "20 sec"
                                silencetimeout = "2"
                            Case "30 sec"
                                silencetimeout = "3"
                            Case "50 sec"
                                silencetimeout = "5"
                            Case "60 sec"
                                silencetimeout = "6"
                            Case "70 sec"
                                silencetimeout = "7"
                            Case "80 sec"
                                silencetimeout = "8"
                            Case "90 sec"
                                silencetimeout = "9"
                            Case "Disabled"
                                silencetimeout = "0"
                            Case Else
                                silencetimeout = "4"

                        End Select

                        Dim touchtone As String
                        If Not String.IsNullOrEmpty(Main.phones(18, programPointer(0, 0))) Then
                            If Main.phones(18, programPointer(0, 0)) = "Disabled" Then
                                touchtone = "0"
                            Else
                                touchtone = Main.phones(18, programPointer(0, 0))
                            End If
                        Else
                            touchtone = "0" '(0-50ms if 0 then disabled)

                        End If

                        Dim midi As String
                        If Main.phones(20, programPointer(0, 0)) = "Enabled" Then
                            midi = "2"
                        Else
                            midi = "1"
                        End If

                        Dim pulsespersecond As String
                        If Main.phones(21, programPointer(0, 0)) = "20 PPS" Then
                            pulsespersecond = "2"
                        Else
                            pulsespersecond = "1"
                        End If

                        ' With every field empty or unrecognised the result is "D234011#18": delay
                        ' "2", alarm "3", silence "4", touchtone "0", midi "1" and pulse rate "1".
                        stringtosend = "D" & senddelay & newalarmtime & silencetimeout & touchtone & midi & pulsespersecond & "#18"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 14 '#19 Security Code
                ' Phase 14 re-sends the stored security code only when its filter entry is on and
                ' the code is exactly six characters long; otherwise it moves on.
                If SendFilterList(12) = True And Main.phones(2, programPointer(0, 0)).Length.Equals(6) Then
                    Try
                        stringtosend = "D" & Main.phones(2, programPointer(0, 0)) & "#19"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 15 '#20 Unit identification
                If SendFilterList(13) = True Then
                    Try
                        ' The ID is escaped only for "*" and "#", unlike the phone number phases,
                        ' so commas and "P" are sent as they are.
                        Dim filter As String = Main.phones(3, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#")
                        stringtosend = "D" & filter & "#20"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 16 '#21 Activation of 2nd central station ID - leave the fifth option blank: Fifth emergency number 
                If SendFilterList(14) = True Then
                    Try
                        ' Phase 16 sends Main.phones row 4, escaped the same way as the ID.
                        Dim filter As String = Main.phones(4, programPointer(0, 0)).Replace("*", "**").Replace("#", "*#")
                        stringtosend = "D" & filter & "#21"
                        Main.SerialPort1.WriteLine(stringtosend)
                        lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                        If TmrCOM.Enabled = True Then
                            TmrBeeps.Start()
                        End If
                    Catch ex As Exception
                        If programPointer(1, 0) < Main.sys(2) Then
                            ReDim Preserve programPointer(1, programPointer.GetLength(1))
                            programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                            programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                        End If
                        Next_Unit(False, Decode_Phase("Serial port error; "))
                        Exit Sub
                    End Try
                Else
                    phase += 1
                    TmrPhase.Start()
                    Exit Sub
                End If

            Case Is = 17 '#7 Reset Timer to zero and proceed towards standby
                Try
                    ' Phase 17's reply is caught by the "K" check in TmrBeeps_Tick rather than by
                    ' a beep count.
                    stringtosend = "D#7"
                    Main.SerialPort1.WriteLine(stringtosend)
                    lstResults.SelectedIndex = lstResults.Items.Add("T: " & stringtosend)
                    If TmrCOM.Enabled = True Then
                        TmrBeeps.Start()
                    End If
                Catch ex As Exception
                    If programPointer(1, 0) < Main.sys(2) Then
                        ReDim Preserve programPointer(1, programPointer.GetLength(1))
                        programPointer(0, programPointer.GetLength(1) - 1) = programPointer(0, 0)
                        programPointer(1, programPointer.GetLength(1) - 1) = programPointer(1, 0) + 1
                    End If
                    Next_Unit(False, Decode_Phase("Serial port error; "))
                    Exit Sub
                End Try
            ' Phase 18 is reached only through that "K" at phase 17, and ends the unit as passed.
            Case Is = 18
                Next_Unit(True, "Programming Complete")
        End Select

    End Sub

    ''' <summary>
    ''' Gives skipped or silent phases a pause between steps, and lets a stop request end the unit
    ''' between them.
    ''' </summary>
    Private Sub TmrPhase_Tick(sender As Object, e As EventArgs) Handles TmrPhase.Tick
        TmrPhase.Stop()
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        Else
            Phased()
        End If
    End Sub

    ''' <summary>
    ''' Appends the current phase's description to the given prefix and returns it; the return type
    ''' is undeclared, so the value comes back as Object. For example, at phase 4 the call
    ''' Decode_Phase("Three beeps returned; ") gives "Three beeps returned; Third Emergency Phone
    ''' Number". Phases 17, 18 and any value not listed all read "Exiting Programming".
    ''' </summary>
    Private Function Decode_Phase(Optional reason As String = "")

        Select Case phase
            Case -1
                reason = reason & "Entering Security Code"
            Case 0
                reason = reason & "Resetting Unit to Defaults"
            Case 1
                reason = reason & "New Security Code"
            Case 2
                reason = reason & "First Emergency Phone Number"
            Case 3
                reason = reason & "Second Emergency Phone Number"
            Case 4
                reason = reason & "Third Emergency Phone Number"
            Case 5
                reason = reason & "Fourth Emergency Phone Number"
            Case 6
                reason = reason & "Fifth Emergency Phone Number"
            Case 7
                reason = reason & "Central Station Receiver Number"
            Case 8
                reason = reason & "Central Station Voice Number"
            Case 9
                reason = reason & "First Information Phone Number"
            Case 10
                reason = reason & "Second Information Phone Number"
            Case 11
                reason = reason & "Third Information Phone Number"
            Case 12
                reason = reason & "Voice Announcer / Misc Options"
            Case 13
                reason = reason & "Timing / Dialing Options"
            Case 14
                reason = reason & "Security Code"
            Case 15
                reason = reason & "Identification Number"
            Case 16
                reason = reason & "Second Central Station Identification Number"

            Case Else
                reason = reason & "Exiting Programming"

        End Select
        Return reason
    End Function

    ''' <summary>
    ''' Ends the attempt at queue column 0, whether passed or failed. It stops every timer so no
    ''' pending tick acts on the finished unit or the shifted queue, logs the result to the screen,
    ''' the status table and a log file, sends "H", then either starts the next column through
    ''' TmrCPC or closes the run.
    ''' </summary>
    Private Sub Next_Unit(ByVal success As Boolean, ByVal reason As String)
        TmrCOM.Stop()
        TmrBeeps.Stop()
        TmrCallProgress.Stop()
        TmrCPC.Stop()
        TmrDialing.Stop()
        TmrPhase.Stop()
        Dim td = Now
        ' "hh" with "tt" gives a 12 hour time with AM/PM; "MMM" gives the short month name used in
        ' monthly log file names.
        Dim tdate As String = Format(td, "MM/dd/yyyy")
        Dim ttime As String = Format(td, "hh:mm:ss tt")
        Dim tc As String = Format(td, "MMM")
        ' The week number counts Sunday as the first day of the week, and week 1 is the week
        ' containing January 1.
        Dim tw As String = DatePart("ww", td, vbSunday, vbFirstJan1).ToString
        Dim ty As String = td.Year.ToString

        ' Main.sys(13) equal to "Month" names the log files by year and month, for example
        ' "<year>-Mar Psuccess.log"; any other value names them by year and week number. Both the
        ' success and the failure file are created with a tab separated header line if missing,
        ' even though only one of them gets this entry.
        If Main.sys(13) = "Month" Then
            If Not My.Computer.FileSystem.FileExists(Main.logpath & "\" & ty & "-" & tc & " Psuccess.log") Then
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tc & " Psuccess.log", "Date" & vbTab & "Time" & vbTab & "Unit Name" & vbTab & "Status" & vbTab & "Description" & vbCrLf, False)
            End If
            If Not My.Computer.FileSystem.FileExists(Main.logpath & "\" & ty & "-" & tc & " Pfailure.log") Then
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tc & " Pfailure.log", "Date" & vbTab & "Time" & vbTab & "Unit Name" & vbTab & "Status" & vbTab & "Description" & vbCrLf, False)
            End If
        Else
            If Not My.Computer.FileSystem.FileExists(Main.logpath & "\" & ty & "-" & tw & " Psuccess.log") Then
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tw & " Psuccess.log", "Date" & vbTab & "Time" & vbTab & "Unit Name" & vbTab & "Status" & vbTab & "Description" & vbCrLf, False)
            End If
            If Not My.Computer.FileSystem.FileExists(Main.logpath & "\" & ty & "-" & tw & " Pfailure.log") Then
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tw & " Pfailure.log", "Date" & vbTab & "Time" & vbTab & "Unit Name" & vbTab & "Status" & vbTab & "Description" & vbCrLf, False)
            End If
        End If
        ' Retry attempts are marked in the reason, for example ", Retry No. 2" for the third
        ' attempt at a unit.
        If programPointer(1, 0) > 0 Then
            reason = reason & ", Retry No. " & programPointer(1, 0)
        End If
        lstResults.SelectedIndex = lstResults.Items.Add("Unit: " & Main.phones(0, programPointer(0, 0)))
        lstResults.SelectedIndex = lstResults.Items.Add("Phone: " & Main.phones(1, programPointer(0, 0)))
        lstResults.SelectedIndex = lstResults.Items.Add("ID: " & Main.phones(3, programPointer(0, 0)))
        lstResults.SelectedIndex = lstResults.Items.Add("Result: " & reason)
        lstResults.SelectedIndex = lstResults.Items.Add(tdate & " " & ttime)
        lstResults.SelectedIndex = lstResults.Items.Add(String.Empty)

        ' The log list was selecting each new line to scroll to it; the selection is cleared once
        ' the block is written.
        lstResults.ClearSelected()

        Dim values(3) As Object
        If Main.sys(3) = "Unit Name" Then
            values(0) = Main.phones(0, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID Number" Then
            values(0) = Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Phone Number" Then
            values(0) = Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + ID" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(3, programPointer(0, 0))
        ElseIf Main.sys(3) = "Name + Phone" Then
            values(0) = Main.phones(0, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        ElseIf Main.sys(3) = "ID + Phone" Then
            values(0) = Main.phones(3, programPointer(0, 0)) & " + " & Main.phones(1, programPointer(0, 0))
        End If

        If success = True Then
            values(1) = "Pass"
        Else
            values(1) = "Fail"
        End If
        values(2) = reason
        values(3) = programPointer(0, 0)
        Dim PrimaryColumn As DataRow = StatusTable.Rows.Find(values(3))
        Dim RowIndex As Integer = StatusTable.Rows.IndexOf(PrimaryColumn)
        PrimaryColumn.ItemArray = values
        DGVStatus.CurrentCell = DGVStatus(0, RowIndex)

        If Main.sys(13) = "Month" Then
            If success = True Then
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tc & " Psuccess.log", tdate & vbTab & ttime & vbTab & values(0) & vbTab & "Pass" & vbTab & reason & vbCrLf, True)
            Else
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tc & " Pfailure.log", tdate & vbTab & ttime & vbTab & values(0) & vbTab & "Fail" & vbTab & reason & vbCrLf, True)
            End If
        Else
            If success = True Then
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tw & " Psuccess.log", tdate & vbTab & ttime & vbTab & values(0) & vbTab & "Pass" & vbTab & reason & vbCrLf, True)
            Else
                My.Computer.FileSystem.WriteAllText(Main.logpath & "\" & ty & "-" & tw & " Pfailure.log", tdate & vbTab & ttime & vbTab & values(0) & vbTab & "Fail" & vbTab & reason & vbCrLf, True)
            End If
        End If

        ' "H" is sent after every unit; a serial error here is ignored so the queue still
        ' advances.
        Try
            Main.SerialPort1.WriteLine("H")
            lstResults.SelectedIndex = lstResults.Items.Add("T: H")
        Catch ex As Exception
        End Try
        ' Shifts the queue left by one column and drops the last slot. For example, with
        ' Main.sys(2) at 1, the queue [5:0, 7:0] becomes [5:0, 7:0, 5:1] when unit 5 fails, and
        ' then [7:0, 5:1] here. TmrCPC then waits two seconds before ProgramCall starts the new
        ' column 0.
        If programPointer.GetLength(1) > 1 Then
            For q As Integer = 0 To programPointer.GetLength(1) - 2
                Application.DoEvents()
                programPointer(0, q) = programPointer(0, q + 1)
                programPointer(1, q) = programPointer(1, q + 1)
            Next
            ReDim Preserve programPointer(1, programPointer.GetLength(1) - 2)
            TmrCPC.Interval = 2000
            TmrCPC.Start()
        Else
            ' Last column finished: the queue is reset, the stop button is disabled, the label
            ' reports "Stopped" or "Complete" depending on stopreq, and stopreq is cleared for the
            ' next run.
            ReDim programPointer(1, 0)
            cmdStop.Enabled = False
            programAct = False
            If stopreq = True Then
                lblStatus.Text = "Stopped"
            Else
                lblStatus.Text = "Complete"
            End If
            stopreq = False
        End If
    End Sub

    ''' <summary>
    ''' Pause between units; a stop request made during the pause ends the run instead of starting
    ''' the next unit.
    ''' </summary>
    Private Sub TmrCPC_Tick(sender As Object, e As EventArgs) Handles TmrCPC.Tick
        TmrCPC.Stop()
        If stopreq = True Then
            ReDim Preserve programPointer(1, 0)
            Next_Unit(False, "Programming stopped by User")
            Exit Sub
        Else
            ProgramCall()
        End If
    End Sub

    ''' <summary>
    ''' Colours every cell of a status row by its Status text: green for "Sending...", red for
    ''' "Fail", default colours for anything else, including "Pass" and an empty Status.
    ''' </summary>
    Private Sub DGVStatus_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGVStatus.CellFormatting
        If DGVLoaded = True Then
            If e.RowIndex >= 0 AndAlso e.RowIndex <= DGVStatus.Rows.Count - 1 Then
                Dim backcolor As Color = SystemColors.Window
                Dim forecolor As Color = SystemColors.ControlText
                ' An empty Status cell holds DBNull, whose ToString is an empty string, so new
                ' rows get the default colours.
                If DGVStatus.Rows(e.RowIndex).Cells.Item("Status").Value.ToString = "Sending..." Then
                    backcolor = Color.Green
                    forecolor = Color.White
                ElseIf DGVStatus.Rows(e.RowIndex).Cells.Item("Status").Value.ToString = "Fail" Then
                    backcolor = Color.Red
                    forecolor = Color.White
                End If
                e.CellStyle.BackColor = backcolor
                e.CellStyle.ForeColor = forecolor
            End If
        End If
    End Sub

    ''' <summary>
    ''' F1 opens the compiled help file in the program's folder at the auto programming topic;
    ''' Handled stops the default help handling.
    ''' </summary>
    Private Sub Program_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\E1600Polling.chm", "E1600Polling-AutoProgramming.htm")
        hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' Every log line sets SelectedIndex, so this handler runs as the log grows and drops the
    ''' oldest lines to keep at most 1000 entries.
    ''' </summary>
    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResults.SelectedIndexChanged
        Do While lstResults.Items.Count > 1000
            lstResults.Items.RemoveAt(0)
        Loop
    End Sub
End Class
