' Stand-in for the maker's account entry setup calls: SetUpAccountDataEntry gives an account
' class control the district's account layout, SetupGridAcct gives it to a grid. The layout is
' the GL district record's AcctTitle (e.g. "FD-RESC-GOAL-FUNC-OBJT": five parts of 2, 4, 4, 4
' and 4 characters), used as the control's Mask.
Imports TELTANORSystem.Databases

Namespace TELTANORSystem.GUI.Controls
    Public Module TELTANORAccountSetup
        Public Sub SetUpAccountDataEntry(ByVal acctControl As TELTANORAccountClass, ByVal districtRecord As GLDSYS.DISTRICT)
            acctControl.Mask = If(districtRecord.AcctTitle, "").Trim
        End Sub

        ''' <summary>The grid keeps the district record its account columns are entered for.</summary>
        Public Sub SetupGridAcct(ByVal grid As TELTANORGridNET, ByVal districtRecord As GLDSYS.DISTRICT)
            grid.GlobalGLDSYSDistrict = districtRecord
        End Sub
    End Module
End Namespace
