' Stand-in for the maker's global account list: the accounts the user entered this session, per
' district and year, most recent first (the GL account lookup lists them first).
Imports TELTANORSystem.StandIns

Namespace TELTANORSystem.TELTANORNetBase
    Public Module GlobalAccountList
        Private ReadOnly _lists As New Dictionary(Of String, List(Of String))

        ''' <summary>Adds an account class (any layout) for the district and year of
        ''' districtRecord (the GL district record, fields No and YrNo).</summary>
        Public Sub AddAccountToGlobalAccountList(ByVal account As String, ByVal districtRecord As Object)
            Dim clip As String = GLServer.Clip(account)
            If clip = "" Then Exit Sub
            Dim list As List(Of String) = EnteredAccounts(districtRecord.No, districtRecord.YrNo)
            list.Remove(clip)
            list.Insert(0, clip)
        End Sub

        ''' <summary>The entered accounts (without separators) of a district and year.</summary>
        Friend Function EnteredAccounts(ByVal district As Object, ByVal year As Object) As List(Of String)
            Dim key As String = GLServer.TwoDigits(district) & GLServer.TwoDigits(year)
            If Not _lists.ContainsKey(key) Then _lists(key) = New List(Of String)
            Return _lists(key)
        End Function
    End Module
End Namespace
