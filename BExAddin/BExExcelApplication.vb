Imports System
Imports System.Collections
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports dramevel.bi.et.BExOpenSaveServices
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.variables
Imports Microsoft.Office.Core

<CLSCompliant(False)> _
Partial Public Class BExExcelApplication
Inherits BExApplication

#Region "constants"
' Strong name and version must fit to the one legacy components expects 
Public Const ClassId As String = "0AF18F89-F1CF-4F19-8C06-17B656196B01"
Public Const InterfaceId As String = "ACB0AD27-B6C9-4ADE-A2EC-8C12A59EA421"
Public Const EventsId As String = "DCBE2639-10B2-44CA-9277-4E27AC2BC7A0"

Private Const cBexApiTlbName As String = "BExApi"
Private Const cRepositoryScript As String = "BExApplication"
Private Const cRepositorySheet As String = "BExRepositorySheet"
#End Region

#Region "private members"
Private pAdjustName As Boolean
'instance of BExExcelApplication are disabled initially
Private pEnableEvents As Boolean      ' True: normal behaviour
Private pInstance As Integer          ' unique number for every instance
Private pInteractive As Boolean
Private pLoadedFromServer As Boolean

' A collection of all the names that are currently used by BEx items/objects
Private Shared psHeuristicNames As ArrayList
' Incremented for every instance
Private Shared psInstanceCounter As Integer

Private pPassword As String
Private pPasswordValidated As Boolean
Private pScreenUpdating As Boolean
Private pWorkbook As Object 'As Excel.Workbook
Private pWorkbookID As String
Private pWorkbookName As String
Private pThemeApplied As Boolean
' Message text of the last server save (SaveWorkbook).
Private UserInfo As String

Private pParentName As String

Private pServerSave As Boolean
Private pWindowList As System.Collections.IDictionary
Private pSelectedItem As BExExcelItem
#End Region

#Region "events"

Public Event AutoFit As AutoFitEventHandler
Friend Event PostProcesSave As PostProcesSaveEventHandler

Public Event RadioButtonClick As RadioButtonClickEventHandler
Public Event ButtonClick As ButtonClickEventHandler
Public Event ProtectSheet As ProtectSheetEventHandler
Public Event SheetBeforeRightClick As SheetBeforeRightClickEventHandler

Friend Shared Event SwitchToAnalysisMode As SwitchToAnalysisModeEventHandler
Public Event SheetChanged As SheetChangedEventHandler
Public Event ClearClick As ClearClickEventHandler
Friend Shared Event SwitchToDesignMode As SwitchToDesignModeEventHandler
Public Event ComboBoxChange As ComboBoxChangeEventHandler
Public Event SubmitClick As SubmitClickEventHandler
Public Event CheckBoxClick As CheckBoxClickEventHandler

Friend Event IsInRange As IsInRangeEventHandler

#End Region

#Region "Management of BExApplication's"

Private WithEvents pDragAndDropProcessor As BExDragAndDropProcessor
Public Shared ReadOnly Property Applications() As IEnumerable
    Get
        Return psDic.Values
    End Get
End Property

' name may be ignored in BEx Analyzer 3.x or later versions,
' according to functional decisions (213504 2004)
Public Shared ReadOnly Property BExApplication(ByVal iName As String) As BExExcelApplication
    Get
        'Belongs to Bug 298245:Prevent creation of BExExcelApplication in XLA
        If iName = "BExAnalyzer.xla" Then
            Return Nothing
        End If
        'Belongs to Bug 298245
        If iName.EndsWith(".XLA") Or iName.EndsWith(".xla") Then
            Return Nothing
        End If

        If BExExcelApplication.IsANameToBeAdjusted() = True Then
            ' We do get here, when we open a workbook saved with a previous version, or an "Save As"
            ' the user changes the name to anything different than "old_name".
            ' We will start overriding if
            ' the workbook to be opened is equal to the one adjusted previously,
            ' otherwise we create a new BEx Instance.

            ' The old workbook with the old BexAPP is not overriden,
            ' but marked to not forget to kill the Events for this one.

            Dim bx As BExExcelApplication

            ' first supposing that the seeked BExApp will be the first of the list, being so recently in it...
            For Each bx In New ArrayList(psDic.Values)
                ' A pending rename is resolved by reusing the instance whose workbook already
                ' carries the requested name and has custom document properties. It is
                ' re-keyed from the name stored in "BExAnalyzer_OldName" to the new name
                ' (reading WorkbookName may have moved it already).
                If (bx.WorkbookName = iName) AndAlso (bx.Workbook.CustomDocumentProperties.count > 0) Then
                    If psDic(bx.Workbook.CustomDocumentProperties.Item("BExAnalyzer_OldName").Value) Is bx Then psDic.Remove(bx.Workbook.CustomDocumentProperties.Item("BExAnalyzer_OldName").Value)
                    psDic(iName) = bx
                    Return bx
                End If
            Next
            ' No instance matched the new name while a rename is pending, so a separate
            ' instance is created.
            Return New BExExcelApplication(iName)
        End If
        ' Instances are keyed by workbook name, and an existing one is reused rather than
        ' duplicated.
        If psDic.Contains(iName) Then
            Return CType(psDic.Item(iName), BExExcelApplication)
        End If
        'Attention: Calculation is forced here for BUG_ID 261649 
        'Workaround: 'If present BExApp for application is not set then get BExApplication'                        
        If Not BExConnect.ExcelApplication Is Nothing Then
            ' An instance is created only when the Excel application is known; otherwise the
            ' caller gets Nothing. CalculateFull recalculates all open workbooks after the new
            ' instance exists.
            Dim lBExApp As New BExExcelApplication(iName)
            BExConnect.ExcelApplication.CalculateFull()
            Return lBExApp
        End If
        Return Nothing
        'End BugID 261649
    End Get
