''' <summary>
''' Checks that starting on an empty data folder writes the settings and unit files and opens Main
''' with no units and with Run and Poll Now disabled.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FreshDataFolderStartsWithAnEmptyUnitList()
        Ui.Run(Sub()
                   Dim data As String = Ui.NewDataFolder()
                   Dim main As Global.Polling.Main = Ui.Start(data)
                   Dim settings As String() = File.ReadAllLines(Path.Combine(Ui.AppFolder(data), "E1600polling.sys"))

                   Assert.Equal(4, settings.Length)
                   Assert.Equal("Auto", settings(0).Split(ControlChars.Tab)(0))
                   ' The unit file exists but is empty, matching the empty grid checked below.
                   Assert.Equal(String.Empty, File.ReadAllText(Path.Combine(Ui.AppFolder(data), "E1600polling.dat")))
                   Assert.Equal("E1600 Polling", main.Text)
                   Assert.Equal(0, main.DGVUnits.Rows.Count)
                   Assert.False(main.cmdRun.Enabled)
                   Assert.False(main.cmdPollNow.Enabled)
               End Sub)
    End Sub

End Class
