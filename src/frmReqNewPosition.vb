' Declares part of a Windows Forms form class: the controls it shows and the private fields that
' hold its state. The attribute on the class marks it as designer-generated, and the class is
' Partial, so it can combine with other declarations of the same class. None of the fields here is
' assigned beyond its initializer, so each starts at its type's default until other code sets it.
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports System.ComponentModel
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetTransactions
Imports TELTANORSystem.GUI.Reports
Imports TELTANORNetRestClients.DTO
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORNetRestClients.RestClients
Imports TELTANORSystem.TELTANORNetDatabases
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReqNewPosition
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Friend makes these controls reachable from anywhere in the assembly. WithEvents lets methods
  ''' bind to their events with a Handles clause.
  ''' </summary>
  Friend WithEvents QssLabel23 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel18 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel19 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel20 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel32 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents QssLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents txtReqNumber As TELTANORSystem.GUI.Controls.TELTANORTextBox
  Friend WithEvents QssLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
  Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
  ''' <summary>
  ''' The toolbar buttons for first, previous, next and last are declared alongside menu items with
  ''' matching names.
  ''' </summary>
  Friend WithEvents tsbFirst As ToolStripButton
  Friend WithEvents tsbPrevious As ToolStripButton
  Friend WithEvents tsbNext As ToolStripButton
  Friend WithEvents tsbLast As ToolStripButton
  Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
  Friend WithEvents mnuFirst As ToolStripMenuItem
  Friend WithEvents mnuPrevious As ToolStripMenuItem
  Friend WithEvents mnuNext As ToolStripMenuItem
  Friend WithEvents mnuLast As ToolStripMenuItem
  Friend WithEvents tsbSaveAndSubmit As ToolStripButton
  Friend WithEvents mnuSaveAndSubmit As ToolStripMenuItem
  Friend WithEvents Label12 As Label
  Friend WithEvents cboJobCode As TELTANORSystem.GUI.Controls.TELTANORComboBox
  Friend WithEvents tsbCopy As ToolStripButton
  Friend WithEvents mnuCopy As ToolStripMenuItem
  Friend WithEvents cboJobCategory As TELTANORSystem.GUI.Controls.TELTANORComboBox
  Friend WithEvents Label13 As Label
  Friend WithEvents QssLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
  ''' <summary>
  ''' Uses the money text box control rather than the plain text box used for txtReqNumber.
  ''' </summary>
  Friend WithEvents txtDaysWeek As TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl
  Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
  Friend WithEvents tsbSortByCode As ToolStripButton
  Friend WithEvents tsbSortByDesc As ToolStripButton
  Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
  Friend WithEvents mnuSortByCode As ToolStripMenuItem
  Friend WithEvents mnuSortByDesc As ToolStripMenuItem
  Friend WithEvents tsbAttachments As ToolStripButton
  Friend WithEvents cboSupPosition As TELTANORSystem.GUI.Controls.TELTANORComboBox
  Friend WithEvents Label14 As Label

  ''' <summary>
  ''' Declared without New, so it is Nothing until some code assigns a client.
  ''' </summary>
  Private client As System.Net.Http.HttpClient

  ''' <summary>
  ''' Starts as DATA_FORM_MODE's underlying value zero, and the Booleans below start as False.
  ''' </summary>
  Private _Mode As DATA_FORM_MODE
  Private _IsDirty As Boolean
  Private _LN As LinkNode
  Private _SSManager As TELTANORStatusStripManager
  Private _InitialLoad As Boolean
  ''' <summary>
  ''' Each DataTable is created when the form instance is constructed, so these four are never
  ''' Nothing at the start.
  ''' </summary>
  Private _dtTransType As New DataTable
  Private _dtYear As New DataTable
  Private _dtPosition As New DataTable
  Private _dtGroups As New DataTable
  Private _MySocket As TELTANORSocketProxy
  Private _DBErrorMessage As String
  Private _DBErrorSuccess As Boolean
  Private _NumOfRecsReturned As Integer
  Private _UpdateParms As UpdateParms
  ''' <summary>
  ''' The array is Nothing until assigned, so reading its length before then would fail.
  ''' </summary>
  Private _UpdateRecords As ReturnUpdateData()
  Private _DataValidated As Boolean

  Private _Parent As Control


  ''' <summary>
  ''' With no access modifier, these class-level constants are Private. They hold the consecutive
  ''' values 0 through 3.
  ''' </summary>
  Const CLineNum As Integer = 0
  Const CPercent As Integer = 1
  Const CLookup As Integer = 2
  Const CAccount As Integer = 3


End Class
