''' <summary>
''' Lets the user pick a position code for the district and year passed to the constructor, and
''' hands the choice back through the PositionSelected event. The stored district and year are used
''' when the form loads to fill the combo box. Callers must subscribe to the event before showing
''' the form. OK raises it and closes, while Cancel closes without raising it.
''' </summary>
Public Class frmGetPosition
    Public Event PositionSelected(PositionNumber As String)

    Private _CurrentDist As String = ""
    Private _CurrentYear As String = ""

    Public Sub New(pCurrentDist As String, pCurrentYear As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CurrentDist = pCurrentDist
        _CurrentYear = pCurrentYear

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' A missing or whitespace-only value counts as no selection, so the form stays open for
        ' another try.
        If IsNothing(cboPosition.SelectedValue) OrElse cboPosition.SelectedValue.ToString.Trim = "" Then
            MessageBox.Show("You must select a position", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Exit Sub
        End If

        ' The event is raised before Close, so handlers run while the form and its selection still
        ' exist.
        RaiseEvent PositionSelected(cboPosition.SelectedValue.ToString())
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub frmGetPosition_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoBALLON24")

        ' EnhancedMode picks which position masterfile cache fills the list. Both branches sort by
        ' key and show only the key.
        If UserSecurityManager.USERSEC_POSCTL.EnhancedMode Then
            MasterfileDataCache.DistrictYearDrivenMasterfileBaseClass(Of MasterfileDataCache.PERPAY_D_PC_POSITION_CACHE, TELTANORSystem.Databases.PERPAY.D_PC_POSITION).PopulateComboBox(_CurrentDist, _CurrentYear, True, MasterfileDataCache.MasterfileSortMode.ByPK, MasterfileDataCache.DisplayMode.PKOnly, cboPosition)
        Else
            MasterfileDataCache.DistrictYearDrivenMasterfileBaseClass(Of MasterfileDataCache.PERPAY_D_DIST_POSITION_CACHE, TELTANORSystem.Databases.PERPAY.D_DIST_POSITION).PopulateComboBox(_CurrentDist, _CurrentYear, True, MasterfileDataCache.MasterfileSortMode.ByPK, MasterfileDataCache.DisplayMode.PKOnly, cboPosition)

        End If

    End Sub

End Class
