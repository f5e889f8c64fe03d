''' <summary>
''' The program's shared helpers for years, dates and data tables.
''' </summary>
Public Module modGlobal
    ''' <summary>
    ''' A four-digit year from a two-digit one: 00-49 are 2000-2049, 50-99 are 1950-1999. A
    ''' four-digit year is returned as it is.
    ''' </summary>
    Public Function getFullYear(year As String) As String
        If year.Length = 4 Then Return year
        Dim yy As Integer = CInt(year)
        Return CStr(If(yy < 50, 2000 + yy, 1900 + yy))
    End Function

    Public Function getCCYYMMDDStringFromDate(value As Date) As String
        Return value.ToString("yyyyMMdd")
    End Function

    ''' <summary>The date of a "yyyyMMdd" text; the zero date when the text holds none.</summary>
    Public Function getDateFromCCYYMMDDString(value As String) As Date
        Dim result As Date
        If Date.TryParseExact(value, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, result) Then Return result
        Return TELTANORSystem.GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
    End Function

    ''' <summary>A date left at the date pickers' zero date (or never set) holds no date.</summary>
    Public Function isZeroDate(value As Date) As Boolean
        Return value = Date.MinValue OrElse value = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker.ZERO_DATE
    End Function

    ''' <summary>Ends the edit of every row, so the values being entered become the rows' values.</summary>
    Public Sub DataTableForceChangedRowsToUpdate(table As DataTable)
        For Each row As DataRow In table.Rows
            row.EndEdit()
        Next
    End Sub
End Module
