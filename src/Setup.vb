''' <summary>
''' Edits a private copy of the unit list that Main holds. On load, Main.phones and Main.newsecurity
''' are copied into EditPhones (28 fields per unit, one column per unit) and NewSecurity, and
''' control edits write into the column named by the current grid row's hidden Index. Load_Names
''' rebuilds the bound DataTable from the arrays in array order, recomputes the error flags in
''' ErrorPhones, chooses visible columns from Main.sys(3) and selects a row, after which
''' DGVUnits_SelChange_Routine fills the editors. Add, remove, paste and sort reshape the three
''' arrays together and then call Load_Names, so row numbers and Index values keep matching array
''' columns. Save, or a Yes when closing with differences, copies the arrays back to Main and has
''' Main save and reload them; closing also shows Main again and clears its editing flag.
''' </summary>
Public Class Setup
    'Setup window must handle three arrays: 
    'The phone array stored in Main, call "Phones" coming in from Main
    'The new two-dimensional array in this form, call "EditPhones"
    'EditPhones2 holds only the unit copied for pasting
    'We also need the security and unit name arrays
    Dim EditPhones(27, 0)
    ''' <summary>
    ''' A one-column clipboard for a single unit. cmdCopy fills all 28 fields from the selected
    ''' unit, and cmdPaste writes fields 1 to 27 back over another unit, so the target keeps its own
    ''' name. The array is never resized, and its content stays the same across selections until the
    ''' next copy.
    ''' </summary>
    Dim EditPhones2(27, 0)
    ''' <summary>
    ''' Holds one new security code per unit and is indexed like the second dimension of EditPhones.
    ''' Every resize of EditPhones is matched here; if one were missed, indexing by unit would run
    ''' out of range. Being Friend, it can be reached from elsewhere in the project.
    ''' </summary>
    Friend NewSecurity(0)
    ''' <summary>
    ''' Holds six flags per unit, which Load_Names sets to True: 0 name blank, 1 phone blank, 2
    ''' security code length, 3 new security code length, 4 ID blank or over 16 characters, and 5 a
    ''' call parameter in fields 15 to 25 empty. Flags are cleared only by cmdSave_Click or when the
    ''' arrays are reset. A corrected unit therefore stays flagged until Save.
    ''' </summary>
    Dim ErrorPhones(5, 0) As Boolean
    ''' <summary>
    ''' Is True from the moment txtName gets focus until its Leave handler stores the name. While it
    ''' is True, TabControl1_Deselecting refuses to leave the first tab.
    ''' </summary>
    Dim txtNameTouch As Boolean = False
    ''' <summary>
    ''' The data set and table are created with the form, but the table's columns are only added in
    ''' Setup_Load. Setup_Load must therefore run before Load_Names adds rows.
    ''' </summary>
    Dim UnitsSet As DataSet = New DataSet("Units")
    Dim UnitsTable As DataTable = UnitsSet.Tables.Add("UnitsData")

    Private Sub Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim j As Integer
        ' Main stays hidden while this form is open, and Setup_FormClosing shows it again.
        Main.Visible = False
        'Don't want editing from two different places at once
        'Need to copy the phone and security arrays to maintain the originals
        ReDim EditPhones(27, Main.phones.GetUpperBound(1))
        ReDim NewSecurity(Main.phones.GetUpperBound(1))
        ReDim ErrorPhones(5, Main.phones.GetUpperBound(1))
        For i = 0 To Main.phones.GetUpperBound(1)
            ' DoEvents handles pending window messages on each pass, so the window keeps
            ' responding during long copies. Other event handlers can run partway through any loop
            ' in this class that calls it.
            Application.DoEvents()
            For j = 0 To Main.phones.GetUpperBound(0)
                Application.DoEvents()
                EditPhones(j, i) = Main.phones(j, i)
            Next
            NewSecurity(i) = Main.newsecurity(i)
        Next

        'Now we create the DataTable in DataSet New() 
        'This contains the list of unit names, ID codes, and index numbers
        UnitsTable.Columns.Add("Unit Name", System.Type.GetType("System.String"))
        UnitsTable.Columns.Add("ID Number", System.Type.GetType("System.String"))
        UnitsTable.Columns.Add("Phone Number", System.Type.GetType("System.String"))
        ' Index holds the unit's column number in EditPhones, and the handlers find the unit to
        ' edit through this value. As the primary key it must be unique, which holds because
        ' Load_Names adds exactly one row per array column, numbered from 0 upward.
        Dim Column As System.Data.DataColumn = UnitsTable.Columns.Add("Index", System.Type.GetType("System.Int32"))
        UnitsTable.PrimaryKey = New DataColumn() {Column}
        ' The grid columns come from the table in the order Unit Name, ID Number, Phone Number,
        ' Index, so positions 0 to 3 refer to them. Clicking a header cannot sort, so rows stay in
        ' array order, and Load_Names relies on that when it selects by row number. Sorting goes
        ' through cmdSortUnits_Click, which reorders the arrays as well.
        With DGVUnits
            .DataSource = UnitsSet
            .DataMember = "UnitsData"
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).Visible = False 'Index Column
        End With
        ' Fills the grid and selects row 0, which fills the editors with the first unit.
        Load_Names()
    End Sub

    Private Sub Setup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Form must check to see if editing has changed any data - if it has, prompt before closing.

        'Warn user if they have errors when exiting
        Dim i As Integer
        Dim j As Integer
        ' Starts True and is set False on any difference. Despite its name, True here means that
        ' no difference was found.
        Dim IsChanged As Boolean = True
        ' Load_Names enables View Errors exactly when some unit has a flag from 0 to 4 set, so the
        ' button's state serves as the "errors present" test. The answer is kept in the form's
        ' DialogResult property, whose Yes, No and Cancel values equal MsgBoxResult's. No keeps
        ' the form open, and Yes goes on to the change check.
        If cmdViewErrors.Enabled = True Then
            DialogResult = MsgBox("Errors detected, do you still want to exit the Unit Setup window?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Errors Detected")
            If DialogResult = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Length counts every element, 28 per unit, so a different unit count shows up as a
        ' different length and counts as a change without checking any fields. For example, 3
        ' units against 4 gives 84 against 112. With equal lengths, every field and every new
        ' security code is compared.
        If EditPhones.Length = Main.phones.Length Then
            'Check to make sure original has same number of Units as the copy we want to edit
            For i = 0 To EditPhones.GetUpperBound(1)
                Application.DoEvents()
                For j = 0 To EditPhones.GetUpperBound(0)
                    Application.DoEvents()
                    If Not (Main.phones(j, i) = EditPhones(j, i)) Then IsChanged = False
                Next
                If Not (Main.newsecurity(i) = NewSecurity(i)) Then IsChanged = False
            Next
        Else
            IsChanged = False
        End If
        If Not IsChanged Then
            ' Yes copies the edit arrays over Main's, then saves and reloads there. No falls
            ' through and the edits are dropped. Cancel stops the close.
            DialogResult = MsgBox("Values have been changed, do you want to save the new information?", MsgBoxStyle.Critical + MsgBoxStyle.YesNoCancel, "Values Changed")
            If DialogResult = System.Windows.Forms.DialogResult.Yes Then
                'Way too much trouble to write reference code for each individual change
                'Just save everything as it is.
                ReDim Main.phones(27, EditPhones.GetUpperBound(1))
                ReDim Main.newsecurity(EditPhones.GetUpperBound(1))
                For i = 0 To EditPhones.GetUpperBound(1)
                    Application.DoEvents()
                    For j = 0 To EditPhones.GetUpperBound(0)
                        Application.DoEvents()
                        Main.phones(j, i) = EditPhones(j, i)
                    Next
                    Main.newsecurity(i) = NewSecurity(i)
                Next
                'EditPhones was copied (retained) when opening the setup window. 
                'If the user selects YES we copy all the data stored in EditPhones back to the original arrays in Main()
                Main.Save_Phones()
                Main.Load_Phones()
                Main.Load_Names()
            ElseIf DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Reached after Yes, after No, or when nothing changed. It clears Main's editing flag and
        ' shows Main again, undoing the hiding done in Setup_Load.
        Main.editing = False
        Main.Visible = True
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        'Add button adds a default "New Unit" to the units list, prepares blank entry spaces for the unit details.
        If (EditPhones.GetLength(1) = 1) And EditPhones(0, 0) = "" And EditPhones(1, 0) = "" Then
            'Only add a new column if necessary
        Else
            ' ReDim Preserve can only change the last dimension, which is why units run along the
            ' second one. EditPhones grows first because the two lines after it size NewSecurity
            ' and ErrorPhones from its new length. When the single empty placeholder exists, the
            ' branch above reuses it instead of growing.
            ReDim Preserve EditPhones(27, EditPhones.GetUpperBound(1) + 1)
            ReDim Preserve NewSecurity(0 To EditPhones.GetLength(1) - 1)
            ReDim Preserve ErrorPhones(5, 0 To EditPhones.GetLength(1) - 1)
        End If

        ' The new unit is always the last column. In a grown column, fields 1 to 14 start as
        ' Nothing, so Load_Names flags its phone and ID as blank and View Errors becomes enabled
        ' at once.
        EditPhones(0, EditPhones.GetUpperBound(1)) = "(New Unit)"
        ' A single column can only occur here when the placeholder was reused, so that unit gets
        ' the built-in call parameter defaults. Any later unit instead inherits fields 15 to 27
        ' from the unit before it.
        If EditPhones.GetLength(1) = 1 Then
            'First entry => Create default configuration
            EditPhones(15, 0) = ".2 sec"
            EditPhones(16, 0) = "3 min"
            EditPhones(17, 0) = "40 sec"
            EditPhones(18, 0) = "7"
            EditPhones(19, 0) = "Disabled"
            EditPhones(20, 0) = "Enabled"
            EditPhones(21, 0) = "10 PPS"
            EditPhones(22, 0) = "Disabled"
            EditPhones(23, 0) = "Auto"
            EditPhones(24, 0) = "1"
            EditPhones(25, 0) = "Enabled"
            EditPhones(26, 0) = "True"
            EditPhones(27, 0) = ""
        Else
            ' For example, with 3 units the array grows to 4 columns. GetLength(1) - 1 = 3 is the
            ' new unit and GetLength(1) - 2 = 2 is the source. The call parameters, the diagnostic
            ' setting and the email list all follow the previous unit.
            EditPhones(15, EditPhones.GetLength(1) - 1) = EditPhones(15, EditPhones.GetLength(1) - 2)
            EditPhones(16, EditPhones.GetLength(1) - 1) = EditPhones(16, EditPhones.GetLength(1) - 2)
            EditPhones(17, EditPhones.GetLength(1) - 1) = EditPhones(17, EditPhones.GetLength(1) - 2)
            EditPhones(18, EditPhones.GetLength(1) - 1) = EditPhones(18, EditPhones.GetLength(1) - 2)
            EditPhones(19, EditPhones.GetLength(1) - 1) = EditPhones(19, EditPhones.GetLength(1) - 2)
            EditPhones(20, EditPhones.GetLength(1) - 1) = EditPhones(20, EditPhones.GetLength(1) - 2)
            EditPhones(21, EditPhones.GetLength(1) - 1) = EditPhones(21, EditPhones.GetLength(1) - 2)
            EditPhones(22, EditPhones.GetLength(1) - 1) = EditPhones(22, EditPhones.GetLength(1) - 2)
            EditPhones(23, EditPhones.GetLength(1) - 1) = EditPhones(23, EditPhones.GetLength(1) - 2)
            EditPhones(24, EditPhones.GetLength(1) - 1) = EditPhones(24, EditPhones.GetLength(1) - 2)
            EditPhones(25, EditPhones.GetLength(1) - 1) = EditPhones(25, EditPhones.GetLength(1) - 2)
            EditPhones(26, EditPhones.GetLength(1) - 1) = EditPhones(26, EditPhones.GetLength(1) - 2)
            EditPhones(27, EditPhones.GetLength(1) - 1) = EditPhones(27, EditPhones.GetLength(1) - 2)
        End If
        ' Passing the new column number selects its row. That is the last row, because rows are
        ' added in array order.
        Load_Names(EditPhones.GetLength(1) - 1)
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        'Remove unit chosen in DGVUnits
        'Delete the chosen unit by overwrite, copy the next unit down.
        If DGVUnits.SelectedRows.Count > 0 Then
            ' Holds the row to select afterwards. It stays 0 when the only unit is removed.
            Dim NewCurrent As Integer = 0
            Dim i As Integer
            Dim J

            ' A length of 28 means exactly one unit. Instead of shrinking to zero columns, all
            ' three arrays are reset to a single empty placeholder. Load_Names treats that as "no
            ' units" and blanks the editors.
            If EditPhones.Length = 28 Then
                ReDim EditPhones(27, 0)
                ReDim NewSecurity(0)
                ReDim ErrorPhones(5, 0)
            ElseIf EditPhones.GetLength(1) - 1 = DGVUnits.CurrentRow.Cells("Index").Value Then
                ' Removing the last column needs no shifting: the arrays lose their final column
                ' and the new last unit is selected. For example, removing index 4 of 5 leaves 4
                ' units and selects index 3. EditPhones shrinks first because the next two lines
                ' take its new length.
                ReDim Preserve EditPhones(27, EditPhones.GetLength(1) - 2)
                ReDim Preserve NewSecurity(0 To EditPhones.GetLength(1) - 1)
                ReDim Preserve ErrorPhones(5, 0 To EditPhones.GetLength(1) - 1)
                NewCurrent = EditPhones.GetLength(1) - 1
            Else
                ' Every column after the removed one moves one place to the left, together with
                ' its new security code and error flags, overwriting the removed unit. The
                ' duplicated final column is then cut off. For example, removing index 1 of 5
                ' copies columns 2, 3 and 4 into 1, 2 and 3 and leaves 4 columns.
                For J = DGVUnits.CurrentRow.Cells("Index").Value To EditPhones.GetLength(1) - 2
                    Application.DoEvents()
                    For i = 0 To EditPhones.GetLength(0) - 1
                        Application.DoEvents()
                        EditPhones(i, J) = EditPhones(i, J + 1)
                    Next
                    NewSecurity(J) = NewSecurity(J + 1)
                    For i = 0 To ErrorPhones.GetUpperBound(0)
                        Application.DoEvents()
                        ErrorPhones(i, J) = ErrorPhones(i, J + 1)
                    Next
                Next
                ReDim Preserve EditPhones(27, EditPhones.GetLength(1) - 2)
                ReDim Preserve NewSecurity(0 To EditPhones.GetLength(1) - 1)
                ReDim Preserve ErrorPhones(5, 0 To EditPhones.GetLength(1) - 1)
                ' Selecting the same index lands on the unit that moved into the removed unit's
                ' place.
                NewCurrent = DGVUnits.CurrentRow.Cells("Index").Value
                If DGVUnits.CurrentRow.Cells("Index").Value > EditPhones.GetLength(1) Then
                    NewCurrent = NewCurrent - 1
                End If
            End If
            ' Rebuilds the grid from the shrunken arrays, so row numbers and Index values match
            ' again.
            Load_Names(NewCurrent)
        End If
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        'Allow the user to copy a single unit for pasting into the sequence.
        Dim i As Integer
        If DGVUnits.SelectedRows.Count > 0 Then
            ' Copies all 28 fields of the unit behind the current row, including its name. The new
            ' security code and error flags are not part of the copy.
            For i = 0 To EditPhones.GetLength(0) - 1
                Application.DoEvents()
                EditPhones2(i, 0) = EditPhones(i, DGVUnits.CurrentRow.Cells("Index").Value)
            Next
            ' Enables Paste once something has been copied.
            cmdPaste.Enabled = True
        End If
    End Sub

    Private Sub cmdPaste_Click(sender As Object, e As EventArgs) Handles cmdPaste.Click
        Dim i As Integer
        'Allow the user to paste the copied unit into the list.  Paste over selected/highlighted unit.
        If DGVUnits.SelectedRows.Count = 0 Then cmdAdd.PerformClick()
        ' With nothing selected, the add handler runs first, and its Load_Names call selects the
        ' new unit, so CurrentRow below points at it. The loop starts at 1 to skip the name, so
        ' the target keeps its own name and takes every other field from the copy.
        For i = 1 To EditPhones.GetLength(0) - 1
            EditPhones(i, DGVUnits.CurrentRow.Cells("Index").Value) = EditPhones2(i, 0)
        Next
        ' Reloads so the grid, the editors and the error flags reflect the pasted values.
        Load_Names(DGVUnits.CurrentRow.Cells("Index").Value)
    End Sub

    Private Sub cmdSortUnits_Click(sender As Object, e As EventArgs) Handles cmdSortUnits.Click
        'Here we want to sort the existing units by Name, ID, or Phone, whichever option is set in the system menu.
        Dim column As New DataGridViewColumn
        ' The sort key comes from Main.sys(3). "ID + Phone" sorts by ID, while "Name + ID", "Name
        ' + Phone" and any other value sort by name.
        Select Case Main.sys(3)
            Case "ID Number"
                column = DGVUnits.Columns("ID Number")
            Case "ID + Phone"
                column = DGVUnits.Columns("ID Number")
            Case "Phone Number"
                column = DGVUnits.Columns("Phone Number")
            Case Else
                column = DGVUnits.Columns("Unit Name")
        End Select
        ' Sorting the bound grid reorders only the rows. Each row still carries its old array
        ' column in Index, and the arrays are reordered below to match.
        DGVUnits.Sort(column, ComponentModel.ListSortDirection.Ascending)

        ' UnitCount is the highest row number and serves as the upper bound of the temporary
        ' arrays.
        Dim UnitCount As Integer = DGVUnits.Rows.Count - 1
        Dim i As Integer
        Dim IndexValue(UnitCount)
        Dim EditPhonesTemp(27, UnitCount)
        Dim NewSecurityTemp(UnitCount)
        Dim ErrorPhonesTemp(5, UnitCount)

        'Step one - save the index order of the sorted rows
        'Step two - Copy the contents from EditPhones and NewSecurity to EditPhonesTemp() and NewSecurityTemp() based on ordering
        'Step three - overwrite EditPhones() and NewSecurity() with the sorted contents.
        'Step four - Redisplay the data through Load_Names().

        'Step one:
        i = 0
        ' After this loop, IndexValue(i) is the array column of the unit now shown in row i.
        For Each row As DataGridViewRow In DGVUnits.Rows
            IndexValue(i) = row.Cells("Index").Value
            i = i + 1
        Next
        'First loop fills in the EditPhonesTemp and NewSecurityTemp arrays.
        For i = 0 To UnitCount
            Dim j As Integer
            For j = 0 To 27
                ' Values are gathered into temporary arrays because moving columns in place would
                ' overwrite units not yet read. For example, names C, A, B in columns 0, 1, 2 sort
                ' to rows A, B, C, giving IndexValue {1, 2, 0}, so temp column 0 receives old
                ' column 1.
                EditPhonesTemp(j, i) = EditPhones(j, IndexValue(i))
            Next
            'ErrorPhones
            For j = 0 To 5
                ErrorPhonesTemp(j, i) = ErrorPhones(j, IndexValue(i))
            Next
            NewSecurityTemp(i) = NewSecurity(IndexValue(i))
        Next
        'Second loop - overwrite then redisplay.
        For i = 0 To UnitCount
            Dim j As Integer
            For j = 0 To 27
                ' Writing back turns array order into sorted order. Load_Names then re-adds rows
                ' with Index 0, 1, 2 in that order, so Index and row number agree again.
                EditPhones(j, i) = EditPhonesTemp(j, i)
            Next
            'ErrorPhones
            For j = 0 To 5
                ErrorPhones(j, i) = ErrorPhonesTemp(j, i)
            Next
            NewSecurity(i) = NewSecurityTemp(i)
        Next
        ' Called without an index, so the first row is selected after sorting.
        Load_Names()
    End Sub

    Private Sub cmdViewErrors_Click(sender As Object, e As EventArgs) Handles cmdViewErrors.Click
        'Alert user to errors and screen where the errors are concentrated.  Should help limit the frustration.
        Dim i As Integer
        Dim MsgOut As String = "The following units have errors:" & vbCr
        ' Counts every unit with at least one flag, but only the first 20 such units are written
        ' into the message.
        Dim halter As Integer = 0
        For i = 0 To ErrorPhones.GetLength(1) - 1
            Application.DoEvents()
            ' A unit is listed when any of its six flags is set. This includes flag 5, which on
            ' its own never enables this button.
            If ErrorPhones(0, i) Or ErrorPhones(1, i) Or ErrorPhones(2, i) Or ErrorPhones(3, i) Or ErrorPhones(4, i) Or ErrorPhones(5, i) Then
                If halter < 20 Then
                    ' Each listed unit shows its stored name followed by one note per set flag,
                    ' for example "North: (Phone Number Blank) (ID Code Blank or Too Long)".
                    MsgOut += vbCr & EditPhones(0, i) & ":"
                    If ErrorPhones(0, i) Then MsgOut += " (Name Blank)"
                    If ErrorPhones(1, i) Then MsgOut += " (Phone Number Blank)"
                    If ErrorPhones(2, i) Then MsgOut += " (Security Code Length)"
                    If ErrorPhones(3, i) Then MsgOut += " (New Security Code Length)"
                    If ErrorPhones(4, i) Then MsgOut += " (ID Code Blank or Too Long)"
                    If ErrorPhones(5, i) Then MsgOut += " (Calling Parameters)"
                End If
                halter += 1
            End If
        Next
        ' For example, 25 flagged units list 20 and add "25 errors found". With exactly 20, all
        ' are listed and no note is added.
        If halter > 20 Then MsgOut += vbCr & vbCr & "First 20 errors shown only, " & halter.ToString & " errors found."
        MsgOut += vbCr & vbCr & "Correct errors and then click Save to refresh list."
        MsgBox(MsgOut, vbCritical, "Unit Errors")

    End Sub

    'Save button.
    'Copy all the data in EditPhones() to Main.Phones().  Save any changes to file.
    'Then refresh the displayed unit names by calling Load_Names()
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim i As Integer
        Dim j As Integer

        ' Main's arrays are recreated at the edited size and overwritten field by field, so Main
        ' and the edit copy hold the same values once the copy ends.
        ReDim Main.phones(27, EditPhones.GetUpperBound(1))
        ReDim Main.newsecurity(EditPhones.GetUpperBound(1))
        For i = 0 To EditPhones.GetUpperBound(1)
            Application.DoEvents()
            For j = 0 To EditPhones.GetUpperBound(0)
                Application.DoEvents()
                ' Field 27 is cleaned in EditPhones itself before it is copied, so both arrays get
                ' the cleaned text. For example, " one, two,, " is trimmed to "one, two,," and
                ' then loses both trailing commas. In "one, ," the space left before the final
                ' comma stops the loop after one pass, leaving "one, ".
                If j = 27 Then
                    'Contains emails list from text box.  Check for any extra commas.
                    EditPhones(j, i) = Trim(EditPhones(j, i))
                    While Strings.Right(EditPhones(j, i), 1) = ","
                        EditPhones(j, i) = Strings.Left(EditPhones(j, i), Len(EditPhones(j, i)) - 1)
                    End While
                End If
                Main.phones(j, i) = EditPhones(j, i)
            Next
            Main.newsecurity(i) = NewSecurity(i)
        Next
        Main.Save_Phones()
        Main.Load_Phones()
        Main.Load_Names()
        ' Load_Names only ever sets flags, so all of them are cleared here to let it recompute
        ' them from the saved data. This is why the errors message asks the user to click Save to
        ' refresh the list.
        For i = 0 To EditPhones.GetUpperBound(1)
            Application.DoEvents()
            For j = 0 To 5
                Application.DoEvents()
                ErrorPhones(j, i) = False
            Next
        Next
        ' An empty grid has no current row to read. Otherwise the current unit stays selected
        ' after the reload, because its Index equals its row number.
        If DGVUnits.RowCount = 0 Then
            Load_Names()
        Else
            Load_Names(DGVUnits.CurrentRow.Cells("Index").Value)
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Closing goes through Setup_FormClosing, so the errors prompt and the unsaved-changes
        ' prompt apply here too.
        Me.Close()
    End Sub

    ''' <summary>
    ''' index is the row to select after rebuilding and defaults to 0. A value at or beyond the row
    ''' count selects nothing.
    ''' </summary>
    Private Sub Load_Names(Optional index As Integer = 0)
        'Puts the Unit Name into the list of units.
        Dim i As Integer
        Dim j As Integer

        ' The table is emptied and View Errors disabled first. The loop below re-enables the
        ' button from the current flags.
        UnitsTable.Clear()
        cmdViewErrors.Enabled = False
        'Instead of the two-dimensional array, compile into a single dimensional array
        'for display in the DataGridView, then drop the array into the table.

        Dim NoUnits As Boolean = True
        ' NoUnits stays True only when every field of column 0 is Nothing or empty.
        For i = 0 To 27
            If Not (String.IsNullOrEmpty(EditPhones(i, 0))) Then NoUnits = False
        Next
        If (EditPhones.GetLength(1) = 1) And NoUnits Then
            ' A single empty column is the placeholder meaning "no units". Every editor is blanked
            ' and the method returns with an empty table, so the grid has no rows. Blanking the
            ' editors fires their change handlers, which write nothing because no row is selected.
            txtName.Text = String.Empty
            txtPhoneNo.Text = String.Empty
            txtSecurityCode.Text = String.Empty
            txtNewSecurityCode.Text = String.Empty
            txtID1.Text = String.Empty
            txtPhone1.Text = String.Empty
            txtPhone2.Text = String.Empty
            txtPhone3.Text = String.Empty
            txtPhone4.Text = String.Empty
            txtPhone5.Text = String.Empty
            txtPhone6.Text = String.Empty
            txtPhone7.Text = String.Empty
            txtPhone8.Text = String.Empty
            txtCSRecv.Text = String.Empty
            txtCSID1.Text = String.Empty
            txtCSID2.Text = String.Empty
            txtCSVoice.Text = String.Empty
            cmbTalkListen.SelectedIndex = -1
            cmbCallLength.SelectedIndex = -1
            cmbSilence.SelectedIndex = -1
            cmbRNA.SelectedIndex = -1
            cmbPanasonic.SelectedIndex = -1
            cmbBusy.SelectedIndex = -1
            cmbPulseDial.SelectedIndex = -1
            cmbLapCounter.SelectedIndex = -1
            cmbAnncDelay.SelectedIndex = -1
            cmbRepeatAnnc.SelectedIndex = -1
            cmbHangUponDialTone.SelectedIndex = -1
            txtEmails.Text = String.Empty
            Exit Sub
        End If

        ' Past the empty placeholder, every unit is listed, one with a blank name too.
        If EditPhones.GetLength(1) > 1 Or Not NoUnits Then
            ' UnitDetails is reused for every row. Rows.Add copies its values, so filling it for
            ' the next unit leaves the rows already added unchanged.
            Dim UnitDetails(3)
            For j = 0 To EditPhones.GetLength(1) - 1
                'UnitName
                'ID Number
                'Phone Number

                'Check for error conditions.  Warn the user when a condition exists. 
                'Highest level is to set a flag for the units list.

                'Unit name is blank
                Dim ThisName As String = "(Error - Name Blank)"
                ' A blank name, ID or phone is shown in the grid as error text, while the array
                ' keeps the blank and the matching flag is set.
                If Not (String.IsNullOrEmpty(EditPhones(0, j))) Then
                    ThisName = EditPhones(0, j)
                Else
                    ErrorPhones(0, j) = True
                End If
                UnitDetails(0) = ThisName

                ' A blank ID sets flag 4, the same flag set below for an ID over 16 characters.
                Dim ThisID As String = "(Error - ID Number Blank)"
                If Not (String.IsNullOrEmpty(EditPhones(3, j))) Then
                    ThisID = EditPhones(3, j)
                Else
                    ErrorPhones(4, j) = True
                End If
                UnitDetails(1) = ThisID

                Dim ThisPhone As String = "(Error - Phone Number Blank)"
                If Not (String.IsNullOrEmpty(EditPhones(1, j))) Then
                    ThisPhone = EditPhones(1, j)
                Else
                    ErrorPhones(1, j) = True
                End If
                UnitDetails(2) = ThisPhone
                ' Column number j becomes the hidden Index, which ties row j to array column j.
                UnitDetails(3) = j

                UnitsTable.Rows.Add(UnitDetails)

                ' Lengths are counted in characters. "123456" passes, while "12345" or "1234567"
                ' sets flag 2, and a blank code is allowed. OrElse keeps a Nothing value from
                ' reaching ToString.
                If Not (String.IsNullOrEmpty(EditPhones(2, j)) OrElse EditPhones(2, j).ToString.Length = 6) Then
                    'If the security condition is not blank or six digits long (expected), then flag it.
                    ErrorPhones(2, j) = True
                End If
                ' Here too, OrElse stops ToString being called on a Nothing entry in NewSecurity.
                If Not (String.IsNullOrEmpty(NewSecurity(j)) OrElse NewSecurity(j).ToString.Length = 6) Then
                    'If the new security condition is not blank or six digits long (expected), then flag it.
                    ErrorPhones(3, j) = True
                End If
                ' For example, a 16-character ID passes and a 17-character ID sets flag 4.
                If Not (String.IsNullOrEmpty(EditPhones(3, j)) OrElse EditPhones(3, j).ToString.Length <= 16) Then
                    'If the ID condition is not blank or 16 digits or less, then flag it.
                    ErrorPhones(4, j) = True
                End If

                ' Flag 5 is set when any of the eleven call parameters in fields 15 to 25 is
                ' Nothing or empty. Fields 26 and 27 are not checked.
                Dim flag As Boolean = False
                For i = 15 To 25
                    If String.IsNullOrEmpty(EditPhones(i, j)) Then flag = True
                Next
                If flag Then ErrorPhones(5, j) = True

                ' Only flags 0 to 4 enable View Errors. A unit whose only flag is 5 leaves the
                ' button disabled, so leaving the form then shows no errors prompt.
                For i = 0 To 4
                    If ErrorPhones(i, j) Then cmdViewErrors.Enabled = True
                Next
            Next

            ' Main.sys(3) decides which of the three text columns are visible. The current cell
            ' goes on the first visible column of row index, since the grid refuses a hidden cell
            ' as the current cell. Any other value of Main.sys(3) changes no visibility and
            ' selects nothing.
            If Main.sys(3) = "Unit Name" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = False
                If DGVUnits.Rows.Count > index Then
                    'Potential Error:  What if more than one unit has the same name?
                    DGVUnits.CurrentCell = DGVUnits(0, index)
                    ' Called directly so the editors are filled from this unit, whether or not
                    ' setting CurrentCell raised SelectionChanged.
                    DGVUnits_SelChange_Routine()
                End If
            ElseIf Main.sys(3) = "ID Number" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = False
                If DGVUnits.Rows.Count > index Then
                    'Potential Error:  What if more than one unit has the same name?
                    DGVUnits.CurrentCell = DGVUnits(1, index)
                    DGVUnits_SelChange_Routine()
                End If
            ElseIf Main.sys(3) = "Phone Number" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = True
                If DGVUnits.Rows.Count > index Then
                    'Potential Error:  What if more than one unit has the same name?
                    DGVUnits.CurrentCell = DGVUnits(2, index)
                    DGVUnits_SelChange_Routine()
                End If
            ElseIf Main.sys(3) = "Name + ID" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = False
                If DGVUnits.Rows.Count > index Then
                    'Potential Error:  What if more than one unit has the same name?
                    DGVUnits.CurrentCell = DGVUnits(0, index)
                    DGVUnits_SelChange_Routine()
                End If
            ElseIf Main.sys(3) = "Name + Phone" Then
                DGVUnits.Columns(0).Visible = True
                DGVUnits.Columns(1).Visible = False
                DGVUnits.Columns(2).Visible = True
                If DGVUnits.Rows.Count > index Then
                    'Potential Error:  What if more than one unit has the same name?
                    DGVUnits.CurrentCell = DGVUnits(0, index)
                    DGVUnits_SelChange_Routine()
                End If
            ElseIf Main.sys(3) = "ID + Phone" Then
                DGVUnits.Columns(0).Visible = False
                DGVUnits.Columns(1).Visible = True
                DGVUnits.Columns(2).Visible = True
                If DGVUnits.Rows.Count > index Then
                    'Potential Error:  What if more than one unit has the same name?
                    DGVUnits.CurrentCell = DGVUnits(1, index)
                    DGVUnits_SelChange_Routine()
                End If
            End If
        Else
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
    End Sub

    'Events for unit name, details below
    Private Sub TabControl1_Deselecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Deselecting
        ' Checks run only when leaving the first tab. The codes are read from the text boxes
        ' because their Leave handlers may not yet have stored them.
        If TabControl1.SelectedIndex = 0 Then
            'Check current homepage for errors, not allowed to leave if errors present.
            If (txtSecurityCode.TextLength <> 0) And (txtSecurityCode.TextLength <> 6) Then
                'Text length cannot be >0 and not equal 6.
                e.Cancel = True
                txtSecurityCode.Focus()
                Exit Sub
            End If
            If (txtNewSecurityCode.TextLength <> 0) And (txtNewSecurityCode.TextLength <> 6) Then
                'Text length cannot be >0 and not equal 6.
                e.Cancel = True
                txtNewSecurityCode.Focus()
                Exit Sub
            End If
            If (txtNameTouch = True) Then
                'txtName hasn't been handled, we can't change tabs.
                e.Cancel = True
            End If
        Else
            Exit Sub 'Error conditions can be handled in other tabs.
        End If
    End Sub

    Private Sub txtName_Enter(sender As Object, e As EventArgs) Handles txtName.Enter
        ' Marks the name as being edited. txtName_Leave clears the mark, and
        ' TabControl1_Deselecting checks it.
        txtNameTouch = True
    End Sub

    Private Sub txtName_Leave(sender As Object, e As EventArgs) Handles txtName.Leave
        ' With a row selected, the name goes into the array and straight into the grid cell
        ' without rebuilding the table. A blank name is stored as the text "(Error - Name Blank)".
        ' The array entry is then no longer blank, so Load_Names will not set flag 0 for it.
        If DGVUnits.SelectedRows.Count > 0 Then
            Dim NewCurrent As Integer = DGVUnits.CurrentRow.Cells("Index").Value
            If txtName.TextLength = 0 Then
                'If the name is left blank, and unit is not NEW UNIT, warn the user and replace with (Error - Name Blank)
                EditPhones(0, NewCurrent) = "(Error - Name Blank)"
                DGVUnits.CurrentRow.Cells("Unit Name").Value = EditPhones(0, NewCurrent)
                txtNameTouch = False
            Else
                'If the name isn't blank, and unit is not NEW UNIT, update name.
                EditPhones(0, NewCurrent) = txtName.Text
                DGVUnits.CurrentRow.Cells("Unit Name").Value = EditPhones(0, NewCurrent)
                txtNameTouch = False
            End If
        ElseIf (EditPhones.GetLength(1) = 1) And EditPhones(0, 0) = "" And EditPhones(1, 0) = "" Then
            ' With no selection and only the empty placeholder, typing a name turns the
            ' placeholder into the first unit with default call parameters, and Load_Names then
            ' selects it. These defaults differ from cmdAdd's: field 24 gets "Cont" instead of
            ' "1", and field 27 is left as it is. In any other no-selection case txtNameTouch
            ' stays True, which keeps the first tab from being left.
            If txtName.TextLength = 0 Then
                txtNameTouch = False
            Else
                'Only add a new column if necessary
                EditPhones(0, 0) = txtName.Text
                txtNameTouch = False
                EditPhones(15, 0) = ".2 sec"
                EditPhones(16, 0) = "3 min"
                EditPhones(17, 0) = "40 sec"
                EditPhones(18, 0) = "7"
                EditPhones(19, 0) = "Disabled"
                EditPhones(20, 0) = "Enabled"
                EditPhones(21, 0) = "10 PPS"
                EditPhones(22, 0) = "Disabled"
                EditPhones(23, 0) = "Auto"
                EditPhones(24, 0) = "Cont"
                EditPhones(25, 0) = "Enabled"
                EditPhones(26, 0) = "True"

                Load_Names(EditPhones.GetLength(1) - 1)
            End If
        End If
    End Sub

    Private Sub txtPhoneNo_TextChanged(sender As Object, e As EventArgs) Handles txtPhoneNo.TextChanged
        ' Stores every keystroke into field 1 of the current unit. Nothing is written without a
        ' selected row, which is the same guard every field handler below uses.
        If DGVUnits.SelectedRows.Count > 0 Then EditPhones(1, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhoneNo.Text
    End Sub

    Private Sub txtSecurityCode_TextChanged(sender As Object, e As EventArgs) Handles txtSecurityCode.TextChanged
        ' Highlights a code of 1 to 5 characters. Nothing is stored here; the code is stored only
        ' by the Leave handler.
        If (txtSecurityCode.TextLength > 0) And (txtSecurityCode.TextLength < 6) Then
            txtSecurityCode.BackColor = Color.Yellow
            lblSecurityShort.Visible = True
        Else
            txtSecurityCode.BackColor = SystemColors.Window
            lblSecurityShort.Visible = False
        End If
    End Sub

    Private Sub txtSecurityCode_Leave(sender As Object, e As EventArgs) Handles txtSecurityCode.Leave
        ' A blank code is stored. A code of 1 to 5 characters is rejected with a message, the
        ' array keeps its previous value and focus returns to the box. A code of six or more
        ' characters is stored.
        If txtSecurityCode.TextLength = 0 Then
            If DGVUnits.SelectedRows.Count > 0 Then EditPhones(2, DGVUnits.CurrentRow.Cells("Index").Value) = txtSecurityCode.Text
            txtSecurityCode.BackColor = SystemColors.Window
            lblSecurityShort.Visible = False
        ElseIf txtSecurityCode.TextLength < 6 Then
            MsgBox("Security code must be six digits long or blank")
            txtSecurityCode.BackColor = Color.Yellow
            lblSecurityShort.Visible = True
            txtSecurityCode.Focus()
        Else
            If DGVUnits.SelectedRows.Count > 0 Then EditPhones(2, DGVUnits.CurrentRow.Cells("Index").Value) = txtSecurityCode.Text
            txtSecurityCode.BackColor = SystemColors.Window
            lblSecurityShort.Visible = False
        End If
    End Sub

    Private Sub txtNewSecurityCode_TextChanged(sender As Object, e As EventArgs) Handles txtNewSecurityCode.TextChanged
        ' Highlights 1 to 5 characters while typing, the same as for the current security code.
        If (txtNewSecurityCode.TextLength > 0) And (txtNewSecurityCode.TextLength < 6) Then
            txtNewSecurityCode.BackColor = Color.Yellow
            lblNewSecurityShort.Visible = True
        Else
            txtNewSecurityCode.BackColor = SystemColors.Window
            lblNewSecurityShort.Visible = False
        End If
    End Sub

    Private Sub txtNewSecurityCode_Leave(sender As Object, e As EventArgs) Handles txtNewSecurityCode.Leave
        ' Unlike the Leave handler for the current code, any length other than 0 or 6 is rejected
        ' here, so 7 characters are refused. Accepted values go into NewSecurity rather than
        ' EditPhones.
        If txtNewSecurityCode.TextLength = 0 Then
            If DGVUnits.SelectedRows.Count > 0 Then NewSecurity(DGVUnits.CurrentRow.Cells("Index").Value) = txtNewSecurityCode.Text
            txtNewSecurityCode.BackColor = SystemColors.Window
            lblNewSecurityShort.Visible = False
        ElseIf txtNewSecurityCode.TextLength <> 6 Then
            MsgBox("New Security code must be six digits long or blank")
            txtNewSecurityCode.BackColor = Color.Yellow
            lblNewSecurityShort.Visible = True
            txtNewSecurityCode.Focus()
        Else
            If DGVUnits.SelectedRows.Count > 0 Then NewSecurity(DGVUnits.CurrentRow.Cells("Index").Value) = txtNewSecurityCode.Text
            txtNewSecurityCode.BackColor = SystemColors.Window
            lblNewSecurityShort.Visible = False
        End If
    End Sub

    Private Sub txtID1_TextChanged(sender As Object, e As EventArgs) Handles txtID1.TextChanged
        ' More than 16 characters is highlighted but still accepted.
        If txtID1.TextLength > 16 Then
            txtID1.BackColor = Color.Yellow
            lblID1Long.Visible = True
        Else
            txtID1.BackColor = SystemColors.Window
            lblID1Long.Visible = False
        End If
    End Sub

    Private Sub txtID1_Leave(sender As Object, e As EventArgs) Handles txtID1.Leave
        ' The ID is stored before the length check, so an over-long ID is kept and left for
        ' Load_Names to flag as 4. txtCSID1_Leave also writes field 3, so the box that loses focus
        ' last decides its value.
        If DGVUnits.SelectedRows.Count > 0 Then EditPhones(3, DGVUnits.CurrentRow.Cells("Index").Value) = txtID1.Text
        If txtID1.TextLength > 16 Then
            MsgBox("ID must be 16 digits or fewer for automatic polling")
            txtID1.BackColor = Color.Yellow
            lblID1Long.Visible = True
            Exit Sub
        Else
            txtID1.BackColor = SystemColors.Window
            lblID1Long.Visible = False
        End If
    End Sub

    Private Sub chkDiag_CheckedChanged(sender As Object, e As EventArgs) Handles chkDiag.CheckedChanged
        ' Stores the Boolean itself. DGVUnits_SelChange_Routine reads it back with
        ' Convert.ToBoolean, which also accepts the string "True" written as a default.
        If DGVUnits.SelectedRows.Count > 0 Then EditPhones(26, DGVUnits.CurrentRow.Cells("Index").Value) = chkDiag.Checked
    End Sub

    'Call button phone numbers, details below
    Private Sub txtPhone1_TextChanged(sender As Object, e As EventArgs) Handles txtPhone1.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            ' The call button boxes map to fields out of order: txtPhone1 to txtPhone5 use fields
            ' 5 to 9, and txtPhone6 to txtPhone8 use fields 12 to 14.
            EditPhones(5, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone1.Text
        End If
    End Sub

    Private Sub txtPhone2_TextChanged(sender As Object, e As EventArgs) Handles txtPhone2.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(6, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone2.Text
        End If
    End Sub

    Private Sub txtPhone3_TextChanged(sender As Object, e As EventArgs) Handles txtPhone3.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(7, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone3.Text
        End If
    End Sub

    Private Sub txtPhone4_TextChanged(sender As Object, e As EventArgs) Handles txtPhone4.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(8, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone4.Text
        End If
    End Sub

    Private Sub txtPhone5_TextChanged(sender As Object, e As EventArgs) Handles txtPhone5.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(9, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone5.Text
        End If
    End Sub

    'Info Button
    Private Sub txtPhone6_TextChanged(sender As Object, e As EventArgs) Handles txtPhone6.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(12, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone6.Text
        End If
    End Sub

    Private Sub txtPhone7_TextChanged(sender As Object, e As EventArgs) Handles txtPhone7.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(13, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone7.Text
        End If
    End Sub

    Private Sub txtPhone8_TextChanged(sender As Object, e As EventArgs) Handles txtPhone8.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(14, DGVUnits.CurrentRow.Cells("Index").Value) = txtPhone8.Text
        End If
    End Sub

    'Central Station
    Private Sub txtCSRecv_TextChanged(sender As Object, e As EventArgs) Handles txtCSRecv.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            ' The central station boxes use field 10 for the receiver, 11 for voice and 4 for the
            ' second ID. The first ID box shares field 3 with txtID1.
            EditPhones(10, DGVUnits.CurrentRow.Cells("Index").Value) = txtCSRecv.Text
        End If
    End Sub

    Private Sub txtCSID1_TextChanged(sender As Object, e As EventArgs) Handles txtCSID1.TextChanged
        If txtCSID1.TextLength > 16 Then
            txtCSID1.BackColor = Color.Yellow
            lblCSID1Long.Visible = True
        Else
            txtCSID1.BackColor = SystemColors.Window
            lblCSID1Long.Visible = False
        End If
    End Sub

    Private Sub txtCSID1_Leave(sender As Object, e As EventArgs) Handles txtCSID1.Leave
        If DGVUnits.SelectedRows.Count > 0 Then
            ' Writes the same field 3 as txtID1_Leave, and stores the value even when it is too
            ' long.
            EditPhones(3, DGVUnits.CurrentRow.Cells("Index").Value) = txtCSID1.Text
        End If
        If txtCSID1.TextLength > 16 Then
            MsgBox("ID must be 16 digits or fewer for automatic polling")
            txtCSID1.BackColor = Color.Yellow
            lblCSID1Long.Visible = True
            Exit Sub
        Else
            txtCSID1.BackColor = SystemColors.Window
            lblCSID1Long.Visible = False
        End If
    End Sub

    Private Sub txtCSID2_TextChanged(sender As Object, e As EventArgs) Handles txtCSID2.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(4, DGVUnits.CurrentRow.Cells("Index").Value) = txtCSID2.Text
        End If
    End Sub

    Private Sub txtCSVoice_TextChanged(sender As Object, e As EventArgs) Handles txtCSVoice.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(11, DGVUnits.CurrentRow.Cells("Index").Value) = txtCSVoice.Text
        End If
    End Sub

    'Call parameters
    Private Sub cmbTalkListen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTalkListen.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            ' SelectedItem is Nothing when the selection is cleared, so clearing a combo blanks
            ' its field, which Load_Names then counts toward flag 5. Fields 15 to 25 follow the
            ' combos in the order shown.
            EditPhones(15, DGVUnits.CurrentRow.Cells("Index").Value) = cmbTalkListen.SelectedItem
        End If
    End Sub

    Private Sub cmbCallLength_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCallLength.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(16, DGVUnits.CurrentRow.Cells("Index").Value) = cmbCallLength.SelectedItem
        End If
    End Sub

    Private Sub cmbSilence_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSilence.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(17, DGVUnits.CurrentRow.Cells("Index").Value) = cmbSilence.SelectedItem
        End If
    End Sub

    Private Sub cmbRNA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRNA.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(18, DGVUnits.CurrentRow.Cells("Index").Value) = cmbRNA.SelectedItem
        End If
    End Sub

    Private Sub cmbPanasonic_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPanasonic.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(19, DGVUnits.CurrentRow.Cells("Index").Value) = cmbPanasonic.SelectedItem
        End If
    End Sub

    Private Sub cmbBusy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBusy.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(20, DGVUnits.CurrentRow.Cells("Index").Value) = cmbBusy.SelectedItem
        End If
    End Sub

    Private Sub cmbPulseDial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPulseDial.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(21, DGVUnits.CurrentRow.Cells("Index").Value) = cmbPulseDial.SelectedItem
        End If
    End Sub

    Private Sub cmbLapCounter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLapCounter.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(22, DGVUnits.CurrentRow.Cells("Index").Value) = cmbLapCounter.SelectedItem
        End If
    End Sub

    Private Sub cmbAnncDelay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAnncDelay.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(23, DGVUnits.CurrentRow.Cells("Index").Value) = cmbAnncDelay.SelectedItem
        End If
    End Sub

    Private Sub cmbRepeatAnnc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRepeatAnnc.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(24, DGVUnits.CurrentRow.Cells("Index").Value) = cmbRepeatAnnc.SelectedItem
        End If
    End Sub

    Private Sub cmbHangUponDialTone_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHangUponDialTone.SelectedIndexChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            EditPhones(25, DGVUnits.CurrentRow.Cells("Index").Value) = cmbHangUponDialTone.SelectedItem
        End If
    End Sub

    'Email list
    Private Sub txtEmails_TextChanged(sender As Object, e As EventArgs) Handles txtEmails.TextChanged
        If DGVUnits.SelectedRows.Count > 0 Then
            ' The raw text is kept here. Trimming and removal of trailing commas happen only in
            ' cmdSave_Click.
            EditPhones(27, DGVUnits.CurrentRow.Cells("Index").Value) = txtEmails.Text
        End If
    End Sub

    Private Sub Setup_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' Opens a compiled help file from the application's folder at this window's topic. Setting
        ' Handled ends further help processing.
        System.Windows.Forms.Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\E1600Polling.chm", "E1600Polling-UnitSetup.htm")
        hlpevent.Handled = True
    End Sub

    Private Sub DGVUnits_SelectionChanged(sender As Object, e As EventArgs) Handles DGVUnits.SelectionChanged
        ' Load_Names also calls the same routine after it sets the current cell.
        DGVUnits_SelChange_Routine()
    End Sub

    Private Sub DGVUnits_SelChange_Routine()
        ' Fills every editor from the unit whose Index is in the current row. Any assignment that
        ' changes a control raises its change handler, which writes the value back into this same
        ' unit, because CurrentRow already points at it.
        If DGVUnits.SelectedRows.Count > 0 Then
            'This is a hacked-together subroutine to handle both the row change handler and the Load_Names() procedure call
            Dim NewCurrent As Integer = DGVUnits.CurrentRow.Cells("Index").Value
            txtName.Text = EditPhones(0, NewCurrent)
            txtPhoneNo.Text = EditPhones(1, NewCurrent)
            txtSecurityCode.Text = EditPhones(2, NewCurrent)
            'Set formatting based on if SecurityCode is six digits long
            If (txtSecurityCode.TextLength > 0) And (Not txtSecurityCode.TextLength = 6) Then
                'Text length cannot be >0 and not equal 6.
                txtSecurityCode.BackColor = Color.Yellow
                lblSecurityShort.Visible = True
            Else
                txtSecurityCode.BackColor = SystemColors.Window
                lblSecurityShort.Visible = False
            End If
            txtNewSecurityCode.Text = NewSecurity(NewCurrent)
            'Set formatting based on if NewSecurityCode is six digits long
            If (txtNewSecurityCode.TextLength > 0) And (Not txtNewSecurityCode.TextLength = 6) Then
                'Text length cannot be >0 and not equal 6.
                txtNewSecurityCode.BackColor = Color.Yellow
                lblNewSecurityShort.Visible = True
            Else
                txtNewSecurityCode.BackColor = SystemColors.Window
                lblNewSecurityShort.Visible = False
            End If
            txtID1.Text = EditPhones(3, NewCurrent)
            'Set formatting based on if ID is too long
            If txtID1.TextLength > 16 Then
                txtID1.BackColor = Color.Yellow
                lblID1Long.Visible = True
            Else
                txtID1.BackColor = SystemColors.Window
                lblID1Long.Visible = False
            End If

            Try
                ' Field 26 may hold a Boolean or a string. Text that is not a recognized Boolean
                ' value throws, and the box is then unchecked.
                chkDiag.Checked = Convert.ToBoolean(EditPhones(26, NewCurrent))
            Catch ex As Exception
                chkDiag.Checked = False
            End Try
            ' txtCSID1 also shows field 3, so both ID boxes start with the same value.
            txtCSID1.Text = EditPhones(3, NewCurrent)
            txtCSID2.Text = EditPhones(4, NewCurrent)
            txtPhone1.Text = EditPhones(5, NewCurrent)
            txtPhone2.Text = EditPhones(6, NewCurrent)
            txtPhone3.Text = EditPhones(7, NewCurrent)
            txtPhone4.Text = EditPhones(8, NewCurrent)
            txtPhone5.Text = EditPhones(9, NewCurrent)
            txtCSRecv.Text = EditPhones(10, NewCurrent)
            txtCSVoice.Text = EditPhones(11, NewCurrent)
            txtPhone6.Text = EditPhones(12, NewCurrent)
            txtPhone7.Text = EditPhones(13, NewCurrent)
            txtPhone8.Text = EditPhones(14, NewCurrent)
            txtEmails.Text = EditPhones(27, NewCurrent)

            ' A stored parameter is kept only if the combo's list contains it. Otherwise the field
            ' is emptied and the combo cleared, so an unknown value is lost from the edit copy and
            ' later counts toward flag 5. The same rule applies to each combo below.
            If Not String.IsNullOrEmpty(EditPhones(15, NewCurrent)) Then
                If cmbTalkListen.Items.Contains(EditPhones(15, NewCurrent)) Then
                    cmbTalkListen.SelectedItem = EditPhones(15, NewCurrent)
                Else
                    EditPhones(15, NewCurrent) = String.Empty
                    cmbTalkListen.SelectedIndex = -1
                End If
            Else
                cmbTalkListen.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(16, NewCurrent)) Then
                If cmbCallLength.Items.Contains(EditPhones(16, NewCurrent)) Then
                    cmbCallLength.SelectedItem = EditPhones(16, NewCurrent)
                Else
                    cmbCallLength.SelectedIndex = -1
                    EditPhones(16, NewCurrent) = String.Empty
                End If
            Else
                cmbCallLength.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(17, NewCurrent)) Then
                If cmbSilence.Items.Contains(EditPhones(17, NewCurrent)) Then
                    cmbSilence.SelectedItem = EditPhones(17, NewCurrent)
                Else
                    cmbSilence.SelectedIndex = -1
                    EditPhones(17, NewCurrent) = String.Empty
                End If
            Else
                cmbSilence.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(18, NewCurrent)) Then
                If cmbRNA.Items.Contains(EditPhones(18, NewCurrent)) Then
                    cmbRNA.SelectedItem = EditPhones(18, NewCurrent)
                Else
                    cmbRNA.SelectedIndex = -1
                    EditPhones(18, NewCurrent) = String.Empty
                End If
            Else
                cmbRNA.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(19, NewCurrent)) Then
                If cmbPanasonic.Items.Contains(EditPhones(19, NewCurrent)) Then
                    cmbPanasonic.SelectedItem = EditPhones(19, NewCurrent)
                Else
                    cmbPanasonic.SelectedIndex = -1
                    EditPhones(19, NewCurrent) = String.Empty
                End If
            Else
                cmbPanasonic.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(20, NewCurrent)) Then
                If cmbBusy.Items.Contains(EditPhones(20, NewCurrent)) Then
                    cmbBusy.SelectedItem = EditPhones(20, NewCurrent)
                Else
                    cmbBusy.SelectedIndex = -1
                    EditPhones(20, NewCurrent) = String.Empty
                End If
            Else
                cmbBusy.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(21, NewCurrent)) Then
                If cmbPulseDial.Items.Contains(EditPhones(21, NewCurrent)) Then
                    cmbPulseDial.SelectedItem = EditPhones(21, NewCurrent)
                Else
                    cmbPulseDial.SelectedIndex = -1
                    EditPhones(21, NewCurrent) = String.Empty
                End If
            Else
                cmbPulseDial.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(22, NewCurrent)) Then
                If cmbLapCounter.Items.Contains(EditPhones(22, NewCurrent)) Then
                    cmbLapCounter.SelectedItem = EditPhones(22, NewCurrent)
                Else
                    cmbLapCounter.SelectedIndex = -1
                    EditPhones(22, NewCurrent) = String.Empty
                End If
            Else
                cmbLapCounter.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(23, NewCurrent)) Then
                If cmbAnncDelay.Items.Contains(EditPhones(23, NewCurrent)) Then
                    cmbAnncDelay.SelectedItem = EditPhones(23, NewCurrent)
                Else
                    cmbAnncDelay.SelectedIndex = -1
                    EditPhones(23, NewCurrent) = String.Empty
                End If
            Else
                cmbAnncDelay.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(24, NewCurrent)) Then
                If cmbRepeatAnnc.Items.Contains(EditPhones(24, NewCurrent)) Then
                    cmbRepeatAnnc.SelectedItem = EditPhones(24, NewCurrent)
                Else
                    cmbRepeatAnnc.SelectedIndex = -1
                    EditPhones(24, NewCurrent) = String.Empty
                End If
            Else
                cmbRepeatAnnc.SelectedIndex = -1
            End If

            If Not String.IsNullOrEmpty(EditPhones(25, NewCurrent)) Then
                If cmbHangUponDialTone.Items.Contains(EditPhones(25, NewCurrent)) Then
                    cmbHangUponDialTone.SelectedItem = EditPhones(25, NewCurrent)
                Else
                    cmbHangUponDialTone.SelectedIndex = -1
                    EditPhones(25, NewCurrent) = String.Empty
                End If
            Else
                cmbHangUponDialTone.SelectedIndex = -1
            End If

            If Not DGVUnits.CurrentRow.Displayed Then
                'If the newly selected row is not visible or displayed, set the current row to the top of the grid.
                'If the newly selected row is visible or displayed on the screen, don't re-position the grid.
                DGVUnits.FirstDisplayedScrollingRowIndex = DGVUnits.CurrentRow.Index
            End If
        End If
    End Sub
End Class