End Property

' Gets the default WorkBook
Public Shared ReadOnly Property DefaultWorkbook() As OSObjectInformation
    Get
        ' The default workbook is read from the connection lazily. It is read only while
        ' ObjTechName is still empty and a connection exists, and once set it is never
        ' refreshed here. With And, both conditions are evaluated.
        If psDefaultWorkbook.ObjTechName = "" And CommunicationFactory.Connected Then
            psDefaultWorkbook.ObjTechName = CommunicationFactory.SAPConnection.DefaultWorkbook
            psDefaultWorkbook.ObjText = CommunicationFactory.SAPConnection.DefaultWorkbookTitle
        End If
        Return psDefaultWorkbook
    End Get
End Property

Public ReadOnly Property ActiveDataProvider() As BExDataProvider
    Get
        Dim lResult As BExDataProvider
        ' A single provider is returned no matter which cell is active.
        If DataProviders.Count = 1 Then
            For Each lDataProvider As BExDataProvider In DataProviders
                Return lDataProvider
            Next
        End If

        ' With several providers, the item under the active cell decides first.
        If Not ActiveItem Is Nothing AndAlso Not ActiveItem.DataProvider Is Nothing Then
            Return ActiveItem.DataProvider
        End If

        ' The formula scan applies only while this workbook is the active one; otherwise
        ' ActiveCell belongs to another workbook.
        If BExConnect.ActiveWorkbookName <> Workbook.Name Then
            Return Nothing
        End If
        Dim o As Object
        Try
            o = BExConnect.ExcelApplication.ActiveCell
        Catch ex As System.Runtime.InteropServices.COMException
            Return Nothing
        End Try
        If o Is Nothing Then
            Return Nothing
        End If

        Dim formula As String = CStr(o.Formula)
        Dim count As Integer
        ' Provider names are matched as plain substrings of the active cell's formula. For
        ' example, providers "DP_1" and "DP_10" both match a formula that mentions "DP_10", so
        ' count becomes 2 and Nothing is returned.
        For Each lDataProvider As BExDataProvider In DataProviders
            If formula.IndexOf(lDataProvider.Name) <> -1 Then
                lResult = lDataProvider
                count += 1
            End If
        Next
        ' Only an unambiguous match is returned; zero or several matches give Nothing.
        If count = 1 Then
            Return lResult
        Else
            Return Nothing
        End If
    End Get
End Property

' Get active Item
Public ReadOnly Property ActiveItem() As BExExcelItem
    Get
        ' Call ALWAYS via event 
        ' Reason: Active Workbook is sometimes wrong if wanted
        ' just return excelitem if used workbook is active Workbook
        Dim lActiveItem As BExExcelItem = Nothing
        If BExConnect.ActiveWorkbookName <> Workbook.Name Then
            Return Nothing
        End If
        Dim o As Object
        Try
            o = BExConnect.ExcelApplication.ActiveCell
        Catch ex As System.Runtime.InteropServices.COMException
            Return Nothing
        End Try
        If o Is Nothing Then
            Return Nothing
        Else
            ' This returns whatever IsInRange handlers leave in lActiveItem, or Nothing if no
            ' handler sets it.
            RaiseEvent IsInRange(o, lActiveItem)
            Return lActiveItem
        End If
    End Get
End Property

Friend ReadOnly Property DragAndDropProcessor() As BExDragAndDropProcessor
    Get
        Return pDragAndDropProcessor
    End Get
End Property

' Determine, whether this workbook has macros attached containing VB(A) code
Public ReadOnly Property HasMacrosAttached() As BExHasMacrosAttached
    Get
        Dim lVBComponent As Object
        Try
            ' Three outcomes are possible. If "BExInterfaceModule" exists the result is True,
            ' and a missing module gives False. A COMException, raised when the VB project
            ' cannot be read, gives NoAccessToProject. Other exceptions propagate.
            lVBComponent = Workbook.VBProject.VBComponents.Item("BExInterfaceModule")
        Catch ex As System.Runtime.InteropServices.COMException
            Return BExHasMacrosAttached.NoAccessToProject
        Catch ex As IndexOutOfRangeException
            Return BExHasMacrosAttached.False
        End Try
        Return BExHasMacrosAttached.True
    End Get
End Property

