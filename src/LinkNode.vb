Imports System.Windows.Forms

''' <summary>
''' A tree node built from one 100-character menu record.
''' </summary>
<Serializable()> _
Public Class LinkNode
    Inherits TreeNode
    Private Shared searchResults() As LinkNode
#Region "Properties"
    Private holdRecordType As String
    Private holdMasterFileID As String
    Private holdDescription As String
    Private holdVersion As String
    Private holdCategory1 As String
    Private holdCategory2 As String
    Private holdCategory3 As String
    Private holdCategoryRFU As String
    Private holdModuleTaskFlag As String
    Private holdModuleTaskName As String
    Private holdAccessFlag As String
    Private holdTransferCode As String
    Private holdAdditionalRFU As String


    '1	chlRecordType	Char	Enter according to the record type.
    '4	chlMasterFileID	Char	Enter the four-digit code ID identifying the associated task
    '  or module. This code ID is represented as strMasterFileID
    '  on Sheet D of the HRS Comprehensive Technical Reference (CTR) for
    '  the Version Control Table HOTCH.
    '50	chlDescription	Char	Enter the associated task/module description. This description
    '  is represented as strDescription on Sheet HT of the HRS CTR.
    '2	chlVersion	Char	Enter the current version of the module or task. This version
    '  is represented as strVersion on Sheet HT of the HRS CTR.
    '4	chlCategory1	Char	Enter four hexadecimal bytes designating particular programs
    '  (tasks or modules).
    '4	chlCategory2	Char	Enter four hexadecimal bytes designating bits corresponding
    '  to functions modifiable assessment of parents, subjects, and
    '  other cases.
    '4	chlCategory3	Char	Enter four hexadecimal bytes designating bits corresponding
    '  to functions related to program planning.
    '8	chlCategoryRFU	Char	Reserved for future use; enter spaces.
    '1	chlModuleTaskFlag	Char	Set to "S" (module) or "L" (task). This value is represented
    '  MODULE_TASK_SELECT on Sheet D of the HRS CTR.
    '10	chlModuleTaskName	Char	Enter the module or task name.
    '1	chlAccessFlag	Char	Set to "O" if the task or module is omitted.
    '  Otherwise, enter spaces.
    '4	chlTransferCode	Char	Enter the transfer code. This transfer code is represented as
    '  HRS_TRANSFER_ID on Sheet D of the HRS CTR.
    '7	chlAdditionalRFU	Char	Reserved for future use; enter spaces.

    Friend Shared ReadOnly BUFFER_LENGTH As Integer = 100 'Was 98 now is 100 per HRS 02/2011

#End Region

#Region "New"
    Public Sub New()

    End Sub
#End Region

#Region "Property Access Methods"
    Public Property RecordType() As String
        Get
            Return holdRecordType
        End Get
        Set(value As String)
            ' Setters only pad to the field width and never truncate, so a longer value is kept
            ' whole. A Nothing value throws.
            holdRecordType = value.PadRight(1, " "c)
        End Set
    End Property
    Public Property MasterFileID() As String
        Get
            Return holdMasterFileID
        End Get
        Set(value As String)
            holdMasterFileID = value.PadRight(4, " "c)
        End Set
    End Property
    Public Property Description() As String
        Get
            Return holdDescription
        End Get
        Set(value As String)
            holdDescription = value.PadRight(50, " "c)
            ' Text and Name are kept in step with Description, trimmed of the padding.
            Me.Text = holdDescription.Trim()
            Me.Name = holdDescription.Trim()
        End Set
    End Property
    Public Property Version() As String
        Get
            Return holdVersion
        End Get
        Set(value As String)
            holdVersion = value.PadRight(2, " "c)
        End Set
    End Property
    Public Property Category1() As String
        Get
            Return holdCategory1
        End Get
        Set(value As String)
            holdCategory1 = value.PadRight(4, " "c)
        End Set
    End Property
    Public Property Category2() As String
        Get
            Return holdCategory2
        End Get
        Set(value As String)
            holdCategory2 = value.PadRight(4, " "c)
        End Set
    End Property
    Public Property Category3() As String
        Get
            Return holdCategory3
        End Get
        Set(value As String)
            holdCategory3 = value.PadRight(4, " "c)
        End Set
    End Property
    Public Property CategoryRFU() As String
        Get
            Return holdCategoryRFU
        End Get
        Set(value As String)
            ' This pads to 4, while FromString reads this field as 8 characters.
            holdCategoryRFU = value.PadRight(4, " "c)
        End Set
    End Property
    Public Property ModuleTaskFlag() As String
        Get
            Return holdModuleTaskFlag
        End Get
        Set(value As String)
            holdModuleTaskFlag = value.PadRight(1, " "c)
        End Set
    End Property
    Public Property ModuleTaskName() As String
        Get
            Return holdModuleTaskName
        End Get
        Set(value As String)
            holdModuleTaskName = value.PadRight(10, " "c)
        End Set
    End Property
    Public Property AccessFlag() As String
        Get
            Return holdAccessFlag
        End Get
        Set(value As String)
            holdAccessFlag = value.PadRight(1, " "c)
        End Set
    End Property
    ''' <summary>
    ''' Only an exact "O" counts; the setter pads a blank flag to one space.
    ''' </summary>
    Public ReadOnly Property Omit() As Boolean
        Get
            If holdAccessFlag = "O" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property TransferCode() As String
        Get
            Return holdTransferCode
        End Get
        Set(value As String)
            holdTransferCode = value.PadRight(4, " "c)
        End Set
    End Property
    Public Property AdditionalRFU() As String
        Get
            Return holdAdditionalRFU
        End Get
        Set(value As String)
            holdAdditionalRFU = value.PadRight(7, " "c)
        End Set
    End Property
