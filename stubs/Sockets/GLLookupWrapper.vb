' Stand-in for the maker's GL account lookup program and its wrapper: a small pick list window of
' the GL stand-in's accounts for the district and year (the accounts entered this session first).
' The chosen account (without separators) is handed back through AccountReturned, which the
' caller polls.
Imports TELTANORSystem.StandIns
Imports TELTANORSystem.TELTANORNetBase

Namespace TELTANORSystem.WCFServices.Wrappers
    Public NotInheritable Class GLLookupWrapper
        Private Shared _window As Form
        Private Shared _accountReturned As String = ""

        ''' <summary>True: the lookup is for viewing, no account is returned.</summary>
        Public Shared Property DontReturnAcct As Boolean
        Public Shared Property SessionID As String
        Public Shared Property UserDI As String
        Public Shared Property UserYR As String
        Public Shared Property UserSite As String
        Public Shared Property DATAName As String

        ''' <summary>The account chosen in the lookup; blank until one is chosen.</summary>
        Public Shared ReadOnly Property AccountReturned As String
            Get
                Return _accountReturned
            End Get
        End Property

        ''' <summary>0 when the lookup can start; 1 while a lookup window is still open.</summary>
        Public Shared Function InitLookup() As Integer
            If _window IsNot Nothing Then Return 1
            _accountReturned = ""
            Return 0
        End Function

        ''' <summary>Opens the pick list, on the given account when it is listed.</summary>
        Public Shared Sub ShowLookUp(ByVal account As String)
            Dim entered As List(Of String) = EnteredAccounts(UserDI, UserYR)
            Dim accounts As List(Of GLAccount) = GLServer.Accounts(UserDI, UserYR)
            Dim ordered = accounts.OrderBy(Function(a) If(entered.Contains(a.ClipText), entered.IndexOf(a.ClipText), entered.Count)).ToList

            Dim lst As New ListBox With {.Name = "lstAccounts", .Dock = DockStyle.Fill, .Font = New Font("Courier New", 9)}
            lst.Items.AddRange(ordered.ToArray)
            Dim start As String = GLServer.Clip(account)
            lst.SelectedItem = ordered.FirstOrDefault(Function(a) a.ClipText = start)

            Dim btnOK As New Button With {.Name = "btnOK", .Text = "OK"}
            Dim btnCancel As New Button With {.Name = "btnCancel", .Text = "Cancel"}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.Add(btnCancel)
            buttons.Controls.Add(btnOK)

            Dim window As New Form With {.Name = "GLAccountLookup", .Text = "GL Account Lookup - District " & UserDI & " / " & UserYR,
                                         .Size = New Size(560, 360), .StartPosition = FormStartPosition.CenterScreen,
                                         .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
            window.Controls.Add(lst)
            window.Controls.Add(buttons)

            Dim choose = Sub()
                             Dim chosen = TryCast(lst.SelectedItem, GLAccount)
                             If chosen Is Nothing Then Exit Sub
                             If Not DontReturnAcct Then _accountReturned = chosen.ClipText
                             window.Close()
                         End Sub
            AddHandler btnOK.Click, Sub() choose()
            AddHandler lst.DoubleClick, Sub() choose()
            AddHandler btnCancel.Click, Sub() window.Close()
            AddHandler window.FormClosed, Sub() _window = Nothing
            _window = window
            window.Show()
        End Sub
    End Class
End Namespace
