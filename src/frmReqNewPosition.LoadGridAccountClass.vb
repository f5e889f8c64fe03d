Imports TELTANORSystem.GUI.Controls

Partial Public Class frmReqNewPosition
    ''' <summary>
    ''' Sets up the grid's account editing control for the district's account layout, as the
    ''' form's own account control is set up.
    ''' </summary>
    Private Sub LoadGridAccountClass(acctClass As TELTANORAccountClass)
        SetUpAccountDataEntry(acctClass, MasterfileDataCache.GLDSYS_DISTRICT_CACHE.GetARecordAsDLL(TELTANORClass.UserYear, _CurrentDist))
    End Sub
End Class
