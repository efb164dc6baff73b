' Handles the serial-port and log-folder settings of the polling setup form, and shares its state
' with Main. Each PB-100 slot n uses Main.PB100Test(n - 1) as its status text, along with a
' Main.SerialPortN object and a lblPBStatN label. Changing a port combo closes that slot's port,
' clears duplicate selections in other combos, then calls Open_COM. Open_COM probes the device by
' sending "q" and reading one CR-terminated reply, and logs each step to Main.lstResults. For
' "Auto" it scans every free COM port; otherwise it opens the chosen port directly. The handlers
' then set an entry of Changed to record whether the new value differs from the one Main holds.
Partial Public Class PollingSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a log folder, starting at the current logpath. Changed(8) is recomputed
    ''' against Main.logpath afterwards even when the dialog is cancelled, so it always reflects the
    ''' form's logpath.
    ''' </summary>
    Private Sub cmdLogFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogFilePath.Click

        Dim fdgSavepath As New FolderBrowserDialog
        Dim path As String = logpath

        fdgSavepath.Description = "Please select folder for log files"
        fdgSavepath.SelectedPath = path

        If fdgSavepath.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                logpath = fdgSavepath.SelectedPath
            Catch ex As Exception
                MessageBox.Show("Cannot set log file directory. Original error: " & ex.Message)
            End Try
        End If

        If logpath <> Main.logpath Then
            Changed(8) = True
        Else
            Changed(8) = False
        End If

    End Sub


    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Probes one PB-100 slot and writes its status ("OK", "OLD" or "ERROR") to both
    ''' Main.PB100Test(PB100No - 1) and lblPBStat, so PB100No is 1-based and must be 1 to 10. When a
    ''' PB100 reply is found, SerPort is left open. With Saving True, an "Auto" selection is
    ''' reported as ERROR instead of being scanned.
    ''' </summary>
    Private Sub Open_COM(ByVal PB100No As Integer, ByVal cmbPort As Windows.Forms.ComboBox, ByVal lblPBStat As Windows.Forms.Label, ByVal SerPort As IO.Ports.SerialPort,
                         Optional ByVal Saving As Boolean = False)

        Dim s As String = String.Empty

        If cmbPort.SelectedItem = "Auto" And Saving = True Then

            Main.PB100Test(PB100No - 1) = "ERROR"
            lblPBStat.Text = Main.PB100Test(PB100No - 1)
            Exit Sub

        End If

        If cmbPort.SelectedItem = "None" Then
            Main.PB100Test(PB100No - 1) = "ERROR"
            lblPBStat.Text = Main.PB100Test(PB100No - 1)
            Exit Sub
        End If

        ' Auto scan: tries each COM port that no slot combo has selected, one at a time, until one
        ' answers "PB100".
        If cmbPort.SelectedItem = "Auto" Then

            Dim portnames() As String = IO.Ports.SerialPort.GetPortNames
            Dim Found As Boolean
            ' Starts with one empty element, so an empty result is detected below as a single
            ' Nothing element rather than as a zero-length array.
            Dim PB100Ports() As Object = New Object(0) {}
            Dim Count As Integer = 0
            Dim NoErr As Boolean
            Dim ErrPort As String = String.Empty

            For Each portname As String In portnames
                Application.DoEvents()

                ' A port is a candidate only if none of the ten combos has it selected; the combo
                ' being scanned holds "Auto", so it never excludes anything.
                If cmbPort1.SelectedItem <> portname And
                cmbPort2.SelectedItem <> portname And
                cmbPort3.SelectedItem <> portname And
                cmbPort4.SelectedItem <> portname And
                cmbPort5.SelectedItem <> portname And
                cmbPort6.SelectedItem <> portname And
                cmbPort7.SelectedItem <> portname And
                cmbPort8.SelectedItem <> portname And
                cmbPort9.SelectedItem <> portname And
                cmbPort10.SelectedItem <> portname Then

                    ' The first candidate fills the initial element, and each later one grows the
                    ' array by one. Example: free ports COM3 and COM5 give PB100Ports = {COM3,
                    ' COM5} with Count = 2.
                    If Count > 0 Then
                        ReDim Preserve PB100Ports(PB100Ports.Length)
                    End If

                    PB100Ports(Count) = portname
                    Main.lstResults.SelectedIndex = Main.lstResults.Items.Add(portname)
                    Count += 1

                End If
            Next

            ' No candidate was added, so the lone initial element is still Nothing.
            If PB100Ports.Length = 1 And String.IsNullOrEmpty(PB100Ports(0)) Then
                Main.PB100Test(PB100No - 1) = "ERROR"
                lblPBStat.Text = Main.PB100Test(PB100No - 1)
                MsgBox("No available Com ports found!", vbOKOnly, "Error")
                Exit Sub
            End If

            ' PB100Ports works as a queue: element 0 is probed on each pass and removed afterwards
            ' if it was not the device.
            Do
                Application.DoEvents()

                Dim ErrThrow As Boolean = False

                Try
                    ' Uses 1000 ms timeouts, shorter than the direct path's, so a silent port
                    ' costs about one second on the read before the scan moves on.
                    SerPort.PortName = PB100Ports(0)
                    SerPort.BaudRate = 9600
                    SerPort.Parity = IO.Ports.Parity.None
                    SerPort.DataBits = 8
                    SerPort.StopBits = IO.Ports.StopBits.One
                    ' Line settings are 9600 baud, 8N1 with RTS handshaking, and CR as the
                    ' WriteLine/ReadLine terminator; the direct path below uses the same values.
                    SerPort.Handshake = IO.Ports.Handshake.RequestToSend
                    SerPort.ReadTimeout = 1000
                    SerPort.WriteTimeout = 1000
                    SerPort.NewLine = vbCr
                    ' A port that cannot be opened sets ErrThrow and is skipped without sending
                    ' anything.
                    SerPort.Open()
                Catch ex As Exception
                    ErrThrow = True
                End Try

                If ErrThrow = False Then
                    Try
                        ' Stale bytes are discarded so that the line read next is the reply to
                        ' this "q".
                        SerPort.DiscardInBuffer()
                        SerPort.DiscardOutBuffer()
                        Main.lstResults.SelectedIndex = Main.lstResults.Items.Add(PB100Ports(0))
                        SerPort.WriteLine("q")
                        Main.lstResults.SelectedIndex = Main.lstResults.Items.Add("PB100 #" & PB100No.ToString & " T: q")
                    Catch ex As Exception
                        ErrThrow = True
                        SerPort.Close()
                    End Try

                    If ErrThrow = False Then
                        Try
                            s = SerPort.ReadLine()            'waiting for reply
                            Main.lstResults.SelectedIndex = Main.lstResults.Items.Add("PB100 #" & PB100No.ToString & " R: " & s)

                            ' A "PB100" reply marks the slot OK at once and ends the scan. An "E"
                            ' reply only records the port as ErrPort and scanning continues, so a
                            ' later "PB100" port still wins; with several "E" ports, the last one
                            ' is kept.
                            If s = "PB100" Then
                                Main.PB100Test(PB100No - 1) = "OK"
                                lblPBStat.Text = Main.PB100Test(PB100No - 1)
                                Found = True
                                MsgBox("Found PB-100 on " & PB100Ports(0), vbOKOnly, "Success")
                            ElseIf s = "E" Then
                                ErrPort = PB100Ports(0)
                            End If
                            ' Any other port is closed, so that the next one can be probed.
                            If Not Found Then SerPort.Close()

                        Catch ex As Exception
                            ' A read timeout or other read error closes the port, and the scan
                            ' moves on to the next candidate.
                            SerPort.Close()
                        End Try
                    End If
                End If


                ' Drops the probed port by shifting left and shrinking by one. Example: {COM3,
                ' COM5} becomes {COM5}. Once a single element remains, the loop ends after that
                ' pass, found or not. On success nothing is removed, so element 0 stays the found
                ' port.
                If PB100Ports.Length > 1 Then
                    If Found = False Then
                        For v As Integer = 0 To PB100Ports.Length - 2
                            PB100Ports(v) = PB100Ports(v + 1)
                        Next
                        ReDim Preserve PB100Ports(PB100Ports.Length - 2)
                    End If
                Else
                    NoErr = True
                End If

            Loop While Found = False And NoErr = False

            ' Selecting the found port replaces "Auto" in the combo. If that changes the index,
            ' the combo's own SelectedIndexChanged handler runs; for slots 1 and 2, that handler
            ' closes the port and probes it again by name.
            If Found = True Then

                cmbPort.SelectedItem = PB100Ports(0)

            ElseIf String.IsNullOrEmpty(ErrPort) = False Then
                Main.PB100Test(PB100No - 1) = "OLD"
                lblPBStat.Text = Main.PB100Test(PB100No - 1)
                cmbPort.SelectedItem = ErrPort
                MsgBox("Probably found PB-100 on " & ErrPort, vbOKOnly, "Success")
            Else
                MsgBox("PB-100 not found", vbOKOnly, "Failure")
                Main.PB100Test(PB100No - 1) = "ERROR"
                lblPBStat.Text = Main.PB100Test(PB100No - 1)
            End If

        Else
            ' Direct path. The port is closed first because PortName cannot be changed while a
            ' SerialPort is open. It is then reopened with the same line settings but 2000 ms
            ' timeouts.
            Try
                With SerPort
                    SerPort.Close()
                    SerPort.PortName = cmbPort.SelectedItem
                    SerPort.BaudRate = 9600
                    SerPort.Parity = IO.Ports.Parity.None
                    SerPort.DataBits = 8
                    SerPort.StopBits = IO.Ports.StopBits.One
                    SerPort.Handshake = IO.Ports.Handshake.RequestToSend
                    SerPort.ReadTimeout = 2000
                    SerPort.WriteTimeout = 2000
                    SerPort.NewLine = vbCr
                    SerPort.Open()
                End With
            Catch ex As Exception
                Main.PB100Test(PB100No - 1) = "ERROR"
                lblPBStat.Text = Main.PB100Test(PB100No - 1)
                ' An open failure stops here with the slot marked ERROR, and nothing is sent.
                MessageBox.Show("COM port failed to initialize. Error: (PB100 #" & PB100No.ToString & " " & cmbPort.SelectedItem.ToString & ")" & vbNewLine & ex.Message, "COM error")
                Exit Sub
            End Try

            Try
                SerPort.DiscardInBuffer()
                SerPort.DiscardOutBuffer()
                SerPort.WriteLine("q")
                Main.lstResults.SelectedIndex = Main.lstResults.Items.Add("PB100 #" & PB100No.ToString & " T: q")
            Catch ex As Exception
                Main.PB100Test(PB100No - 1) = "ERROR"
                lblPBStat.Text = Main.PB100Test(PB100No - 1)
                MessageBox.Show("COM port error: (PB100 #" & PB100No.ToString & " " & cmbPort.SelectedItem.ToString & ")" & vbNewLine & ex.Message, "COM error")
                Exit Sub
            End Try

            Try
                ' One reply line decides the status: "PB100" gives OK, "E" gives OLD, and anything
                ' else gives ERROR with a message. A timeout lands in the Catch below, which also
                ' gives ERROR.
                s = SerPort.ReadLine()            'waiting for reply
                Main.lstResults.SelectedIndex = Main.lstResults.Items.Add("PB100 #" & PB100No.ToString & " R: " & s)

                If s = "PB100" Then
                    Main.PB100Test(PB100No - 1) = "OK"
                ElseIf s = "E" Then
                    Main.PB100Test(PB100No - 1) = "OLD"
                Else
                    Main.PB100Test(PB100No - 1) = "ERROR"
                    MessageBox.Show("PB-100 not found (PB100 #" & PB100No.ToString & " " & cmbPort.SelectedItem.ToString & ")", "COM error")
                End If

                lblPBStat.Text = Main.PB100Test(PB100No - 1)

            Catch ex As Exception
                Main.PB100Test(PB100No - 1) = "ERROR"
                lblPBStat.Text = Main.PB100Test(PB100No - 1)
                MessageBox.Show("COM port error: (PB100 #" & PB100No.ToString & " " & cmbPort.SelectedItem.ToString & ")" & vbNewLine & ex.Message, "COM error")
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs only while Main.pollingAct is False. Slot 1 takes priority: when it names a port (or
    ''' "None"), every other combo holding the same item is set to "None", its port is closed and
    ''' its status set to ERROR. Slot 1 is then reprobed, and Changed(0) records whether the
    ''' selection differs from Main.sys(0).
    ''' </summary>
    Private Sub cmbPort1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPort1.SelectedIndexChanged

        If Main.pollingAct = False Then

            Try
                ' Closing first frees the port before any reprobe; errors from closing an unopened
                ' port are ignored.
                Main.SerialPort1.Close()
            Catch ex As Exception

            End Try

            ' Skipped for "Auto", since several slots may hold "Auto" at once. "None" is not
            ' skipped, so choosing "None" here also resets every other slot already on "None" to
            ' ERROR.
            If Not cmbPort1.SelectedItem = "Auto" Then

                If cmbPort2.SelectedItem = cmbPort1.SelectedItem Then
                    ' Setting SelectedItem raises that combo's SelectedIndexChanged when the index
                    ' changes. For slot 2, that handler then runs Open_COM with "None", which also
                    ' yields ERROR.
                    cmbPort2.SelectedItem = "None"
                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If

                If cmbPort3.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort3.SelectedItem = "None"
                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If

                If cmbPort4.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort4.SelectedItem = "None"
                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If

                If cmbPort5.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort5.SelectedItem = "None"
                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If

                If cmbPort6.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort6.SelectedItem = "None"
                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If

                If cmbPort7.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort7.SelectedItem = "None"
                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If

                If cmbPort8.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort8.SelectedItem = "None"
                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If

                If cmbPort9.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort9.SelectedItem = "None"
                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If

                If cmbPort10.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort10.SelectedItem = "None"
                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If

            End If

            ' The label is updated, and DoEvents lets it repaint before the probe, which can block
            ' for seconds on port I/O.
            lblPBStat1.Text = "Checking..."
            Application.DoEvents()
            Open_COM(1, cmbPort1, lblPBStat1, Main.SerialPort1)


            If Not cmbPort1.SelectedItem = Main.sys(0) Then
                Changed(0) = True
            Else
                Changed(0) = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as slot 1, except that slot 2 yields to slot 1: if both name the same port, slot 2
    ''' itself becomes "None" instead of slot 1.
    ''' </summary>
    Private Sub cmbPort2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPort2.SelectedIndexChanged

        If Main.pollingAct = False Then

            Try
                Main.SerialPort2.Close()
            Catch ex As Exception

            End Try

            ' VB applies Not to the comparison only, so this reads (not "Auto") Or "None", which
            ' is true for every value except "Auto".
            If Not cmbPort2.SelectedItem = "Auto" Or cmbPort2.SelectedItem = "None" Then

                ' After this block, cmbPort2.SelectedItem is "None". The following checks
                ' therefore compare the other combos against "None" and reset any slot already on
                ' "None" to ERROR.
                If cmbPort2.SelectedItem = cmbPort1.SelectedItem Then
                    cmbPort2.SelectedItem = "None"
                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If

                If cmbPort3.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort3.SelectedItem = "None"
                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If

                If cmbPort4.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort4.SelectedItem = "None"
                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If

                If cmbPort5.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort5.SelectedItem = "None"
                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If

                If cmbPort6.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort6.SelectedItem = "None"
                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If

                If cmbPort7.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort7.SelectedItem = "None"
                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If

                If cmbPort8.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort8.SelectedItem = "None"
                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If

                If cmbPort9.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort9.SelectedItem = "None"
                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If

                If cmbPort10.SelectedItem = cmbPort2.SelectedItem Then
                    cmbPort10.SelectedItem = "None"
                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception

                    End Try
                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If

            End If

            lblPBStat2.Text = "Checking..."
            Application.DoEvents()
            Open_COM(2, cmbPort2, lblPBStat2, Main.SerialPort2)


            ' Slot 2's saved port is Main.sys(4), and its flag is Changed(9), not Changed(1).
            If Not cmbPort2.SelectedItem = Main.sys(4) Then
                Changed(9) = True
            Else
                Changed(9) = False
            End If

        End If

    End Sub
End Class
