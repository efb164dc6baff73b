Partial Public Class PollingSetup
    Inherits System.Windows.Forms.Form

#Region "Changed"
#End Region

    ''' <summary>
    ''' The three handlers here follow the same sequence; only the row number and the indexes into
    ''' sys, Changed and PB100Test shift. Because they set each other's SelectedItem, one user
    ''' change can run several of them in turn, nested inside the first, all while pollingAct stays
    ''' False.
    ''' </summary>
    Private Sub cmbPort6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort6.SelectedIndexChanged
        ' Port changes are handled only while polling is stopped; otherwise the selection changes
        ' and no port is closed, tested or flagged.
        If Main.pollingAct = False Then

            Try
                ' The row's current port is released before the new choice is tested. An exception
                ' from Close is ignored so the reassignment still goes on.
                Main.SerialPort6.Close()
            Catch ex As Exception
            End Try

            ' Auto and None may be shared by several rows, so they skip the clash check.
            If Not (cmbPort6.SelectedItem = "Auto" Or cmbPort6.SelectedItem = "None") Then

                ' A port other than Auto or None can belong to one row only. Any other row holding
                ' the same port is set to None, has its serial port closed and is marked ERROR.
                If cmbPort2.SelectedItem = cmbPort6.SelectedItem Then
                    ' Changing another row's selection raises that row's SelectedIndexChanged
                    ' before the next line runs, so the ERROR text set below replaces any status
                    ' written during that event.
                    cmbPort2.SelectedItem = "None"
                    ' A failed Close on the other row is swallowed so that its PB100Test entry and
                    ' status label are still set to ERROR below.
                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception
                    End Try
                    ' PB100Test is indexed by row minus one: row 2 is index 1 and row 10 is index
                    ' 9.
                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If
                ' Rows 3, 4 and 5 follow row 2's pattern. For example, if row 6 now selects the
                ' port row 4 holds, row 4 becomes None, SerialPort4 is closed, and PB100Test(3)
                ' and lblPBStat4 both read ERROR.
                If cmbPort3.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort3.SelectedItem = "None"
                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If
                If cmbPort4.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort4.SelectedItem = "None"
                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If
                If cmbPort5.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort5.SelectedItem = "None"
                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If
                ' Row 1 keeps priority: if this row's port matches row 1, this row is set to None
                ' and marked ERROR, and row 1 keeps the port.
                If cmbPort6.SelectedItem = cmbPort1.SelectedItem Then
                    ' Setting this row to None raises this same handler again. The nested call
                    ' sees None, skips the clash checks, closes SerialPort6, runs Open_COM for row
                    ' 6 and sets Changed(13), all before this outer call goes on to the ERROR
                    ' lines and the remaining checks.
                    cmbPort6.SelectedItem = "None"
                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If
                ' Setting row 7 to None runs cmbPort7_SelectedIndexChanged below, inside this
                ' call. It closes SerialPort7 again, runs Open_COM(7, ...) with None and
                ' recomputes Changed(14) against sys(9); then control returns here to mark row 7
                ' ERROR.
                If cmbPort7.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort7.SelectedItem = "None"
                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If
                ' The same nesting happens for row 8 through cmbPort8_SelectedIndexChanged, so
                ' Changed(15) ends up True unless sys(10) equals "None".
                If cmbPort8.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort8.SelectedItem = "None"
                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If
                If cmbPort9.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort9.SelectedItem = "None"
                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If
                ' Row 10 is the last row checked. Together with the row-1 check above, every row
                ' from 1 to 10 other than row 6 has now been compared with the new choice.
                If cmbPort10.SelectedItem = cmbPort6.SelectedItem Then
                    cmbPort10.SelectedItem = "None"
                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If
            End If

            ' The status is set only after all clashes are settled, so any other row's ERROR text
            ' is already in place when Open_COM starts on this row.
            lblPBStat6.Text = "Checking..."
            ' Lets the label show "Checking..." before Open_COM runs. Other queued events are also
            ' processed here.
            Application.DoEvents()
            ' Open_COM gets the row number together with this row's own combo box, status label
            ' and serial port, and the four must belong to the same row: row 7 passes 7, cmbPort7,
            ' lblPBStat7 and SerialPort7. It runs for Auto and None too, since the clash skip
            ' above does not reach this line.
            Open_COM(6, cmbPort6, lblPBStat6, Main.SerialPort6, False)

            ' The flag records whether the selection differs from the saved setting, so choosing
            ' the saved port again clears it. Row N reads sys(N + 2) and writes Changed(N + 7);
            ' for example, row 6 uses sys(8) and Changed(13).
            If Not cmbPort6.SelectedItem = Main.sys(8) Then
                ' The flag is set after the clash checks, so it reflects the selection actually
                ' left in place. If row 1 already held the port, the row is now None, and
                ' Changed(13) is False only when sys(8) equals "None".
                Changed(13) = True
            Else
                Changed(13) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as row 6, for row 7: sys(9), Changed(14) and PB100Test(6).
    ''' </summary>
    Private Sub cmbPort7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort7.SelectedIndexChanged
        If Main.pollingAct = False Then
            Try
                Main.SerialPort7.Close()
            Catch ex As Exception
            End Try

            If Not (cmbPort7.SelectedItem = "Auto" Or cmbPort7.SelectedItem = "None") Then

                If cmbPort2.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort2.SelectedItem = "None"
                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If
                If cmbPort3.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort3.SelectedItem = "None"
                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If
                If cmbPort4.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort4.SelectedItem = "None"
                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If
                If cmbPort5.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort5.SelectedItem = "None"
                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If
                ' Unlike in row 6's handler, row 6 is just another row here and loses the port. In
                ' these three handlers, any of rows 2 to 10 that shares the port loses it to the
                ' row being changed, while row 1 never loses it.
                If cmbPort6.SelectedItem = cmbPort7.SelectedItem Then
                    ' Setting row 6 to None runs cmbPort6_SelectedIndexChanged above in a nested
                    ' call. That call closes SerialPort6, runs Open_COM(6, ...) and recomputes
                    ' Changed(13) before row 6 is marked ERROR here.
                    cmbPort6.SelectedItem = "None"
                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If
                ' Row 1 keeps priority here as well: this row is cleared, not row 1.
                If cmbPort7.SelectedItem = cmbPort1.SelectedItem Then
                    ' As in row 6, this assignment re-enters cmbPort7_SelectedIndexChanged itself.
                    ' The nested call handles None in full before this call continues with rows 8
                    ' to 10 and its own Open_COM.
                    cmbPort7.SelectedItem = "None"
                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If
                ' Clearing row 8 nests cmbPort8_SelectedIndexChanged, which tests row 8 with None
                ' and sets Changed(15) before the ERROR text below replaces its status.
                If cmbPort8.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort8.SelectedItem = "None"
                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If
                If cmbPort9.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort9.SelectedItem = "None"
                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If
                If cmbPort10.SelectedItem = cmbPort7.SelectedItem Then
                    cmbPort10.SelectedItem = "None"
                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If
            End If

            ' "Checking..." appears only after every clash above has been settled, including any
            ' nested handler runs for rows 6 and 8.
            lblPBStat7.Text = "Checking..."
            Application.DoEvents()
            Open_COM(7, cmbPort7, lblPBStat7, Main.SerialPort7, False)

            ' Comparing after the clash checks means that a forced reset to None counts as a
            ' change unless sys(9) equals "None".
            If Not cmbPort7.SelectedItem = Main.sys(9) Then
                Changed(14) = True
            Else
                Changed(14) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as row 6, for row 8: sys(10), Changed(15) and PB100Test(7).
    ''' </summary>
    Private Sub cmbPort8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPort8.SelectedIndexChanged
        If Main.pollingAct = False Then
            Try
                Main.SerialPort8.Close()
            Catch ex As Exception
            End Try

            If Not (cmbPort8.SelectedItem = "Auto" Or cmbPort8.SelectedItem = "None") Then

                If cmbPort2.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort2.SelectedItem = "None"
                    Try
                        Main.SerialPort2.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(1) = "ERROR"
                    lblPBStat2.Text = "ERROR"
                End If
                If cmbPort3.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort3.SelectedItem = "None"
                    Try
                        Main.SerialPort3.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(2) = "ERROR"
                    lblPBStat3.Text = "ERROR"
                End If
                If cmbPort4.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort4.SelectedItem = "None"
                    Try
                        Main.SerialPort4.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(3) = "ERROR"
                    lblPBStat4.Text = "ERROR"
                End If
                If cmbPort5.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort5.SelectedItem = "None"
                    Try
                        Main.SerialPort5.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(4) = "ERROR"
                    lblPBStat5.Text = "ERROR"
                End If
                ' Choosing row 6's port in row 8 clears row 6 and runs its handler above, nested,
                ' so Changed(13) is recomputed before row 6 shows ERROR.
                If cmbPort6.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort6.SelectedItem = "None"
                    Try
                        Main.SerialPort6.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(5) = "ERROR"
                    lblPBStat6.Text = "ERROR"
                End If
                ' Row 7 is handled the same way, through a nested run of
                ' cmbPort7_SelectedIndexChanged that recomputes Changed(14).
                If cmbPort7.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort7.SelectedItem = "None"
                    Try
                        Main.SerialPort7.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(6) = "ERROR"
                    lblPBStat7.Text = "ERROR"
                End If
                ' Row 1 keeps priority here as well: this row is cleared, not row 1.
                If cmbPort8.SelectedItem = cmbPort1.SelectedItem Then
                    ' This assignment re-enters cmbPort8_SelectedIndexChanged. The nested call
                    ' closes SerialPort8 and runs Open_COM(8, ...) with None before this call
                    ' resumes with rows 9 and 10.
                    cmbPort8.SelectedItem = "None"
                    Try
                        Main.SerialPort8.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(7) = "ERROR"
                    lblPBStat8.Text = "ERROR"
                End If
                ' Rows 9 and 10 come last here too, with PB100Test(8) and PB100Test(9) following
                ' the row-minus-one indexing.
                If cmbPort9.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort9.SelectedItem = "None"
                    Try
                        Main.SerialPort9.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(8) = "ERROR"
                    lblPBStat9.Text = "ERROR"
                End If
                If cmbPort10.SelectedItem = cmbPort8.SelectedItem Then
                    cmbPort10.SelectedItem = "None"
                    Try
                        Main.SerialPort10.Close()
                    Catch ex As Exception
                    End Try
                    Main.PB100Test(9) = "ERROR"
                    lblPBStat10.Text = "ERROR"
                End If
            End If

            lblPBStat8.Text = "Checking..."
            Application.DoEvents()
            ' Row 8's test runs only once rows 1 to 10, other than row 8, have been compared and
            ' any clashing row reset.
            Open_COM(8, cmbPort8, lblPBStat8, Main.SerialPort8, False)

            ' As in rows 6 and 7, a row forced to None by the row-1 check counts as changed unless
            ' sys(10) equals "None".
            If Not cmbPort8.SelectedItem = Main.sys(10) Then
                Changed(15) = True
            Else
                Changed(15) = False
            End If
        End If
    End Sub

End Class
