' Fetches, caches and saves the data behind a value selector. Public Load, Save, Validate and
' Fetch methods build a keyed BExParameter request and send it through the ISelRFCInterface given
' to the constructor. Private Fill methods then parse the XML reply, most of them through
' DeSerializeReturn, into private fields that the read-only properties return, or into collections
' the caller passes in. Order matters: LoadInfoObject sets flags that LoadValues and LoadVariables
' read, LoadValues comes before FetchValues and MergeValues, and the favourite and history Save
' methods send lists that their Load methods built. Metadata, variables and flat history are kept
' in SELDataCache under keys built from the info object name.
Imports dramevel.bi.et.common
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.generatedAll


'This class is used for fetching the metadata for the selector
Public Class SelGetMetaData
    Implements ISelGetMetaData

    ''' <summary>
    ''' DeSerializeReturn passes this string to SELErrorHandler.LogError as the class label,
    ''' together with its own method name and the stack trace.
    ''' </summary>
    Private pClassName As String = "SelGetMetaData" ' is used to implement error logging

    'Private variables used in fetching and merging
    Private pCountOfFetches As Integer
    'Variable to hold the flat values for the selector
    Private pValues As ISelSelectionValues

    'Variables to hold all variables
    Private pAllVariables As ISelVariables

    'Variables to hold the favourites
    Private pFavourites As ISelPersonalValues
    ''' <summary>
    ''' Set back to Nothing each time FillFavourites rebuilds pFavourites, so it never outlives the
    ''' favourites list it sat beside.
    ''' </summary>
    Private pFavouriteValues As DataTable
    Private pHierFavourites As ISelPersonalValues

    'Variables to hold the history
    Private pHistory As ISelPersonalValues
    ''' <summary>
    ''' Set back to Nothing each time FillHistory rebuilds pHistory, in the same way as the
    ''' favourites table.
    ''' </summary>
    Private pHistoryValues As DataTable
    ''' <summary>
    ''' LoadHierHistory replaces this list as a whole by passing it ByRef to FillHierPersonalValues,
    ''' and SaveHierHistory reads it back through the HierHistory property. It stays Nothing until
    ''' the first LoadHierHistory.
    ''' </summary>
    Private pHierHistory As ISelPersonalValues

    'Variables to hold the search results
    Private pSearchResults As ISelSelectionValues
    ''' <summary>
    ''' Each hierarchy search that has conditions replaces this through FillHierSearchResults. A
    ''' reply without a node table gives it an empty DataTable rather than Nothing.
    ''' </summary>
    Private pHierSearchResults As ISelSelectionValues

    'Variable which indicates the line from which the fetching starts
    Private pFromLine As Integer = 0

    ''' <summary>
    ''' Map from column position to a ROLE_IOBJNM_PRSNT string, built by GetValuesStructure.
    ''' LoadValues and LoadSearchResults both replace it, and FillFlatValues, FillSearchResults and
    ''' MergeValues read it. A MergeValues run after a search therefore uses the search's map, not
    ''' the one from the LoadValues that filled Values.
    ''' </summary>
    Private pColumns As IDictionary


    ''' <summary>
    ''' Fixed nine-entry map with keys 1 to 9, rebuilt as a new Hashtable on each hierarchy search
    ''' by GetHierSearchStructure and read only by FillHierSearchResults.
    ''' </summary>
    Private pHierColumns As IDictionary
    ''' <summary>
    ''' Holds the last page that FetchValues parsed until MergeValues adds it to pValues. A merge
    ''' does not clear it, and each successful FetchValues overwrites it.
    ''' </summary>
    Private pValueTable As SelDataTable
    ''' <summary>
    ''' List of top-level hierarchy nodes, replaced on each LoadHierNodes. LoadChildNodes does not
    ''' write this field; it adds children under nodes that are already in the tree.
    ''' </summary>
    Private pHierValues As ISelHierNodeValues
    ''' <summary>
    ''' Carries every backend request and every variable request made by this class. The request
    ''' methods call it without a Nothing check, so the constructor argument must be a usable
    ''' interface.
    ''' </summary>
    Private pSelRFCInterface As ISelRFCInterface

    Private pFavRangePresent As Boolean 'Variable which indicates whether a range is available in Fav
    Private pHistoryRangePresent As Boolean  ' Variable which indicates whether a range is available in History


    'Constructor which creates the communication wrapper which handles the function calls
    Public Sub New(ByVal iSelRFCInterface As ISelRFCInterface)
        ' Stores the transport only. No request is made here, so nothing is loaded until one of
        ' the Load methods runs.
        pSelRFCInterface = iSelRFCInterface
    End Sub

    ' //////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '' Methods realting to the variables required for calling the GetVariables function module
    '' // //////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CreateVariablesGetTables(ByVal iSelObjectName As String, ByVal iInfoProviderName As String, ByRef itParams As RSZX_IPAR_VAR_GETTable, ByRef etParams As RSZX_EPAR_VAR_GETTable, _
                                         ByRef etValueVars As RSZX_VARIABLESTable, ByRef etHNodeVars As RSZX_VARIABLESTable, ByRef etHierVars As RSZX_VARIABLESTable, ByRef etVersVars As RSZX_VARIABLESTable, _
                                         ByRef etDateVars As RSZX_VARIABLESTable)

        'Creates the importing parameter structure and passes the respective values to get all the variables
        Dim iParamVars As New RSZX_IPAR_VAR_GET
        ' Adds one request row that asks for all five variable kinds (value, hierarchy node,
        ' hierarchy, date and version) of the named characteristic in the given InfoProvider. The
        ' flag value used is X, the same value the metadata code tests for when it reads a flag as
        ' set. Only itParams is written here; the ByRef export tables are passed through
        ' untouched.
        iParamVars.CHANM = iSelObjectName
        iParamVars.VALUEVARS = "X"
        iParamVars.HNODEVARS = "X"
        iParamVars.HIERVARS = "X"
        iParamVars.DATEVARS = "X"
        iParamVars.VERSVARS = "X"
        iParamVars.INFOCUBE = iInfoProviderName
        ' SELECTOR_VERSION and VARTYP are the same as in CreateHierVariablesGetTables. The two
        ' request builders therefore differ only in which characteristic name they use and which
        ' kinds they flag.
        iParamVars.SELECTOR_VERSION = "01"
        iParamVars.VARTYP = SELConvert.ToAbap(SELTVariableType.CharAndNode)

        ' LoadVariables clears itParams before it builds a second time, so each SAPVariablesGet
        ' call carries exactly one request row.
        itParams.Add(iParamVars)
    End Sub


    '// ////////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Creates the compound variable,fills element relations and creates variable collection for it
    '// ////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub CreateHierVariablesGetTables(ByVal iSelObject As ISelInfoObject, ByRef itParams As RSZX_IPAR_VAR_GETTable, ByRef etParams As RSZX_EPAR_VAR_GETTable, _
                                             ByRef etValueVars As RSZX_VARIABLESTable, ByRef etHNodeVars As RSZX_VARIABLESTable, ByRef etHierVars As RSZX_VARIABLESTable, ByRef etVersVars As RSZX_VARIABLESTable, _
                                             ByRef etDateVars As RSZX_VARIABLESTable)

        'Creates the importing parameter structure and passes the respective values to get all the variables
        Dim iParamVars As New RSZX_IPAR_VAR_GET
        ' Uses BaseCharName, which FillMetaData sets, so the metadata must already be loaded. The
        ' CType needs a SelInfoObject; any other ISelInfoObject implementation makes it throw
        ' InvalidCastException.
        iParamVars.CHANM = CType(iSelObject, SelInfoObject).BaseCharName
        ' The four empty flags switch those kinds off, so this request asks only for hierarchy
        ' variables of the base characteristic.
        iParamVars.VALUEVARS = ""
        iParamVars.HNODEVARS = ""
        iParamVars.HIERVARS = "X"
        iParamVars.DATEVARS = ""
        iParamVars.VERSVARS = ""
        iParamVars.INFOCUBE = iSelObject.InfoProviderName
        iParamVars.SELECTOR_VERSION = "01"
        iParamVars.VARTYP = SELConvert.ToAbap(SELTVariableType.CharAndNode)

        itParams.Add(iParamVars)
    End Sub

    '///////////////////////////////////////////////////////////////////////////////////////////////
    'Method to hand the variables based on the variable type and the parameter selection
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Private Function GetVariableCollections(ByVal iVariableType As SELTVariableType, ByVal iSelectionParameter As SELTParameterSelection, ByVal iVariables As ISelVariables) As ISelVariables

        ' Nothing in gives Nothing out. Nil, or a selection that no variable matches, gives an
        ' empty collection instead, so callers must tell the two results apart.
        If iVariables Is Nothing Then
            Return Nothing
        End If

        'Creates a new variable collection to store all the variables
        Dim lVariables As ISelVariables = New SelVariables("Dummy")

        ' Wider selections include narrower ones, but not the other way round. MultipleSingle also
        ' accepts SingleValue variables, and SelectOption also accepts Interval variables.
        ' Example: from three variables marked SingleValue, MultipleSingle and Interval, a
        ' MultipleSingle request returns the first two, a SingleValue request returns only the
        ' first, and a SelectOption request returns only the third.
        Select Case iSelectionParameter
            Case SELTParameterSelection.SingleValue
                'If only single value variables required return only them
                For Each lVariable As ISelVariable In iVariables
                    If lVariable.ParameterSelection = SELTParameterSelection.SingleValue Then
                        lVariables.Add(lVariable)
                    End If
                Next

            ' A variable counts once even when it matches both accepted kinds, because each
            ' variable is tested once and added at most once.
            Case SELTParameterSelection.MultipleSingle
                'If only multiple single value variables required return them
                For Each lVariable As ISelVariable In iVariables
                    If lVariable.ParameterSelection = SELTParameterSelection.SingleValue OrElse lVariable.ParameterSelection = SELTParameterSelection.MultipleSingle Then
                        lVariables.Add(lVariable)
                    End If
                Next

            Case SELTParameterSelection.Interval
                'If interval values only need to be returned
                For Each lVariable As ISelVariable In iVariables
                    If lVariable.ParameterSelection = SELTParameterSelection.Interval Then
                        lVariables.Add(lVariable)
                    End If
                Next

            Case SELTParameterSelection.SelectOption
                'if interval and select option variables need to returned
                For Each lVariable As ISelVariable In iVariables
                    If lVariable.ParameterSelection = SELTParameterSelection.Interval OrElse lVariable.ParameterSelection = SELTParameterSelection.SelectOption Then
                        lVariables.Add(lVariable)
                    End If
                Next

            Case SELTParameterSelection.All
                'Return all the variables
                For Each lVariable As ISelVariable In iVariables
                    lVariables.Add(lVariable)
                Next

            Case SELTParameterSelection.Nil
                'no variables to be added

            Case Else
                ' Any SELTParameterSelection value without its own Case ends here. The message
                ' appends the enum's numeric value, so the error text shows a number rather than a
                ' name.
                Throw New Exception("Type of Variable not supported : " & iSelectionParameter)

        End Select

        Return lVariables

    End Function

    ' //////////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Method to get the structure of the search result table
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub GetHierSearchStructure(ByVal cHierColumns As IDictionary, ByVal iInfoObjectName As String)
        ' Keys are column positions 1 to 9. Positions 1 to 3 and 7 to 9 are fixed labels, and
        ' positions 4 to 6 take the internal, external and long-text column names that
        ' SelDataColumns builds for the given info object name. FillHierSearchResults builds its
        ' SelDataColumns for the same TechName, so both sides work from one naming rule.
        Dim lSelDataColumns As New SelDataColumns(iInfoObjectName)
        cHierColumns.Add(1, "Node Id")
        cHierColumns.Add(2, "Key")
        cHierColumns.Add(3, "Parent Key")
        cHierColumns.Add(4, lSelDataColumns.IntColumnName)
        cHierColumns.Add(5, lSelDataColumns.ExtColumnName)
        cHierColumns.Add(6, lSelDataColumns.TextLongColumnName)
        cHierColumns.Add(7, "NodeIObjName")
        cHierColumns.Add(8, "Node Type")
        cHierColumns.Add(9, "Is Parent Node")
    End Sub

    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    'To fill the search result in dataset
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillFlatValues(ByVal iString As String, ByVal cInfoObject As ISelInfoObject)
        ' Turns a GET_VALUES reply into pValues. When the reply holds no table for the info
        ' object, an empty table is used instead, so once this method returns Values is not
        ' Nothing even if no rows came back.
        Dim lDataSet As SelDataTable
        lDataSet = DeSerializeData(iString, cInfoObject.TechName)
        If lDataSet IsNot Nothing Then
            ' Applies the pColumns map from the GET_VALUE_STRUCTURE reply that came just before.
            ' The empty fallback table gets no column names.
            lDataSet.ImportColumnNames(pColumns)
        Else
            lDataSet = New SelDataTable(New DataTable, cInfoObject.TechName)
        End If
        ' Wraps the DataTable itself. The column names come from a fresh SelDataColumns for the
        ' info object, and the third argument is empty, whereas FillHierSearchResults passes a
        ' column name there.
        pValues = New SelSelectionValues(lDataSet.DataTable, New SelDataColumns(cInfoObject.TechName), "", "dummy")
    End Sub

    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    'To fill the search result in dataset
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillSearchResults(ByVal iString As String, ByVal cInfoObject As ISelInfoObject)
        ' Follows the same flow as FillFlatValues but writes pSearchResults and leaves pValues
        ' alone. By the time it runs, however, LoadSearchResults has already replaced pColumns and
        ' reset pFromLine, and both of those affect FetchValues and MergeValues.
        Dim lDataSet As SelDataTable
        lDataSet = DeSerializeData(iString, cInfoObject.TechName)

        'Import the column structure for texts
        'with data, remove attribute columns
        If lDataSet IsNot Nothing Then
            lDataSet.ImportColumnNames(pColumns)
            pSearchResults = New SelSelectionValues(lDataSet.DataTable, New SelDataColumns(cInfoObject.TechName), "", "dummy")
        Else
            pSearchResults = New SelSelectionValues(New DataTable, New SelDataColumns(cInfoObject.TechName), "", "dummy")
        End If
    End Sub

    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    'To fill the hierarchy structure in dataset
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHierSearchResults(ByVal iString As String, ByVal cInfoObject As ISelInfoObject)
        ' Hierarchy search replies are read from their own XML element and use the fixed
        ' client-side map in pHierColumns rather than a map sent by the backend.
        Dim lDataSet As SelDataTable
        lDataSet = DeSerializeHierSearchResults(iString)

        'Import the column structure for texts
        If lDataSet Is Nothing OrElse lDataSet.DataTable Is Nothing Then
            ' Either a missing SelDataTable or a missing DataTable inside it leads here.
            ' DataSet.Tables returns Nothing when the reply has no RSMD_RS_S_HIERNODE table.
            pHierSearchResults = New SelSelectionValues(New DataTable, New SelDataColumns(cInfoObject.TechName), "", "dummy")
        Else  'add texts correctly
            lDataSet.ImportColumnNames(pHierColumns)
            ' The third argument is the name of the second column, index 1, read after
            ' ImportColumnNames has applied pHierColumns, so it depends on the line above. A reply
            ' table with fewer than two columns makes Columns(1) throw.
            pHierSearchResults = New SelSelectionValues(lDataSet.DataTable, New SelDataColumns(cInfoObject.TechName), lDataSet.DataTable.Columns(1).ColumnName, "dummy")
        End If
    End Sub


    '// ///////////////////////////////////////////////////////////////////////////////////////////////////////
    'Method to initialize variables. It creates a new list if it is null else it clears of the contents of the 
    'list
    '///////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub InitializeVariables(ByRef cVariables As ISelVariables)
        ' ByRef lets a Nothing field be replaced by a new list. A list that already exists is
        ' emptied in place instead, and that affects every reference to the same object, including
        ' one stored in SELDataCache.
        If cVariables Is Nothing Then
            cVariables = New SelVariables("Dummy")
        Else
            cVariables.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Merges up to five backend variable tables into pAllVariables. With iInitializeVariablesTable
    ''' False the rows are appended to the current list, which LoadVariables uses to add the base
    ''' characteristic's variables after the info object's own. pAllVariables must already exist in
    ''' that case, because Contains is called on it directly.
    ''' </summary>
    Private Sub FillVariablesFromTable(ByVal iInfoObject As ISelInfoObject, ByVal itValueVars As RSZX_VARIABLESTable, ByVal itHNodeVars As RSZX_VARIABLESTable, ByVal itHierVars As RSZX_VARIABLESTable, ByVal itVersVars As RSZX_VARIABLESTable, ByVal itDateVars As RSZX_VARIABLESTable, _
                                         ByVal iInitializeVariablesTable As Boolean)
        If iInitializeVariablesTable Then
            InitializeVariables(pAllVariables)
        End If

        Dim lVar As RSZX_VARIABLES
        Dim lVariable As SelVariable

        'All variables are added in one list, so that any attributes added to the InfoObject can reference the variable
        'On selection of the variable from the list for a variable input field, the variable type is used for validation
        For Each lVar In itValueVars
            ' The order of the loops decides the type kept for a duplicate. Only the first
            ' variable with a given Uid is added, so a Uid that comes back as both a value
            ' variable and a hierarchy variable stays Characteristic. Each row is built fully
            ' before the Uid check and is discarded if the Uid is already taken.
            lVariable = New SelVariable
            ' Value, hierarchy and node variables take the date and version flags of the info
            ' object itself.
            FillVariable(lVariable, SELTVariableType.Characteristic, lVar, iInfoObject.IsDate, iInfoObject.IsVersion)
            If Not pAllVariables.Contains(lVariable.Uid) Then
                pAllVariables.Add(lVariable)
            End If
        Next

        For Each lVar In itHierVars
            lVariable = New SelVariable
            FillVariable(lVariable, SELTVariableType.Hierarchy, lVar, iInfoObject.IsDate, iInfoObject.IsVersion)
            If Not pAllVariables.Contains(lVariable.Uid) Then
                pAllVariables.Add(lVariable)
            End If
        Next

        For Each lVar In itHNodeVars
            lVariable = New SelVariable
            FillVariable(lVariable, SELTVariableType.HierarchyNode, lVar, iInfoObject.IsDate, iInfoObject.IsVersion)
            If Not pAllVariables.Contains(lVariable.Uid) Then
                pAllVariables.Add(lVariable)
            End If
        Next

        ' Date variables are added only when the info object is not itself a date. They are then
        ' marked IsDate True and IsVersion False, but typed Characteristic like value variables.
        If Not iInfoObject.IsDate Then
            For Each lVar In itDateVars
                lVariable = New SelVariable
                FillVariable(lVariable, SELTVariableType.Characteristic, lVar, True, False)
                If Not pAllVariables.Contains(lVariable.Uid) Then
                    pAllVariables.Add(lVariable)
                End If
            Next
        End If
        ' Version variables follow the same rule: they are skipped for a version info object, and
        ' otherwise marked IsVersion True and IsDate False.
        If Not iInfoObject.IsVersion Then
            For Each lVar In itVersVars
                lVariable = New SelVariable
                FillVariable(lVariable, SELTVariableType.Characteristic, lVar, False, True)
                If Not pAllVariables.Contains(lVariable.Uid) Then
                    pAllVariables.Add(lVariable)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies one backend row into cVariable. The variable type and the date and version flags come
    ''' from the caller, and everything else comes from the row, with VPARSEL and CONTEXT_FREE
    ''' converted by SELConvert.
    ''' </summary>
    Private Sub FillVariable(ByVal cVariable As SelVariable, ByVal iVariabletype As SELTVariableType, ByVal isVar As RSZX_VARIABLES, Optional ByVal iIsDate As Boolean = False, Optional ByVal iIsVersion As Boolean = False)
        cVariable.VariableType = iVariabletype
        cVariable.IsDate = iIsDate
        cVariable.IsVersion = iIsVersion
        ' Uid is the key that FillVariablesFromTable uses for its duplicate check, so two rows
        ' with the same VARUNIID collapse into one variable.
        cVariable.Uid = isVar.VARUNIID
        cVariable.TechName = isVar.VNAM
        cVariable.LongText = isVar.TEXT
        cVariable.ParameterSelection = SELConvert.ToParameterSelection(isVar.VPARSEL)
        cVariable.IsContextFree = SELConvert.ToBoolean(isVar.CONTEXT_FREE)
    End Sub

    '// //////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Explodes the node data through the deserialization
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHierNodeData(ByVal iString As String, ByVal iHierarchy As ISelHierarchy)
        ' Replaces pHierValues on every call, so nodes loaded earlier are dropped, including
        ' children that LoadChildNodes attached. Nodes are added in the order of the reply's
        ' HierarchyNodes array. iHierarchy is not read.
        Dim lPage As SelSelectorDeSer_Page = DeSerializeReturn(iString)
        Dim lDeSerHierNode As BExSelectorDeSer_HierNodeDetail()
        lDeSerHierNode = lPage.HierarchyNodes.HierNodeDetail
        pHierValues = New SelHierNodeValues("dummy")

        'For each node create the object and add
        For Each Node As BExSelectorDeSer_HierNodeDetail In lDeSerHierNode
            FillHierNodeDetails(Node, pHierValues)
        Next
    End Sub

    '// //////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Explodes the node data through the deserialization
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillChildNodeData(ByVal iString As String, ByVal cParentNode As ISelHierNodeValue)
        ' Appends to cParentNode.Children without clearing it first and leaves pHierValues alone.
        ' The tree grows by attaching children to a node that is already in it.
        Dim lPage As SelSelectorDeSer_Page = DeSerializeReturn(iString)
        Dim lDeSerHierNode As BExSelectorDeSer_HierNodeDetail()
        lDeSerHierNode = lPage.HierarchyNodes.HierNodeDetail

        'For each node create the object and add
        For Each Node As BExSelectorDeSer_HierNodeDetail In lDeSerHierNode
            FillHierNodeDetails(Node, cParentNode.Children)
        Next
    End Sub
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Fills the node details in a given list
    '// //////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHierNodeDetails(ByVal iHierNodeDetail As BExSelectorDeSer_HierNodeDetail, ByVal cHierNodes As ISelHierNodeValues)
        ' Builds one SelHierNodeValue from a backend node row and adds it to the list given. That
        ' list is either the root list or a parent's Children collection.
        Dim lHierNode As New SelHierNodeValue

        lHierNode.NodeKey = iHierNodeDetail.NODEKEY
        lHierNode.InternalValue = iHierNodeDetail.CHAVL
        lHierNode.TechName = iHierNodeDetail.CHAVL_EXT
        ' StrComp returns 0 when the trimmed external value and long text match, and the text is
        ' then wrapped in single quotes. Example: CHAVL_EXT "1000 " with TXTLG "1000" gives
        ' LongText '1000' in quotes, while TXTLG Pump stays Pump. GetLongestText applies the same
        ' quoting rule to personal values.
        If StrComp(Trim(iHierNodeDetail.CHAVL_EXT), Trim(iHierNodeDetail.TXTLG)) = 0 Then
            lHierNode.LongText = "'" & iHierNodeDetail.TXTLG & "'"
        Else
            lHierNode.LongText = iHierNodeDetail.TXTLG
        End If
        ' RELATKEY becomes ParentKey and NODEKEY becomes NodeKey. LoadChildNodes later sends
        ' NodeKey back as PARENT_NODEKEY to fetch this node's children.
        lHierNode.ParentKey = iHierNodeDetail.RELATKEY
        lHierNode.NodeIObjName = iHierNodeDetail.NIOBJNM
        ' Only an IS_NODE that converts to True sets HasChildren. Otherwise the property keeps the
        ' value a new SelHierNodeValue starts with.
        If SELConvert.ToBoolean(iHierNodeDetail.IS_NODE) = True Then
            lHierNode.HasChildren = True
        End If

        cHierNodes.Add(lHierNode)

    End Sub
    '///////////////////////////////////////////////////////////////////////////////////////////////
    'Explodes the metadata information through deserialization
    '///////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillMetaData(ByVal iString As String, ByVal cInfoObject As ISelInfoObject)
        ' Attributes are cleared first because FillAttrMetaData only adds. Without this, reloading
        ' metadata into the same info object, for example after a cache hit in LoadInfoObject,
        ' would add every attribute again.
        cInfoObject.Attributes.Clear()
        'DeSerialize the meta data information
        Dim lMetaDataTables As SelSelectorDeSer_MetaDataTables = DeSerializeReturn(iString).MetaDataTables
        'Needed to navigate through the data
        Dim lMetaData As BExSelectorDeSer_MetaData()
        Dim lOtherMetaData As BExSelectorDeSer_OtherMetaData
        'Get the list of allowed read mode
        Dim lAllowedReadMode As BExSelectorDeSer_ReadMode() = lMetaDataTables.ReadMode
        lOtherMetaData = lMetaDataTables.OtherMetaData

        'Update cInfoObject with important information
        cInfoObject.AllowedReadModes = SELConvert.ToAllowedReadModes(lAllowedReadMode)
        ' Runs after AllowedReadModes is assigned, so SetReadMode works with the newly loaded list
        ' and the object's current ReadMode.
        SELConvert.SetReadMode(cInfoObject, cInfoObject.ReadMode)
        ' These CType casts require cInfoObject to be a SelInfoObject; any other implementation
        ' throws InvalidCastException. BaseCharName set here is what LoadVariables compares with
        ' TechName when deciding whether to make a second variable request.
        CType(cInfoObject, SelInfoObject).BaseCharName = lOtherMetaData.CHABASNM
        CType(cInfoObject, SelInfoObject).IsTimeDependent = SELConvert.ToBoolean(lOtherMetaData.HIENMTFL)
        CType(cInfoObject, SelInfoObject).IsStructureTimeDependent = SELConvert.ToBoolean(lOtherMetaData.HIENDTFL)
        CType(cInfoObject, SelInfoObject).IsVersionDependent = SELConvert.ToBoolean(lOtherMetaData.HIEVERFL)
        CType(cInfoObject, SelInfoObject).AllowHierarchies = SELConvert.ToBoolean(lOtherMetaData.HIETABFL)
        CType(cInfoObject, SelInfoObject).IsTempHierJoinAllowed = SELConvert.ToBoolean(lOtherMetaData.HIETJOINFL)
        CType(cInfoObject, SelInfoObject).AllowVariableOffset = SELConvert.ToVarOffsetAllowed(lOtherMetaData.DATATP)

        'Process the meta data and depending on the type call the corresponding methods to fill it
        lMetaData = lMetaDataTables.MetaData
        ' ROLE selects the handler. IOBJ fills the info object itself, ATTR and COMP both become
        ' attributes, and rows with any other role are skipped. Rows are handled in reply order,
        ' so attributes end up in that order.
        For Each ldeSerMetaData As BExSelectorDeSer_MetaData In lMetaData
            Dim Role As String
            Role = ldeSerMetaData.ROLE
            If Role = "IOBJ" Then
                FillObjMetaData(ldeSerMetaData, cInfoObject)
            ElseIf Role = "ATTR" Then
                FillAttrMetaData(ldeSerMetaData, cInfoObject)
            ElseIf Role = "COMP" Then
                FillAttrMetaData(ldeSerMetaData, cInfoObject)
            End If
        Next

    End Sub

    '// ////////////////////////////////////////////////////////////////////////////////////////////
    'Method used for explosion of the metadata for a given hierarchies
    '// ////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHierMetaData(ByVal iString As String, ByVal cHierarchies As ISelHierarchies)
        'Clear the hierarchy list
        cHierarchies.Clear()
        'DeSerialize the meta data information
        Dim lPage As SelSelectorDeSer_Page = DeSerializeReturn(iString)
        'Fetch the hierarchy list
        Dim lDeSerHierarchyList As BExSelectorDeSer_HierDetail() = lPage.HierarchyMetaData.HierDetail
        ' cHierarchies was cleared above, so a reload replaces the list instead of extending it.
        ' Each HierDetail becomes one ISelHierarchy, in reply order.
        For Each lDeSerHierarchy As BExSelectorDeSer_HierDetail In lDeSerHierarchyList
            FillHierarchyDetails(lDeSerHierarchy, cHierarchies)
        Next
    End Sub
    ''' <summary>
    ''' Name, version and DATETO go into the constructor, and HIEID, HIESID and SVER are set
    ''' afterwards. The hierarchy requests in this class later send these back as HIER_ID, HIER_SID
    ''' and HIER_SVER.
    ''' </summary>
    Private Sub FillHierarchyDetails(ByVal iHierDetail As BExSelectorDeSer_HierDetail, ByVal cHierarchies As ISelHierarchies)
        Dim lHierarchyTechName As String
        lHierarchyTechName = iHierDetail.HIENM
        Dim lHierarchy As ISelHierarchy = New SelHierarchy(lHierarchyTechName, iHierDetail.VERSION, iHierDetail.DATETO)
        lHierarchy.HierId = iHierDetail.HIEID
        lHierarchy.LongText = iHierDetail.TXTLG
        lHierarchy.HierSID = iHierDetail.HIESID
        lHierarchy.HierSVER = iHierDetail.SVER

        cHierarchies.Add(lHierarchy)
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    'Identifies the type of characteristic and the return parameter settings
    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillObjMetaData(ByVal iDeSer_ObjMetaData As BExSelectorDeSer_MetaData, ByVal cInfoObject As SelInfoObject)
        ' The three text checks run in the order short, medium, long, and each one that passes
        ' overwrites TextType, so the longest supported text wins. Example: with short and long
        ' supported, TextType ends as LongText. The Exist flags are only ever set to True here, so
        ' a flag from an earlier load survives a reload whose reply drops that text.
        Try
            If iDeSer_ObjMetaData.ShortText.SUPPORTS_RETURN = "X" Then
                cInfoObject.TextObject.ShortTextExist = True
                cInfoObject.TextType = SELTTextType.ShortText
            End If
            If iDeSer_ObjMetaData.MediumText.SUPPORTS_RETURN = "X" Then
                cInfoObject.TextObject.MediumTextExist = True
                cInfoObject.TextType = SELTTextType.MediumText
            End If
            If iDeSer_ObjMetaData.LongText.SUPPORTS_RETURN = "X" Then
                cInfoObject.TextObject.LongTextExist = True
                cInfoObject.TextType = SELTTextType.LongText
            End If
            'Check if value help not allowed otherwise also set it to false
            If iDeSer_ObjMetaData.VALUEHELP_ALLOWED = "X" Then
                ' Value help is set in both directions. The text Exist flags and AllowTrex, by
                ' contrast, are only ever switched on in this method.
                cInfoObject.AllowValueHelp = True
            Else
                cInfoObject.AllowValueHelp = False
            End If
            ' External takes priority over NC_External. If neither format supports selection,
            ' SupportedSearchFormat keeps whatever value it had before.
            If iDeSer_ObjMetaData.ExternalFormat.SUPPORTS_SELECTION = "X" Then
                cInfoObject.SupportedSearchFormat = SELTPresFormat.External
            ElseIf iDeSer_ObjMetaData.ExternalNCFormat.SUPPORTS_SELECTION = "X" Then
                cInfoObject.SupportedSearchFormat = SELTPresFormat.NC_External
            End If
            cInfoObject.LongText = iDeSer_ObjMetaData.IOBJ_TEXT
            cInfoObject.IsCompoundCharacteristic = SELConvert.ToBoolean(iDeSer_ObjMetaData.IS_COMPOUND)
            'Call method for filling text details
            cInfoObject.FillTextTypes(iDeSer_ObjMetaData)
            If iDeSer_ObjMetaData.SUPPORTS_TREX = "X" Then
                cInfoObject.AllowTrex = True
            End If
            'Fill operators only once while fetching Meta Data and not while bind value.
            cInfoObject.FillOperators(iDeSer_ObjMetaData)
            ' MetaDataLoaded is set only after every step above has succeeded. Any exception skips
            ' it and is wrapped in SelSelectorException, which ends FillMetaData's loop.
            cInfoObject.MetaDataLoaded = True
        Catch e As Exception
            Throw New SelSelectorException(e)
        End Try
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    'Identifies the type of attribute and the return parameter settings
    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillAttrMetaData(ByVal iDeSer_ObjMetaData As BExSelectorDeSer_MetaData, ByVal cInfoObject As SelInfoObject)
        ' Creates a new SelAttribute named by IOBJNM for each ATTR or COMP row and adds it to the
        ' info object. The value-help and search-format rules are the same as in FillObjMetaData,
        ' but no TextType or TREX flag is set here.
        Try
            Dim lAttribute As ISelAttribute = New SelAttribute(iDeSer_ObjMetaData.IOBJNM)
            lAttribute.LongText = iDeSer_ObjMetaData.IOBJ_TEXT

            'Check if value help not allowed otherwise also set it to false
            If iDeSer_ObjMetaData.VALUEHELP_ALLOWED = "X" Then
                lAttribute.AllowValueHelp = True
            Else
                lAttribute.AllowValueHelp = False
            End If
            If iDeSer_ObjMetaData.ExternalFormat.SUPPORTS_SELECTION = "X" Then
                lAttribute.SupportedSearchFormat = SELTPresFormat.External
            ElseIf iDeSer_ObjMetaData.ExternalNCFormat.SUPPORTS_SELECTION = "X" Then
                lAttribute.SupportedSearchFormat = SELTPresFormat.NC_External
            End If
            'Call method to fill the text details
            CType(lAttribute, SelAttribute).FillTextTypes(iDeSer_ObjMetaData)
            'Fill operators only once while fetching Meta Data and not while bind value.
            CType(lAttribute, SelAttribute).FillOperators(iDeSer_ObjMetaData)
            ' The attribute is added only after all its settings succeed. A failure wraps the
            ' exception and stops FillMetaData, leaving the attributes from earlier rows attached
            ' to the info object.
            lAttribute.MetaDataLoaded = True
            cInfoObject.AddAttribute(lAttribute)
        Catch e As Exception
            Throw New SelSelectorException(e)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the whole reply into a SelDataSet and returns its first item for the info object
    ''' name. FillFlatValues and FillSearchResults treat a Nothing result as no data. Exceptions are
    ''' passed on to the caller, which is how FetchValues comes to return False.
    ''' </summary>
    Private Function DeSerializeData(ByVal iString As String, ByVal iInfoObjName As String) As SelDataTable
        'Depending on the method a SelSelectorDeSer_ValuesStruct, Atts or data will be deserialzed.
        'For V1 only data deserial. will be implemented.

        Try

            Dim lDataSet As New SelDataSet(iString)
            Return lDataSet.FirstItem(iInfoObjName)

        Catch lExc As Exception
            Throw lExc
        End Try

    End Function

    ''' <summary>
    ''' Loads the reply, takes the first S_HIER_SEARCH_RESULTS element and reads only that subtree
    ''' into a DataSet with an inferred schema, then returns its RSMD_RS_S_HIERNODE table. A reply
    ''' without that element fails on OuterXml of Nothing, and the failure is wrapped in
    ''' SelSelectorException.
    ''' </summary>
    Private Function DeSerializeHierSearchResults(ByVal iString As String) As SelDataTable
        Try
            Dim lDataSet As New DataSet()
            ' First load the string to the dataset
            Dim lDoc As New XmlDocument
            ' With XmlResolver set to Nothing, LoadXml does not fetch any external resources that
            ' the reply refers to.
            lDoc.XmlResolver = Nothing
            lDoc.LoadXml(iString)
            ' Extract the table
            Dim lNode As XmlNode = lDoc.GetElementsByTagName("S_HIER_SEARCH_RESULTS").Item(0)
            ' Fragment mode over the element's OuterXml lets ReadXml treat that subtree as a whole
            ' document, so tables from the rest of the reply are not inferred.
            Dim lXmlTextReader As New XmlTextReader(lNode.OuterXml, XmlNodeType.Element, Nothing)
            lDataSet.ReadXml(lXmlTextReader, XmlReadMode.InferSchema)

            Return New SelDataTable(lDataSet.Tables("RSMD_RS_S_HIERNODE"), "")
        Catch e As Exception
            Throw New SelSelectorException(e)
        End Try
    End Function

    '// ///////////////////////////////////////////////////////////////////////////////////////////////
    'Returns the format of the values which is provided at the serever
    '// ///////////////////////////////////////////////////////////////////////////////////////////////
    Private Function GetValuesStructure(ByVal iString As String) As IDictionary
        'DeSerialize the meta data information
        Dim lSelValuesStruct As SelSelectorDeSer_ValuesStruct
        ' Returns the column layout of the flat value rows as a Hashtable from POSITION to ROLE,
        ' IOBJNM and PRSNT joined with underscores. Example: POSITION 2 with ROLE IOBJ, IOBJNM MAT
        ' and PRSNT K gives key 2 with value IOBJ_MAT_K.
        Dim lSelValuesStructColl As IDictionary
        Dim lDeserValuesStruct As SelSelectorDeSer_ValuesStruct()

        Try
            ' The map is created before parsing starts, so a failing reply still returns a
            ' non-Nothing map. It holds only the rows added before the error, possibly none.
            lSelValuesStructColl = New Hashtable

            'DeSerialize the meta data information
            lDeserValuesStruct = DeSerializeReturn(iString).ValuesStructArray

            For Each lSelValuesStruct In lDeserValuesStruct
                ' A repeated POSITION makes Hashtable.Add throw. The Catch below then ends the
                ' loop, so the rows after the duplicate are lost.
                lSelValuesStructColl.Add(lSelValuesStruct.POSITION, lSelValuesStruct.ROLE & "_" & lSelValuesStruct.IOBJNM & "_" & lSelValuesStruct.PRSNT)
            Next

        Catch e As Exception
            'This should not happen as the backend should always guarantee a correct structure for the flat values,
            'in case it should happen it is assumed that the basic and long text are available. This is implemented
            'in the calling function
        End Try

        ' LoadValues sends GET_VALUES only when this map has entries, so an empty map from a
        ' failed parse skips the value request there. LoadSearchResults does not check the count.
        Return lSelValuesStructColl

    End Function


    '// /////////////////////////////////////////////////////////////////////////////////////////////////////
    'Method to handle the deserialization based on the type that is passed
    '// /////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Function DeSerializeReturn(ByVal iString As String) As SelSelectorDeSer_Page
        ' Shared by most of the Fill methods. It loads the reply, finds the first PAGE element
        ' anywhere in it and deserializes that element alone into SelSelectorDeSer_Page. Failures
        ' are logged with their stack trace under this class's name and then rethrown, so every
        ' caller sees the exception.
        Dim lPage As SelSelectorDeSer_Page
        Dim Doc As New XmlDocument
        Dim lXmlNode As XmlNode
        Dim lXmlTextReader As XmlTextReader
        Dim lSerializer As XmlSerializer
        Try
            ' No external resources are fetched while the reply is loaded.
            Doc.XmlResolver = Nothing
            ' Load the XML string into XmlDocument
            Doc.LoadXml(iString)
            'Get the PageNode in the serial of xml string
            lSerializer = New XmlSerializer(lPage.GetType)
            ' GetElementsByTagName searches the whole tree, so PAGE does not have to be the root
            ' element. If it is absent, Item(0) is Nothing and the next line throws; the Catch
            ' logs that failure.
            lXmlNode = Doc.GetElementsByTagName("PAGE").Item(0)
            lXmlTextReader = New XmlTextReader(lXmlNode.OuterXml, XmlNodeType.Element, Nothing)

            lPage = CType(lSerializer.Deserialize(lXmlTextReader), SelSelectorDeSer_Page)
        Catch e As Exception
            SELErrorHandler.LogError(pClassName, "DeSerializeReturn", e.StackTrace)
            Throw e
        End Try
        Return lPage
    End Function

    ''' <summary>
    ''' Only visible attributes get rows, numbered one after another from 1, so hidden attributes
    ''' leave no gaps. Example: A visible, B hidden, C visible gives row 1 for A and row 2 for C. A
    ''' text flag is added to a row only when the attribute has that text. The For Each casts every
    ''' item to SelAttribute.
    ''' </summary>
    Private Sub FillAttrNameTable(ByRef iParameter As BExParameter, ByVal iAttrList As ISelAttributes)
        Dim lAttr As SelAttribute
        Dim lCounter As Integer = 1

        For Each lAttr In iAttrList
            If lAttr.Visible Then
                iParameter.Add("ATTRIB_NAME", lCounter, lAttr.TechName)
                If lAttr.TextObject.LongTextExist Then
                    iParameter.Add("LONG_TEXT", lCounter, "X")
                End If
                If lAttr.TextObject.MediumTextExist Then
                    iParameter.Add("MEDIUM_TEXT", lCounter, "X")
                End If
                If lAttr.TextObject.ShortTextExist Then
                    iParameter.Add("SHORT_TEXT", lCounter, "X")
                End If
                lCounter += 1
            End If
        Next
    End Sub

    ''''''For Selecting the node expanding on works
    Private Sub FillSelDrTable(ByRef cParameter As BExParameter, ByVal iVHParams As SelVHParameters)
        ' These three guards leave cParameter untouched when there are no parameters, no
        ' VHParameters value or no SelDr list. LoadValues, LoadHierSearchResults and LoadHierNodes
        ' call this method without checking first.
        If iVHParams Is Nothing Then
            Exit Sub
        End If

        If iVHParams.VHParameters.Equals(Nothing) Then
            Exit Sub
        End If
        If iVHParams.VHParameters.SelDr Is Nothing Then
            Exit Sub
        End If
        'Fill the Hierarchy object properties
        Dim i As Integer
        Dim selDr As SelVHParameters.Sel_SelDr
        ' i numbers the SelDr rows from 1. The nested lists, EqSids, NodeDrs, Range and TableDr,
        ' restart their own counters at 1 for every SelDr row. With two SelDr rows that each have
        ' one range, both ranges go out as SELDR_RANGE row 1, so the row number does not tie a
        ' nested entry to its SelDr row.
        For Each selDr In iVHParams.VHParameters.SelDr

            i = i + 1
            cParameter.Add("SELDR_FEMS", i, selDr.FEMS)
            cParameter.Add("SELDR_CHANM", i, selDr.CHANM)
            cParameter.Add("SELDR_CHANMID", i, selDr.CHANMID)
            cParameter.Add("SELDR_SID", i, selDr.SID)
            cParameter.Add("SELDR_SELTYP", i, selDr.SELTYP)
            cParameter.Add("SELDR_CUM_USED", i, selDr.CUM_USED)
            cParameter.Add("SELDR_NCUM_USED", i, selDr.NCUM_USED)
            cParameter.Add("SELDR_FEMSN", i, selDr.FEMSN)
            cParameter.Add("SELDR_FDIBFL", i, selDr.FDIBFL)
            cParameter.Add("SELDR_CONSTSEL", i, selDr.CONSTSEL)
            cParameter.Add("SELDR_STRUC", i, selDr.STRUC)
            cParameter.Add("SELDR_LOCK", i, selDr.LOCK)
            Dim iCount As Integer = 0
            Dim selId As SelVHParameters.Sel_Sids
            For Each selId In selDr.EqSids
                iCount = iCount + 1
                cParameter.Add("SELDR_EQSID", iCount, selId.RSSID)
            Next

            ' The single-value NODEDR fields use the SelDr row number. The NodeDrs list below
            ' reuses iCount, reset to 0, as its own counter.
            cParameter.Add("SELDR_NODEDR_HIESID", i, selDr.NODEDR.HIESID)
            cParameter.Add("SELDR_NODEDR_SVER", i, selDr.NODEDR.SVER)
            cParameter.Add("SELDR_NODEDR_RESOLVE", i, selDr.NODEDR.RESOLVE)
            cParameter.Add("SELDR_NODEDR_HIEUNIQUE", i, selDr.NODEDR.HIEUNIQUE)
            cParameter.Add("SELDR_NODEDR_BUFL", i, selDr.NODEDR.BUFL)
            cParameter.Add("SELDR_NODEDR_MAXLEVEL", i, selDr.NODEDR.MAXLEVEL)
            cParameter.Add("SELDR_NODEDR_RETURNL_C", i, selDr.NODEDR.RETURNL_C)
            cParameter.Add("SELDR_NODEDR_EXCL", i, selDr.NODEDR.EXCL)
            iCount = 0
            Dim nodeDr As SelVHParameters.Sel_NodeDr
            For Each nodeDr In selDr.NODEDR.NodeDrs
                iCount = iCount + 1
                cParameter.Add("SELDR_NODEDR_SNID", iCount, nodeDr.SNID)
                cParameter.Add("SELDR_NODEDR_NODELEVEL", iCount, nodeDr.NODELEVEL)
                cParameter.Add("SELDR_NODEDR_SID", iCount, nodeDr.SID)
                cParameter.Add("SELDR_NODEDR_RETURNLEVEL", iCount, nodeDr.RETURNLEVEL)
                cParameter.Add("SELDR_NODEDR_FLAG", iCount, nodeDr.FLAG)
            Next

            ' KEYFL1 belongs to the SelDr row, while each Range entry gets its own count starting
            ' from 1.
            cParameter.Add("SELDR_RANGE_KEYFL1", i, selDr.RANGE.KEYFL1)
            Dim iRangeCount As Integer = 0
            Dim selRange As SelVHParameters.Sel_RangeSID
            For Each selRange In selDr.RANGE.Range
                iRangeCount = iRangeCount + 1
                cParameter.Add("SELDR_RANGE_SIGN", iRangeCount, selRange.SIGN)
                cParameter.Add("SELDR_RANGE_OPT", iRangeCount, selRange.OPT)
                cParameter.Add("SELDR_RANGE_LOW", iRangeCount, selRange.LOW)
                cParameter.Add("SELDR_RANGE_HIGH", iRangeCount, selRange.HIGH)
                cParameter.Add("SELDR_RANGE_SIDLOW", iRangeCount, selRange.SIDLOW)
                cParameter.Add("SELDR_RANGE_SIDHIGH", iRangeCount, selRange.SIDHIGH)
                cParameter.Add("SELDR_RANGE_LOWFLAG", iRangeCount, selRange.LOWFLAG)
                cParameter.Add("SELDR_RANGE_HIGHFLAG", iRangeCount, selRange.HIGHFLAG)
                cParameter.Add("SELDR_RANGE_KEYFL", iRangeCount, selRange.KEYFL)
            Next

            Dim iTableCount As Integer = 0
            Dim selTable As SelVHParameters.Sel_TablDr
            For Each selTable In selDr.TableDr
                iTableCount = iTableCount + 1
                cParameter.Add("SELDR_TABLDR_TABLNM", iTableCount, selTable.TABLNM)
                cParameter.Add("SELDR_TABLDR_TABFIELD", iTableCount, selTable.TABFIELD)
                cParameter.Add("SELDR_TABLDR_KEYFL", iTableCount, selTable.KEYFL)
            Next
        Next

    End Sub


    '//////////////////////////////////////////////////////////////////////////////////////////////////
    'Adds the appropriate parameters for the filtering of the favorites
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Private Function FillPersValueFilter(ByRef iParameter As BExParameter, ByVal iSelConditions As SelPersFilterCondition()) As Boolean


        ' Returns True when any non-Nil condition is a hierarchy-node filter; LoadHistory uses
        ' this to change HIENM. Row numbers follow the array index, not the number of rows
        ' written, so Nil entries leave gaps. Example: [Nil, HierNode] writes only row 2 and
        ' returns True. An empty or Nothing array writes nothing and returns False.
        Dim lHierNodeAvailable As Boolean = False
        Dim i As Integer = 0
        Dim lCurrPersFilterConditions As SelPersFilterCondition
        If Not iSelConditions Is Nothing AndAlso iSelConditions.Length > 0 Then
            For i = 0 To iSelConditions.Length - 1
                lCurrPersFilterConditions = iSelConditions(i)
                If lCurrPersFilterConditions.ValueFlag <> SELTPersValFlag.Nil Then
                    iParameter.Add("PERS_LOW_FLAG", i + 1, SELConvert.ToAbap(lCurrPersFilterConditions.ValueFlag))
                    iParameter.Add("PERS_PARSEL", i + 1, SELConvert.ToAbap(lCurrPersFilterConditions.ParameterSelection))
                    iParameter.Add("FILTER_SIGN", i + 1, SELConvert.ToAbap(lCurrPersFilterConditions.Sign))
                    If lCurrPersFilterConditions.ValueFlag = SELTPersValFlag.HierNode Then
                        lHierNodeAvailable = True
                    End If
                End If
            Next
        End If

        Return lHierNodeAvailable ' If a hiernode filter is part of values

    End Function

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    'Adds the selected filter to the string which needs to be sent to the bwReporting so that the values
    ' can be filtered according to the specified condition. It needs to be noted that when non cumulative
    ' values are specified then the filter should be applied for the basic value and the long text only
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillSelectionConditions(ByRef iParameter As BExParameter, ByVal iSelConditions As ISelSelectionConditions)
        ' Each condition becomes one row numbered from 1, with the sign fixed to I. Only the low
        ' external value and its presentation format are sent, so these conditions never carry a
        ' high value. Nothing or an empty collection adds no rows.
        Dim iCount As Integer
        Dim lCurrSelCondition As ISelSelectionCondition

        If iSelConditions IsNot Nothing Then
            If iSelConditions.Count < 1 Then
                Exit Sub
            End If
            iCount = 1
            For Each lCurrSelCondition In iSelConditions

                iParameter.Add("FILTER_IOBJNM", iCount, lCurrSelCondition.ObjName)
                iParameter.Add("FILTER_SIGN", iCount, "I")
                iParameter.Add("FILTER_OPTION", iCount, SELConvert.ToAbap(lCurrSelCondition.Operator))
                iParameter.Add("FILTER_VALUE_LOW_EXT", iCount, lCurrSelCondition.LowValue)
                iParameter.Add("FILTER_VALUE_PRES_FORMAT", iCount, SELConvert.ToAbap(lCurrSelCondition.PresentationFormat))

                iCount = iCount + 1
            Next
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    'Fills the settings for F4 into the parameter string to be sent to the backend.
    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillSettingsInParam(ByRef iParameter As BExParameter, ByVal iInfoObject As ISelInfoObject)
        ' Row 1 is always the info object itself, with its user-set presentation type and text
        ' type. Visible attributes follow from row 2 in collection order. Example: with attribute
        ' A visible and B hidden, row 1 is the info object and row 2 is A. LoadSettings reads
        ' these settings back through FillDisplaySettings.
        Dim lCounter As Integer = 1
        iParameter.Add("ATTRIB_NAME", lCounter, iInfoObject.TechName)
        iParameter.Add("PRSNT_TYPE", lCounter, SELConvert.ToAbap(iInfoObject.UserSetPresentationType, iInfoObject.TextType))
        lCounter = lCounter + 1
        Dim lAttr As ISelAttribute
        For Each lAttr In iInfoObject.Attributes
            If lAttr.Visible Then
                iParameter.Add("ATTRIB_NAME", lCounter, lAttr.TechName)
                iParameter.Add("PRSNT_TYPE", lCounter, SELConvert.ToAbap(lAttr.PresentationType, lAttr.TextType))
                lCounter = lCounter + 1
            End If
        Next
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    'Fills the settings for single key field for OpenHub Refinemnet help
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHierPersonalValuePresentation(ByVal cDataGrid As DataGrid)
        ' Builds a grid style for personal hierarchy values. The Key column is hidden with width
        ' 0, and DisplayText and NodeIObjName share the remaining width. The count is 2 because
        ' the hidden column is not counted. Example: a 400-pixel grid with a 35-pixel row header
        ' gives (400 - 35 - 10) / 2 = 177.5, which CInt rounds to the even value 178.
        Dim cTextDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cBasicDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cLongDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim iDisplayColCount As Integer = 2
        Dim dpv_TableStyle As New DataGridTableStyle
        ' A DataGrid applies a table style only when its MappingName matches the name of the bound
        ' source, so this style takes effect only for a source named SelPersonalValues.
        dpv_TableStyle.MappingName = "SelPersonalValues"
        cBasicDGCol.HeaderText = SELTexts.Key
        cBasicDGCol.MappingName = "Key"
        cTextDGCol.HeaderText = SELTexts.Value
        cTextDGCol.MappingName = "DisplayText"
        cLongDGCol.HeaderText = SELTexts.NodeIObjName
        cLongDGCol.MappingName = "NodeIObjName"

        Dim iColWidth As Integer = CInt((cDataGrid.Width - dpv_TableStyle.RowHeaderWidth - 10) / iDisplayColCount)
        cBasicDGCol.Width = 0
        cTextDGCol.Width = iColWidth
        cLongDGCol.Width = iColWidth
        dpv_TableStyle.GridColumnStyles.Clear()
        dpv_TableStyle.GridColumnStyles.Add(cBasicDGCol)
        dpv_TableStyle.GridColumnStyles.Add(cTextDGCol)
        dpv_TableStyle.GridColumnStyles.Add(cLongDGCol)
        cDataGrid.TableStyles.Clear()
        cDataGrid.TableStyles.Add(dpv_TableStyle)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    'Fills the settings for single key field for OpenHub Refinemnet help
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillPersonalValuePresentation(ByVal cDataGrid As DataGrid)
        ' Only two columns are added to the style: the hidden Key column and a Value column mapped
        ' to LowValue. The width of the Value column is left at the DataGrid default.
        Dim cKeyDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cTextDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cBasicDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cMediumDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cLongDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn

        Dim dpv_TableStyle As New DataGridTableStyle
        dpv_TableStyle.MappingName = "SelPersonalValues"
        cKeyDGCol.HeaderText = SELTexts.Key
        cKeyDGCol.MappingName = "Key"
        cTextDGCol.HeaderText = SELTexts.Value
        cTextDGCol.MappingName = "LowValue"

        cKeyDGCol.Width = 0

        dpv_TableStyle.GridColumnStyles.Clear()
        dpv_TableStyle.GridColumnStyles.Add(cKeyDGCol)
        dpv_TableStyle.GridColumnStyles.Add(cTextDGCol)
        cDataGrid.TableStyles.Clear()
        cDataGrid.TableStyles.Add(dpv_TableStyle)
    End Sub


    '// //////////////////////////////////////////////////////////////////////////////////////////////////////
    'Fills the F4 and display settings necessary for F4. It identifies infoobject settings and then attribute
    ' settings
    ' //////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillDisplaySettings(ByVal iString As String, ByVal cInfoObject As ISelInfoObject)
        ' Applies the user settings reply: row limit, read mode, and then the presentation of the
        ' info object and the order and presentation of its attributes.
        Dim lUserSettings As SelSelectorDeSer_UserSettings = DeSerializeReturn(iString).UserSettings
        ' MAX_ROWS is read with Integer.Parse, so an empty or non-numeric value throws
        ' FormatException before any attribute setting is applied.
        cInfoObject.MaxRows = Integer.Parse(lUserSettings.MAX_ROWS)
        cInfoObject.UserSetReadMode = SELConvert.ToReadMode(lUserSettings.F4MODE)
        Dim lAttrSettings As SelSelectorDeSer_AttrSettings()
        'Get the infoobject settings. element
        lAttrSettings = lUserSettings.AttrSettings
        ' i is the entry's index in the settings list, and the info object's own entry is counted
        ' too. FillAttributeSettings uses i as the attribute's Position and inserts it at i - 1.
        ' Example: if the info object's entry comes first, the next attribute gets Position 1 and
        ' moves to index 0.
        Dim i As Integer
        For Each lAttrSetting As SelSelectorDeSer_AttrSettings In lAttrSettings
            ' An entry is treated as the info object's own only when ATRINM equals TechName
            ' exactly; every other entry is looked up as an attribute.
            If lAttrSetting.ATRINM = cInfoObject.TechName Then
                FillInfoObjectSettings(lAttrSetting, cInfoObject)
            Else
                FillAttributeSettings(lAttrSetting, cInfoObject, i)
            End If
            i = i + 1
        Next
    End Sub

    '///////////////////////////////////////////////////////////////////////////////
    'Handles the attribute settings 
    '///////////////////////////////////////////////////////////////////////////////
    Private Sub FillAttributeSettings(ByVal iDeSer_Attr As SelSelectorDeSer_AttrSettings, ByVal cInfoObject As ISelInfoObject, ByVal iPosition As Integer)
        ' An attribute named in the settings is made visible and moved by removing it and
        ' inserting it again at iPosition - 1. Attributes not named in the settings keep their
        ' Visible value and their place. A setting whose name matches no attribute is ignored.
        If cInfoObject.Attributes Is Nothing Then
            Exit Sub
        End If
        If cInfoObject.Attributes.Count < 1 Then
            Exit Sub
        End If
        Dim lAttribute As ISelAttribute = cInfoObject.Attributes(iDeSer_Attr.ATRINM)
        If Not lAttribute Is Nothing Then
            cInfoObject.Attributes.Remove(lAttribute)
            lAttribute.Visible = True
            lAttribute.Position = iPosition
            SELConvert.ToPresentationType(iDeSer_Attr.PRSNT, lAttribute.PresentationType, lAttribute.TextType)
            cInfoObject.Attributes.Insert(iPosition - 1, lAttribute)
        End If
    End Sub

    '///////////////////////////////////////////////////////////////////////////////
    'Handles the infoobject settings
    '///////////////////////////////////////////////////////////////////////////////
    Private Sub FillInfoObjectSettings(ByVal iDeSer_Attr As SelSelectorDeSer_AttrSettings, ByVal cInfoObject As ISelInfoObject)
        ' For the info object only the presentation type and text type are taken. Visibility and
        ' position apply to attributes alone.
        SELConvert.ToPresentationType(iDeSer_Attr.PRSNT, cInfoObject.PresentationType, cInfoObject.TextType)
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    'Returns the longest text and Removes quotes of the returned text.
    '////////////////////////////////////////////////////////////////////////////////////
    Private Function GetLongestText(ByVal iText As SelSelectorDeSer_PersValueText, ByVal iExt As String) As String
        ' Picks the first non-empty text of long, medium and short, and quotes it when it equals
        ' the external value after trimming. Example: empty TXTLG, TXTMD Pump and external value
        ' P1 give Pump; TXTLG P1 with external value "P1 " gives P1 in single quotes. With no text
        ' at all and an empty external value, the result is two single quotes.
        Dim lText As String

        If Not iText.TXTLG Is Nothing AndAlso Len(iText.TXTLG) > 0 Then
            lText = iText.TXTLG
        ElseIf Not iText.TXTMD Is Nothing AndAlso Len(iText.TXTMD) > 0 Then
            lText = iText.TXTMD
        ElseIf Not iText.TXTSH Is Nothing AndAlso Len(iText.TXTSH) > 0 Then
            lText = iText.TXTSH
        Else
            lText = String.Empty
        End If


        If StrComp(Trim(lText), Trim(iExt)) = 0 Then
            lText = "'" & lText & "'"
        End If
        Return lText
    End Function

    '////////////////////////////////////////////////////////////////////////////////////
    'Method to fill the appropriate structures with the relavant information for the 
    'favorites
    '////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillFavourites(ByVal iString As String, ByVal iInfoObject As ISelInfoObject)
        ' Rebuilds pFavourites as a new list object, so references taken earlier from Favourites
        ' still point to the old list. Rows keep their reply order, and a row whose Key is already
        ' in the list is skipped, so the first one wins.
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues
        lPersValueSet = lSelPersValues.PersValues

        pFavourites = New SelPersonalValues("dummy")
        pFavouriteValues = Nothing
        For Each lPersSet In lPersValueSet
            Dim lFavourite As New SelPersonalValue
            lFavourite.ObjName = iInfoObject.TechName
            lFavourite.LowValueNC = lPersSet.LOW_INT_NC
            lFavourite.LowValue = lPersSet.LOW_INT
            lFavourite.HighValue = lPersSet.HIGH_INT
            lFavourite.HighValueNC = lPersSet.HIGH_INT_NC
            lFavourite.LowExternalValue = lPersSet.LOW_EXT
            lFavourite.HighExternalValue = lPersSet.HIGH_EXT
            lFavourite.LowExternalValueNC = lPersSet.LOW_EXT_NC
            lFavourite.HighExternalValueNC = lPersSet.HIGH_EXT_NC
            lFavourite.LowText = GetLongestText(lPersSet.LOW_TEXT, lPersSet.LOW_EXT)
            lFavourite.HighText = GetLongestText(lPersSet.HIGH_TEXT, lPersSet.HIGH_EXT)
            lFavourite.LowFlag = SELConvert.ToPersValFlag(lPersSet.LOW_FLAG)
            lFavourite.HighFlag = SELConvert.ToPersValFlag(lPersSet.HIGH_FLAG)
            lFavourite.Operator = SELConvert.ToOperatorType(lPersSet.OPT)
            lFavourite.Sign = SELConvert.ToSignType(lPersSet.SIGN)
            lFavourite.HierarchyName = lPersSet.HIENM
            lFavourite.NodeIObjName = lPersSet.NODE_IOBJNM
            ' TechName defaults to the low external value and DisplayText to the low text. Both
            ' are overwritten below for range operators.
            lFavourite.TechName = lPersSet.LOW_EXT
            lFavourite.DisplayText = lFavourite.LowText
            ' For Between and NotBetween, TechName becomes the low and high external values joined
            ' by " - ", and DisplayText joins the two texts the same way. A blank text is replaced
            ' by its external value in quotes. Example: low 100 with text Alpha and high 200 with
            ' no text give TechName "100 - 200" and DisplayText "Alpha - '200'".
            If lFavourite.Operator = SELTOperatorType.Between Or lFavourite.Operator = SELTOperatorType.NotBetween Then
                Dim tLowText As String = lFavourite.LowText
                Dim tHighText As String = lFavourite.HighText
                lFavourite.TechName = lFavourite.LowExternalValue & " - " & lFavourite.HighExternalValue
                If tLowText Is Nothing OrElse Trim(tLowText).Length < 1 Then
                    tLowText = "'" & lFavourite.LowExternalValue & "'"
                End If
                If tHighText Is Nothing OrElse Trim(tHighText).Length < 1 Then
                    tHighText = "'" & lFavourite.HighExternalValue & "'"
                End If
                lFavourite.DisplayText = tLowText & " - " & tHighText
            End If
            lFavourite.UID = lPersSet.PERS_ID
            lFavourite.ValueSetId = lPersSet.VALUESET_ID
            lFavourite.ValueSetText = lPersSet.VALUESET_TEXT
            ' Duplicates are judged by the value object's Key, not by UID, so two rows with
            ' different PERS_ID but the same Key collapse into one.
            If Not pFavourites.Contains(lFavourite.Key) Then
                pFavourites.Add(lFavourite)
            End If
        Next
        pFavourites.ValidValues = True
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    'Method to load the favourite children
    '////////////////////////////////////////////////////////////////////////////////////
    Private Function FillFavouriteChildren(ByVal iString As String, ByVal iInfoObject As ISelInfoObject) As ISelPersonalValues
        ' Uses the same row mapping as FillFavourites, but the rows go into a new collection that
        ' is returned. pFavourites and the Favourites property are left unchanged.
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues
        lPersValueSet = lSelPersValues.PersValues
        ' Fill the values in the list, if user has previously selected certain values
        Dim lFavourite As ISelPersonalValue
        Dim lFavouriteChildren As ISelPersonalValues = New SelPersonalValues("dummy")
        For Each lPersSet In lPersValueSet
            lFavourite = New SelPersonalValue
            lFavourite.ObjName = iInfoObject.TechName
            lFavourite.LowValueNC = lPersSet.LOW_INT_NC
            lFavourite.LowValue = lPersSet.LOW_INT
            lFavourite.HighValue = lPersSet.HIGH_INT
            lFavourite.HighValueNC = lPersSet.HIGH_INT_NC
            lFavourite.LowExternalValue = lPersSet.LOW_EXT
            lFavourite.HighExternalValue = lPersSet.HIGH_EXT
            lFavourite.LowExternalValueNC = lPersSet.LOW_EXT_NC
            lFavourite.HighExternalValueNC = lPersSet.HIGH_EXT_NC
            lFavourite.LowText = GetLongestText(lPersSet.LOW_TEXT, lPersSet.LOW_EXT)
            lFavourite.HighText = GetLongestText(lPersSet.HIGH_TEXT, lPersSet.HIGH_EXT)
            lFavourite.LowFlag = SELConvert.ToPersValFlag(lPersSet.LOW_FLAG)
            lFavourite.HighFlag = SELConvert.ToPersValFlag(lPersSet.HIGH_FLAG)
            lFavourite.Operator = SELConvert.ToOperatorType(lPersSet.OPT)
            lFavourite.Sign = SELConvert.ToSignType(lPersSet.SIGN)
            lFavourite.HierarchyName = lPersSet.HIENM
            lFavourite.NodeIObjName = lPersSet.NODE_IOBJNM
            lFavourite.TechName = lPersSet.LOW_EXT
            lFavourite.DisplayText = lFavourite.LowText
            If lFavourite.Operator = SELTOperatorType.Between Or lFavourite.Operator = SELTOperatorType.NotBetween Then
                Dim tLowText As String = lFavourite.LowText
                Dim tHighText As String = lFavourite.HighText
                lFavourite.TechName = lFavourite.LowExternalValue & " - " & lFavourite.HighExternalValue
                If tLowText Is Nothing OrElse Trim(tLowText).Length < 1 Then
                    tLowText = "'" & lFavourite.LowExternalValue & "'"
                End If
                If tHighText Is Nothing OrElse Trim(tHighText).Length < 1 Then
                    tHighText = "'" & lFavourite.HighExternalValue & "'"
                End If
                lFavourite.DisplayText = tLowText & " - " & tHighText
            End If
            lFavourite.UID = lPersSet.PERS_ID
            lFavourite.ValueSetId = lPersSet.VALUESET_ID
            lFavourite.ValueSetText = lPersSet.VALUESET_TEXT
            If Not lFavouriteChildren.Contains(lFavourite.Key) Then
                lFavouriteChildren.Add(lFavourite)
            End If

        Next
        ' ValidValues is set even for an empty row array, which marks an empty list as loaded
        ' rather than missing.
        lFavouriteChildren.ValidValues = True
        Return lFavouriteChildren

    End Function
    '////////////////////////////////////////////////////////////////////////////////////
    'Filling the Hierarchy Personalised Values Collection (Favorites or History)
    '////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHierPersonalValues(ByVal iString As String, ByVal cInfoObject As ISelInfoObject, ByRef cPersValues As ISelPersonalValues)

        ' Assigns a new collection to cPersValues once the reply is parsed, so the caller's field
        ' is replaced even when the reply has no rows. A Nothing PersValues leaves that new list
        ' empty.
        Dim lSelPersValueSet As SelSelectorDeSer_PersValueSet
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lSelHierConditions As SelSelectionConditions = New SelSelectionConditions("dummy")

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues
        lPersValueSet = lSelPersValues.PersValues
        ' Hierarchy Personalized Values are intialized
        cPersValues = New SelPersonalValues("dummy")
        'If Personalized Values are empty 
        If lPersValueSet Is Nothing Then
            Exit Sub
        End If
        'Fill the personalized list
        Dim lSelPersonalValue As ISelPersonalValue
        For Each lSelPersValueSet In lPersValueSet

            lSelPersonalValue = New SelPersonalValue
            lSelPersonalValue.ObjName = cInfoObject.TechName
            lSelPersonalValue.LowValueNC = lSelPersValueSet.LOW_INT_NC
            lSelPersonalValue.LowValue = lSelPersValueSet.LOW_INT
            lSelPersonalValue.LowExternalValue = lSelPersValueSet.LOW_EXT
            lSelPersonalValue.LowExternalValueNC = lSelPersValueSet.LOW_EXT_NC
            lSelPersonalValue.HighValueNC = lSelPersValueSet.HIGH_INT_NC
            lSelPersonalValue.HighValue = lSelPersValueSet.HIGH_INT
            ' For hierarchy personal values, the high external fields hold NODE_IOBJNM instead of
            ' HIGH_EXT, so the node's info object name travels in the high external value.
            lSelPersonalValue.HighExternalValue = lSelPersValueSet.NODE_IOBJNM
            lSelPersonalValue.HighExternalValueNC = lSelPersValueSet.NODE_IOBJNM
            lSelPersonalValue.LowFlag = SELConvert.ToPersValFlag(lSelPersValueSet.LOW_FLAG)
            lSelPersonalValue.HighFlag = SELConvert.ToPersValFlag(lSelPersValueSet.HIGH_FLAG)
            lSelPersonalValue.Operator = SELConvert.ToOperatorType(lSelPersValueSet.OPT)
            lSelPersonalValue.TechName = lSelPersValueSet.LOW_EXT
            lSelPersonalValue.Sign = SELConvert.ToSignType(lSelPersValueSet.SIGN)
            lSelPersonalValue.NodeIObjName = lSelPersValueSet.NODE_IOBJNM
            lSelPersonalValue.HierarchyName = lSelPersValueSet.HIENM
            lSelPersonalValue.UID = lSelPersValueSet.PERS_ID
            lSelPersonalValue.TechName = lSelPersValueSet.LOW_EXT
            ' DisplayText is just the low text. No range formatting is applied here, and LowText
            ' and HighText are not filled.
            lSelPersonalValue.DisplayText = GetLongestText(lSelPersValueSet.LOW_TEXT, lSelPersValueSet.LOW_EXT)


            ' As in the flat lists, a repeated Key keeps the first row.
            If Not cPersValues.Contains(lSelPersonalValue.Key) Then
                cPersValues.Add(lSelPersonalValue)
            End If
        Next
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    'Filling the Hierarchy values collection
    '////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillValidatedHierNodeValues(ByVal iString As String, ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByRef cValues As ISelFullSelectedValues)
        ' Reuses cValues when it exists and clears it in place, so the caller keeps the same
        ' collection object, which afterwards holds only the validated results. Each row is
        ' converted by SELConvert.ToSelectedValue together with the hierarchy.
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet
        Dim lSelHierConditions As SelSelectionConditions = New SelSelectionConditions("dummy")

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues

        If cValues Is Nothing Then
            cValues = New SelSelectedValues("dummy")
        Else
            cValues.Clear()
        End If


        ' A reply without PersValues leaves cValues empty after the clear above.
        If lSelPersValues.PersValues Is Nothing Then
            Exit Sub
        End If

        Dim lPersonalValue As ISelPersonalValue
        Dim lValue As ISelFullSelectedValue
        For Each lPersSet In lSelPersValues.PersValues
            lPersonalValue = New SelPersonalValue
            lPersonalValue.ObjName = iInfoObject.TechName
            lPersonalValue.LowValue = lPersSet.LOW_INT
            lPersonalValue.LowValueNC = lPersSet.LOW_INT_NC
            lPersonalValue.HighValue = lPersSet.HIGH_INT
            lPersonalValue.HighValueNC = lPersSet.HIGH_INT_NC
            lPersonalValue.LowExternalValue = lPersSet.LOW_EXT
            lPersonalValue.HighExternalValue = lPersSet.HIGH_EXT
            lPersonalValue.LowExternalValueNC = lPersSet.LOW_EXT_NC
            lPersonalValue.HighExternalValueNC = lPersSet.HIGH_EXT_NC
            lPersonalValue.LowText = GetLongestText(lPersSet.LOW_TEXT, lPersSet.LOW_EXT)
            lPersonalValue.HighText = GetLongestText(lPersSet.HIGH_TEXT, lPersSet.HIGH_EXT)
            lPersonalValue.LowFlag = SELConvert.ToPersValFlag(lPersSet.LOW_FLAG)
            lPersonalValue.HighFlag = SELConvert.ToPersValFlag(lPersSet.HIGH_FLAG)
            lPersonalValue.Operator = SELConvert.ToOperatorType(lPersSet.OPT)
            lPersonalValue.Sign = SELConvert.ToSignType(lPersSet.SIGN)
            lPersonalValue.HierarchyName = lPersSet.HIENM
            lPersonalValue.NodeIObjName = lPersSet.NODE_IOBJNM
            lPersonalValue.TechName = lPersSet.LOW_EXT
            lPersonalValue.DisplayText = lPersonalValue.LowText
            If lPersonalValue.Operator = SELTOperatorType.Between Or lPersonalValue.Operator = SELTOperatorType.NotBetween Then
                Dim tLowText As String = lPersonalValue.LowText
                Dim tHighText As String = lPersonalValue.HighText
                lPersonalValue.TechName = lPersonalValue.LowExternalValue & " - " & lPersonalValue.HighExternalValue
                If tLowText Is Nothing OrElse Trim(tLowText).Length < 1 Then
                    tLowText = "'" & lPersonalValue.LowExternalValue & "'"
                End If
                If tHighText Is Nothing OrElse Trim(tHighText).Length < 1 Then
                    tHighText = "'" & lPersonalValue.HighExternalValue & "'"
                End If
                lPersonalValue.DisplayText = tLowText & " - " & tHighText
            End If
            lPersonalValue.UID = lPersSet.PERS_ID
            lPersonalValue.ValueSetId = lPersSet.VALUESET_ID
            lPersonalValue.ValueSetText = lPersSet.VALUESET_TEXT

            'Call the helper function for converting a personalised value into a selection value
            lValue = SELConvert.ToSelectedValue(lPersonalValue, iInfoObject, iHierarchy)
            cValues.Add(lValue)
        Next
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    'Filling the Values collection
    '////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillValidatedValues(ByVal iString As String, ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByRef eValues As ISelFullSelectedValues, ByRef eErrorValues As ISelFullSelectedValues)
        ' Fills eValues in the same way as FillValidatedHierNodeValues, then fills eErrorValues
        ' from the reply's NonTextPersValues.
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet
        Dim lSelHierConditions As SelSelectionConditions = New SelSelectionConditions("dummy")

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues

        If eValues Is Nothing Then
            eValues = New SelSelectedValues("dummy")
        Else
            eValues.Clear()
        End If

        ' Returning here skips the error-value block below, so eErrorValues keeps whatever the
        ' caller passed in.
        If lSelPersValues.PersValues Is Nothing Then
            Exit Sub
        End If

        Dim lPersonalValue As ISelPersonalValue
        Dim lValue As ISelFullSelectedValue
        For Each lPersSet In lSelPersValues.PersValues
            lPersonalValue = New SelPersonalValue
            lPersonalValue.ObjName = iInfoObject.TechName
            lPersonalValue.LowValueNC = lPersSet.LOW_INT_NC
            lPersonalValue.LowValue = lPersSet.LOW_INT
            lPersonalValue.HighValue = lPersSet.HIGH_INT
            lPersonalValue.HighValueNC = lPersSet.HIGH_INT_NC
            lPersonalValue.LowExternalValue = lPersSet.LOW_EXT
            lPersonalValue.HighExternalValue = lPersSet.HIGH_EXT
            lPersonalValue.LowExternalValueNC = lPersSet.LOW_EXT_NC
            lPersonalValue.HighExternalValueNC = lPersSet.HIGH_EXT_NC
            lPersonalValue.LowText = GetLongestText(lPersSet.LOW_TEXT, lPersSet.LOW_EXT)
            lPersonalValue.HighText = GetLongestText(lPersSet.HIGH_TEXT, lPersSet.HIGH_EXT)
            lPersonalValue.LowFlag = SELConvert.ToPersValFlag(lPersSet.LOW_FLAG)
            lPersonalValue.HighFlag = SELConvert.ToPersValFlag(lPersSet.HIGH_FLAG)
            lPersonalValue.Operator = SELConvert.ToOperatorType(lPersSet.OPT)
            lPersonalValue.Sign = SELConvert.ToSignType(lPersSet.SIGN)
            lPersonalValue.HierarchyName = lPersSet.HIENM
            lPersonalValue.NodeIObjName = lPersSet.NODE_IOBJNM
            lPersonalValue.TechName = lPersSet.LOW_EXT
            lPersonalValue.DisplayText = lPersonalValue.LowText
            If lPersonalValue.Operator = SELTOperatorType.Between Or lPersonalValue.Operator = SELTOperatorType.NotBetween Then
                Dim tLowText As String = lPersonalValue.LowText
                Dim tHighText As String = lPersonalValue.HighText
                lPersonalValue.TechName = lPersonalValue.LowExternalValue & " - " & lPersonalValue.HighExternalValue
                If tLowText Is Nothing OrElse Trim(tLowText).Length < 1 Then
                    tLowText = "'" & lPersonalValue.LowExternalValue & "'"
                End If
                If tHighText Is Nothing OrElse Trim(tHighText).Length < 1 Then
                    tHighText = "'" & lPersonalValue.HighExternalValue & "'"
                End If
                lPersonalValue.DisplayText = tLowText & " - " & tHighText
            End If
            lPersonalValue.UID = lPersSet.PERS_ID
            lPersonalValue.ValueSetId = lPersSet.VALUESET_ID
            lPersonalValue.ValueSetText = lPersSet.VALUESET_TEXT

            'Call the helper function for converting a personalised value into a selection value
            lValue = SELConvert.ToSelectedValue(lPersonalValue, iInfoObject, iHierarchy)
            eValues.Add(lValue)
        Next

        'now collect all non text values
        If eErrorValues Is Nothing Then
            ' Error values are created or cleared separately, after the main loop, with the same
            ' Nothing-or-Clear rule as eValues.
            eErrorValues = New SelSelectedValues("dummy")
        Else
            eErrorValues.Clear()
        End If

        ' NonTextPersValues rows carry only LOW_EXT and HIGH_EXT into the error list; no texts,
        ' operators or flags are copied.
        For Each lPersSet In lSelPersValues.NonTextPersValues
            lValue = New SelSelectedValue
            lValue.ValueLowExt = lPersSet.LOW_EXT
            lValue.ValueHighExt = lPersSet.HIGH_EXT
            eErrorValues.Add(lValue)
        Next

    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    'Filling the Values collection
    '////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillValidatedValues(ByVal iString As String, ByVal iInfoObject As ISelInfoObject, ByRef eValues As ISelFullSelectedValues)
        ' Overload without a hierarchy and without an error list, used by ValidateSelections and
        ' GetValuesForVariables. Conversion runs with a Nothing hierarchy, and results that come
        ' back as Nothing are not added.
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet
        Dim lSelHierConditions As SelSelectionConditions = New SelSelectionConditions("dummy")

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues

        If eValues Is Nothing Then
            eValues = New SelSelectedValues("dummy")
        Else
            eValues.Clear()
        End If

        If lSelPersValues.PersValues Is Nothing Then
            Exit Sub
        End If

        Dim lPersonalValue As ISelPersonalValue
        Dim lValue As ISelFullSelectedValue

        For Each lPersSet In lSelPersValues.PersValues
            lPersonalValue = New SelPersonalValue
            lPersonalValue.ObjName = iInfoObject.TechName
            lPersonalValue.LowValueNC = lPersSet.LOW_INT_NC
            lPersonalValue.LowValue = lPersSet.LOW_INT
            lPersonalValue.HighValueNC = lPersSet.HIGH_INT_NC
            lPersonalValue.HighValue = lPersSet.HIGH_INT
            lPersonalValue.LowExternalValue = lPersSet.LOW_EXT
            lPersonalValue.HighExternalValue = lPersSet.HIGH_EXT
            lPersonalValue.LowExternalValueNC = lPersSet.LOW_EXT_NC
            lPersonalValue.HighExternalValueNC = lPersSet.HIGH_EXT_NC
            lPersonalValue.LowText = GetLongestText(lPersSet.LOW_TEXT, lPersSet.LOW_EXT)
            lPersonalValue.HighText = GetLongestText(lPersSet.HIGH_TEXT, lPersSet.HIGH_EXT)
            lPersonalValue.LowFlag = SELConvert.ToPersValFlag(lPersSet.LOW_FLAG)
            lPersonalValue.HighFlag = SELConvert.ToPersValFlag(lPersSet.HIGH_FLAG)
            lPersonalValue.Operator = SELConvert.ToOperatorType(lPersSet.OPT)
            lPersonalValue.Sign = SELConvert.ToSignType(lPersSet.SIGN)
            ' Hierarchy and node fields are not copied in this overload, and TechName is set only
            ' for range operators.
            lPersonalValue.DisplayText = lPersonalValue.LowText
            If lPersonalValue.Operator = SELTOperatorType.Between Or lPersonalValue.Operator = SELTOperatorType.NotBetween Then
                Dim tLowText As String = lPersonalValue.LowText
                Dim tHighText As String = lPersonalValue.HighText
                lPersonalValue.TechName = lPersonalValue.LowExternalValue & " - " & lPersonalValue.HighExternalValue
                If tLowText Is Nothing OrElse Trim(tLowText).Length < 1 Then
                    tLowText = "'" & lPersonalValue.LowExternalValue & "'"
                End If
                If tHighText Is Nothing OrElse Trim(tHighText).Length < 1 Then
                    tHighText = "'" & lPersonalValue.HighExternalValue & "'"
                End If
                lPersonalValue.DisplayText = tLowText & " - " & tHighText
            End If
            lPersonalValue.UID = lPersSet.PERS_ID
            lPersonalValue.ValueSetId = lPersSet.VALUESET_ID
            lPersonalValue.ValueSetText = lPersSet.VALUESET_TEXT

            'Call the helper function for converting a personalised value into a selection value
            lValue = SELConvert.ToSelectedValue(lPersonalValue, iInfoObject, Nothing)
            If (Not lValue Is Nothing) Then
                eValues.Add(lValue)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Creates or clears eValues in the same way as the validated-value fills. Each row then
    ''' becomes one SelHierValue whose TechName and Text are both LOW_INT_NC.
    ''' </summary>
    Private Sub FillTempHierValues(ByVal iString As String, ByVal iInfoObject As ISelInfoObject, ByRef eValues As SelHierValues)
        Dim lSelPersValues As SelSelectorDeSer_PersValues
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues

        If eValues Is Nothing Then
            eValues = New SelHierValues("dummy")
        Else
            eValues.Clear()
        End If

        If lSelPersValues.PersValues Is Nothing Then
            Exit Sub
        End If

        Dim lvalue As SelHierValue
        For Each lPersSet In lSelPersValues.PersValues
            lvalue = New SelHierValue
            lvalue.TechName = lPersSet.LOW_INT_NC
            lvalue.Text = lPersSet.LOW_INT_NC
            If lvalue IsNot Nothing Then
                eValues.Add(lvalue)
            End If
        Next


    End Sub

    '////////////////////////////////////////////////////////////////////////////////////
    'Method to load the history data
    '////////////////////////////////////////////////////////////////////////////////////
    Private Sub FillHistory(ByVal iString As String, ByVal cInfoObject As ISelInfoObject)
        'History is filled if conditions match
        'Deserialize the entire history list
        'Go to each element and create history object for an infoobject
        'and remove all hierarchy data.

        Dim lSelPersValues As SelSelectorDeSer_PersValues
        ' Rebuilds pHistory from the reply as FillFavourites does, with the same range handling
        ' and the same duplicate rule, but with a different insertion order.
        Dim lPersValueSet As SelSelectorDeSer_PersValueSet()
        Dim lPersSet As SelSelectorDeSer_PersValueSet

        lSelPersValues = DeSerializeReturn(iString).PersonalizedValues
        lPersValueSet = lSelPersValues.PersValues

        pHistory = New SelPersonalValues("dummy")
        pHistoryValues = Nothing
        For Each lPersSet In lPersValueSet
            Dim lHistory As ISelPersonalValue = New SelPersonalValue
            lHistory.ObjName = cInfoObject.TechName
            lHistory.LowValueNC = lPersSet.LOW_INT_NC
            lHistory.LowValue = lPersSet.LOW_INT
            lHistory.HighValueNC = lPersSet.HIGH_INT_NC
            lHistory.HighValue = lPersSet.HIGH_INT
            lHistory.LowExternalValue = lPersSet.LOW_EXT
            lHistory.LowExternalValueNC = lPersSet.LOW_EXT_NC
            lHistory.HighExternalValue = lPersSet.HIGH_EXT
            lHistory.HighExternalValueNC = lPersSet.HIGH_EXT_NC
            lHistory.LowText = GetLongestText(lPersSet.LOW_TEXT, lPersSet.LOW_EXT)
            lHistory.HighText = GetLongestText(lPersSet.HIGH_TEXT, lPersSet.HIGH_EXT)
            lHistory.LowFlag = SELConvert.ToPersValFlag(lPersSet.LOW_FLAG)
            lHistory.HighFlag = SELConvert.ToPersValFlag(lPersSet.HIGH_FLAG)
            lHistory.Operator = SELConvert.ToOperatorType(lPersSet.OPT)
            lHistory.Sign = SELConvert.ToSignType(lPersSet.SIGN)
            lHistory.HierarchyName = lPersSet.HIENM
            lHistory.NodeIObjName = lPersSet.NODE_IOBJNM
            lHistory.TechName = lPersSet.LOW_EXT
            lHistory.DisplayText = lHistory.LowText
            If lHistory.Operator = SELTOperatorType.Between Or lHistory.Operator = SELTOperatorType.NotBetween Then
                Dim tLowText As String = lHistory.LowText
                Dim tHighText As String = lHistory.HighText
                lHistory.TechName = lHistory.LowExternalValue & " - " & lHistory.HighExternalValue
                If tLowText Is Nothing OrElse Trim(tLowText).Length < 1 Then
                    tLowText = "'" & lHistory.LowExternalValue & "'"
                End If
                If tHighText Is Nothing OrElse Trim(tHighText).Length < 1 Then
                    tHighText = "'" & lHistory.HighExternalValue & "'"
                End If
                lHistory.DisplayText = tLowText & " - " & tHighText
            End If
            lHistory.UID = lPersSet.PERS_ID
            lHistory.ValueSetId = lPersSet.VALUESET_ID
            lHistory.ValueSetText = lPersSet.VALUESET_TEXT
            If Not pHistory.Contains(lHistory.Key) Then
                ' Insert(0) reverses the reply order: rows A, B, C end up as C, B, A. The
                ' duplicate check runs before each insert, so of two rows with the same Key the
                ' earlier reply row is the one kept.
                pHistory.Insert(0, lHistory)
            End If
        Next
        pHistory.ValidValues = True
    End Sub

    '// /////////////////////////////////////////////////////////////////////////////////////////////////////////
    'The below function is called when the multithreading of the function module is switched on. For Version 1.3
    'this will always work
    '// /////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SupportsThreading() As Boolean Implements ISelGetMetaData.SupportsThreading
        Get
            ' Always True, so LoadValues always asks for a first page of 10 rows and leaves the
            ' rest to FetchValues.
            Return True
        End Get
    End Property
    Public Function FetchValues(ByVal iInfoObjectName As String) As Boolean _
        Implements ISelGetMetaData.FetchValues
        Dim lString As String
        Dim lValueTable As SelDataTable
        Dim lParameter As New BExParameter
        Dim iNewBinData() As Byte
        Try

            ' The counter gives each call its label, FetchValues1, FetchValues2 and so on.
            ' LoadValues does not reset it.
            pCountOfFetches += 1
            lParameter.Add("LINE", pFromLine.ToString)
            lParameter.Add("COUNT", 100.ToString)
            lParameter.Add("IOBJNM", iInfoObjectName)
            lParameter.Add("APPLICATION", "SELECTOR")
            lParameter.Add("CMD", "FETCH")
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObjectName, "FetchValues" & pCountOfFetches)

            ' The page is only stored here; MergeValues is what adds it to Values.
            lValueTable = DeSerializeData(lString, iInfoObjectName)

            pValueTable = lValueTable
            pFromLine = pFromLine + 100
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Merges the last fetched page into the DataSet behind pValues. MissingSchemaAction.Add adds
    ''' any columns the page has that the target lacks, and preserveChanges True keeps edits already
    ''' in the target. Returns False when no page has been fetched yet or the merge throws.
    ''' </summary>
    Public Function MergeValues() As Boolean Implements ISelGetMetaData.MergeValues
        Dim lDummy As New Dummy
        Try
            If pValueTable Is Nothing = False Then
                'Insert additional columns:
                pValueTable.ImportColumnNames(pColumns)
                ' Monitor.Enter and Monitor.Exit bracket the merge with a Dummy instance created
                ' when this method starts.
                Monitor.Enter(lDummy)
                ' pValues must be a SelSelectionValues whose DataTable belongs to a DataSet, which
                ' means LoadValues must have filled it first.
                CType(pValues, SelSelectionValues).DataTable.DataSet.Merge(pValueTable.DataTable, True, MissingSchemaAction.Add)
                Monitor.Exit(lDummy)
                Return True
            Else
                Return False
            End If
        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every Supports property in this class returns a constant, so callers can use every feature
    ''' of this implementation without checking first.
    ''' </summary>
    Public ReadOnly Property SupportsValues() As SELTSupport Implements ISelGetMetaData.SupportsValues
        Get
            Return SELTSupport.Yes
        End Get
    End Property
    Public ReadOnly Property Values() As ISelSelectionValues Implements ISelGetMetaData.Values
        Get
            Return pValues
        End Get
    End Property
    ''' <summary>
    ''' Makes two round trips. GET_VALUE_STRUCTURE returns the column layout, stored in pColumns,
    ''' and GET_VALUES then returns the first page, which FillFlatValues puts into pValues.
    ''' pFromLine is reset to 0 and moved to 10 once a page arrives, which is where FetchValues
    ''' continues.
    ''' </summary>
    Public Sub LoadValues(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelSelectionConditions, ByVal iSelectedAttributes As ISelAttributes, Optional ByVal iReturnData As Boolean = False) Implements ISelGetMetaData.LoadValues
        Dim lString As String
        Dim lParameter As New BExParameter
        Dim iCounter As Integer = 1

        'Code to get the values from the function module
        pFromLine = 0 ' Initialisation
        lParameter.Add("MAX_ROWS", iInfoObject.MaxRows.ToString)
        'Return lines in lots of 10(or 100)
        lParameter.Add("LINE", pFromLine.ToString)
        'If threading is switched on.
        'Get just 10 lines, else all lines
        If SupportsThreading Then
            ' COUNT 10 asks for the first 10 lines only. The other branch would send 0, but
            ' SupportsThreading is always True.
            lParameter.Add("COUNT", 10.ToString)
        Else
            lParameter.Add("COUNT", "0")
        End If

        If iReturnData Then
            lParameter.Add("RETURN_DATA", "X")
        End If
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        ' The read mode sent is the one ToCorrectReadMode derives from the object's read mode and
        ' the user's setting.
        lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_VALUE_STRUCTURE")
        ' The text flags come from FillObjMetaData, so LoadInfoObject should already have run on
        ' this object. The CType requires a SelInfoObject.
        lParameter.Add("LONG_TEXT", SELConvert.ToAbap(CType(iInfoObject, SelInfoObject).TextObject.LongTextExist))
        lParameter.Add("MEDIUM_TEXT", SELConvert.ToAbap(CType(iInfoObject, SelInfoObject).TextObject.MediumTextExist))
        lParameter.Add("SHORT_TEXT", SELConvert.ToAbap(CType(iInfoObject, SelInfoObject).TextObject.ShortTextExist))

        'Code to add the search conditions
        FillSelectionConditions(lParameter, iSelectionConditions)

        'Code to add the attributes to be selected
        FillAttrNameTable(lParameter, iSelectedAttributes)
        ' The SelDr rows from VHParameters are added when they are present.
        FillSelDrTable(lParameter, iInfoObject.VHParameters)

        Dim iNewBinData() As Byte

        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadValues1")

        'Code to get the format of the values
        pColumns = GetValuesStructure(lString)

        ' GET_VALUES is sent only when the structure reply parsed into at least one column.
        ' Otherwise pValues keeps its previous content and pFromLine stays at 0.
        If Not pColumns Is Nothing AndAlso pColumns.Count > 0 Then
            ' Reuses the parameter set built for the structure request and adds the command
            ' GET_VALUES to it.
            lParameter.Add("CMD", "GET_VALUES")
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadValues2")
            FillFlatValues(lString, iInfoObject)
            pFromLine = pFromLine + 10
        End If
    End Sub

    ''' <summary>
    ''' Binds the grid to pValues' DataView and builds one table style. Its columns are the hidden
    ''' internal value, the external key, and the text column for the object's TextType, then for
    ''' each visible attribute its key and, when it has a text type, its text.
    ''' </summary>
    Public Sub BindValues(ByVal cDataGrid As DataGrid, ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.BindValues
        cDataGrid.SetDataBinding(CType(pValues, SelSelectionValues).DataView, "")
        Dim lSelDataColumns As SelDataColumns
        lSelDataColumns = CType(pValues, SelSelectionValues).ColumnNames

        'Handling of grid styles
        Dim cKeyDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cTextDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim cBasicDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
        Dim iDisplayColCount As Integer
        Dim iColWidth As Integer

        ' The count starts at 1 for the key column. The internal-value column is not counted
        ' because it is hidden further down.
        iDisplayColCount = 1
        Dim dpv_TableStyle As New DataGridTableStyle
        ' The style applies only if the bound table is named item, because DataGrid matches styles
        ' by MappingName.
        dpv_TableStyle.MappingName = "item"
        cBasicDGCol.HeaderText = iInfoObject.LongText
        cBasicDGCol.MappingName = lSelDataColumns.IntColumnName
        cKeyDGCol.HeaderText = iInfoObject.LongText
        cKeyDGCol.MappingName = lSelDataColumns.ExtColumnName
        cTextDGCol.HeaderText = iInfoObject.LongText
        ' If TextType is none of the three values, the text column gets no mapping and is not
        ' counted, but it is still added to the style below.
        If iInfoObject.TextType = SELTTextType.LongText Then
            cTextDGCol.MappingName = lSelDataColumns.TextLongColumnName
        ElseIf iInfoObject.TextType = SELTTextType.MediumText Then
            cTextDGCol.MappingName = lSelDataColumns.TextMediumColumnName
        ElseIf iInfoObject.TextType = SELTTextType.ShortText Then
            cTextDGCol.MappingName = lSelDataColumns.TextShortColumnName
        End If
        If Not cTextDGCol.MappingName Is Nothing AndAlso cTextDGCol.MappingName <> "" Then
            iDisplayColCount = iDisplayColCount + 1
        End If
        dpv_TableStyle.GridColumnStyles.Clear()
        dpv_TableStyle.GridColumnStyles.Add(cBasicDGCol)
        dpv_TableStyle.GridColumnStyles.Add(cKeyDGCol)
        dpv_TableStyle.GridColumnStyles.Add(cTextDGCol)

        'add additional columns
        Dim lAttr As ISelAttribute
        For Each lAttr In iInfoObject.Attributes
            If lAttr.Visible Then
                Dim cAttrKeyDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
                Dim cAttTextDGCol As DataGridTextBoxColumn = New DataGridTextBoxColumn
                cAttrKeyDGCol.HeaderText = "Key Of " & lAttr.LongText
                cAttrKeyDGCol.MappingName = lSelDataColumns.AttrExtColumnName(lAttr.TechName)
                iDisplayColCount = iDisplayColCount + 1
                dpv_TableStyle.GridColumnStyles.Add(cAttrKeyDGCol)
                cAttTextDGCol.HeaderText = "Text Of " & lAttr.LongText

                ' An attribute's text column is added only when it has a mapping. Unlike the
                ' object's own text column, an unmapped attribute text column is left out.
                cAttTextDGCol.MappingName = ""
                If lAttr.TextType = SELTTextType.LongText Then
                    cAttTextDGCol.MappingName = lSelDataColumns.AttrTextLongColumnName(lAttr.TechName)
                ElseIf lAttr.TextType = SELTTextType.MediumText Then
                    cAttTextDGCol.MappingName = lSelDataColumns.AttrTextMediumColumnName(lAttr.TechName)
                ElseIf lAttr.TextType = SELTTextType.ShortText Then
                    cAttTextDGCol.MappingName = lSelDataColumns.AttrTextShortColumnName(lAttr.TechName)
                End If
                If Not cAttTextDGCol.MappingName Is Nothing AndAlso cAttTextDGCol.MappingName <> "" Then
                    dpv_TableStyle.GridColumnStyles.Add(cAttTextDGCol)
                    iDisplayColCount = iDisplayColCount + 1
                End If
            End If
        Next

        ' Counted columns share the width equally. Example: a 500-pixel grid with a 35-pixel row
        ' header and three counted columns (key, text and one attribute key) gives (500 - 35 - 12)
        ' / 3 = 151 each.
        iColWidth = CInt((cDataGrid.Width - dpv_TableStyle.RowHeaderWidth - 12) / iDisplayColCount)
        Dim cDGTextBoxColumn As DataGridTextBoxColumn
        For Each cDGTextBoxColumn In dpv_TableStyle.GridColumnStyles
            cDGTextBoxColumn.Width = iColWidth
        Next

        ' The internal-value column also received a share in the loop above; setting its width to
        ' 0 hides it.
        dpv_TableStyle.GridColumnStyles(0).Width = 0
        cDataGrid.TableStyles.Clear()
        cDataGrid.TableStyles.Add(dpv_TableStyle)

    End Sub
    Public ReadOnly Property Variables() As ISelVariables Implements ISelGetMetaData.Variables
        Get
            Return pAllVariables
        End Get
    End Property

    Public ReadOnly Property SupportsVariables() As SELTSupport Implements ISelGetMetaData.SupportsVariables
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    Public Function CreateNewVariable() As ISelVariable Implements ISelGetMetaData.CreateNewVariable
        ' Returns an empty SelVariable; it is not added to Variables.
        Return New SelVariable
    End Function

    ''' <summary>
    ''' Loads all variables usable for the info object and makes them available through Variables,
    ''' first from SELDataCache and otherwise from one or two variable requests.
    ''' </summary>
    Public Sub LoadVariables(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.LoadVariables
        ' Nothing or an empty TechName returns without a request and leaves Variables as it was.
        If Not iInfoObject Is Nothing Then
            If iInfoObject.TechName = "" Then
                Return
            End If
            '''''''''Cache implementation''''''''''
            Dim lCacheKey As String = CreateVariableCacheKey(iInfoObject)
            ' The cache key is TechName followed by :AllVariables, for example MAT:AllVariables. A
            ' cache hit makes Variables return the cached list object itself, which later loads of
            ' the same name share.
            Dim lEntry As SelCacheEntry = SELDataCache.GetValue(lCacheKey)
            'BEGIN create variables
            If lEntry Is Nothing Then
                Dim iReturn As Integer
                'Add the parameters for the GetVariables function module
                Dim itParams As New RSZX_IPAR_VAR_GETTable
                Dim etParams As New RSZX_EPAR_VAR_GETTable
                Dim etValueVars As RSZX_VARIABLESTable
                Dim etHNodeVars As RSZX_VARIABLESTable
                Dim etVersVars As RSZX_VARIABLESTable
                Dim etDateVars As RSZX_VARIABLESTable
                Dim etHierVars As RSZX_VARIABLESTable

                'Pass the infoobject and infocube information
                CreateVariablesGetTables(iInfoObject.TechName, iInfoObject.InfoProviderName, _
                                         itParams, etParams, etValueVars, etHNodeVars, etHierVars, _
                                         etVersVars, etDateVars)

                ' call the RFC to get the variable information
                pSelRFCInterface.SAPVariablesGet(itParams, etParams, etValueVars, etHNodeVars, etHierVars, _
                                      etVersVars, etDateVars, iReturn, False)
                ' A nonzero return code throws before pAllVariables or the cache is touched.
                If iReturn <> 0 Then
                    Throw New SelSelectorException(New Exception("GetVariables: Backend error"))
                Else 'Fill infoobject depending on whether its a compound char or not
                    ' Start a new list so that a list held by the cache is not cleared and refilled.
                    pAllVariables = Nothing
                    FillVariablesFromTable(iInfoObject, _
                              etValueVars, etHNodeVars, etHierVars, _
                              etVersVars, etDateVars, _
                              True)

                    ' A second request is made only for a SelInfoObject whose BaseCharName, set by
                    ' FillMetaData, is non-empty and differs from TechName. The base
                    ' characteristic's variables are then appended, with duplicate Uids dropped.
                    ' Example: TechName B with base A fetches B's variables first and then A's.
                    If TypeOf iInfoObject Is SelInfoObject AndAlso iInfoObject.TechName <> CType(iInfoObject, SelInfoObject).BaseCharName AndAlso CType(iInfoObject, SelInfoObject).BaseCharName <> "" Then
                        ' All seven tables are cleared so that the second call starts from one
                        ' fresh request row and empty results.
                        itParams.Clear()
                        etParams.Clear()
                        etValueVars.Clear()
                        etHNodeVars.Clear()
                        etVersVars.Clear()
                        etDateVars.Clear()
                        etHierVars.Clear()

                        CreateVariablesGetTables(CType(iInfoObject, SelInfoObject).BaseCharName, iInfoObject.InfoProviderName, _
                                 itParams, etParams, etValueVars, etHNodeVars, etHierVars, _
                                 etVersVars, etDateVars)
                        ' call the RFC to get the variable information
                        pSelRFCInterface.SAPVariablesGet(itParams, etParams, etValueVars, etHNodeVars, etHierVars, _
                                              etVersVars, etDateVars, iReturn, False)

                        FillVariablesFromTable(iInfoObject, _
                                  etValueVars, etHNodeVars, etHierVars, _
                                  etVersVars, etDateVars, _
                                  False)

                    End If

                    ' The combined list is cached, so a later hit returns both sets without any
                    ' request.
                    lEntry = New SelCacheEntry(lCacheKey, pAllVariables)
                    SELDataCache.Add(lEntry)

                End If 'ret=0?
            Else
                pAllVariables = CType(lEntry.Value, ISelVariables)
            End If 'lEntry nothing? (create variables)
        End If
    End Sub
    Private Function CreateVariableCacheKey(ByVal iInfoObject As ISelInfoObject) As String
        Dim lResult As String
        ' The suffix keeps this key apart from LoadInfoObject's key, which is the bare name, and
        ' from LoadHistory's key, which adds :History and the conditions.
        lResult = iInfoObject.TechName
        lResult = lResult & ":AllVariables"
        Return lResult
    End Function

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '                           CODE RELATED TO LOADING PERSONAL VALUES
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    Public ReadOnly Property SupportsFavourites() As SELTSupport Implements ISelGetMetaData.SupportsFavourites
        Get
            Return SELTSupport.Yes
        End Get
    End Property
    ''' <summary>
    ''' HIENM is fixed to !FLATLIST and the value set type defaults to F. Filter rows come from
    ''' FillPersValueFilter, whose return value is not used here. The reply replaces pFavourites
    ''' through FillFavourites.
    ''' </summary>
    Public Sub LoadFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iSelConditions As SelPersFilterCondition(), Optional ByVal iValueSetType As String = "F") Implements ISelGetMetaData.LoadFavourites
        Dim lString As String
        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        'Filling the parameters
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("HIENM", "!FLATLIST")
        lParameter.Add("VALUE_SET_TYPE", iValueSetType)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_FAVOURITES")

        'Code to add the filter condition
        FillPersValueFilter(lParameter, iSelConditions)

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadFavourites")
        FillFavourites(lString, iInfoObject)
    End Sub

    ''' <summary>
    ''' Sends every entry of Favourites as a numbered row with SAVE_FAVOURITES. Favourites is
    ''' Nothing until LoadFavourites has run.
    ''' </summary>
    Public Sub SaveFavourites(ByVal iInfoObject As ISelInfoObject, Optional ByVal iValueSetType As String = "F") Implements ISelGetMetaData.SaveFavourites
        'Getting Values from the UI fields and filling the favorites with the range conditions.
        Dim iCounter As Integer = 0

        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        'Variable used for tracking values that are low values while saving favorites.
        Dim iLowValFound As Boolean = False
        Dim lString As String
        Dim iCurrentValue As ISelPersonalValue
        'Save Favorites implemented only if the info object is not compound.
        If iInfoObject.IsCompoundCharacteristic AndAlso Not iInfoObject.UseConcatenatedValue Then
            ' Compound characteristics are skipped unless they use a concatenated value, and in
            ' that case no request is sent.
            Exit Sub
        End If
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("VALUE_SET_TYPE", iValueSetType)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "SAVE_FAVOURITES")

        'Get the favourites to be saved in the parameter
        For iCounter = 0 To Favourites.Count - 1

            iCurrentValue = Favourites.Item(iCounter)
            lParameter.Add("FILTER_VALUE_LOW_INT_NC", iCounter + 1, iCurrentValue.LowValueNC)
            lParameter.Add("FILTER_VALUE_LOW_INT", iCounter + 1, iCurrentValue.LowValue)
            ' Nothing strings are replaced by empty strings on the value objects themselves, so
            ' saving also changes the favourites held in memory.
            If iCurrentValue.LowExternalValue Is Nothing Then
                iCurrentValue.LowExternalValue = ""
            End If
            lParameter.Add("FILTER_VALUE_LOW_EXT", iCounter + 1, iCurrentValue.LowExternalValue)
            If iCurrentValue.HighValue Is Nothing Then
                iCurrentValue.HighValue = ""
            End If
            If iCurrentValue.HighValueNC Is Nothing Then
                iCurrentValue.HighValueNC = ""
            End If
            If iCurrentValue.HighExternalValue Is Nothing Then
                iCurrentValue.HighExternalValue = ""
            End If
            lParameter.Add("FILTER_VALUE_HIGH_INT_NC", iCounter + 1, iCurrentValue.HighValueNC)
            lParameter.Add("FILTER_VALUE_HIGH_INT", iCounter + 1, iCurrentValue.HighValue)
            lParameter.Add("FILTER_VALUE_HIGH_EXT", iCounter + 1, iCurrentValue.HighExternalValue)

            'Code added for settng the external values for source values which do not have key fields
            'in case external value is found then this parameter is added
            If Not iLowValFound AndAlso iCurrentValue.LowValue = "" AndAlso iCurrentValue.LowValueNC = "" Then
                ' VALIDATE_EXTERNAL_VALUES is added at most once, for the first row that has no
                ' internal low value but does have an external one. In VB a Nothing string equals
                ' "", so Nothing internal values count as empty. Example: rows (internal 1,
                ' external 1) and (internal empty, external 2) add the flag while row 2 is
                ' processed.
                If iCurrentValue.LowExternalValue <> "" OrElse iCurrentValue.LowExternalValueNC <> "" Then
                    iLowValFound = True
                    lParameter.Add("VALIDATE_EXTERNAL_VALUES", "X")
                End If
            End If

            lParameter.Add("FILTER_OPTION", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Operator))
            lParameter.Add("FILTER_SIGN", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Sign))
            If iCurrentValue.UID Is Nothing Then
                iCurrentValue.UID = ""
            End If
            lParameter.Add("FILTER_VALUE_PERS_ID", iCounter + 1, iCurrentValue.UID)
            If iCurrentValue.NodeIObjName Is Nothing Then
                iCurrentValue.NodeIObjName = ""
            End If
            lParameter.Add("FILTER_NODE_IOBJNM", iCounter + 1, iCurrentValue.NodeIObjName)
            If iCurrentValue.HierarchyName Is Nothing Then
                iCurrentValue.HierarchyName = ""
            End If
            lParameter.Add("HIENM", iCounter + 1, iCurrentValue.HierarchyName)
            lParameter.Add("PERS_LOW_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.LowFlag))
            lParameter.Add("PERS_HIGH_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.HighFlag))

            'just to be consistent also set the valueset info to empty
            If iCurrentValue.LowFlag <> SELTPersValFlag.PersValueSet Then
                ' The value set id and text are sent only for rows flagged PersValueSet; all other
                ' rows send them empty.
                lParameter.Add("PERS_SET_ID", iCounter + 1, "")
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, "")
            Else
                lParameter.Add("PERS_SET_ID", iCounter + 1, iCurrentValue.ValueSetId)
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, iCurrentValue.ValueSetText)
            End If

        Next

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "SaveFavourites")
    End Sub

    ''' <summary>
    ''' Saves the given values as a user value set of type U with one set id and text. These go out
    ''' once at the top level and again on every row. The stored favourites list is not read.
    ''' </summary>
    Public Sub SaveUserFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iPersonalValues As ISelPersonalValues, ByVal iValueSetId As String, ByVal iValueSetText As String) Implements ISelGetMetaData.SaveUserFavourites
        'Getting Values from the UI fields and filling the favorites with the range conditions.
        Dim iCounter As Integer = 0

        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        'Variable used for tracking values that are low values while saving favorites.
        Dim iLowValFound As Boolean = False
        Dim lString As String
        Dim iCurrentValue As ISelPersonalValue
        'Save Favorites implemented only if the info object is not compound.
        If iInfoObject.IsCompoundCharacteristic AndAlso Not iInfoObject.UseConcatenatedValue Then
            Exit Sub
        End If
        lParameter.Add("IOBJNM", iInfoObject.TechName)

        lParameter.Add("VALUE_SET_TYPE", "U")
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "SAVE_FAVOURITES")
        If iValueSetId Is Nothing Then
            iValueSetId = ""
        End If
        lParameter.Add("PERS_SET_ID", iValueSetId)
        If iValueSetText Is Nothing Then
            iValueSetText = ""
        End If
        lParameter.Add("PERS_SET_TEXT", iValueSetText)

        ' A Nothing or empty list sends no request at all.
        If Not iPersonalValues Is Nothing Then
            If iPersonalValues.Count < 1 Then
                Exit Sub
            End If
            'Get the favourites to be saved in the parameter
            For iCounter = 0 To iPersonalValues.Count - 1

                iCurrentValue = iPersonalValues.Item(iCounter)
                lParameter.Add("FILTER_VALUE_LOW_INT_NC", iCounter + 1, iCurrentValue.LowValueNC)
                lParameter.Add("FILTER_VALUE_LOW_INT", iCounter + 1, iCurrentValue.LowValue)
                If iCurrentValue.LowExternalValue Is Nothing Then
                    iCurrentValue.LowExternalValue = ""
                End If
                lParameter.Add("FILTER_VALUE_LOW_EXT", iCounter + 1, iCurrentValue.LowExternalValue)
                If iCurrentValue.HighValue Is Nothing Then
                    iCurrentValue.HighValue = ""
                End If
                If iCurrentValue.HighValueNC Is Nothing Then
                    iCurrentValue.HighValueNC = ""
                End If
                If iCurrentValue.HighExternalValue Is Nothing Then
                    iCurrentValue.HighExternalValue = ""
                End If
                lParameter.Add("FILTER_VALUE_HIGH_INT_NC", iCounter + 1, iCurrentValue.HighValueNC)
                lParameter.Add("FILTER_VALUE_HIGH_INT", iCounter + 1, iCurrentValue.HighValue)
                lParameter.Add("FILTER_VALUE_HIGH_EXT", iCounter + 1, iCurrentValue.HighExternalValue)

                'Code added for settng the external values for source values which do not have key fields
                'in case external value is found then this parameter is added
                If Not iLowValFound AndAlso iCurrentValue.LowValue = "" AndAlso iCurrentValue.LowValueNC = "" Then
                    If iCurrentValue.LowExternalValue <> "" OrElse iCurrentValue.LowExternalValueNC <> "" Then
                        iLowValFound = True
                        lParameter.Add("VALIDATE_EXTERNAL_VALUES", "X")
                    End If
                End If

                lParameter.Add("FILTER_OPTION", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Operator))
                lParameter.Add("FILTER_SIGN", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Sign))
                If iCurrentValue.UID Is Nothing Then
                    iCurrentValue.UID = ""
                End If
                lParameter.Add("FILTER_VALUE_PERS_ID", iCounter + 1, iCurrentValue.UID)
                If iCurrentValue.NodeIObjName Is Nothing Then
                    iCurrentValue.NodeIObjName = ""
                End If
                lParameter.Add("FILTER_NODE_IOBJNM", iCounter + 1, iCurrentValue.NodeIObjName)
                If iCurrentValue.HierarchyName Is Nothing Then
                    iCurrentValue.HierarchyName = ""
                End If
                lParameter.Add("HIENM", iCounter + 1, iCurrentValue.HierarchyName)
                lParameter.Add("PERS_LOW_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.LowFlag))
                lParameter.Add("PERS_HIGH_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.HighFlag))

                ' Every row carries the set id and text whatever its LowFlag, unlike
                ' SaveFavourites, which sends them only for PersValueSet rows.
                lParameter.Add("PERS_SET_ID", iCounter + 1, iValueSetId)
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, iValueSetText)

            Next

            'Calling the function deifined in SELRFCInterface for serialsing the method call.
            Dim iNewBinData() As Byte
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "SaveFavourites")
        End If
    End Sub


    ''' <summary>
    ''' Always sends DELETE_FAVOURITES. With no values, only the object name, value set type and set
    ''' id go out. Each value is sent with its internal low and high values, operator, sign, ids,
    ''' node and hierarchy names and flags; external values are not included.
    ''' </summary>
    Public Sub DeleteFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iDeleteValues As ISelPersonalValues, Optional ByVal iValueSetType As String = "F", Optional ByVal iValueSetId As String = Nothing) Implements ISelGetMetaData.DeleteFavourites
        Dim lString As String

        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        Dim i As Integer = 0
        'Add the GUID of the cube and infoobject and the filter
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("VALUE_SET_TYPE", iValueSetType)
        ' A Nothing set id is sent as an empty string.
        If iValueSetId Is Nothing Then
            iValueSetId = String.Empty
        End If
        lParameter.Add("PERS_SET_ID", iValueSetId)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "DELETE_FAVOURITES")


        If Not iDeleteValues Is Nothing AndAlso iDeleteValues.Count > 0 Then

            For i = 0 To iDeleteValues.Count - 1
                Dim lDeletedValue As ISelPersonalValue
                lDeletedValue = iDeleteValues.Item(i)
                lParameter.Add("FILTER_VALUE_LOW_INT_NC", i + 1, lDeletedValue.LowValueNC)
                lParameter.Add("FILTER_VALUE_LOW_INT", i + 1, lDeletedValue.LowValue)
                If lDeletedValue.HighValue Is Nothing Then
                    lDeletedValue.HighValue = ""
                End If
                If lDeletedValue.HighValueNC Is Nothing Then
                    lDeletedValue.HighValueNC = ""
                End If
                lParameter.Add("FILTER_VALUE_HIGH_INT_NC", i + 1, lDeletedValue.HighValueNC)
                lParameter.Add("FILTER_VALUE_HIGH_INT", i + 1, lDeletedValue.HighValue)
                lParameter.Add("FILTER_OPTION", i + 1, SELConvert.ToAbap(lDeletedValue.Operator))
                lParameter.Add("FILTER_SIGN", i + 1, SELConvert.ToAbap(lDeletedValue.Sign))
                If lDeletedValue.UID Is Nothing Then
                    lDeletedValue.UID = ""
                End If
                lParameter.Add("FILTER_VALUE_PERS_ID", i + 1, lDeletedValue.UID)
                If lDeletedValue.NodeIObjName Is Nothing Then
                    lDeletedValue.NodeIObjName = ""
                End If
                lParameter.Add("FILTER_NODE_IOBJNM", i + 1, lDeletedValue.NodeIObjName)
                If lDeletedValue.HierarchyName Is Nothing Then
                    lDeletedValue.HierarchyName = ""
                End If
                lParameter.Add("HIENM", i + 1, lDeletedValue.HierarchyName)
                lParameter.Add("PERS_LOW_FLAG", i + 1, SELConvert.ToAbap(lDeletedValue.LowFlag))
                lParameter.Add("PERS_HIGH_FLAG", i + 1, SELConvert.ToAbap(lDeletedValue.HighFlag))
                ' The row's own ValueSetId is sent as it is, while its text is replaced by an
                ' empty string when Nothing.
                lParameter.Add("PERS_SET_ID", i + 1, lDeletedValue.ValueSetId)
                If lDeletedValue.ValueSetText Is Nothing Then
                    lDeletedValue.ValueSetText = String.Empty
                End If
                lParameter.Add("PERS_SET_TEXT", i + 1, lDeletedValue.ValueSetText)
            Next
        End If
        Dim iNewBinData() As Byte  'Not used in this application

        'Calling the function defined in SELRFCInterface for serialsing the method call.
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "DeleteFavourites")

    End Sub
    ''' <summary>
    ''' Requests the members of one user value set, type U selected by PERS_SET_ID, and returns them
    ''' as a new list. Favourites is not changed.
    ''' </summary>
    Public Function LoadFavouriteChildren(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions As SelPersFilterCondition(), ByVal iValueSetId As String) As ISelPersonalValues Implements ISelGetMetaData.LoadFavouriteChildren
        Dim lString As String
        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        'Filling the parameters.
        lParameter.Add("IOBJNM", cInfoObject.TechName)
        lParameter.Add("PERS_SET_ID", iValueSetId)
        lParameter.Add("VALUE_SET_TYPE", "U")
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_FAVOURITES")

        FillPersValueFilter(lParameter, iSelConditions)

        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, cInfoObject.TechName, "LoadFavouriteChildren")

        Return FillFavouriteChildren(lString, cInfoObject)

    End Function
    Public ReadOnly Property Favourites() As ISelPersonalValues Implements ISelGetMetaData.Favourites
        Get
            Return pFavourites
        End Get
    End Property

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '                           CODE RELATED TO LOADING HISTORY VALUES
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    Public ReadOnly Property SupportsHistory() As SELTSupport Implements ISelGetMetaData.SupportsHistory
        Get
            Return SELTSupport.Yes
        End Get
    End Property
    Public Sub LoadHistory(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions As SelPersFilterCondition()) Implements ISelGetMetaData.LoadHistory
        '''''''''Cache implementation''''''''''
        Dim lLoadHistCached As Boolean = False
        ' History replies are cached as raw strings under the key from CreateHistoryCacheKey. A
        ' hit skips the request and parses the stored reply again, so history saved since then is
        ' not fetched while that entry exists.
        Dim lCacheKey As String = CreateHistoryCacheKey(cInfoObject, iSelConditions)
        Dim lEntry As SelCacheEntry = SELDataCache.GetValue(lCacheKey)
        'Normal functionality

        Dim lString As String
        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()

        'get the values from cache:
        If lEntry Is Nothing Then
            'Filling the parameters.
            lParameter.Add("IOBJNM", cInfoObject.TechName)
            lParameter.Add("HIENM", "!FLATLIST")
            lParameter.Add("VALUE_SET_TYPE", "H")
            lParameter.Add("APPLICATION", "SELECTOR")
            lParameter.Add("CMD", "GET_HISTORY")

            ' Filter rows are added before the request. When one of them is a hierarchy-node
            ' filter, HIENM is added once more, with an empty value, after the !FLATLIST value set
            ' above.
            lLoadHistCached = FillPersValueFilter(lParameter, iSelConditions)
            If lLoadHistCached Then
                lParameter.Add("HIENM", "")
            End If
            Dim iNewBinData() As Byte 'not used in this application
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, cInfoObject.TechName, "LoadHistory")
            lEntry = New SelCacheEntry(lCacheKey, lString)
            SELDataCache.Add(lEntry)
        Else
            lString = CStr(lEntry.Value)
        End If

        ' Parsing runs for cache hits and misses alike, so pHistory is rebuilt on every call.
        FillHistory(lString, cInfoObject)

    End Sub
    Private Function CreateHistoryCacheKey(ByVal iInfoObject As ISelInfoObject, ByVal iSelConditions As SelPersFilterCondition()) As String
        Dim lResult As String
        Dim i As Integer = 0
        Dim lTmpCondition As SelPersFilterCondition
        lResult = iInfoObject.TechName & ":History"
        If Not iSelConditions Is Nothing AndAlso iSelConditions.Length > 0 Then
            For i = 0 To iSelConditions.Length - 1
                lTmpCondition = iSelConditions(i)
                If lTmpCondition.ValueFlag <> SELTPersValFlag.Nil Then
                    ' Enums are joined as numbers. TechName "MAT" with one condition whose
                    ' flag, selection and sign are 2, 1 and 0 gives "MAT:History:2:1:0". Nil
                    ' conditions are left out, as in FillPersValueFilter.
                    lResult = lResult & ":" & lTmpCondition.ValueFlag & ":" & lTmpCondition.ParameterSelection & ":" & lTmpCondition.Sign
                End If
            Next
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Uses the same row layout as SaveFavourites, built from History, but sends no value set type.
    ''' History is Nothing before the first LoadHistory, and Nothing fields on its values are set to
    ''' empty strings as a side effect.
    ''' </summary>
    Public Sub SaveHistory(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.SaveHistory

        Dim iCounter As Integer = 0

        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        'Variable used for tracking values that are low values while saving favorites.
        Dim iLowValFound As Boolean = False
        Dim lString As String
        Dim iCurrentValue As ISelPersonalValue
        'Save Favorites implemented only if the info object is not compound.
        If iInfoObject.IsCompoundCharacteristic AndAlso Not iInfoObject.UseConcatenatedValue Then
            Exit Sub
        End If
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "SAVE_HISTORY")

        'Get the favourites to be saved in the parameter
        For iCounter = 0 To History.Count - 1

            iCurrentValue = History.Item(iCounter)
            lParameter.Add("FILTER_VALUE_LOW_INT_NC", iCounter + 1, iCurrentValue.LowValueNC)
            lParameter.Add("FILTER_VALUE_LOW_INT", iCounter + 1, iCurrentValue.LowValue)
            If iCurrentValue.LowExternalValue Is Nothing Then
                iCurrentValue.LowExternalValue = ""
            End If
            lParameter.Add("FILTER_VALUE_LOW_EXT", iCounter + 1, iCurrentValue.LowExternalValue)
            If iCurrentValue.HighValue Is Nothing Then
                iCurrentValue.HighValue = ""
            End If
            If iCurrentValue.HighValueNC Is Nothing Then
                iCurrentValue.HighValueNC = ""
            End If
            If iCurrentValue.HighExternalValue Is Nothing Then
                iCurrentValue.HighExternalValue = ""
            End If
            lParameter.Add("FILTER_VALUE_HIGH_INT_NC", iCounter + 1, iCurrentValue.HighValueNC)
            lParameter.Add("FILTER_VALUE_HIGH_INT", iCounter + 1, iCurrentValue.HighValue)
            lParameter.Add("FILTER_VALUE_HIGH_EXT", iCounter + 1, iCurrentValue.HighExternalValue)

            'Code added for settng the external values for source values which do not have key fields
            'in case external value is found then this parameter is added
            If Not iLowValFound AndAlso iCurrentValue.LowValue = "" AndAlso iCurrentValue.LowValueNC = "" Then
                If iCurrentValue.LowExternalValue <> "" OrElse iCurrentValue.LowExternalValueNC <> "" Then
                    iLowValFound = True
                    lParameter.Add("VALIDATE_EXTERNAL_VALUES", "X")
                End If
            End If

            lParameter.Add("FILTER_OPTION", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Operator))
            lParameter.Add("FILTER_SIGN", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Sign))
            If iCurrentValue.UID Is Nothing Then
                iCurrentValue.UID = ""
            End If
            lParameter.Add("FILTER_VALUE_PERS_ID", iCounter + 1, iCurrentValue.UID)
            If iCurrentValue.NodeIObjName Is Nothing Then
                iCurrentValue.NodeIObjName = ""
            End If
            lParameter.Add("FILTER_NODE_IOBJNM", iCounter + 1, iCurrentValue.NodeIObjName)
            If iCurrentValue.HierarchyName Is Nothing Then
                iCurrentValue.HierarchyName = ""
            End If
            lParameter.Add("HIENM", iCounter + 1, iCurrentValue.HierarchyName)
            lParameter.Add("PERS_LOW_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.LowFlag))
            lParameter.Add("PERS_HIGH_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.HighFlag))
            If iCurrentValue.LowFlag <> SELTPersValFlag.PersValueSet Then
                lParameter.Add("PERS_SET_ID", iCounter + 1, "")
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, "")
            Else
                lParameter.Add("PERS_SET_ID", iCounter + 1, iCurrentValue.ValueSetId)
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, iCurrentValue.ValueSetText)
            End If

        Next

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte 'not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "SaveHistory")

    End Sub

    Public ReadOnly Property History() As ISelPersonalValues Implements ISelGetMetaData.History
        Get
            Return pHistory
        End Get
    End Property

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '                           CODE RELATED TO LOADING HIERARCHY HISTORY VALUES
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    Public ReadOnly Property SupportsHierHistory() As SELTSupport Implements ISelGetMetaData.SupportsHierHistory
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    ''' <summary>
    ''' Sends the hierarchy's name, version, SID and SVER with type H. The reply replaces
    ''' pHierHistory through FillHierPersonalValues. Nothing is cached here, unlike flat history.
    ''' </summary>
    Public Sub LoadHierHistory(ByVal cInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByVal iSelConditions As SelPersFilterCondition()) Implements ISelGetMetaData.LoadHierHistory
        Dim lString As String
        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()

        'Filling the parameters.
        lParameter.Add("IOBJNM", cInfoObject.TechName)
        lParameter.Add("HIENM", iHierarchy.TechName)
        lParameter.Add("HIER_VERSION", iHierarchy.Version)
        lParameter.Add("HIER_SID", iHierarchy.HierSID)
        lParameter.Add("HIER_SVER", iHierarchy.HierSVER)
        lParameter.Add("VALUE_SET_TYPE", "H")
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_HISTORY")

        'Code to add the filter condition
        FillPersValueFilter(lParameter, iSelConditions)

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, cInfoObject.TechName, "LoadHierHistory")
        FillHierPersonalValues(lString, cInfoObject, pHierHistory)
    End Sub

    ''' <summary>
    ''' Uses the same row layout as SaveHistory but built from HierHistory. Hierarchy names go per
    ''' row in HIENM, taken from each value, and no top-level hierarchy fields are sent.
    ''' </summary>
    Public Sub SaveHierHistory(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy) Implements ISelGetMetaData.SaveHierHistory
        Dim iCounter As Integer = 0

        'Variable to hold the parameters needed for the call to bwReporting
        Dim lParameter As New BExParameter()
        'Variable used for tracking values that are low values while saving favorites.
        Dim iLowValFound As Boolean = False
        Dim lString As String
        Dim iCurrentValue As ISelPersonalValue
        'Save Favorites implemented only if the info object is not compound.
        If iInfoObject.IsCompoundCharacteristic AndAlso Not iInfoObject.UseConcatenatedValue Then
            Exit Sub
        End If
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "SAVE_HISTORY")
        'Get the favourites to be saved in the parameter
        For iCounter = 0 To HierHistory.Count - 1

            iCurrentValue = HierHistory.Item(iCounter)
            lParameter.Add("FILTER_VALUE_LOW_INT_NC", iCounter + 1, iCurrentValue.LowValueNC)
            lParameter.Add("FILTER_VALUE_LOW_INT", iCounter + 1, iCurrentValue.LowValue)
            If iCurrentValue.LowExternalValue Is Nothing Then
                iCurrentValue.LowExternalValue = ""
            End If
            lParameter.Add("FILTER_VALUE_LOW_EXT", iCounter + 1, iCurrentValue.LowExternalValue)
            If iCurrentValue.HighValue Is Nothing Then
                iCurrentValue.HighValue = ""
            End If
            If iCurrentValue.HighValueNC Is Nothing Then
                iCurrentValue.HighValueNC = ""
            End If
            If iCurrentValue.HighExternalValue Is Nothing Then
                iCurrentValue.HighExternalValue = ""
            End If
            lParameter.Add("FILTER_VALUE_HIGH_INT_NC", iCounter + 1, iCurrentValue.HighValueNC)
            lParameter.Add("FILTER_VALUE_HIGH_INT", iCounter + 1, iCurrentValue.HighValue)
            lParameter.Add("FILTER_VALUE_HIGH_EXT", iCounter + 1, iCurrentValue.HighExternalValue)

            'Code added for settng the external values for source values which do not have key fields
            'in case external value is found then this parameter is added
            If Not iLowValFound AndAlso iCurrentValue.LowValue = "" AndAlso iCurrentValue.LowValueNC = "" Then
                If iCurrentValue.LowExternalValue <> "" OrElse iCurrentValue.LowExternalValueNC <> "" Then
                    iLowValFound = True
                    lParameter.Add("VALIDATE_EXTERNAL_VALUES", "X")
                End If
            End If

            lParameter.Add("FILTER_OPTION", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Operator))
            lParameter.Add("FILTER_SIGN", iCounter + 1, SELConvert.ToAbap(iCurrentValue.Sign))
            If iCurrentValue.UID Is Nothing Then
                iCurrentValue.UID = ""
            End If
            lParameter.Add("FILTER_VALUE_PERS_ID", iCounter + 1, iCurrentValue.UID)
            If iCurrentValue.NodeIObjName Is Nothing Then
                iCurrentValue.NodeIObjName = ""
            End If
            lParameter.Add("FILTER_NODE_IOBJNM", iCounter + 1, iCurrentValue.NodeIObjName)
            If iCurrentValue.HierarchyName Is Nothing Then
                iCurrentValue.HierarchyName = ""
            End If
            lParameter.Add("HIENM", iCounter + 1, iCurrentValue.HierarchyName)
            lParameter.Add("PERS_LOW_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.LowFlag))
            lParameter.Add("PERS_HIGH_FLAG", iCounter + 1, SELConvert.ToAbap(iCurrentValue.HighFlag))
            If iCurrentValue.LowFlag <> SELTPersValFlag.PersValueSet Then
                lParameter.Add("PERS_SET_ID", iCounter + 1, "")
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, "")
            Else
                lParameter.Add("PERS_SET_ID", iCounter + 1, iCurrentValue.ValueSetId)
                lParameter.Add("PERS_SET_TEXT", iCounter + 1, iCurrentValue.ValueSetText)
            End If
        Next

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte 'not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "SaveHierHistory")
    End Sub

    Public ReadOnly Property HierHistory() As ISelPersonalValues Implements ISelGetMetaData.HierHistory
        Get
            Return pHierHistory
        End Get
    End Property

    Public ReadOnly Property SupportsAttributes() As SELTSupport Implements ISelGetMetaData.SupportsAttributes
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    Public ReadOnly Property SupportsSettings() As SELTSupport Implements ISelGetMetaData.SupportsSettings
        Get
            Return SELTSupport.Yes
        End Get
    End Property
    ''' <summary>
    ''' Requests the user's display settings and applies them through FillDisplaySettings: row
    ''' limit, user read mode, and the presentation and order of the info object and its attributes.
    ''' </summary>
    Public Sub LoadSettings(ByVal cInfoObject As ISelInfoObject) Implements ISelGetMetaData.LoadSettings
        Dim lString As String
        Dim lParameter As New BExParameter()
        Dim iCounter As Integer = 1

        lParameter.Add("IOBJNM", cInfoObject.TechName)
        lParameter.Add("HIENM", "!FLATLIST")
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_USER_SETTINGS")
        Dim iNewBinData() As Byte  ' not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, cInfoObject.TechName, "LoadSettings")
        FillDisplaySettings(lString, cInfoObject)
    End Sub
    ''' <summary>
    ''' Sends read mode, row limit and start mode, then the presentation rows from
    ''' FillSettingsInParam. Nothing in this object changes.
    ''' </summary>
    Public Sub SaveSettings(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.SaveSettings
        Dim lString As String
        Dim lParameter As New BExParameter()
        Dim iCounter As Integer = 1
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("HIENM", "!FLATLIST")
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "SAVE_USER_SETTINGS")
        lParameter.Add("F4MODE", SELConvert.ToAbap(iInfoObject.UserSetReadMode))
        lParameter.Add("MAX_ROWS", iInfoObject.MaxRows.ToString)
        lParameter.Add("START_MODE", SELConvert.ToAbap(iInfoObject.StartMode))
        FillSettingsInParam(lParameter, iInfoObject)
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "SaveSettings")
    End Sub
    ''' <summary>
    ''' The cache key is the bare info object name and the stored value is the raw reply, so a hit
    ''' skips the request and parses the string into cInfoObject again. The provider is not part of
    ''' the key, so a cached reply is reused whichever provider cInfoObject names.
    ''' </summary>
    Public Function LoadInfoObject(ByVal iInfoObjectName As String, ByVal cInfoObject As ISelInfoObject) As SELTProcessResult Implements ISelGetMetaData.LoadInfoObject
        Dim lString As String
        Dim lParameter As New BExParameter()
        Dim iCounter As Integer = 1
        Dim lCacheEntry As SelCacheEntry = SELDataCache.GetValue(iInfoObjectName)
        Dim iNewBinData() As Byte ' not used in the application

        'If the entry is not in cache function module is called
        If lCacheEntry Is Nothing Then

            lParameter.Add("IOBJNM", iInfoObjectName)
            ' In VB, comparing a string with Nothing using = is also True for an empty string, so
            ' both cases end up empty here.
            If cInfoObject.InfoProviderName = Nothing Then
                cInfoObject.InfoProviderName = ""
            End If
            lParameter.Add("INFO_PROVIDER", cInfoObject.InfoProviderName)
            lParameter.Add("APPLICATION", "SELECTOR")
            lParameter.Add("CMD", "GET_META_DATA")
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObjectName, "LoadInfoObject")

            ' Create a new cache entry and add to the cache
            lCacheEntry = New SelCacheEntry(iInfoObjectName, lString)
            SELDataCache.Add(lCacheEntry)
        Else
            lString = CType(lCacheEntry.Value, String)
        End If

        'Fill the metadata information for an infoobject
        FillMetaData(lString, cInfoObject)

        ' Always reports Success. Failures come out as exceptions from the request or from
        ' FillMetaData.
        Return SELTProcessResult.Success
    End Function

    ''' <summary>
    ''' Not cached. Each call clears cHierarchies through FillHierMetaData and refills it from the
    ''' reply.
    ''' </summary>
    Public Function LoadHierarchies(ByVal iInfoObjectName As String, ByVal cHierarchies As ISelHierarchies) As SELTProcessResult Implements ISelGetMetaData.LoadHierarchies
        Dim lString As String
        Dim lParameter As New BExParameter()
        Dim iCounter As Integer = 1

        lParameter.Add("IOBJNM", iInfoObjectName)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_HIERARCHIES")

        Dim iNewBinData() As Byte
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObjectName, "LoadHierarchies")

        'Fill the hierarchy meta data information for an infoobject
        FillHierMetaData(lString, cHierarchies)

        Return SELTProcessResult.Success
    End Function

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    '                   CODE FOR PERFORMING THE SEARCH AND RETURNING VALUES
    '//////////////////////////////////////////////////////////////////////////////////////////////////

    Public Sub LoadSearchResults(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelSelectionConditions, ByVal iSelectedAttributes As ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements ISelGetMetaData.LoadSearchResults
        ' Nothing or empty conditions return and leave pSearchResults unchanged. Otherwise the
        ' same two-step request as LoadValues is made, but always with COUNT 0 and RETURN_DATA and
        ' without SelDr rows. GET_VALUES is sent whatever the structure reply held.
        Dim lString As String
        Dim lParameter As New BExParameter()  'variable to contain the parameters to be passed to the SAP BW
        Dim iCounter As Integer = 1

        'Code to get the values from the function module
        Dim iNewBinData() As Byte  'This is not used in the application

        'If the condition is not null then off to the function module to get the values
        If Not iSelectionConditions Is Nothing Then
            If iSelectionConditions.Count < 1 Then
                Exit Sub
            End If
            pFromLine = 0 ' Initialisation
            lParameter.Add("MAX_ROWS", iInfoObject.MaxRows.ToString)
            'Return lines in lots of 10(or 100)
            lParameter.Add("LINE", pFromLine.ToString)
            'If threading is switched on.
            'Get just 10 lines, else all lines
            lParameter.Add("COUNT", "0")
            lParameter.Add("RETURN_DATA", "X")
            lParameter.Add("IOBJNM", iInfoObject.TechName)
            lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
            lParameter.Add("HANDLE", iInfoObject.SessionHandle)
            If iInfoObject.InfoProviderName Is Nothing Then
                iInfoObject.InfoProviderName = ""
            End If
            lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
            lParameter.Add("APPLICATION", "SELECTOR")
            lParameter.Add("CMD", "GET_VALUE_STRUCTURE")
            lParameter.Add("LONG_TEXT", SELConvert.ToAbap(CType(iInfoObject, SelInfoObject).TextObject.LongTextExist))
            lParameter.Add("MEDIUM_TEXT", SELConvert.ToAbap(CType(iInfoObject, SelInfoObject).TextObject.MediumTextExist))
            lParameter.Add("SHORT_TEXT", SELConvert.ToAbap(CType(iInfoObject, SelInfoObject).TextObject.ShortTextExist))


            'Code to add the search conditions
            FillSelectionConditions(lParameter, iSelectionConditions)

            'Code to add the attributes to be selected
            FillAttrNameTable(lParameter, iSelectedAttributes)

            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadSearchResults1")

            'Code to get the format of the values
            pColumns = GetValuesStructure(lString)

            'Of the values are returned from the RFC then the definitions are used to read the search results
            lParameter.Add("CMD", "GET_VALUES")
            ' pColumns was already replaced by this search, so a later MergeValues on the flat
            ' list uses the search's column map.
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadSearchResults2")
            FillSearchResults(lString, iInfoObject)
        End If
    End Sub

    Public ReadOnly Property SearchResults() As ISelSelectionValues Implements ISelGetMetaData.SearchResults
        Get
            Return pSearchResults
        End Get
    End Property

    Public ReadOnly Property SupportsSearch() As SELTSupport Implements ISelGetMetaData.SupportsSearch
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    '                   CODE FOR PERFORMING THE HIERARCHY SEARCH AND RETURNING VALUES
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub LoadHierSearchResults(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelHierSelectionConditions, ByVal iSelectedAttributes As ISelAttributes, ByVal iHierarchy As ISelHierarchy) Implements ISelGetMetaData.LoadHierSearchResults
        ' Nothing or empty conditions return and leave pHierSearchResults unchanged.
        Dim lString As String
        Dim lParameter As New BExParameter()  'variable to contain the parameters to be passed to the SAP BW
        Dim iCounter As Integer = 1

        'Code to get the values from the function module
        Dim iNewBinData() As Byte  'Not used in the application

        'If the conditions are not null then off to the function module to get the values
        If Not iSelectionConditions Is Nothing Then
            If iSelectionConditions.Count < 1 Then
                Exit Sub
            End If
            'Code to add the search conditions
            'Fill the search conditions and the hierarchy parameter to be sent
            Dim lCurrSelCondition As ISelHierSelectionCondition
            ' Each condition is one row numbered from 1. It searches key and text, returns the
            ' tree, and is limited to MaxSearchLevel below ParentNodeId; a Nothing ParentNodeId is
            ' sent as empty and also stored back on the condition.
            For Each lCurrSelCondition In iSelectionConditions
                lParameter.Add("FILTER_IOBJNM", iCounter, lCurrSelCondition.ObjName)
                lParameter.Add("FILTER_OPTION", iCounter, SELConvert.ToAbap(lCurrSelCondition.Operator))
                lParameter.Add("SEARCH_VALUE", iCounter, lCurrSelCondition.LowValue)
                If lCurrSelCondition.ParentNodeId Is Nothing Then
                    lCurrSelCondition.ParentNodeId = ""
                End If
                lParameter.Add("PARENT_NODEKEY", iCounter, lCurrSelCondition.ParentNodeId)
                lParameter.Add("SEARCH_IN_KEY", iCounter, "X")
                lParameter.Add("SEARCH_IN_TEXT", iCounter, "X")
                lParameter.Add("SEARCH_RETURN_TREE", iCounter, "X")
                lParameter.Add("SEARCH_MAX_LEVEL", iCounter, lCurrSelCondition.MaxSearchLevel)
                iCounter = iCounter + 1
            Next
            ' The hierarchy fields appear once, at the top level, after the condition rows.
            lParameter.Add("HIENM", iHierarchy.TechName)
            lParameter.Add("HIER_VERSION", iHierarchy.Version)
            lParameter.Add("HIER_SID", iHierarchy.HierSID)
            lParameter.Add("HIER_SVER", iHierarchy.HierSVER)
            lParameter.Add("IOBJNM", iInfoObject.TechName)
            lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
            lParameter.Add("HANDLE", iInfoObject.SessionHandle)
            ' A provider name made only of spaces is also sent as empty.
            If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
                iInfoObject.InfoProviderName = ""
            End If
            lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
            lParameter.Add("APPLICATION", "SELECTOR")
            lParameter.Add("CMD", "GET_HIER_SEARCH_NODES")
            FillSelDrTable(lParameter, iInfoObject.VHParameters)
            ' The column map is rebuilt as a new Hashtable after the reply, because
            ' GetHierSearchStructure adds fixed keys and Hashtable.Add would throw on keys it
            ' already holds.
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadHierSearchResults")

            'The structure of the hierarchy search result is fixed on the client side
            pHierColumns = New Hashtable

            'Code to get the format of the values
            GetHierSearchStructure(pHierColumns, iInfoObject.TechName)

            'Of the values are returned from the RFC then the definitions are used to read the search results
            FillHierSearchResults(lString, iInfoObject)
        End If
    End Sub

    Public ReadOnly Property HierSearchResults() As ISelSelectionValues Implements ISelGetMetaData.HierSearchResults
        Get
            Return pHierSearchResults
        End Get
    End Property

    Public ReadOnly Property SupportsHierSearch() As SELTSupport Implements ISelGetMetaData.SupportsHierSearch
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    Public ReadOnly Property SupportsHierNodes() As SELTSupport Implements ISelGetMetaData.SupportsHierNodes
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    Public ReadOnly Property HierNodeValues() As ISelHierNodeValues Implements ISelGetMetaData.HierNodeValues
        Get
            Return pHierValues
        End Get
    End Property
    ''' <summary>
    ''' Starts at level 1 and replaces pHierValues with the top nodes of the hierarchy. REST_NODE
    ''' sends the converted iWithRestNodes flag, and RETURN_DATA is added only when requested.
    ''' </summary>
    Public Sub LoadHierNodes(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByVal iSelectionConditions As ISelSelectionConditions, Optional ByVal iReturnData As Boolean = False, Optional ByVal iWithRestNodes As Boolean = False) Implements ISelGetMetaData.LoadHierNodes
        Dim lString As String
        Dim lParameter As New BExParameter() 'vaiable to hold the parameters to be sent to SAP BW
        Dim iCounter As Integer = 1

        lParameter.Add("START_LEVEL", "1")
        If iReturnData Then
            lParameter.Add("RETURN_DATA", "X")
        End If
        lParameter.Add("HIENM", iHierarchy.TechName)
        lParameter.Add("HIER_VERSION", iHierarchy.Version)
        lParameter.Add("HIER_SID", iHierarchy.HierSID)
        lParameter.Add("HIER_SVER", iHierarchy.HierSVER)
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
            iInfoObject.InfoProviderName = ""
        End If
        lParameter.Add("REST_NODE", SELConvert.ToAbap(iWithRestNodes))
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_INITIAL_NODES")
        FillSelDrTable(lParameter, iInfoObject.VHParameters)

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadHierNodes")

        ' Children loaded earlier are dropped together with the old list.
        FillHierNodeData(lString, iHierarchy)

    End Sub
    ''' <summary>
    ''' Sends the parent's NodeKey, which came from an earlier node reply, and attaches the returned
    ''' children to that node. No hierarchy fields are sent, only the object, read mode, session
    ''' handle and provider.
    ''' </summary>
    Public Sub LoadChildNodes(ByVal iInfoObject As ISelInfoObject, ByVal cParentNode As ISelHierNodeValue, ByVal iSelectionConditions As ISelSelectionConditions) Implements ISelGetMetaData.LoadChildNodes
        Dim lString As String
        Dim lParameter As New BExParameter() 'vaiable to hold the parameters to be sent to SAP BW
        Dim iCounter As Integer = 1

        lParameter.Add("PARENT_NODEKEY", cParentNode.NodeKey)
        If iInfoObject.InfoProviderName Is Nothing Then
            iInfoObject.InfoProviderName = ""
        End If
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_CHILD_NODES")

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "LoadChildNodes")

        FillChildNodeData(lString, cParentNode)
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    '                   CODE VALIDATING VALUES
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SupportsValidations() As SELTSupport Implements ISelGetMetaData.SupportsValidations
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    ''' <summary>
    ''' Sends each selected value as a numbered row, plus the hierarchy fields once at the top when
    ''' a named hierarchy is given. The contents of cSelValues are then replaced with the validated
    ''' values from the reply.
    ''' </summary>
    Public Sub ValidateHierSelections(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByRef cSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.ValidateHierSelections
        Dim lString As String
        Dim iCounter As Integer = 0
        Dim lParameter As New BExParameter()
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "VALIDATE_HIER_NODES")
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
            iInfoObject.InfoProviderName = ""
        End If
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
        If Not iHierarchy Is Nothing AndAlso iHierarchy.TechName <> "" Then
            lParameter.Add("HIENM", iHierarchy.TechName)
            lParameter.Add("HIER_VERSION", iHierarchy.Version)
            lParameter.Add("HIER_SID", iHierarchy.HierSID)
            lParameter.Add("HIER_ID", iHierarchy.HierId)
            lParameter.Add("HIER_SVER", iHierarchy.HierSVER)
        End If

        Dim lSelValue As ISelFullSelectedValue

        ' Rows are numbered from 1 in collection order; iCounter + 1 turns the 0-based counter
        ' into that row number.
        For Each lSelValue In cSelValues
            lParameter.Add("FILTER_VALUE_LOW_EXT", iCounter + 1, lSelValue.ValueLowExt)
            lParameter.Add("FILTER_VALUE_LOW_EXT_NC", iCounter + 1, lSelValue.ValueLowExtNC)
            lParameter.Add("FILTER_VALUE_LOW_INT", iCounter + 1, lSelValue.ValueLowInt)
            lParameter.Add("FILTER_VALUE_LOW_INT_NC", iCounter + 1, lSelValue.ValueLowIntNC)
            lParameter.Add("FILTER_OPTION", iCounter + 1, lSelValue.ValueOperator)
            lParameter.Add("FILTER_SIGN", iCounter + 1, lSelValue.ValueSign)
            lParameter.Add("PERS_LOW_FLAG", iCounter + 1, SELConvert.ToAbap(CType(lSelValue.LowFlag, Integer)))
            lParameter.Add("PERS_HIGH_FLAG", iCounter + 1, SELConvert.ToAbap(CType(lSelValue.HighFlag, Integer)))
            lParameter.Add("FILTER_VALUE_HIGH_EXT", iCounter + 1, lSelValue.ValueHighExt)
            lParameter.Add("FILTER_VALUE_HIGH_INT", iCounter + 1, lSelValue.ValueHighInt)
            ' FILTER_NODE_IOBJNM is sent only when the high flag marks an info object, and it
            ' reuses the high external value as the node's object name. This matches
            ' FillHierPersonalValues, which stores NODE_IOBJNM in the high external value.
            If lSelValue.HighFlag = SELTLowHighFlag.InfoObject Then
                lParameter.Add("FILTER_NODE_IOBJNM", iCounter + 1, lSelValue.ValueHighExt)
            End If
            ' Per-row hierarchy name, version and date are sent only when their flags are Value,
            ' so a row can name a hierarchy other than the top-level one.
            If lSelValue.HierNameFlag = SELTLowHighFlag.Value Then
                lParameter.Add("HIENM", iCounter + 1, lSelValue.HierName)
            End If
            If lSelValue.HierVersionFlag = SELTLowHighFlag.Value Then
                lParameter.Add("HIER_VERSION", iCounter + 1, lSelValue.HierVersion)
            End If
            If lSelValue.HierDateToFlag = SELTLowHighFlag.Value Then
                lParameter.Add("HIERARCHY_DATE", iCounter + 1, lSelValue.HierDateTo)
            End If
            iCounter = iCounter + 1
        Next
        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "ValidateHierSelections")
        ' cSelValues is ByRef; FillValidatedHierNodeValues clears and refills it, or creates it
        ' when Nothing.
        FillValidatedHierNodeValues(lString, iInfoObject, iHierarchy, cSelValues)
    End Sub
    ''' <summary>
    ''' Flat counterpart of ValidateHierSelections. It sends the low external and internal values
    ''' under the _NC field names together with option, sign and flags, and replaces cSelValues'
    ''' contents through the three-argument FillValidatedValues. High values are not sent.
    ''' </summary>
    Public Sub ValidateSelections(ByVal iInfoObject As ISelInfoObject, ByRef cSelValues As ISelFullSelectedValues)
        Dim lString As String
        Dim iCounter As Integer = 0
        Dim lParameter As New BExParameter()
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "VALIDATE_FLAT_VALUES")
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
            iInfoObject.InfoProviderName = ""
        End If
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)

        Dim lSelValue As ISelFullSelectedValue

        For Each lSelValue In cSelValues
            lParameter.Add("FILTER_VALUE_LOW_EXT_NC", iCounter + 1, lSelValue.ValueLowExt)
            lParameter.Add("FILTER_VALUE_LOW_INT_NC", iCounter + 1, lSelValue.ValueLowInt)
            lParameter.Add("FILTER_OPTION", iCounter + 1, lSelValue.ValueOperator)
            lParameter.Add("FILTER_SIGN", iCounter + 1, lSelValue.ValueSign)
            lParameter.Add("PERS_LOW_FLAG", iCounter + 1, SELConvert.ToAbap(CType(lSelValue.LowFlag, Integer)))
            lParameter.Add("PERS_HIGH_FLAG", iCounter + 1, SELConvert.ToAbap(CType(lSelValue.HighFlag, Integer)))
            iCounter = iCounter + 1
        Next
        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "ValidateHierSelections")
        FillValidatedValues(lString, iInfoObject, cSelValues)

    End Sub

    ''' <summary>
    ''' Sends the raw input as VALUE_STRING. Values from the reply go to eSelValues, and the reply's
    ''' NonTextPersValues go to eErrorValues, both through the five-argument FillValidatedValues.
    ''' </summary>
    Public Sub ValidateInputString(ByVal iStringValue As String, ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByRef eSelValues As ISelFullSelectedValues, ByRef eErrorValues As ISelFullSelectedValues, ByRef eErrorString As String) Implements ISelGetMetaData.ValidateInputString

        Dim lString As String
        Dim iCounter As Integer = 0
        Dim lParameter As New BExParameter()
        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "VALIDATE_VALUE_STRING")
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("F4MODE", SELConvert.ToAbap(SELConvert.ToCorrectReadMode(iInfoObject.ReadMode, iInfoObject.UserSetReadMode)))
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
            iInfoObject.InfoProviderName = ""
        End If
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
        lParameter.Add("VALUE_STRING", iStringValue)
        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "ValidateInputString")

        FillValidatedValues(lString, iInfoObject, iHierarchy, eSelValues, eErrorValues)

    End Sub
    Public Sub ValidateVariableValues(ByVal iVariables As ISelVariables, ByVal iInfoObject As ISelInfoObject, ByRef eSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.ValidateVariableValues

    End Sub
    Public ReadOnly Property SupportsContextFreeVariableConversion() As SELTSupport Implements ISelGetMetaData.SupportsContextFreeVariableConversion
        Get
            Return SELTSupport.Yes
        End Get
    End Property

    ''' <summary>
    ''' Nothing or empty variables send no request and leave eSelValues as passed. Otherwise each
    ''' variable's TechName is sent as a numbered VARNM row, and the reply replaces eSelValues'
    ''' contents.
    ''' </summary>
    Public Sub GetValuesForVariables(ByVal iInfoObject As ISelInfoObject, ByVal iVariables As ISelVariables, ByRef eSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.GetValuesForVariables
        Dim lString As String
        Dim iCounter As Integer = 0
        Dim lParameter As New BExParameter()

        If Not iVariables Is Nothing Then
            If iVariables.Count < 1 Then
                Exit Sub
            End If

            lParameter.Add("APPLICATION", "SELECTOR")
            lParameter.Add("CMD", "GET_VALUE_FOR_VARIABLES")
            lParameter.Add("IOBJNM", iInfoObject.TechName)
            lParameter.Add("HANDLE", iInfoObject.SessionHandle)
            If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
                iInfoObject.InfoProviderName = ""
            End If
            lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)
            Dim lVariable As ISelVariable
            ' ilength is the last index, Count - 1, so a two-variable list sends rows 1 and 2.
            Dim ilength As Integer = iVariables.Count - 1
            For iCounter = 0 To ilength
                lVariable = iVariables.Item(iCounter)
                lParameter.Add("VARNM", iCounter + 1, lVariable.TechName)
            Next

            'Calling the function deifined in SELRFCInterface for serialsing the method call.
            Dim iNewBinData() As Byte  'Not used in this application
            pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "ValidateInputString")

            FillValidatedValues(lString, iInfoObject, eSelValues)
        End If
    End Sub

    ''' <summary>
    ''' Requests the values for a temporary hierarchy and fills eSelValues, which is created when
    ''' Nothing, with one SelHierValue per returned row.
    ''' </summary>
    Friend Sub LoadValuesForTempHierarchy(ByVal iInfoObject As ISelInfoObject, ByRef eSelValues As SelHierValues)
        Dim lString As String
        Dim iCounter As Integer = 0
        Dim lParameter As New BExParameter()

        lParameter.Add("APPLICATION", "SELECTOR")
        lParameter.Add("CMD", "GET_VALUES_FOR_TEMP_HIER")
        lParameter.Add("IOBJNM", iInfoObject.TechName)
        lParameter.Add("HANDLE", iInfoObject.SessionHandle)
        If iInfoObject.InfoProviderName Is Nothing OrElse Trim(iInfoObject.InfoProviderName).Length = 0 Then
            iInfoObject.InfoProviderName = ""
        End If
        lParameter.Add("INFO_PROVIDER", iInfoObject.InfoProviderName)

        'Calling the function deifined in SELRFCInterface for serialsing the method call.
        Dim iNewBinData() As Byte  'Not used in this application
        pSelRFCInterface.SAPNetInterfaceGet(lParameter.ToString, lString, iNewBinData, iInfoObject.TechName, "ValidateInputString")

        FillTempHierValues(lString, iInfoObject, eSelValues)

    End Sub

    ''' <summary>
    ''' Empty class; MergeValues creates an instance only to pass to Monitor.Enter and Monitor.Exit.
    ''' </summary>
    Public Class Dummy

    End Class

End Class
