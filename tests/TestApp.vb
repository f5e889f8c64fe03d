Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports TELTANORSystem.TELTANORNetBase

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as EntryPoint starts it, on one UI thread, against a temporary copy of the
''' stand-ins' data and a temporary user data folder. Message boxes and other modal windows are
''' answered (Yes/OK unless a test queues other answers) and their texts recorded.
''' </summary>
Friend Module TestApp
    Private _invoker As Control
    Private ReadOnly _ready As New ManualResetEvent(False)
    Public ReadOnly Property Messages As New List(Of String)
    Public ReadOnly Property Answers As New Queue(Of DialogResult)
    ''' <summary>Modal windows of these types are left open for the test to work in.</summary>
    Public ReadOnly Property KeepOpen As New HashSet(Of Type)
    Public Property DataFolder As String
    Public Property UserFolder As String

    ''' <summary>Runs the action on the UI thread; its exceptions are thrown here.</summary>
    Public Sub Run(action As Action)
        EnsureThread()
        Dim failure As Exception = Nothing
        _invoker.Invoke(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ex
                            End Try
                        End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Function Run(Of T)(func As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = func())
        Return result
    End Function

    ''' <summary>Starts the program afresh (new main window) with the arguments, from fresh data.</summary>
    Public Function Start(ParamArray args() As String) As frmMain
        EnsureThread()
        Return Run(Function()
                       EntryPoint.Start(args)
                       EntryPoint.MainForm.Show()
                       Pump()
                       Return EntryPoint.MainForm
                   End Function)
    End Function

    ''' <summary>Lets the message loop run for a moment.</summary>
    Public Sub Pump(Optional milliseconds As Integer = 100)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>The message texts recorded since the last call.</summary>
    Public Function TakeMessages() As List(Of String)
        Dim taken As New List(Of String)(Messages)
        Messages.Clear()
        Return taken
    End Function

    ''' <summary>A fresh copy of the seed data and an empty user data folder.</summary>
    Public Sub ResetData()
        Dim root As String = Path.Combine(Path.GetTempPath(), "pelvotor-tests-" & Process.GetCurrentProcess().Id)
        If Directory.Exists(root) Then Directory.Delete(root, True)
        DataFolder = Path.Combine(root, "data")
        UserFolder = Path.Combine(root, "user")
        Dim seed As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        For Each file As String In Directory.GetFiles(seed, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(DataFolder, file.Substring(seed.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            IO.File.Copy(file, target)
        Next
        TELTANORSystem.StandIns.StandInData.DataFolder = DataFolder
        TELTANORGlobal.TELTANORPathDataQCCUser = UserFolder
        KeepOpen.Clear()
    End Sub

    Private Sub EnsureThread()
        If _invoker IsNot Nothing Then Exit Sub
        Dim ui As New Thread(Sub()
                                 _invoker = New Control
                                 _invoker.CreateControl()
                                 Dim handle = _invoker.Handle
                                 Dim watcher As New Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler watcher.Tick, AddressOf AnswerModalWindows
                                 watcher.Start()
                                 _ready.Set()
                                 Application.Run()
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        _ready.WaitOne()
        If DataFolder Is Nothing Then ResetData()
    End Sub

    Private Sub AnswerModalWindows(sender As Object, e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not frm.Modal OrElse Not frm.Visible OrElse KeepOpen.Contains(frm.GetType) Then Continue For
            Dim text As FieldInfo = frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(frm)), frm.Text))
            frm.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
        Next
    End Sub
End Module
