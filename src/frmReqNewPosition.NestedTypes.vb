' Builds the fixed-width text records for a transaction validate or update request.
' UpdateParms.ToString lays out a 1577-character record with district, fiscal year, up to three
' transaction types, optional filter values in Validate mode, an update flag in Update mode, and a
' list of entries. Each entry's 15 characters come from TransUpdateFormat.ToString. The file also
' declares a string-field record class, sort and update-mode enums, and a one-string delegate.
Imports SharedLibCT9
Imports PELVOTOR.HRRQModule

Imports System.Windows.Threading

Imports PELVOTOR.HRRQUpdateModule

Partial Public Class frmReqNewPosition
    Inherits System.Windows.Forms.Form

#Region "Definitions"
    Partial Public Class UpdateParms

        Public Overrides Function ToString() As String
            Dim s As String = ""
            ' If any exception occurs, such as a Nothing field, filling stops and the partly
            ' filled string is returned.
            Try
                ' The string is padded first because a Mid assignment cannot lengthen a string,
                ' and any position never written stays a space.
                s = s.PadRight(1577, " ")
                Mid(s, 1, 3) = District.PadLeft(3, "0")
                Mid(s, 4, 4) = FiscalYear
                Mid(s, 8, 2) = TransactionType1.PadRight(2, " ")
                Mid(s, 10, 2) = TransactionType2.PadRight(2, " ")
                Mid(s, 12, 2) = TransactionType3.PadRight(2, " ")

                ' Each filter is written only when it is supplied, so empty strings and zero dates
                ' leave their slots between positions 14 and 71 blank.
                If Mode = UpdateMode.Validate Then
                    If TransactionNumber.Trim <> "" Then
                        ' The number is zero-filled to six characters, so "42" becomes "000042".
                        Mid(s, 14, 6) = TransactionNumber.PadLeft(6, "0")
                    End If
                    If Not isZeroDate(TransactionFromDate) Then
                        Mid(s, 20, 10) = TransactionFromDate.ToString("MM/dd/yyyy")
                    End If
                    If Not isZeroDate(TransactionToDate) Then
                        Mid(s, 30, 10) = TransactionToDate.ToString("MM/dd/yyyy")
                    End If
                    If Not isZeroDate(DateEnteredFrom) Then
                        Mid(s, 40, 10) = DateEnteredFrom.ToString("MM/dd/yyyy")
                    End If
                    If Not isZeroDate(DateEnteredTo) Then
                        Mid(s, 50, 10) = DateEnteredTo.ToString("MM/dd/yyyy")
                    End If
                    If TransactionFrom.Trim <> "" Then
                        Mid(s, 60, 6) = TransactionFrom.PadLeft(6, "0")
                    End If
                    If TransactionTo.Trim <> "" Then
                        Mid(s, 66, 6) = TransactionTo.PadLeft(6, "0")
                    End If
                End If
                If Mode = UpdateMode.Update Then
                    Mid(s, 72, 1) = "Y"
                End If
                If Not IsNothing(TransToUpdate) Then
                    Dim x As Integer = 0
                    ' Entry i starts at position 93 + 15*i, so the third entry lands at 123. The
                    ' entry count fills positions 73–74 as two digits, so three entries give "03".
                    ' Positions 75–92 stay blank.
                    Dim pos As Integer = 93
                    For i As Integer = 0 To UBound(TransToUpdate)
                        x += 1
                        Mid(s, pos, 15) = TransToUpdate(i).ToString()
                        pos += 15
                    Next
                    Mid(s, 73, 2) = x.ToString.PadLeft(2, "0")
                End If
            Catch ex As Exception
            End Try
            Return s
        End Function
    End Class
    Public Class TransUpdateFormat
        Public District As String
        Public FiscalYear As String
        Public TransferCode As String
        Public TransferNumber As String

        ''' <summary>
        ''' The 15 characters match one slot in UpdateParms. District fills 1–3 and fiscal year 4–7,
        ''' with a longer value cut to four characters. The code fills 8–9 and the number fills
        ''' 10–15, with district and number zero-filled.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim s As String = ""
            Try
                s = s.PadRight(15, " ")
                Mid(s, 1, 3) = District.PadLeft(3, "0")
                Mid(s, 4, 4) = FiscalYear
                Mid(s, 8, 2) = TransferCode.PadRight(2, " ")
                Mid(s, 10, 6) = TransferNumber.PadLeft(6, "0")
            Catch ex As Exception
            End Try
            Return s
        End Function
    End Class
    Public Class ReturnUpdateData
        Public District As String
        Public FiscalYear As String
        Public TransferNumber As String
        Public TransferType As String
        Public DateEntered As String
        Public TransferDate As String
        Public Description As String
        Public AuditID As String
        Public ApprovalDate As String
        Public ApprovalID As String
        Public ApprovalMessage As String
    End Class

    Public Enum SortMode As Integer
        Code = 0
        Description = 1
    End Enum

    Private Delegate Sub UpdateAcctClassClipText(clipText As String)

    ''' <summary>
    ''' Validate selects writing the filter fields, and Update selects the "Y" flag at position 72.
    ''' </summary>
    Public Enum UpdateMode As Integer
        Validate = 0
        Update = 1
    End Enum

#End Region

End Class
