Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json.Linq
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
        ' The security cache loads once a process: dropped so that the data copy is read.
        MasterfileDataCache.QSSCUSTM_USERSEC256_CACHE.ClearMasterfiles()
        KeepOpen.Clear()
    End Sub

    ''' <summary>Changes the stored requests (the test's copy of the seed).</summary>
    Public Sub EditRequests(edit As Action(Of JArray))
        Dim file As String = Path.Combine(DataFolder, "api", "requests.json")
        Dim requests = JArray.Parse(IO.File.ReadAllText(file))
        edit(requests)
        IO.File.WriteAllText(file, requests.ToString)
    End Sub

    ''' <summary>The stored request of this district and number.</summary>
    Public Function Request(requests As JArray, dist As String, no As Integer) As JObject
        Return requests.Cast(Of JObject).Single(Function(r) CStr(r("DiNo")) = dist AndAlso CInt(r("WfReqNo")) = no)
    End Function

    ''' <summary>The tree node with this text, at any level.</summary>
    Public Function FindNode(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text = text Then Return node
            Dim found As TreeNode = FindNode(node.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Opens the entry of the main window's tree as a double-click on it does (on the UI thread).</summary>
    Public Sub OpenEntry(frm As frmMain, text As String)
        Dim node As TreeNode = FindNode(frm.treeAP.Nodes, text)
        frm.treeAP.SelectedNode = node
        GetType(TreeView).GetMethod("OnNodeMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(frm.treeAP, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0)})
        Pump()
    End Sub

    ''' <summary>Fresh data (changed by prepare), the program started and "New Position Requests"
    ''' (HR01) opened from the tree.</summary>
    Public Function OpenPanel(Optional prepare As Action = Nothing) As frmMain
        ResetData()
        If prepare IsNot Nothing Then prepare()
        Dim frm As frmMain = Start()
        Run(Sub() OpenEntry(frm, "New Position Requests"))
        TakeMessages()
        Return frm
    End Function

    ''' <summary>Position control in the data copy's POSCTL security record: enhanced (parms
    ''' starting "Y") or standard ("N").</summary>
    Public Sub SetPositionControl(enhanced As Boolean)
        Dim file As String = Path.Combine(DataFolder, "MF", "QSSCUSTM", "USERSEC256.dat")
        Dim lines As String() = IO.File.ReadAllLines(file)
        For i As Integer = 0 To lines.Length - 1
            If lines(i).Substring(6, 8) = "POSCTL  " Then lines(i) = lines(i).Substring(0, 14) & If(enhanced, "Y", "N") & lines(i).Substring(15)
        Next
        IO.File.WriteAllLines(file, lines)
    End Sub

    ''' <summary>Asks found on the UI thread until it gives a value (not Nothing or False).</summary>
    Public Function WaitFor(Of T)(found As Func(Of T)) As T
        For i As Integer = 1 To 300
            Dim result As T = Run(found)
            If result IsNot Nothing AndAlso Not result.Equals(False) Then Return result
            Thread.Sleep(50)
        Next
        Throw New TimeoutException("waited in vain; open: " & String.Join(",", Run(Function() Application.OpenForms.Cast(Of Form).Select(Function(f) f.Name).ToList)))
    End Function

    ''' <summary>Posts a command that opens a modal window of type T, which is left open for the
    ''' test, and returns the window once it is ready.</summary>
    Public Function OpenModal(Of T As Form)(command As Action, ready As Func(Of T, Boolean)) As T
        KeepOpen.Add(GetType(T))
        Dim before = Run(Function() Application.OpenForms.OfType(Of T).ToList)
        Run(Sub() EntryPoint.MainForm.BeginInvoke(command))
        Return WaitFor(Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso Not before.Contains(f) AndAlso ready(f)))
    End Function

    ''' <summary>Closes the request forms and the account lookup, No to a save prompt.</summary>
    Public Sub CloseModals()
        Answers.Clear()
        Answers.Enqueue(DialogResult.No)
        Run(Sub()
                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso (TypeOf x Is frmReqNewPosition OrElse x.Name = "GLAccountLookup")).ToList
                    f.Close()
                Next
            End Sub)
        Answers.Clear()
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
