Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Reads a unit file in the layout File > Export writes: a header line, then one unit a line with
''' 28 fields, comma-separated (.csv, a field with a comma in quotes) or tab-delimited. The file
''' replaces the unit list; a file that is not a unit file is refused and the list stays.
''' </summary>
Public Class Import

    Private Sub Import_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Main.importing = False
    End Sub

    Private Sub cmdBrowse_Click(sender As Object, e As EventArgs) Handles cmdBrowse.Click
        Dim open As New OpenFileDialog()

        open.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        open.Filter = "Comma Separated Variable file (*.csv)|*.csv|Tab Delimited Text file (*.txt)|*.txt"
        open.FilterIndex = 2
        open.RestoreDirectory = True
        If open.ShowDialog() = DialogResult.OK Then txtFile.Text = open.FileName
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Dim units As New List(Of String())

        Try
            Using reader As New TextFieldParser(txtFile.Text)
                If txtFile.Text.ToLower.EndsWith(".csv") Then
                    reader.SetDelimiters(",")
                    reader.HasFieldsEnclosedInQuotes = True
                Else
                    reader.SetDelimiters(vbTab)
                    reader.HasFieldsEnclosedInQuotes = False
                End If
                Dim header() As String = reader.ReadFields()
                If header Is Nothing OrElse header.Length <> 28 OrElse header(0) <> "Unit Name" Then
                    Throw New MalformedLineException("The header line is not that of a unit file")
                End If
                While Not reader.EndOfData
                    Dim fields() As String = reader.ReadFields()
                    If fields.Length <> 28 Then
                        Throw New MalformedLineException("Line " & (units.Count + 2) & " does not hold 28 fields")
                    End If
                    units.Add(fields)
                End While
            End Using
        Catch ex As Exception
            MsgBox("Cannot import " & txtFile.Text & ": " & ex.Message, MsgBoxStyle.OkOnly, "Error")
            lblStatus.Text = "Not imported"
            Exit Sub
        End Try

        ' A file with no units leaves the single empty unit that stands for an empty list.
        ReDim Main.phones(27, Math.Max(units.Count - 1, 0))
        ReDim Main.newsecurity(Main.phones.GetUpperBound(1))
        For u As Integer = 0 To units.Count - 1
            For f As Integer = 0 To 27
                Main.phones(f, u) = units(u)(f)
            Next
        Next
        Main.Save_Phones()
        Main.Load_Names()
        lblStatus.Text = units.Count & " units imported"
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
