' Stand-in for the maker's general-ledger server (TELTANORSocketProxy "GL") and its account data.
' data/GL/accounts.dat: one account per line, "DD YY <account> <description>" (district, two-digit
' year, the account class with its "-" separators, then its title). data/GL/pseudocodes.dat:
' "DD YY <pseudo-code> <account>". Command 18/03 resolves a pseudo-code: request text = district(2)
' + year(2) + pseudo-code(12); reply status "00" with the account class (no separators, the
' account control's ClipText) at offset 27 when the data type is "QDBI", else 24; "99" when unknown.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORSystem.StandIns

    ''' <summary>One account of the GL stand-in.</summary>
    Friend Class GLAccount
        Friend ReadOnly Account As String
        Friend ReadOnly Description As String

        Friend Sub New(ByVal account As String, ByVal description As String)
            Me.Account = account
            Me.Description = description
        End Sub

        ''' <summary>The account without separators.</summary>
        Friend ReadOnly Property ClipText As String
            Get
                Return GLServer.Clip(Account)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Account & "  " & Description
        End Function
    End Class

    Friend NotInheritable Class GLServer

        Friend Shared Function Answer(ByVal cmd As ServerCommandInfo, ByVal serverDataType As String) As List(Of ServerPacket)
            Dim request As String = cmd.Data.PadRight(16)
            Dim account As String = ResolvePseudoCode(request.Substring(0, 2), request.Substring(2, 2), request.Substring(4, 12))
            Dim packet As ServerPacket
            If account Is Nothing Then
                packet = New ServerPacket(cmd, "99", 0, 0, request)
            Else
                Dim offset As Integer = If(serverDataType = "QDBI", 27, 24)
                packet = New ServerPacket(cmd, "00", 1, account.Length, request.PadRight(offset) & account)
            End If
            Return New List(Of ServerPacket) From {packet}
        End Function

        ''' <summary>The accounts of a district and year.</summary>
        Friend Shared Function Accounts(ByVal district As String, ByVal year As String) As List(Of GLAccount)
            Dim list As New List(Of GLAccount)
            For Each f As String() In ReadLines("accounts.dat", district, year)
                list.Add(New GLAccount(f(0), If(f.Length > 1, f(1).Trim, "")))
            Next
            Return list
        End Function

        ''' <summary>The account (ClipText form) a pseudo-code stands for, or Nothing.</summary>
        Friend Shared Function ResolvePseudoCode(ByVal district As String, ByVal year As String, ByVal pseudoCode As String) As String
            For Each f As String() In ReadLines("pseudocodes.dat", district, year)
                If String.Equals(f(0), pseudoCode.Trim, StringComparison.OrdinalIgnoreCase) Then Return Clip(f(1))
            Next
            Return Nothing
        End Function

        ''' <summary>The account matching an account class in any layout, or Nothing.</summary>
        Friend Shared Function FindAccount(ByVal district As String, ByVal year As String, ByVal account As String) As GLAccount
            Dim wanted As String = Clip(account)
            For Each a As GLAccount In Accounts(district, year)
                If a.ClipText = wanted Then Return a
            Next
            Return Nothing
        End Function

        ''' <summary>An account class without separators or blanks, upper case.</summary>
        Friend Shared Function Clip(ByVal account As String) As String
            Dim text As New Text.StringBuilder
            For Each c As Char In If(account, "")
                If Char.IsLetterOrDigit(c) Then text.Append(Char.ToUpperInvariant(c))
            Next
            Return text.ToString
        End Function

        ''' <summary>A district or year as its last two characters ("001" -> "01", "2026" -> "26", "1" -> "01").</summary>
        Friend Shared Function TwoDigits(ByVal value As Object) As String
            Dim text As String = CStr(If(value, "")).Trim.PadLeft(2, "0"c)
            Return text.Substring(text.Length - 2)
        End Function

        ''' <summary>The lines of a GL data file for a district and year: the two fields after
        ''' "DD YY ", split at the first blank.</summary>
        Private Shared Function ReadLines(ByVal fileName As String, ByVal district As String, ByVal year As String) As List(Of String())
            Dim result As New List(Of String())
            Dim path As String = StandInData.DataPath("GL", fileName)
            If Not IO.File.Exists(path) Then Return result
            For Each line As String In IO.File.ReadAllLines(path)
                If line.Length < 7 Then Continue For
                If line.Substring(0, 2) = TwoDigits(district) AndAlso line.Substring(3, 2) = TwoDigits(year) Then
                    result.Add(line.Substring(6).Trim.Split(New Char() {" "c}, 2))
                End If
            Next
            Return result
        End Function
    End Class
End Namespace
