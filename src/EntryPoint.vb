''' <summary>
''' The start of the program: the session, the command line, the wait window, the Web API and the
''' socket connections, the masterfile cache's disk store, then the main window.
''' </summary>
Public Module EntryPoint
    Public Const ApplicationFriendlyName As String = "HR Requisitions"

    Public Property MainForm As frmMain
    ''' <summary>Set while a request on the GL callback is in flight.</summary>
    Public Property IsProcessing As Boolean
    Public Property GLSCB As MySocketCallBack
    Public Property GLSocketProxy As TELTANORSocketProxy
    Public Property MFSCB As MySocketCallBack
    Public Property MFSocketProxy As TELTANORSocketProxy
    ''' <summary>The Key=Value arguments of the command line.</summary>
    Public ReadOnly Property CmdLineDictionary As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Property DistrictRecord As New DistrictRecordLookup

    Public Sub Main(args() As String)
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Start(args)
        Application.Run(MainForm)
    End Sub

    ''' <summary>Every start step up to the main window, which it creates.</summary>
    Friend Sub Start(args() As String)
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveWpf
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveWpf
        TELTANORClass.TELTANOROpenQCC()
        CmdLineDictionary.Clear()
        For Each arg As String In args
            Dim eq As Integer = arg.IndexOf("="c)
            If eq > 0 Then CmdLineDictionary(arg.Substring(0, eq)) = arg.Substring(eq + 1)
        Next

        frmWait.WaitMessage = "Loading " & ApplicationFriendlyName & " ..."
        My.Forms.frmWait.Show()

        GlobalAPICalls.InitializeRestClientBaseUrl()
        GLSCB = New MySocketCallBack
        GLSocketProxy = New TELTANORSocketProxy(GLSCB, "GL")
        MFSCB = New MySocketCallBack
        MFSocketProxy = New TELTANORSocketProxy(MFSCB, "MF")
        MasterfileDataCache.RestoreCache()

        MainForm = New frmMain
        AddHandler MainForm.FormClosing, Sub() MasterfileDataCache.StoreCache()
        TELTANORClass.Terminator = MainForm
    End Sub

    ''' <summary>WPF is not on this runtime: its ComboBox, named by uncalled overloads, comes from the stand-ins.</summary>
    Private Function ResolveWpf(sender As Object, e As ResolveEventArgs) As Reflection.Assembly
        If New Reflection.AssemblyName(e.Name).Name = "PresentationFramework" Then Return GetType(TELTANORClass).Assembly
        Return Nothing
    End Function
End Module
