Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs each test's body as the program's UI thread, with a message pump and with message boxes
''' answered from a queue (OK when it is empty) and their texts kept. The bodies share one thread,
''' as Mono's WindowsFormsSynchronizationContext posts to the thread that first made one; the forms
''' a body leaves are disposed after it, so that the next one gets fresh default instances.
''' </summary>
Public Module Harness
    Public Messages As New List(Of String)
    Private answers As New Queue(Of DialogResult)
    Private handled As New HashSet(Of Form)
    Public OnMessage As Action(Of String)
    ''' <summary>The file that the next file dialog opens.</summary>
    Public FileToOpen As String
    Private uiQueue As New Concurrent.BlockingCollection(Of Action)
    Private uiThread As Thread

    Public Sub Answer(ParamArray results As DialogResult())
        For Each r In results
            answers.Enqueue(r)
        Next
    End Sub

    Public Sub RunUi(body As Action)
        Dim failure As Exception = Nothing
        Dim finished As New ManualResetEventSlim()
        Dim work As Action =
            Sub()
                Messages.Clear() : answers.Clear() : OnMessage = Nothing : FileToOpen = Nothing
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf AnswerMessageBoxes
                timer.Start()
                Try
                    body()
                Catch ex As Exception
                    failure = ex
                End Try
                timer.Dispose()
                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(form) Not form.InvokeRequired).ToList
                    f.Dispose()
                Next
                finished.Set()
            End Sub
        If uiThread Is Nothing Then
            uiThread = StartThread(AddressOf RunQueue)
            Dim ready As New ManualResetEventSlim()
            uiQueue.Add(AddressOf ready.Set)
            ready.Wait()
        End If
        uiQueue.Add(work)
        If Not finished.Wait(TimeSpan.FromSeconds(120)) Then Throw New TimeoutException("The UI thread did not finish.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub RunQueue()
        For Each work In uiQueue.GetConsumingEnumerable()
            work()
        Next
    End Sub

    Private Function StartThread(work As Action) As Thread
        Dim thread As New Thread(
            Sub()
                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                work()
            End Sub)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "DialogForm" AndAlso f.Visible AndAlso FileToOpen IsNot Nothing Then
                f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileToOpen
                FileToOpen = Nothing
                f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
            End If
            If f.GetType.Name <> "MessageBoxForm" OrElse Not f.Visible OrElse handled.Contains(f) Then Continue For
            handled.Add(f)
            Dim text = CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            Messages.Add(text)
            If OnMessage IsNot Nothing Then OnMessage(text)
            f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
        Next
    End Sub

    ''' <summary>Pumps messages until the condition holds.</summary>
    Public Sub WaitUntil(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > limit Then Throw New TimeoutException("Condition not met in " & seconds & " s; messages: " & String.Join(" | ", Messages))
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Public Sub Pump(milliseconds As Integer)
        Dim limit = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Public ReadOnly Property ProgramFolder As String
        Get
            Return New UserSettings().getProgramFolder()
        End Get
    End Property

    Public ReadOnly Property RepositoryFolder As String
        Get
            Dim folder = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
            While Not Directory.Exists(Path.Combine(folder, "stubs"))
                folder = Path.GetDirectoryName(folder)
            End While
            Return folder
        End Get
    End Property

    ''' <summary>Runs a command and returns what it printed.</summary>
    Public Function Run(command As String, arguments As String) As String
        Dim info As New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>The GRLevelX viewer stand-in: stubs/grlevelx.</summary>
    Public Function Viewer(arguments As String) As String
        Return Run(Path.Combine(RepositoryFolder, "stubs", "grlevelx"), arguments)
    End Function

    ''' <summary>The program's Main Menu, shown and loaded as at start, with its licence message answered.</summary>
    Public Function ShowMainMenu() As MainMenu
        Dim menu = PSTC_for_GRL3_GR2A.My.MyProject.Forms.MainMenu
        menu.Show()
        WaitUntil(Function() menu.Visible)
        Return menu
    End Function

    ''' <summary>Enables the program choices as a successful activation does.</summary>
    Public Sub EnableChoices(menu As MainMenu)
        menu.GR2A.Enabled = True
        menu.GRL3.Enabled = True
        menu.GRL2.Enabled = True
        menu.GRE.Enabled = True
    End Sub

    ''' <summary>The Main Menu connected to the first viewer of the chosen program.</summary>
    Public Function ConnectedMainMenu(choice As Func(Of MainMenu, RadioButton)) As MainMenu
        Dim menu = ShowMainMenu()
        EnableChoices(menu)
        choice(menu).Checked = True
        menu.ConnectToSite.PerformClick()
        Return menu
    End Function

    ''' <summary>Puts the default program files in the program folder, as their download does.</summary>
    Public Sub InstallProgramFiles()
        For Each file In Directory.GetFiles(Path.Combine(RepositoryFolder, "src", "program_files"))
            IO.File.Copy(file, ProgramFolder & Path.GetFileName(file), True)
        Next
        IO.File.Delete(ProgramFolder & "pstc_location_database.bin")
    End Sub

    Public Function Placefile() As String
        Return IO.File.ReadAllText(ProgramFolder & "pstc_placefile.txt")
    End Function

    ''' <summary>
    ''' PSTC.Tests.exe try: starts the program as its start command does and, once the Main Menu is
    ''' up, enables the four program choices as a successful activation does, so that a person can
    ''' try the jobs behind the licence check. It makes no licence file.
    ''' </summary>
    Public Sub Main(args As String())
        If args.Length = 0 OrElse args(0) <> "try" Then
            Console.WriteLine("usage: PSTC.Tests.exe try")
            Return
        End If
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim menu = Application.OpenForms.OfType(Of MainMenu).FirstOrDefault()
                If menu Is Nothing OrElse Not menu.Visible Then Return
                EnableChoices(menu)
                timer.Stop()
            End Sub
        timer.Start()
        Dim app As New PSTC_for_GRL3_GR2A.My.MyApplication()
        app.Run(New String() {})
    End Sub
End Module
