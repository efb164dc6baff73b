''' <summary>
''' The splash screen, Help > About and Tools > Diagnostics through the real forms.
''' </summary>
Public Class AboutAndDiagnosticsTests

    <Fact>
    Public Sub SplashAndAboutShowTitleVersionAndCopyrightYearAndAboutOpensItsLink()
        Ui.Run(Sub()
                   Dim splash As Global.Polling.Splash = Ui.Splash()
                   splash.Show()
                   Assert.Equal("Version 1.0.0", splash.LblVersion.Text)
                   Assert.Equal("Copyright 2026", splash.LblCpyright.Text)

                   Dim main As Global.Polling.Main = Ui.Start()
                   main.mnuHelpAbout.PerformClick()
                   Dim about As Global.Polling.About = Global.Polling.My.MyProject.Forms.About
                   Assert.Equal({"", "E1600 Polling", "", "Copyright © 2026 Zenvizo Electronics Inc.", "", "Version 1.0.0"}, about.TextBox1.Text.Split({vbCrLf}, StringSplitOptions.None))

                   ' The web link opens the web browser's stand-in, and the program goes on.
                   GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(about.LnkViking, {New LinkLabelLinkClickedEventArgs(about.LnkViking.Links(0))})
                   ' ExplorerStarted hands back the process the link launched for the given
                   ' address; killing it keeps the process from outliving the test.
                   Ui.ExplorerStarted("www.contosodevice.example").Kill()
                   Assert.True(about.Visible And main.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' A wrong code must leave both width and menu check untouched. The right code widens Main and
    ''' Program to 1260, and a further click takes both back to 1000.
    ''' </summary>
    <Fact>
    Public Sub DiagnosticsWidensMainAndProgramOnlyWithItsCode()
        Ui.Run(Sub()
                   Dim main As Global.Polling.Main = Ui.Start()
                   Dim program As Global.Polling.Program = Global.Polling.My.MyProject.Forms.Program
                   Dim width As Integer = main.Width
                   ' The wrong code is queued as the answer to the code prompt, and the prompt's
                   ' text is then read from Ui.Dialogs.
                   Ui.Replies.Enqueue("1234")
                   main.mnuToolsDiagnostics.PerformClick()
                   Assert.Equal("Please enter security code", Ui.Dialogs.Last())
                   Assert.Equal(width, main.Width)
                   Assert.False(main.mnuToolsDiagnostics.Checked)

                   Ui.Replies.Enqueue("YOUR_DIAGNOSTICS_CODE")
                   main.mnuToolsDiagnostics.PerformClick()
                   Assert.Equal({1260, 1260}, {main.Width, program.Width})
                   Assert.True(main.mnuToolsDiagnostics.Checked)
                   ' The communication log and the PB-100 status boxes are now in view.
                   Assert.True(main.CBPB10.Right < main.ClientSize.Width And main.lstResults.Right < main.ClientSize.Width)

                   main.mnuToolsDiagnostics.PerformClick()
                   Assert.Equal({1000, 1000}, {main.Width, program.Width})
                   Assert.False(main.mnuToolsDiagnostics.Checked)
               End Sub)
    End Sub

End Class
