' Stand-in for the maker's GL account class validator: checks an account class against the
' accounts the GL stand-in server keeps for the district and year.
Imports TELTANORSystem.StandIns

Namespace TELTANORSystem.TELTANORNetBase
    Public Class AccountClassValidator

        ''' <summary>The outcome of a validation; ToString gives the message for the user.</summary>
        Public Class AcctClassValidationInfo
            Private ReadOnly _message As String

            Public ReadOnly Property IsValidAccount As Boolean

            Friend Sub New(ByVal isValid As Boolean, ByVal message As String)
                IsValidAccount = isValid
                _message = message
            End Sub

            Public Overrides Function ToString() As String
                Return _message
            End Function
        End Class

        ''' <summary>
        ''' Validates acctText (the account class, with or without separators) for the district of
        ''' districtRecord (the GL district record, field No) and the year. The in-process GL
        ''' server is asked directly; the last argument is not used by the stand-in.
        ''' </summary>
        Public Shared Function GetAccountClassValidationInfo(ByVal proxy As TELTANORSocketProxy, ByVal districtRecord As Object,
                                                             ByVal year As String, ByVal acctText As String,
                                                             ByVal flag As Boolean) As AcctClassValidationInfo
            Dim district As String = GLServer.TwoDigits(districtRecord.No)
            Dim found As GLAccount = GLServer.FindAccount(district, GLServer.TwoDigits(year), acctText)
            If found Is Nothing Then
                Return New AcctClassValidationInfo(False, "Account class " & Trim(acctText) & " is not a valid account for district " & district & ", year " & Trim(year) & ".")
            End If
            Return New AcctClassValidationInfo(True, "Account class " & found.Account & " is valid: " & found.Description)
        End Function
    End Class
End Namespace
