''' <summary>
''' The districts of a year from the finance district masterfile: one district's record, its
''' display text, and the list for a district drop-down (columns No and Display).
''' </summary>
Public Class DistrictRecordLookup
    Default Public ReadOnly Property Item(dist As String, year As String) As TELTANORSystem.Databases.GLDSYS.DISTRICT
        Get
            Return MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsDLL(year, dist)
        End Get
    End Property

    ''' <summary>"01 - NAME" for the district, or the district alone when it has no record.</summary>
    Public Function DisplayDistrict(dist As String, year As String) As String
        Dim row As DataRowView = MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsRow(year, dist)
        If row Is Nothing Then Return dist
        Return row(MasterfileDataCache.STR_DisplayCodeFirst).ToString
    End Function

    Public Function DistrictDropdown(year As String, includeBlankLine As Boolean, displayCodeFirst As Boolean) As DataTable
        Dim table As DataTable = MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetAllForYear(year)
        table.Columns.Add("Display", GetType(String), If(displayCodeFirst, MasterfileDataCache.STR_DisplayCodeFirst, MasterfileDataCache.STR_DisplayNameFirst))
        If includeBlankLine Then table.Rows.InsertAt(table.NewRow, 0)
        Return table
    End Function
End Class
