Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' form work on one UI thread, pumps its messages, and answers the program's modal
''' dialogs (message boxes, input boxes, pop-ups) the way a user would.
''' </summary>
Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    ''' <summary>An exception that an event handler of the program let through.</summary>
    Private handlerFailure As Exception

    ''' <summary>The texts of the dialogs answered so far, in order.</summary>
    Public ReadOnly Dialogs As New List(Of String)

    ''' <summary>Replies to the next dialogs: a button's text, or the text typed into an input box.
    ''' With none left, a dialog gets OK or Yes.</summary>
    Public ReadOnly Replies As New Queue(Of String)

    Private Class StartApp
        Inherits Global.Polling.My.MyApplication

        Public Function CreateMain() As Form
            OnCreateMainForm()
            Return MainForm
        End Function

        Public Function CreateSplash() As Form
            OnCreateSplashScreen()
            Return SplashScreen
        End Function
    End Class

    ''' <summary>Runs the body on the UI thread, then closes every form it left open.</summary>
    Public Sub Run(body As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(AddressOf Serve) With {.IsBackground = True}
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         handlerFailure = Nothing
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             Reset()
                         End Try
                         If failure Is Nothing Then failure = handlerFailure
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Serve()
        AddHandler Application.ThreadException, Sub(sender, e) handlerFailure = If(handlerFailure, e.Exception)
        Dim answerer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler answerer.Tick, AddressOf Answer
        answerer.Start()
        For Each job As Action In work.GetConsumingEnumerable()
            job()
        Next
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not dialog.Modal OrElse Not dialog.Visible Then Continue For
            Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If message IsNot Nothing Then
                Dialogs.Add(CStr(message.GetValue(dialog)))
            Else
                Dialogs.Add(String.Join(" ", dialog.Controls.OfType(Of Label).Select(Function(l) l.Text)))
            End If
            Dim reply As String = If(Replies.Count > 0, Replies.Dequeue(), Nothing)
            Dim buttons As List(Of Button) = dialog.Controls.OfType(Of Button).ToList()
            ' A file dialog: the reply is the file's path, and its type follows the extension.
            Dim types As ComboBox = dialog.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.Items.Cast(Of Object).Any(Function(i) i.ToString().Contains("(*.")))
            If types IsNot Nothing AndAlso reply IsNot Nothing Then
                types.SelectedIndex = types.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString().EndsWith("(*" & Path.GetExtension(reply) & ")"))
                dialog.Controls.OfType(Of ComboBox).First(Function(c) c IsNot types AndAlso c.GetType() Is GetType(ComboBox)).Text = reply
                reply = buttons.First(Function(b) b.Text = "Save" Or b.Text = "Open").Text
            End If
            Dim target As Button = buttons.FirstOrDefault(Function(b) b.Text = reply)
            If target Is Nothing Then
                Dim input As TextBox = dialog.Controls.OfType(Of TextBox).FirstOrDefault()
                If input IsNot Nothing AndAlso reply IsNot Nothing Then input.Text = reply
                target = If(buttons.FirstOrDefault(Function(b) b.Text = "OK" Or b.Text = "Yes"), buttons.First())
            End If
            target.PerformClick()
        Next
    End Sub

    ''' <summary>Pumps messages until the condition holds; fails after the seconds given.</summary>
    Public Sub Pump(condition As Func(Of Boolean), Optional seconds As Double = 20)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException("Not reached within " & seconds & " s")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Pumps messages for the seconds given.</summary>
    Public Sub Wait(seconds As Double)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Pump(Function() Date.Now > limit, seconds + 5)
    End Sub

    ''' <summary>
    ''' Waits for the stand-in in stubs/Explorer (Windows Explorer or the web browser) started with
    ''' the argument given, and returns its process.
    ''' </summary>
    Public Function ExplorerStarted(argument As String) As Process
        Dim found As Process = Nothing
        Pump(Function()
                 found = Process.GetProcesses().FirstOrDefault(Function(p) CommandLine(p).Contains(argument) AndAlso CommandLine(p).Any(Function(a) a.EndsWith("Explorer.exe")))
                 Return found IsNot Nothing
             End Function, 10)
        Return found
    End Function

    Private Function CommandLine(p As Process) As String()
        Try
            Return File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(ChrW(0))
        Catch ex As IOException
            Return New String() {}
        End Try
    End Function

    ''' <summary>
    ''' Makes the timer tick at the next message pump once the log first shows the line, as when a
    ''' response time runs out at that moment.
    ''' </summary>
    Public Sub ExpireWhenLogged(log As ListBox, line As String, timer As System.Windows.Forms.Timer)
        AddHandler log.SelectedIndexChanged,
            Sub(sender, e)
                If timer.Interval > 1 AndAlso CStr(log.SelectedItem) = line Then
                    timer.Stop()
                    timer.Interval = 1
                    timer.Start()
                    Thread.Sleep(50)
                End If
            End Sub
    End Sub

    ''' <summary>A new, empty data folder named ProgramData, as the start command gives.</summary>
    Public Function NewDataFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "polling-tests", Guid.NewGuid().ToString("N"), "ProgramData")
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>The program's own folder under a data folder.</summary>
    Public Function AppFolder(data As String) As String
        Return Path.Combine(data, "Zenvizo", "E1600 Polling")
    End Function

    ''' <summary>
    ''' Starts the program as My.Application does, with its main form made by OnCreateMainForm, on the
    ''' data folder given (a fresh one by default), and returns Main once it has loaded.
    ''' </summary>
    Public Function Start(Optional data As String = Nothing) As Global.Polling.Main
        Reset()
        If data Is Nothing Then data = NewDataFolder()
        Environment.SetEnvironmentVariable("ALLUSERSPROFILE", data)
        Dim main As Global.Polling.Main = CType(New StartApp().CreateMain(), Global.Polling.Main)
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>The splash screen as My.Application makes it.</summary>
    Public Function Splash() As Global.Polling.Splash
        Return CType(New StartApp().CreateSplash(), Global.Polling.Splash)
    End Function

    ''' <summary>Closes every form of the last test and forgets its dialogs.</summary>
    Public Sub Reset()
        With Global.Polling.My.MyProject.Forms
            .About = Nothing
            .Import = Nothing
            .LogView = Nothing
            .PollingSetup = Nothing
            .Program = Nothing
            .SendFilter = Nothing
            .Setup = Nothing
            .Splash = Nothing
            .custom_popup = Nothing
            .Main = Nothing
        End With
        Dialogs.Clear()
        Replies.Clear()
    End Sub
End Module
