' Wraps a modal selection form behind the ISelSelector interface, and defines the string cache
' keys and keyed store used for read results. The host sets SelectorContext first: metadata is
' filled from the context's value source (falling back to a default RFC-based source), the held
' selections are pushed into the context, the selector type is adjusted, and the form gets a new
' controller. ShowSelector then raises ContextNeeded if metadata is missing, shows the form with
' the context's selections converted to UI items, and releases thread controllers afterwards. The
' Selections getter converts the form's returned selection back to API values. The read-parameter
' classes build composite string keys that SelUIDataCache uses to store tree or table results.
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Threading
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Grid

Imports dramevel.bi.et.selector.api

Public Class SelUIDialog
    Implements ISelSelector
    ' internal form ...
    Private mDialogForm As SelUIDialogForm = New SelUIDialogForm

    ' context, current selections, editable
    Private mContext As ISelContext
    ''' <summary>
    ''' Holds the last selections set by the host or read back from the form; ChangeSelections
    ''' copies this instance into the context.
    ''' </summary>
    Private mPreSelections As ISelFullSelectedValues
    Private pIsEditable As Boolean = False

    ''' <summary>
    ''' Fallback source used by FillContextFromOptions when the context's own value source answers
    ''' PROCESS_DEFAULT or reports settings as NOT_SUPPORTED.
    ''' </summary>
    Private mDefaultValueSource As SelGetMetaData = New SelGetMetaData(New SelRfcInterface)

    ' events
    Public Event SelectionChanged(ByVal iSender As Object) Implements ISelSelector.SelectionChanged
    Public Event ContextNeeded(ByVal iSender As Object) Implements ISelSelector.ContextNeeded

    ' main method
    Private Function GetUserSelection() As ISelUISelection
        ' Must run first, because the next line dereferences mContext; if no ContextNeeded handler
        ' supplies a context, mContext.Selections throws a NullReferenceException.
        RaiseContextNeeded()
        mDialogForm.InitialDataDisplay(ConvertSelections(mContext.Selections))
        mDialogForm.ShowDialog()

        ' The returned object is a new, empty SelUISelection; ShowSelector ignores it and reads
        ' mDialogForm.ReturnSelection instead.
        If mDialogForm.ReturnOK Then
            Return New SelUISelection
        End If
        Return Nothing
    End Function

    Private Sub RaiseContextNeeded()
        ' only renew if not already set ...
        If mContext Is Nothing OrElse Not mContext.SelectionObject.MetaDataLoaded Then
            ClearAllCache()
            RaiseEvent ContextNeeded(Me)
        End If
    End Sub
    Private Sub ClearAllCache()
        SELDataCache.ClearCache()
    End Sub
    Private Property Context() As ISelContext
        Get
            Return mContext
        End Get
        Set(ByVal iValue As ISelContext)
            ' Compares by reference, so assigning the current instance again does not rebuild the
            ' controller or reapply selections.
            If iValue Is mContext Then
                Exit Property
            End If
            ChangeContext(iValue)
        End Set
    End Property

    ' init
    Private Shared ReadOnly mHandlerLock As New Object
    Private Shared mHandlersAdded As Boolean = False
    ''' <summary>
    ''' The shared lock and flag ensure the two process-wide handlers are attached only once, even
    ''' if several dialogs are constructed on different threads.
    ''' </summary>
    Public Sub New()
        ' Both events are process-wide, so the handlers are added once per process.
        SyncLock mHandlerLock
            If Not mHandlersAdded Then
                AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf OnAppDomainUnhandledException
                AddHandler Application.ThreadException, AddressOf OnGuiUnhandledException
                mHandlersAdded = True
            End If
        End SyncLock
    End Sub
    ' Handlers for unhandled Exceptions 
    Private Shared Sub OnGuiUnhandledException(ByVal iSender As Object, _
    ByVal iEventArgs As ThreadExceptionEventArgs)
        HandleUnhandledException(iEventArgs.Exception)
    End Sub
    ''' <summary>
    ''' Logs only the stack trace text, then throws the same exception object again from inside the
    ''' event handler.
    ''' </summary>
    Private Shared Sub HandleUnhandledException(ByVal iException As Exception)
        SELErrorHandler.LogError("SElUIDialog", "HandleUnhandledException", iException.StackTrace)
        Throw iException
    End Sub
    Private Shared Sub OnAppDomainUnhandledException(ByVal iSender As Object, _
    ByVal iEventArgs As UnhandledExceptionEventArgs)
        HandleUnhandledException(CType(iEventArgs.ExceptionObject, Exception))
    End Sub
    ' --

    Private Sub ChangeContext(ByVal pNewContext As ISelContext)
        ' Assigned first because ChangeSelections and the controller constructor both work on the
        ' new context.
        mContext = pNewContext

        ' change selections
        ChangeSelections()

        ' get the model ...
        Dim lController As SelUIDialogController = New SelUIDialogController(mContext)

        ' give it to the form
        mDialogForm.Controller = lController
    End Sub

    ''' <summary>
    ''' Without a context, nothing happens; otherwise selections are pushed only when they are a
    ''' different instance, while the collapse mode is always recalculated.
    ''' </summary>
    Private Sub ChangeSelections()
        If mContext Is Nothing Then
            Exit Sub
        End If
        ' only change if its different
        If Not mContext.Selections Is mPreSelections Then
            mContext.Selections = mPreSelections
        End If
        ChangeCollapseMode(mContext)
    End Sub
    ''' <summary>
    ''' For the info object, the hierarchies and the settings, the context's value source is asked
    ''' first; PROCESS_DEFAULT hands the same request to mDefaultValueSource, while PROCESS_NODATA
    ''' and PROCESS_OK keep what the source did.
    ''' </summary>
    Private Sub FillContextFromOptions(ByVal cContext As ISelContext)
        ' fill in default behaviour ...
        If cContext Is Nothing Then
            Exit Sub
        End If

        Select Case cContext.ValueSource.LoadInfoObject(cContext.SelectionObject.TechName, _
        cContext.SelectionObject)
            Case SELTProcessResult.PROCESS_NODATA
            Case SELTProcessResult.PROCESS_OK
            Case SELTProcessResult.PROCESS_DEFAULT
                mDefaultValueSource.LoadInfoObject(cContext.SelectionObject.TechName, _
                                                   cContext.SelectionObject)
        End Select

        ' Hierarchies are loaded only when the selection object allows some hierarchy multiplicity
        ' above NONE.
        If cContext.SelectionObject.HierMultiplicity > SELTMultiplicity.NONE Then
            Select Case cContext.ValueSource.LoadHierarchies(cContext.SelectionObject.TechName, _
                   cContext.SelectionObject.Hierarchies)
                Case SELTProcessResult.PROCESS_NODATA
                Case SELTProcessResult.PROCESS_OK
                Case SELTProcessResult.PROCESS_DEFAULT
                    mDefaultValueSource.LoadHierarchies(cContext.SelectionObject.TechName, _
                                                        cContext.SelectionObject.Hierarchies)
            End Select
        End If

        ' SUPPORTED uses the context's own source and NOT_SUPPORTED uses the default source; any
        ' other SELTSupport value loads no settings at all.
        If cContext.ValueSource.SupportsSettings = SELTSupport.SUPPORTED Then
            cContext.ValueSource.LoadSettings(cContext.SelectionObject)
        Else
            ' use default source for settings ...
            If cContext.ValueSource.SupportsSettings = SELTSupport.NOT_SUPPORTED Then
                mDefaultValueSource.LoadSettings(cContext.SelectionObject)
            End If
        End If

        ' temporary .... quickfix...
        SELConvert.SetUserReadMode(cContext.SelectionObject, cContext.SelectionObject.UserSetReadMode, cContext.ExecutionMode)
    End Sub
    ''' <summary>
    ''' Converts UI items back to API values; each item's Tag must hold an ISelFullSelectedValue,
    ''' otherwise CType throws InvalidCastException, and an item with no Tag adds Nothing.
    ''' </summary>
    Private Function ConvertSelections(ByVal iUISelection As SelUISelection) As ISelFullSelectedValues
        If iUISelection Is Nothing Then Return Nothing
        Dim lSelValues As ISelFullSelectedValues = New SelSelectedValues("dummy")

        Dim lUISelItem As SelUISelectionItem
        For Each lUISelItem In iUISelection
            lSelValues.Add(ConvertSelectionItem(lUISelItem))
        Next

        Return lSelValues
    End Function
    Private Function ConvertSelectionItem(ByVal iUISelItem As SelUISelectionItem) As ISelFullSelectedValue
        If iUISelItem Is Nothing Then Return Nothing

        ' if generated values avaiable simply return them .... 
        Dim lSelValue As ISelFullSelectedValue = CType(iUISelItem.Tag, ISelFullSelectedValue)

        Return lSelValue

    End Function

    ''' <summary>
    ''' Builds the UI-side collection shown by the form; each conversion goes through the Context
    ''' property, so a context must be set.
    ''' </summary>
    Private Function ConvertSelections(ByVal iSelValues As ISelFullSelectedValues) As SelUISelection
        If iSelValues Is Nothing Then Return Nothing
        Dim lUISelection As SelUISelection = New SelUISelection

        Dim lSelValue As ISelFullSelectedValue
        For Each lSelValue In iSelValues
            lUISelection.Add(ConvertSelectionItem(lSelValue))
        Next

        Return lUISelection
    End Function
    Private Function ConvertSelectionItem(ByVal iSelValue As ISelFullSelectedValue) As SelUISelectionItem
        If iSelValue Is Nothing Then Return Nothing

        ' Two flags of the selection object decide how the value is shown: as a concatenated value
        ' and as a compound characteristic.
        Dim lSelItem As SelUISelectionItem = SelUIUtil.ToSelectionItem(iSelValue, Context.SelectionObject.UseConcatenatedValue, _
                                                                        Context.SelectionObject.IsCompoundCharacteristic)

        Return lSelItem
    End Function
    ''' <summary>
    ''' Picks the first multiplicity above NONE in the order value, hierarchy, range; e.g. value
    ''' NONE and hierarchy SINGLE_VALUE gives SINGLE_VALUE; if all are NONE, lMult keeps its zero
    ''' value.
    ''' </summary>
    Private Sub ChangeCollapseMode(ByVal cContext As ISelContext)

        ' setup the selector ...
        Dim lMult As SELTMultiplicity
        If cContext.SelectionObject.ValueMultiplicity > SELTMultiplicity.NONE Then
            lMult = cContext.SelectionObject.ValueMultiplicity
        Else
            If cContext.SelectionObject.HierMultiplicity > SELTMultiplicity.NONE Then
                lMult = cContext.SelectionObject.HierMultiplicity
            Else
                If cContext.SelectionObject.RangeMultiplicity > SELTMultiplicity.NONE Then
                    lMult = cContext.SelectionObject.RangeMultiplicity
                End If
            End If
        End If

        ' no selections -> ok, else -> switch to selected values
        If Not cContext.Selections Is Nothing AndAlso cContext.Selections.Count > 0 Then

            ' With existing selections, a single-value standard selector drops them and stays
            ' standard; any other combination switches to the selected-values view; both paths
            ' disable expand/collapse.
            If lMult = SELTMultiplicity.SINGLE_VALUE AndAlso cContext.SelectorType = SELTSelectorType.STANDARD_SELECT Then
                cContext.Selections.Clear()
                cContext.SelectorType = SELTSelectorType.STANDARD_SELECT
                cContext.AllowExpandCollapse = False
            Else
                cContext.SelectorType = SELTSelectorType.SELECTED_VALUES
                cContext.AllowExpandCollapse = False
            End If
        Else
            ' no selections -> ok, else -> switch to selected values
            If lMult = SELTMultiplicity.SINGLE_VALUE AndAlso cContext.SelectorType = SELTSelectorType.STANDARD_SELECT Then
                cContext.SelectorType = SELTSelectorType.STANDARD_SELECT
                cContext.AllowExpandCollapse = False
            End If
        End If

    End Sub

    ' implement interface ...
    Public Property SelectorContext() As ISelContext Implements ISelSelector.SelectorContext
        Get
            Return mContext
        End Get
        Set(ByVal iValue As ISelContext)
            ' Filling runs before the assignment, so metadata is loaded even when the same
            ' instance is assigned again (the Context setter then does nothing).
            ' ChangeCollapseMode later reads the multiplicities loaded here.
            FillContextFromOptions(iValue)
            Context = iValue
        End Set
    End Property
    Public Property IsEditable() As Boolean Implements ISelSelector.IsEditable
        Get
            Return pIsEditable
        End Get
        Set(ByVal Value As Boolean)
            pIsEditable = Value
        End Set
    End Property
    Public Property Selections() As ISelFullSelectedValues Implements ISelSelector.Selections
        Get
            ' Reads the form on every call and overwrites mPreSelections; if the form's
            ' ReturnSelection is Nothing, both the result and mPreSelections become Nothing.
            mPreSelections = ConvertSelections(mDialogForm.ReturnSelection)
            Return mPreSelections
        End Get
        Set(ByVal iValue As ISelFullSelectedValues)
            If mPreSelections Is iValue Then
                Exit Property
            End If
            mPreSelections = iValue
            ChangeSelections()
        End Set
    End Property
    ''' <summary>
    ''' The dialog is shown only when value help is allowed, and thread controllers are disposed and
    ''' utilities re-initialised only after it closes. The result is True whenever the form holds a
    ''' ReturnSelection, which can be one left from an earlier call. The method needs a context,
    ''' because Context.SelectionObject is read first.
    ''' </summary>
    Public Function ShowSelector() As Boolean Implements api.ISelSelector.ShowSelector
        ' free all resources (needed for excel to free the BW connection) ...
        If Context.SelectionObject.AllowValueHelp = True Then
            GetUserSelection()
            SelUIThreadController.DisposeAll()
            SelUIUtil.InitAll()
        End If

        Return Not mDialogForm.ReturnSelection Is Nothing
    End Function

