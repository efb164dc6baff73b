''' <summary>
''' Writes the program's settings file and unit file into a new data folder before a start, as
''' Polling Setup and Unit Setup would have saved them.
''' </summary>
Public Module Files

    ''' <summary>One unit of the unit file: 28 tab-separated fields, the call options as Unit Setup
    ''' gives a first unit.</summary>
    Public Function UnitLine(name As String, phone As String, code As String, id As String, ParamArray more() As String) As String
        Dim fields(27) As String
        fields(0) = name
        fields(1) = phone
        fields(2) = code
        fields(3) = id
        For i As Integer = 4 To 14
            fields(i) = If(i - 4 < more.Length, more(i - 4), String.Empty)
        Next
        Dim options() As String = {".2 sec", "3 min", "40 sec", "7", "Disabled", "Enabled", "10 PPS", "Disabled", "Auto", "1", "Enabled", "True", ""}
        Array.Copy(options, 0, fields, 15, options.Length)
        Return String.Join(ControlChars.Tab, fields)
    End Function

    ''' <summary>A new data folder holding the settings and unit files; returns the folder.</summary>
    Public Function Prepare(units As IEnumerable(Of String), Optional port1 As String = "None", Optional port2 As String = "None",
                            Optional recall As String = "1", Optional response As String = "60 sec", Optional email() As String = Nothing,
                            Optional logType As String = "Month", Optional autoStart As Boolean = False) As String
        Dim data As String = Ui.NewDataFolder()
        Dim folder As String = Ui.AppFolder(data)
        Directory.CreateDirectory(folder)
        Dim sys() As String = {port1, "", recall, "Unit Name", port2, "None", "None", "None", "None", "None", "None", "None", "None", logType, "4"}
        Dim timing() As String = {"Monthly", "12:00 AM", Date.Today.ToShortDateString, response, autoStart.ToString()}
        If email Is Nothing Then email = {"False", "False", "", "", "", "", "False", "", ""}
        File.WriteAllLines(Path.Combine(folder, "E1600polling.sys"),
                           {String.Join(ControlChars.Tab, sys), String.Join(ControlChars.Tab, timing), folder, String.Join(ControlChars.Tab, email)})
        File.WriteAllLines(Path.Combine(folder, "E1600polling.dat"), units)
        Return data
    End Function

    ''' <summary>E-mail settings for failure mail to 127.0.0.1, with the password protected as Polling
    ''' Setup keeps it.</summary>
    Public Function Email(concise As Boolean, port As Integer, Optional retries As String = "2") As String()
        Dim password() As Byte = Security.Cryptography.ProtectedData.Protect(Text.Encoding.Unicode.GetBytes("secret"), Nothing, Security.Cryptography.DataProtectionScope.LocalMachine)
        Return {"True", concise.ToString(), "ops@example.test", retries, "127.0.0.1", port.ToString(), "False", "polling@example.test", Convert.ToBase64String(password)}
    End Function

    ''' <summary>The lines of this month's polling log of the kind given ("success" or "failure").</summary>
    Public Function LogLines(data As String, kind As String, Optional prefix As String = " ") As String()
        Dim name As String = Path.Combine(Ui.AppFolder(data), Date.Now.Year & "-" & Format(Date.Now, "MMM") & prefix & kind & ".log")
        Return If(File.Exists(name), File.ReadAllLines(name), New String() {})
    End Function
End Module
