' Stand-in for the maker's framework globals: icons (blank placeholders), the status log and its
' window, the about box, the user data folder, the module write access, the form status text,
' clearing a form's entry controls and splitting fixed-width record text.
Imports System.IO
Imports System.Windows.Forms

Namespace TELTANORSystem.TELTANORNetBase
    Public Enum TELTANORStatusCategoryEnum
        Performance = 5
    End Enum

    Public Enum TELTANORStatusType
        CacheManagerProcessEvents = 6
    End Enum

    Public Module TELTANORGlobal
        Private _pathDataQCCUser As String
        Private ReadOnly _statusLog As New List(Of String)

        ''' <summary>Write access of the signed-on user to the module, set by the security call.</summary>
        Public Property GlobalWriteAccess As Boolean

        ''' <summary>The user data folder (MasterFiles and temp beneath it).</summary>
        Public Property TELTANORPathDataQCCUser As String
            Get
                If String.IsNullOrEmpty(_pathDataQCCUser) Then
                    _pathDataQCCUser = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UserData")
                End If
                Directory.CreateDirectory(Path.Combine(_pathDataQCCUser, "MasterFiles"))
                Directory.CreateDirectory(Path.Combine(_pathDataQCCUser, "temp"))
                Return _pathDataQCCUser
            End Get
            Set(value As String)
                _pathDataQCCUser = value
            End Set
        End Property

        ''' <summary>A blank placeholder icon (an empty frame): the framework's icon art is not here.</summary>
        Public Function GetTELTANORIcon(name As String) As Icon
            Using bmp As New Bitmap(24, 24), g As Graphics = Graphics.FromImage(bmp)
                g.DrawRectangle(Pens.Gray, 2, 2, 19, 19)
                Return Icon.FromHandle(bmp.GetHicon)
            End Using
        End Function

        Public Sub AddStatus(category As Integer, msg As String)
            _statusLog.Add(String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}", DateTime.Now, category, msg))
        End Sub

        ''' <summary>Hides the progress bars of the status strips.</summary>
        Public Sub CloseProgress()
            TELTANORStatusStripManager.HideAllProgress()
        End Sub

        ''' <summary>Shows the text in the status strip of the form.</summary>
        Public Sub SetFormDisplayStatus(frm As Form, msg As String)
            TELTANORStatusStripManager.setStatusMessage(frm, msg)
        End Sub

        Public Sub ClearForm(frm As Form)
            ClearControl(frm)
        End Sub

        ''' <summary>
        ''' Blanks the entry controls inside the control: text boxes, check boxes, date pickers (to
        ''' their zero date); combo boxes go back to their first entry, their lists stay.
        ''' </summary>
        Public Sub ClearControl(ctl As Control)
            For Each child As Control In ctl.Controls
                If TypeOf child Is GUI.Controls.TELTANORDateTimePicker2 Then
                    DirectCast(child, GUI.Controls.TELTANORDateTimePicker2).DateOnScreen = GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
                ElseIf TypeOf child Is TextBoxBase Then
                    child.Text = ""
                ElseIf TypeOf child Is CheckBox Then
                    DirectCast(child, CheckBox).Checked = False
                ElseIf TypeOf child Is ComboBox Then
                    Dim combo As ComboBox = DirectCast(child, ComboBox)
                    combo.SelectedIndex = If(combo.Items.Count > 0, 0, -1)
                Else
                    ClearControl(child)
                End If
            Next
        End Sub

        ''' <summary>The text cut into records of the size (the last one may be shorter).</summary>
        Public Function SplitStringIntoFixedSizeStringArray(text As String, size As Integer) As String()
            If String.IsNullOrEmpty(text) OrElse size <= 0 Then Return Nothing
            Return Enumerable.Range(0, (text.Length + size - 1) \ size).Select(Function(i) text.Substring(i * size, Math.Min(size, text.Length - i * size))).ToArray
        End Function

        ''' <summary>The records of every text, in order.</summary>
        Public Function SplitRecords(texts() As String, size As Integer) As String()
            Return texts.SelectMany(Function(t) If(SplitStringIntoFixedSizeStringArray(t, size), New String() {})).ToArray
        End Function

        ''' <summary>The client-server status window: the status log.</summary>
        Public Sub ShowStatus(title As String)
            Dim frm As New Form With {.Text = title, .Width = 700, .Height = 400, .Name = "frmShowStatus"}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstStatus"}
            lst.Items.AddRange(_statusLog.ToArray)
            frm.Controls.Add(lst)
            frm.Show()
        End Sub

        ''' <summary>The about box: the name and version of the program that calls it.</summary>
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Sub ShowAbout()
            Dim program As Reflection.Assembly = Reflection.Assembly.GetCallingAssembly
            Dim name As String = program.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute).Single.Product
            Dim frm As New Form With {.Text = "About " & name, .Width = 360, .Height = 160, .Name = "frmAbout"}
            frm.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Name = "lblAbout", .TextAlign = ContentAlignment.MiddleCenter,
                                             .Text = name & vbCrLf & "Version " & program.GetName.Version.ToString})
            frm.Show()
        End Sub
    End Module
End Namespace
