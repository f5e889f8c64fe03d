' Exposes the logged-on district code from UserDiNo as text or as an integer. It also points the
' shared REST client at the configured Web API base address, and lets a debugging session choose a
' local instance instead.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

Public Class GlobalAPICalls

    Private Sub New()

    End Sub

    Public Shared Function GetLogonDistrict() As String
        Return UserDiNo
    End Function

    Public Shared Function GetLogonDistrictAsInteger() As Integer
        ' Convert.ToInt32 throws FormatException for non-numeric text: "07" gives 7, letters fail.
        Return Convert.ToInt32(UserDiNo)
    End Function

    Public Shared Function GetDistrictAsInteger(diNo As String) As Integer

        Return Convert.ToInt32(diNo)

    End Function

    Public Shared Sub InitializeRestClientBaseUrl()
        Dim apiurl As String = Trim(WEBAPIURL)
        ' Setup is skipped when the setting is blank, equals a fixed default address, or reads
        ' "not set" in any case. The client's base address is then left untouched.
        If apiurl.Length < 1 Or apiurl.ToLower = "https://webapi-ms.vendor.example/api" Or apiurl.ToLower = "not set" Then
            Exit Sub
        End If
        'If debugging connect to local web api instance
        If System.Diagnostics.Debugger.IsAttached Then
            If MessageBox.Show("Connect to local WebAPI instance?", "Web API", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                apiurl = "https://localhost:5443/api"
            End If
        End If
        Try
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(apiurl, UserName)
        Catch ex As Exception
            Dim SearchStrings() As String = {":0", ":1", ":2", ":3", ":4", ":5", ":6", ":7", ":8", ":9"}

            ' The failure is reported only when the address contains a colon followed by a digit,
            ' that is, an explicit port such as :5443. The scheme's colon is followed by a slash
            ' and never matches.
            If SearchStrings.Any(Function(s) apiurl.Contains(s)) Then
                MessageBox.Show("Failed login to the API, Please contact your IT staff if you feel this is an error. " & vbCrLf & vbCrLf & "Exception: " & ex.Message)
            End If
        End Try
    End Sub

End Class
