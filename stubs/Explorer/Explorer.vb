' Stand-in for Windows Explorer, a host program that is absent here. File > View Data Folder
' starts "explorer.exe" with the data folder; this one shows a window that lists the folder's
' files and folders. explorer.exe beside it starts it; the start command puts that on PATH.
' It is also the web browser's stand-in: www.contosodevice.example beside it starts it with
' "/url" and that address, and it shows a window that names the address, fetching nothing.
Module Explorer
    Sub Main(args() As String)
        If args.Length = 2 AndAlso args(0) = "/url" Then
            Dim page As New Form With {.Text = args(1), .Width = 500, .Height = 300}
            page.Controls.Add(New Label With {.Text = args(1), .Dock = DockStyle.Fill})
            Application.Run(page)
            Return
        End If
        Dim folder As String = If(args.Length > 0, args(0), Environment.CurrentDirectory)
        Dim list As New ListBox With {.Dock = DockStyle.Fill}
        list.Items.AddRange(Directory.GetFileSystemEntries(folder).Select(Function(entry) Path.GetFileName(entry)).ToArray())
        Dim window As New Form With {.Text = folder, .Width = 500, .Height = 300}
        window.Controls.Add(list)
        Application.Run(window)
    End Sub
End Module
