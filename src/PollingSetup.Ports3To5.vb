Partial Public Class PollingSetup
    Inherits System.Windows.Forms.Form

    'Variable Declarations

    'Port 3 Dropdown Change Event
    Private Sub cmbPort3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort3.SelectedIndexChanged

        'Don't run while the polling is running. This feature disconnects during polling
        If Main.pollingAct = True Then Exit Sub

        'Polling is not active, so disconnect the port before reopening
        Try
            ' Any exception from Close is discarded so that a failing close never stops the
            ' reassignment. Closing first frees the port before it is cleared from other devices
            ' and opened again by Open_COM. When "Auto" or "None" is picked, the duplicate checks
            ' below are skipped, so several devices can hold those values at once.
            Main.SerialPort3.Close()
        Catch ex As Exception
            'Do Nothing
        End Try

        'Open port here if necessary
        If Not cmbPort3.SelectedItem = "Auto" And Not cmbPort3.SelectedItem = "None" Then

            'Check if port is a duplicate of previous port and change to none if so.
            If cmbPort2.SelectedItem = cmbPort3.SelectedItem Then
                ' Assigning SelectedItem raises that combo's SelectedIndexChanged event when the
                ' index changes, so its handler runs before the Close below. The "ERROR" written
                ' afterwards replaces whatever that handler put in the label.
                cmbPort2.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort2.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                ' PB100Test is indexed from zero, so device 2 is at index 1.
                Main.PB100Test(1) = "ERROR"
                lblPBStat2.Text = "ERROR"
            End If

            'Check if port is a duplicate of port 1 and change to none if so.
            If cmbPort3.SelectedItem = cmbPort1.SelectedItem Then
                ' Port 1 takes priority. On a clash the choice just made is dropped, not port 1's.
                ' This assignment re-enters this same handler before the next line runs, and the
                ' rest of this run, including Open_COM, then sees cmbPort3 as "None".
                cmbPort3.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort3.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(2) = "ERROR"
                lblPBStat3.Text = "ERROR"
            End If

            'Check if port is a duplicate of next ports and change to none if so.
            If cmbPort4.SelectedItem = cmbPort3.SelectedItem Then
                ' Every other device yields to the port just picked for device 3. Its combo is
                ' cleared, its connection is closed and it is marked "ERROR".
                cmbPort4.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort4.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(3) = "ERROR"
                lblPBStat4.Text = "ERROR"
            End If
            If cmbPort5.SelectedItem = cmbPort3.SelectedItem Then
                cmbPort5.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort5.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(4) = "ERROR"
                lblPBStat5.Text = "ERROR"
            End If
            If cmbPort6.SelectedItem = cmbPort3.SelectedItem Then
                cmbPort6.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort6.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(5) = "ERROR"
                lblPBStat6.Text = "ERROR"
            End If
            If cmbPort7.SelectedItem = cmbPort3.SelectedItem Then
                cmbPort7.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort7.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(6) = "ERROR"
                lblPBStat7.Text = "ERROR"
            End If
            If cmbPort8.SelectedItem = cmbPort3.SelectedItem Then
                cmbPort8.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort8.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(7) = "ERROR"
                lblPBStat8.Text = "ERROR"
            End If
            If cmbPort9.SelectedItem = cmbPort3.SelectedItem Then
                cmbPort9.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort9.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(8) = "ERROR"
                lblPBStat9.Text = "ERROR"
            End If
            If cmbPort10.SelectedItem = cmbPort3.SelectedItem Then
                cmbPort10.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort10.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(9) = "ERROR"
                lblPBStat10.Text = "ERROR"
            End If
        End If

        'Update program status label
        lblPBStat3.Text = "Checking..."
        ' Lets the label repaint "Checking..." before Open_COM holds the UI thread. It also
        ' processes pending input, so other control events can run at this point.
        System.Windows.Forms.Application.DoEvents()

        'Open connection with port 3
        Open_COM(3, cmbPort3, lblPBStat3, Main.SerialPort3, False)

        'Set changed status accordingly.
        If Not cmbPort3.SelectedItem = Main.sys(5) Then
            ' The current choice is compared with the saved value in Main.sys(5). Changed(10) is
            ' true only while they differ, so choosing the saved port again clears the flag.
            Changed(10) = True
        Else
            Changed(10) = False
        End If

    End Sub

    'Port 4 Dropdown Change Event
    Private Sub cmbPort4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort4.SelectedIndexChanged

        'Don't run while the polling is running. This feature disconnects during polling
        If Main.pollingAct = True Then Exit Sub

        'Polling is not active, so disconnect the port before reopening
        Try
            ' Same steps as the device 3 handler, applied to device 4. Any exception from Close is
            ' discarded so the reassignment always continues.
            Main.SerialPort4.Close()
        Catch ex As Exception
            'Do Nothing
        End Try

        'Open port here
        If Not cmbPort4.SelectedItem = "Auto" And Not cmbPort4.SelectedItem = "None" Then

            'Check if port is a duplicate of previous ports and change to none if so.
            If cmbPort2.SelectedItem = cmbPort4.SelectedItem Then
                ' Assigning SelectedItem runs device 2's change handler before the Close below.
                ' The "ERROR" set afterwards replaces that handler's label text.
                cmbPort2.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort2.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(1) = "ERROR"
                lblPBStat2.Text = "ERROR"
            End If
            If cmbPort3.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort3.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort3.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(2) = "ERROR"
                lblPBStat3.Text = "ERROR"
            End If

            'Check if port is a duplicate of port 1 and change to none if so.
            If cmbPort4.SelectedItem = cmbPort1.SelectedItem Then
                ' Port 1 wins here as well. Device 4 is cleared instead, which re-enters this
                ' handler with "None" before the checks for devices 5 to 10 run.
                cmbPort4.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort4.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(3) = "ERROR"
                lblPBStat4.Text = "ERROR"
            End If

            'Check if port is a duplicate of next ports and change to none if so.
            If cmbPort5.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort5.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort5.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(4) = "ERROR"
                lblPBStat5.Text = "ERROR"
            End If
            If cmbPort6.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort6.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort6.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(5) = "ERROR"
                lblPBStat6.Text = "ERROR"
            End If
            If cmbPort7.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort7.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort7.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(6) = "ERROR"
                lblPBStat7.Text = "ERROR"
            End If
            If cmbPort8.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort8.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort8.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(7) = "ERROR"
                lblPBStat8.Text = "ERROR"
            End If
            If cmbPort9.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort9.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort9.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(8) = "ERROR"
                lblPBStat9.Text = "ERROR"
            End If
            If cmbPort10.SelectedItem = cmbPort4.SelectedItem Then
                cmbPort10.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort10.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(9) = "ERROR"
                lblPBStat10.Text = "ERROR"
            End If
        End If

        'Update program status label
        lblPBStat4.Text = "Checking..."
        ' Gives the "Checking..." text a chance to paint before the open attempt.
        System.Windows.Forms.Application.DoEvents()

        'Open connection with port 4
        Open_COM(4, cmbPort4, lblPBStat4, Main.SerialPort4, False)

        'Set changed status accordingly.
        If Not cmbPort4.SelectedItem = Main.sys(6) Then
            ' Device 4's saved value is Main.sys(6) and its flag is Changed(11), following the n +
            ' 2 and n + 7 offsets.
            Changed(11) = True
        Else
            Changed(11) = False
        End If

    End Sub

    'Port 5 Dropdown Change Event
    Private Sub cmbPort5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort5.SelectedIndexChanged

        'Don't run while the polling is running. This feature disconnects during polling
        If Main.pollingAct = True Then Exit Sub

        'Polling is not active, so disconnect the port before reopening
        Try
            ' Same steps as the device 3 handler, applied to device 5. Any exception from Close is
            ' discarded so the reassignment always continues.
            Main.SerialPort5.Close()
        Catch ex As Exception
            'Do Nothing
        End Try

        'Open port here
        If Not cmbPort5.SelectedItem = "Auto" And Not cmbPort5.SelectedItem = "None" Then

            'Check if port is a duplicate of previous ports and change to none if so.
            If cmbPort2.SelectedItem = cmbPort5.SelectedItem Then
                ' Devices 2 to 4 and 6 to 10 give up the port to device 5. Each assignment runs
                ' that combo's own change handler before its connection is closed and it is marked
                ' "ERROR".
                cmbPort2.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort2.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(1) = "ERROR"
                lblPBStat2.Text = "ERROR"
            End If
            If cmbPort3.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort3.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort3.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(2) = "ERROR"
                lblPBStat3.Text = "ERROR"
            End If
            If cmbPort4.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort4.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort4.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(3) = "ERROR"
                lblPBStat4.Text = "ERROR"
            End If

            'Check if port is a duplicate of port 1 and change to none if so.
            If cmbPort5.SelectedItem = cmbPort1.SelectedItem Then
                ' Port 1 keeps its port. Device 5 is set to "None" instead, which re-enters this
                ' handler before the remaining checks run.
                cmbPort5.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort5.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(4) = "ERROR"
                lblPBStat5.Text = "ERROR"
            End If

            'Check if port is a duplicate of next ports and change to none if so.
            If cmbPort6.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort6.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort6.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(5) = "ERROR"
                lblPBStat6.Text = "ERROR"
            End If
            If cmbPort7.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort7.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort7.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(6) = "ERROR"
                lblPBStat7.Text = "ERROR"
            End If
            If cmbPort8.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort8.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort8.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(7) = "ERROR"
                lblPBStat8.Text = "ERROR"
            End If
            If cmbPort9.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort9.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort9.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(8) = "ERROR"
                lblPBStat9.Text = "ERROR"
            End If
            If cmbPort10.SelectedItem = cmbPort5.SelectedItem Then
                cmbPort10.SelectedItem = "None"

                'Disconnect duplicate port
                Try
                    Main.SerialPort10.Close()
                Catch ex As Exception
                    'Do Nothing
                End Try
                Main.PB100Test(9) = "ERROR"
                lblPBStat10.Text = "ERROR"
            End If
        End If

        'Update program status label
        lblPBStat5.Text = "Checking..."
        ' Lets the label repaint before Open_COM runs; pending input is processed here too.
        System.Windows.Forms.Application.DoEvents()

        'Open connection with port 5
        Open_COM(5, cmbPort5, lblPBStat5, Main.SerialPort5, False)

        'Set changed status accordingly.
        If Not cmbPort5.SelectedItem = Main.sys(7) Then
            ' Device 5 compares against Main.sys(7) and sets Changed(12). The flag is true only
            ' while the choice differs from the saved value.
            Changed(12) = True
        Else
            Changed(12) = False
        End If

    End Sub

End Class
