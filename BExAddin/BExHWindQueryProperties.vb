' Declares part of a Windows Forms dialog: the controls it hosts, the state fields it keeps, and
' its construction and disposal. The constructor builds the controls with InitializeComponent,
' stores the data provider and only then runs Initialize, so that step finds both the controls and
' the provider in place. Dispose releases the components container only when called with disposing
' set to True, and it always passes the call on to the base form.
Option Explicit On
Option Strict On

Imports Syncfusion.Windows.Forms.Grid
Imports dramevel.bi.et.analyzer.api

Partial Friend NotInheritable Class BExHWindQueryProperties
	Inherits System.Windows.Forms.Form

#Region "Module variables"

	''' <summary>
	''' Set once in the constructor, before Initialize runs.
	''' </summary>
	Dim pDataProvider As BExDataProvider

       Private WithEvents btnTechnicalNames As System.Windows.Forms.Button
       ''' <summary>
       ''' Starts as False until something assigns it.
       ''' </summary>
       Private pTechnicalNames As Boolean

       ''' <summary>
       ''' None of these three tables is assigned in these declarations, so each one is Nothing
       ''' until it is set.
       ''' </summary>
       Private pRows As DataTable
       Private pColumns As DataTable
       Private pSlicer As DataTable

       Private pCurrentTranslationName As String

       ''' <summary>
       ''' Starts as False, like the other Boolean flags here.
       ''' </summary>
       Private pDragStart As Boolean

       Private WithEvents tbpDataFormatting As System.Windows.Forms.TabPage
       Private WithEvents tbpPresentationOptions As System.Windows.Forms.TabPage
       Private WithEvents Label4 As System.Windows.Forms.Label
       Private WithEvents Label6 As System.Windows.Forms.Label
       Private WithEvents Label9 As System.Windows.Forms.Label
       Private WithEvents chkUniversalHierarchyRows As System.Windows.Forms.CheckBox
       Private WithEvents rdbOlapView As System.Windows.Forms.RadioButton
       Private WithEvents rdbTabularView As System.Windows.Forms.RadioButton
       Private WithEvents chkUniversalHierarchyColumns As System.Windows.Forms.CheckBox
       Private WithEvents tbxZeroPresentation As System.Windows.Forms.TextBox

       Private WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
       Private WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
       Private WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
       Private WithEvents tbpDisplayOptions As System.Windows.Forms.TabPage
       Private WithEvents tbpProperties As System.Windows.Forms.TabPage
       Private WithEvents tbpNavigationState As System.Windows.Forms.TabPage
       Private WithEvents cmbUniversalHierarchyColumns As System.Windows.Forms.ComboBox
       Private WithEvents cmbUniversalHierarchyRows As System.Windows.Forms.ComboBox

       Private WithEvents btnCancel As System.Windows.Forms.Button
       Private WithEvents btnOk As System.Windows.Forms.Button

       Private WithEvents lblPresentTheDataIn As System.Windows.Forms.Label
       Private WithEvents tbctrlProperties As System.Windows.Forms.TabControl
       Private WithEvents lblDisplayOfZeros As System.Windows.Forms.Label
       Private WithEvents lblShowZerosAs As System.Windows.Forms.Label
       Private WithEvents lblDisplayOfSigns As System.Windows.Forms.Label
       Private WithEvents lblResultPosition As System.Windows.Forms.Label
       Private WithEvents lblResultPositionRows As System.Windows.Forms.Label
       Friend WithEvents lblResultPositionColumns As System.Windows.Forms.Label

#End Region

       ''' <summary>
       ''' Created by its initializer, which Visual Basic runs right after MyBase.New, so the list
       ''' already exists when InitializeComponent and Initialize run.
       ''' </summary>
       Private pListOfMenuItems As ArrayList = New ArrayList
       Friend Sub New(ByVal iDataProvider As BExDataProvider)
           MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

           ' Stored before Initialize so that Initialize can read the provider; swapping these two
           ' lines would leave pDataProvider as Nothing during Initialize.
           pDataProvider = iDataProvider

           ' Runs after InitializeComponent because the controls it could touch are created there.
           Initialize()

           'Add any initialization after the InitializeComponent() call

       End Sub

       ''' <summary>
       ''' Defaults to False; nothing in these declarations sets it.
       ''' </summary>
       Dim pInitializeActive As Boolean
       Protected Overrides Sub Dispose(ByVal disposing As Boolean)
           ' Other components are released only on an explicit dispose, not when called with
           ' disposing set to False.
           If disposing Then
               ' The container is Nothing when the designer created no components, and this check
               ' skips it in that case.
               If Not components Is Nothing Then
                   components.Dispose()
               End If
           End If
           ' Runs in both cases, so the base form always releases its own resources.
           MyBase.Dispose(disposing)
       End Sub

       'NOTE: The following procedure is required by the Windows Form Designer
       'It can be modified using the Windows Form Designer.
       'Do not modify it using the code editor.
       Private components As System.ComponentModel.IContainer
       Friend WithEvents btnMoveUpTotalColumns As System.Windows.Forms.Button
       Friend WithEvents btnMoveDownTotalColumns As System.Windows.Forms.Button
       Friend WithEvents btnMoveUpTotalRows As System.Windows.Forms.Button
       Friend WithEvents btnMoveDownTotalRows As System.Windows.Forms.Button
       Friend WithEvents btnMoveDownTotalSlicer As System.Windows.Forms.Button
       Friend WithEvents btnMoveUpTotalSlicer As System.Windows.Forms.Button
       Friend WithEvents lblSlicerLabel As System.Windows.Forms.Label
       Friend WithEvents lbxSlicer As System.Windows.Forms.ListBox
       Friend WithEvents lblRowsLabel As System.Windows.Forms.Label
       Friend WithEvents cbxAllowInput As CheckBox
       Friend WithEvents ctmNavigation As ContextMenu

   End Class