End Class

''' <summary>
''' The empty key makes all value reads with the same DataType and Date share one cache entry.
''' </summary>
Friend Class SelUIValuesReadParams
    Public Function HashKey() As String
        Return String.Empty
    End Function
End Class
Friend Class SelUISearchReadParams
    Public SearchConditions As ISelHierSelectionConditions
    Public Function HashKey() As String
        ' Each condition's Key is followed by a colon, e.g. keys A and B give "A:B:"; Nothing or
        ' no conditions give an empty key.
        Dim lHash As String = String.Empty
        Dim lSelCond As ISelHierSelectionCondition
        If Not SearchConditions Is Nothing Then
            For Each lSelCond In SearchConditions
                lHash &= lSelCond.Key & ":"
            Next
        End If
        Return lHash
    End Function

End Class
Friend Class SelUINodesReadParams
    Public Hierarchy As SelUIHierarchy
    Public ParentNode As SelUITreeNode
    Public Function HashKey() As String
        ' Requires Hierarchy to be set; Version and DateTo are appended only when non-blank, e.g.
        ' TechName H1, blank version, DateTo D1 and parent N5 give "H1:D1:N5".
        Dim lKey As String = Hierarchy.FullHierarchy.TechName
        If Not Hierarchy.FullHierarchy.Version Is Nothing AndAlso Trim(Hierarchy.FullHierarchy.Version).Length > 0 Then
            lKey &= ":" & Hierarchy.FullHierarchy.Version
        End If
        If Not Hierarchy.FullHierarchy.DateTo Is Nothing AndAlso Trim(Hierarchy.FullHierarchy.DateTo).Length > 0 Then
            lKey &= ":" & Hierarchy.FullHierarchy.DateTo
        End If
        If Not ParentNode Is Nothing Then
            lKey &= ":" & ParentNode.NodeID
        End If

        Return lKey
    End Function
End Class
Friend Class SelUIVariablesReadParams
    Public VarType As SELTVariableType
    Public VarSelType As SELTParameterSelection
    Public Function HashKey() As String
        ' Joins the enum member names with a colon.
        Return VarType.ToString & ":" & VarSelType.ToString
    End Function
End Class

Friend Class SelUIPersSelReadParams
    Public ParentNode As SelUITreeNode

    Public Function HashKey() As String
        ' Without a parent node, all such reads share the empty key.
        If Not ParentNode Is Nothing Then
            Return ParentNode.NodeID
        End If
        Return String.Empty
    End Function
End Class

Friend Class SelUIDataReadParams
    Public DataType As SelUIDataType
    ' union
    Public SearchReadParams As SelUISearchReadParams
    Public ValuesReadParams As SelUIValuesReadParams
    Public NodesReadParams As SelUINodesReadParams
    Public VariablesReadParams As SelUIVariablesReadParams
    Public PersSelReadParams As SelUIPersSelReadParams
    ' date
    Public [Date] As Date
    Public Function HashKey() As String
        ' Only the first non-Nothing parameter object, in the order values, search, nodes,
        ' variables, personal selections, shapes the key "DataType:subkey:Date"; values reads give
        ' "DataType::Date". Date.ToString follows the current culture, and with no parameter
        ' object the key is empty.
        If Not ValuesReadParams Is Nothing Then
            Return DataType.ToString & ":" & ValuesReadParams.HashKey & ":" & [Date].ToString
        ElseIf Not SearchReadParams Is Nothing Then
            Return DataType.ToString & ":" & SearchReadParams.HashKey & ":" & [Date].ToString
        ElseIf Not NodesReadParams Is Nothing Then
            Return DataType.ToString & ":" & NodesReadParams.HashKey & ":" & [Date].ToString
        ElseIf Not VariablesReadParams Is Nothing Then
            Return DataType.ToString & ":" & VariablesReadParams.HashKey & ":" & [Date].ToString
        ElseIf Not PersSelReadParams Is Nothing Then
            Return DataType.ToString & ":" & PersSelReadParams.HashKey & ":" & [Date].ToString
        Else
            Return String.Empty
        End If
    End Function
End Class
''' <summary>
''' Holds the request parameters together with either a tree result or a table result.
''' </summary>
Friend Class SelUICacheEntry
    Public DataReadParams As SelUIDataReadParams
    Public TreeDataResult As SelUITreeNodes
    Public TableDataResult As SelUITableRows
End Class
Friend Class SelUIDataCache
    Private mHashTable As New Hashtable
    Public Sub Add(ByVal pEntry As SelUICacheEntry)
        ' The first entry for a key is kept and later entries with an equal key are ignored; the
        ' key is computed now, so changing the parameters afterwards does not move the entry.
        If Not mHashTable.ContainsKey(pEntry.DataReadParams.HashKey) Then
            mHashTable.Add(pEntry.DataReadParams.HashKey, pEntry)
        End If
    End Sub
    Default Public ReadOnly Property Item(ByVal pDataReadParams As SelUIDataReadParams) As SelUICacheEntry

        Get
            ' Hashtable returns Nothing for an unknown key, so a cache miss yields Nothing rather
            ' than an exception.
            Return CType(mHashTable(pDataReadParams.HashKey), SelUICacheEntry)
        End Get


    End Property
    Public Sub Clear()
        mHashTable.Clear()
    End Sub
End Class
