''' <summary>
''' The user's security records. USERSEC_POSCTL is the position-control record (program POSCTL of
''' the USERSEC256 masterfile).
''' </summary>
Public Class UserSecurityManager
    Public Class USERSEC_POSCTL
        ''' <summary>Enhanced position control: the record's parms start with "Y".</summary>
        Public Shared ReadOnly Property EnhancedMode As Boolean
            Get
                Dim rec As TELTANORSystem.Databases.QSSCUSTM.USERSEC256 = MasterfileDataCache.QSSCUSTM_USERSEC256_CACHE.GetARecordAsDLL("POSCTL")
                Return rec.Parms IsNot Nothing AndAlso rec.Parms.StartsWith("Y")
            End Get
        End Property
    End Class
End Class