#End Region

#Region " Static Methods "
    ''' <summary>
    ''' A node from FromString always has a 4-character MasterFileID, so for those only the access
    ''' flag decides.
    ''' </summary>
    Public Shared Function ShouldLinkNodeBeDisplayed(theLN As LinkNode) As Boolean
        If theLN.MasterFileID.Length > 0 Then
            If theLN.AccessFlag <> "O" Then
                Return True
            End If
        End If
        Return False
    End Function

#End Region
#Region " Instance Methods "
    ''' <summary>
    ''' Layout by offset: type 0(1), ID 1(4), description 5(50), version 55(2), categories 57/61/65
    ''' (4 each), category RFU 69(8), module/task flag 77(1), name 78(10), access 88(1), transfer
    ''' 89(4), additional RFU 93(7), ending at 100.
    ''' </summary>
    Public Shared Function FromString(ByVal buffer As String) As LinkNode
        ' Any length other than 100 throws, including a record padded or cut by one character.
        If buffer.Length <> BUFFER_LENGTH Then
            Throw New InvalidCastException(String.Format("The buffer length should be exactly {0}", BUFFER_LENGTH))
        End If
        Dim node As New LinkNode
        With node
            .holdRecordType = buffer.Substring(0, 1)
            .holdMasterFileID = buffer.Substring(1, 4)
            ' Description goes through its setter so Text and Name are set. Version does too. The
            ' other fields are stored as read.
            .Description = buffer.Substring(5, 50)
            .Version = buffer.Substring(55, 2)
            .holdCategory1 = buffer.Substring(57, 4)
            .holdCategory2 = buffer.Substring(61, 4)
            .holdCategory3 = buffer.Substring(65, 4)
            .holdCategoryRFU = buffer.Substring(69, 8)
            .holdModuleTaskFlag = buffer.Substring(77, 1)
            .holdModuleTaskName = buffer.Substring(78, 10)
            .holdAccessFlag = buffer.Substring(88, 1)
            .holdTransferCode = buffer.Substring(89, 4)
            .holdAdditionalRFU = buffer.Substring(93, 7)
        End With
        Return node
    End Function

    Public Overrides Function Clone() As Object
        ' The base clone must produce a LinkNode for this cast to hold.
        Dim lnClone As LinkNode = DirectCast(MyBase.Clone(), LinkNode)
        With lnClone
            .Text = Me.Text
            .RecordType = Me.RecordType
            .MasterFileID = Me.MasterFileID
            ' Set after Text, so Text ends up as the trimmed description.
            .Description = Me.Description
            .Version = Me.Version
            .Category1 = Me.Category1
            .Category2 = Me.Category2
            .Category3 = Me.Category3
            .CategoryRFU = Me.CategoryRFU
            .ModuleTaskFlag = Me.ModuleTaskFlag
            .ModuleTaskName = Me.ModuleTaskName
            .AccessFlag = Me.AccessFlag
            .TransferCode = Me.TransferCode
            .AdditionalRFU = Me.AdditionalRFU
            .ToolTipText = Me.ToolTipText
        End With 'lnClone
        Return lnClone
    End Function

    Public Overrides Function ToString() As String
        ' Returns the padded 50-character description, trailing spaces included, unlike Text.
        Return Me.Description
    End Function

#End Region

End Class
