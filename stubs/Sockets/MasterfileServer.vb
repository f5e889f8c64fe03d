' Stand-in for the maker's masterfile server (TELTANORSocketProxy "MF"). Command 05/01 reads a
' table from data/MF/<DB>/<TABLE>.dat: one record per line, columns 1-2 the district and 4-5 the
' two-digit year ("  " = any), the record's fixed-width text from column 7. It keeps the lines of
' the request's district (columns 81-82) and year (87-88), blank matching all, and answers with
' status "02" packets of records back to back, then a "03" carrying the table's 16-character
' stamp from data/MF/stamps.txt ("DB.TABLE|stamp") at offset 64. SYSCTL.M_MASTERFILES lists
' stamps.txt: Mfkey (30) and DateTime (16) per record.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Namespace TELTANORSystem.StandIns
    Friend NotInheritable Class MasterfileServer
        Private Const RecordsPerPacket As Integer = 50

        Friend Shared Function Answer(ByVal cmd As ServerCommandInfo) As List(Of ServerPacket)
            Dim request As String = cmd.Data.PadRight(88)
            Dim district As String = request.Substring(80, 2)
            Dim year As String = request.Substring(86, 2)
            Dim tableKey As String = cmd.DatabaseName & "." & cmd.RecordName
            Dim stamps As List(Of String()) = ReadStamps()

            Dim records As New List(Of String)
            If String.Equals(tableKey, "SYSCTL.M_MASTERFILES", StringComparison.OrdinalIgnoreCase) Then
                For Each stamp As String() In stamps
                    records.Add(stamp(0).PadRight(30) & stamp(1).PadRight(16))
                Next
            Else
                Dim path As String = StandInData.DataPath("MF", cmd.DatabaseName, cmd.RecordName & ".dat")
                If IO.File.Exists(path) Then
                    For Each line As String In IO.File.ReadAllLines(path)
                        If line.Trim = "" Then Continue For
                        If Matches(district, line.Substring(0, 2)) AndAlso Matches(year, line.Substring(3, 2)) Then
                            records.Add(line.Substring(6))
                        End If
                    Next
                End If
            End If

            Dim packets As New List(Of ServerPacket)
            ' One width per table; a line whose trailing blanks were lost is padded back.
            Dim width As Integer = 0
            For Each record As String In records
                width = Math.Max(width, record.Length)
            Next
            For first As Integer = 0 To records.Count - 1 Step RecordsPerPacket
                Dim count As Integer = Math.Min(RecordsPerPacket, records.Count - first)
                Dim text As New Text.StringBuilder
                For i As Integer = first To first + count - 1
                    text.Append(records(i).PadRight(width))
                Next
                packets.Add(New ServerPacket(cmd, "02", count, width, text.ToString))
            Next

            Dim tableStamp As String = ""
            For Each stamp As String() In stamps
                If String.Equals(stamp(0), tableKey, StringComparison.OrdinalIgnoreCase) Then tableStamp = stamp(1)
            Next
            packets.Add(New ServerPacket(cmd, "03", 0, 0, Space(64) & tableStamp.PadRight(16)))
            Return packets
        End Function

        ''' <summary>A blank request field or a blank record field matches anything.</summary>
        Private Shared Function Matches(ByVal requested As String, ByVal recordValue As String) As Boolean
            Return requested.Trim = "" OrElse recordValue.Trim = "" OrElse requested = recordValue
        End Function

        ''' <summary>The lines of stamps.txt as {"DB.TABLE", stamp}.</summary>
        Private Shared Function ReadStamps() As List(Of String())
            Dim stamps As New List(Of String())
            Dim path As String = StandInData.DataPath("MF", "stamps.txt")
            If IO.File.Exists(path) Then
                For Each line As String In IO.File.ReadAllLines(path)
                    Dim parts As String() = line.Split("|"c)
                    If parts.Length = 2 Then stamps.Add(New String() {parts(0).Trim, parts(1)})
                Next
            End If
            Return stamps
        End Function
    End Class
End Namespace