' If True, the name needs to be adjusted as soon as possible.
Private Shared ReadOnly Property IsANameToBeAdjusted() As Boolean
    Get
        ' This is True as soon as any instance has a pending rename, not just the caller's.
        For Each app As BExExcelApplication In BExExcelApplication.psDic.Values
            If app.pAdjustName = True Then
                Return True
            End If
        Next
        Return False
    End Get
End Property

''' <summary>
''' This is an exact, case-sensitive match against the product's style names; any other name,
''' including Excel's built-in styles, gives False.
''' </summary>
Private Shared ReadOnly Property IsBexStyle(ByVal iStyleName As String) As Boolean
    Get
        Select Case iStyleName
            Case "SAPBEXaggData", "SAPBEXaggDataEmph", "SAPBEXaggItem", _
            "SAPBEXchaText", "SAPBEXexcBad7", "SAPBEXexcBad8", "SAPBEXexcBad9", "SAPBEXexcCritical4", "SAPBEXexcCritical5", "SAPBEXexcCritical6", _
            "SAPBEXexcGood1", "SAPBEXexcGood2", "SAPBEXexcGood3", "SAPBEXfilterDrill", "SAPBEXfilterItem", "SAPBEXfilterText", "SAPBEXformats", _
            "SAPBEXheaderItem", "SAPBEXheaderText", "SAPBEXHLevel0", "SAPBEXHLevel1", "SAPBEXHLevel2", "SAPBEXHLevel3", "SAPBEXstdData", _
            "SAPBEXstdDataEmph", "SAPBEXstdItem", "SAPBEXtitle", "SAPBEXresData", "SAPBEXresDataEmph"
                Return True
            Case Else
                Return False
        End Select
    End Get
End Property

' Returns True, if a cell is already occupied through an BExExcelItem
Friend Overloads Default ReadOnly Property IsOccupied(ByVal iRange As Object) As Boolean
    Get
        Dim lBexItem As BExExcelItem = Nothing
        ' Sender will MOST LIKELY be the same workbook..
        RaiseEvent IsInRange(iRange, lBexItem)

        ' A range counts as occupied only when an IsInRange handler reports an item for it.
        If lBexItem Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Get
End Property

Public ReadOnly Property LoadedFromServer() As Boolean
    Get
        Return pLoadedFromServer
    End Get
End Property

Protected Overrides ReadOnly Property PageDefinition() As String
    Get
        Return SerScript.ScriptText
    End Get
End Property

' Gets the ParentType (Local or SAP)
Public ReadOnly Property ParentType() As variables.BExVariables.BExParentType
    Get
        ' Zero providers give _None and exactly one gives LocalWorkbook. With several
        ' providers the result is SAPMethod only when loaded from the server; otherwise it is
        ' _None.
        Select Case DataProviders.Count
            Case 0
                Return BExVariables.BExParentType._None
            Case 1
                Return BExVariables.BExParentType.LocalWorkbook
            Case Else
                If pLoadedFromServer Then
                    Return BExVariables.BExParentType.SAPMethod
                Else
                    Return BExVariables.BExParentType._None
                End If
        End Select
    End Get
End Property

' Gets the ParentName
Public ReadOnly Property ParentName() As String
    Get

        Select Case Me.ParentType

            Case BExVariables.BExParentType._None
                Return String.Empty

            Case BExVariables.BExParentType.LocalWorkbook
                Dim lDataProvider As BExDataProvider
                For Each lDataProvider In DataProviders
                    Return lDataProvider.Query
                Next

            Case BExVariables.BExParentType.SAPMethod
                ' When loaded from server, it is always the workbook id. 
                If pWorkbookID = "" Then
                    ' A server-loaded workbook must have an id; an empty id throws rather than
                    ' yielding an empty parent name.
                    Throw New Exception("InvalidWorkbookId")
                End If
                Return pWorkbookID

            Case Else
                Throw New Exception("Invalid ParentType")
        End Select
        ' This is reached only when the LocalWorkbook loop finds no provider.
        Return Nothing
    End Get
End Property


'show errors, when user want to change the value of an InputReady variable
Friend Property PasswordValidated() As Boolean
    Get
        Return pPasswordValidated
    End Get
    Set(ByVal value As Boolean)
        pPasswordValidated = value
    End Set
End Property

' The script which contains the repository.
Private ReadOnly Property SerScript() As Script
    Get
        ' This throws if the workbook lacks the repository sheet or the named script.
        Return CType(Me.Workbook.Sheets(cRepositorySheet).Scripts.Item(cRepositoryScript), Script)
    End Get
End Property
#End Region

#Region "column width"
Friend Sub SetColumnWidth(ByVal lWorksheetName As String, ByVal iRangeAddress As Object, ByVal iColumnWidth As Integer)
    Dim ls As New RangeColumnWidth
    ls.RangeAddress = CStr(iRangeAddress)
    ls.ColumnWidth = iColumnWidth
    ls.lWorksheetName = lWorksheetName
    ' Entries only accumulate; nothing here removes an earlier entry for the same range.
    ' pColumnWidth must be non-Nothing before the first call.
    pColumnWidth.Add(ls)
End Sub
#End Region

End Class
