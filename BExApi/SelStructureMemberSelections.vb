''' <summary>
''' Serves a fixed list of members to a selector as one flat list of values. LoadValues turns the
''' members given to the constructor into two parallel structures: a DataTable keyed by ID and a
''' SelStructureMemberValues collection keyed by the same ID. BindValues shows the table in a
''' DataGrid, while Values hands out the collection. LoadValues must run before BindValues and
''' Values, because until then pDataTable and pSelectionValues are Nothing. SupportsValues reports
''' Required, while hierarchy nodes, search, history, favourites, settings, attributes and variables
''' are reported NotSupported.
''' </summary>
Friend Class SelStructureMemberSelections
    Implements dramevel.bi.et.selector.api.ISelGetMetaData

    ''' <summary>
    ''' The members are enumerated afresh on every LoadValues. The typed loop variable converts each
    ''' element to BExMember, so an element of another type stops the load with a cast error.
    ''' </summary>
    Private pMembers As IEnumerable
    ''' <summary>
    ''' Both fields are replaced together by LoadValues and hold the same members in the same order,
    ''' so table row i matches Item(i) of the collection.
    ''' </summary>
    Private pDataTable As DataTable
    Private pSelectionValues As SelStructureMemberValues
    ''' <summary>
    ''' Fixed width in pixels of the visible Value column; the ID column gets width 0.
    ''' </summary>
    Private Const cColumnWidth As Integer = 353

    ''' <summary>
    ''' Only the reference is kept and nothing is read until LoadValues. Changes made to the source
    ''' before that call therefore appear in the loaded values.
    ''' </summary>
    Public Sub New(ByVal iMembers As IEnumerable)
        pMembers = iMembers
    End Sub

    ''' <summary>
    ''' Needs a prior LoadValues, since it reads pDataTable.Columns. It binds the table and replaces
    ''' the grid's table styles with one style that holds a hidden ID column and the Value column.
    ''' </summary>
    Public Sub BindValues(ByVal cDataGrid As System.Windows.Forms.DataGrid, ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.BindValues
        Dim lDataColumnCollection As DataColumnCollection

        ' An empty data member binds the grid to the table itself rather than to a relation or
        ' child table.
        cDataGrid.SetDataBinding(pDataTable, "")
        Dim txtColumn1 As New DataGridTextBoxColumn
        Dim txtColumn2 As New DataGridTextBoxColumn

        lDataColumnCollection = pDataTable.Columns
        Dim tsPTable As New DataGridTableStyle()
        ' This must equal the name MakeDataTable gives the table. Otherwise the grid does not
        ' apply this style and falls back to its default columns.
        tsPTable.MappingName = "ParentTable"
        With txtColumn1
            ' MakeDataTable sets no caption on ID, so the caption falls back to the column name.
            .HeaderText = lDataColumnCollection.Item("ID").Caption
            .MappingName = lDataColumnCollection.Item("ID").ColumnName
            ' Width 0 keeps the key column bound but invisible, so the user sees only the text.
            .Width = 0
        End With

        With txtColumn2
            .HeaderText = lDataColumnCollection.Item("Value").Caption
            .MappingName = lDataColumnCollection.Item("Value").ColumnName
            .Width = cColumnWidth
        End With

        ' Cleared first so the style holds exactly these two column styles.
        tsPTable.GridColumnStyles.Clear()
        tsPTable.GridColumnStyles.Add(txtColumn1)
        tsPTable.GridColumnStyles.Add(txtColumn2)


        ' Clearing before adding lets BindValues run again on the same grid without stacking a
        ' second style for the same table name.
        cDataGrid.TableStyles.Clear()

        cDataGrid.TableStyles.Add(tsPTable)

    End Sub


    Public Overloads Sub ValidateHierSelections(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByRef iSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateHierSelections

    End Sub

    Public ReadOnly Property SupportsValidations() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsValidations
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property Favourites() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.Favourites
        Get

        End Get
    End Property

    Public Function FetchValues(ByVal iInfoObjectName As String) As Boolean Implements dramevel.bi.et.selector.api.ISelGetMetaData.FetchValues

    End Function

    Public ReadOnly Property HierNodeValues() As dramevel.bi.et.selector.api.ISelHierNodeValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierNodeValues
        Get

        End Get
    End Property

    Public ReadOnly Property HierSearchResults() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierSearchResults
        Get

        End Get
    End Property

    Public ReadOnly Property History() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.History
        Get

        End Get
    End Property

    Public Sub LoadChildNodes(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal cParentNode As dramevel.bi.et.selector.api.ISelHierNodeValue, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadChildNodes

    End Sub

    Public Function LoadHierarchies(ByVal iInfoObjectName As String, ByVal cHierarchies As dramevel.bi.et.selector.api.ISelHierarchies) As dramevel.bi.et.selector.api.SELTProcessResult Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierarchies

    End Function

    ''' <summary>
    ''' Reports success without reading or filling cInfoObject, so a caller continues as if the info
    ''' object were loaded.
    ''' </summary>
    Public Function LoadInfoObject(ByVal iInfoObjectName As String, ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) As dramevel.bi.et.selector.api.SELTProcessResult Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadInfoObject
        Return dramevel.bi.et.selector.api.SELTProcessResult.CompletedSuccessfully
    End Function

    Public Sub LoadSettings(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadSettings

    End Sub

    Public Sub LoadValues(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions, ByVal iSelectedAttributes As dramevel.bi.et.selector.api.ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadValues
        ' A fresh collection is created on every load. Adding the same IDs again to the old
        ' collection would fail on its Hashtable's duplicate-key check.
        pSelectionValues = New SelStructureMemberValues
        ' This must follow the line above. MakeDataTable adds each value to pSelectionValues,
        ' which would still be Nothing on a first call if the two lines were swapped.
        pDataTable = MakeDataTable()

    End Sub

    Public Function MergeValues() As Boolean Implements dramevel.bi.et.selector.api.ISelGetMetaData.MergeValues

    End Function

    Public Sub SaveHistory(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveHistory

    End Sub

    Public Sub SaveSettings(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveSettings

    End Sub

    Public ReadOnly Property SearchResults() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.SearchResults
        Get

        End Get
    End Property

    Public ReadOnly Property SupportsAttributes() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsAttributes
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsFavourites() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsFavourites
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsHierNodes() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierNodes
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsHierSearch() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierSearch
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsHistory() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHistory
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsSearch() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsSearch
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsSettings() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsSettings
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    Public ReadOnly Property SupportsThreading() As Boolean Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsThreading
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the only feature flag set to Required, which matches that LoadValues is the only
    ''' load method here that builds data.
    ''' </summary>
    Public ReadOnly Property SupportsValues() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsValues
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.Required
        End Get
    End Property

    Public ReadOnly Property SupportsVariables() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsVariables
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until LoadValues has run. Afterwards it returns the collection built
    ''' together with the table, whose entries are keyed by each member's ElementUID.
    ''' </summary>
    Public ReadOnly Property Values() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.Values
        Get
            Return pSelectionValues
        End Get
    End Property

    Public Sub LoadVariables(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadVariables

    End Sub

    Public ReadOnly Property Variables() As dramevel.bi.et.selector.api.ISelVariables Implements dramevel.bi.et.selector.api.ISelGetMetaData.Variables
        Get

        End Get
    End Property



    ''' <summary>
    ''' Builds a two-column table named ParentTable and fills pSelectionValues in the same loop. For
    ''' a member whose ElementUID is A1 and whose ToString is Sales, the table gets a row with ID A1
    ''' and Value Sales. The collection gets a value with InternalValue A1 and DisplayText Sales.
    ''' </summary>
    Private Function MakeDataTable() As DataTable
        'Create a new DataTable.
        Dim lDataTable As New DataTable("ParentTable")
        'Declare variables for DataColumn and DataRow objects.
        Dim lColumn As DataColumn
        Dim lRow As DataRow
        Dim lMember As BExMember
        Dim lValue As SelStructureMemberValue
        Dim lDataSet As DataSet
        '-------------------------------------------------
        'Create new DataColumn, set DataType, 
        'ColumnName and add to DataTable.   

        'Create an array for DataColumn objects.
        Dim PrimaryKeys(0) As DataColumn

        'Create ID column.
        lColumn = New DataColumn()
        lColumn.DataType = System.Type.GetType("System.String")
        lColumn.ColumnName = "ID"
        ' ID is read-only and unique and becomes the primary key below. Two members with the same
        ' ElementUID therefore make Rows.Add throw a constraint error on the second one, before
        ' its value reaches the collection.
        lColumn.ReadOnly = True
        lColumn.Unique = True

        ' Add the Column to the DataColumnCollection.
        lDataTable.Columns.Add(lColumn)

        'Create Value column.
        lColumn = New DataColumn()
        lColumn.DataType = System.Type.GetType("System.String")
        lColumn.ColumnName = "Value"
        lColumn.AutoIncrement = False
        ' Value gets an explicit caption, which BindValues shows as the column header.
        lColumn.Caption = "Value"
        lColumn.ReadOnly = False
        lColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        lDataTable.Columns.Add(lColumn)

        ' Make the ID column the Primary Key.
        PrimaryKeys(0) = lDataTable.Columns("ID")
        ' Setting the primary key also makes ID reject nulls and lets rows be found by ID.
        lDataTable.PrimaryKey = PrimaryKeys

        lDataSet = New DataSet
        lDataSet.Tables.Add(lDataTable)

        ' Member order sets both the row order and the collection index. An empty source gives an
        ' empty table and an empty collection, and BindValues then shows no rows.
        For Each lMember In pMembers
            lRow = lDataTable.NewRow
            lRow("ID") = lMember.ElementUID
            lRow("Value") = lMember.toString
            lDataTable.Rows.Add(lRow)

            lValue = New SelStructureMemberValue()
            ' Key is what InternalValue returns and what SelStructureMemberValues.Add uses as its
            ' Hashtable key, so it must be set before the Add below.
            lValue.Key = lMember.ElementUID
            ' TechName and DisplayText share one field, so this also sets the text shown for the
            ' value.
            lValue.TechName = lMember.toString
            pSelectionValues.Add(lValue)
        Next

        Return lDataTable
    End Function

    Public Sub LoadHierSearchResults(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelHierSelectionConditions, ByVal iSelectedAttributes As dramevel.bi.et.selector.api.ISelAttributes, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierSearchResults

    End Sub

    Public Sub LoadSearchResults(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions, ByVal iSelectedAttributes As dramevel.bi.et.selector.api.ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadSearchResults
    End Sub

    Public Sub SaveFavourites(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, Optional ByVal iValueSetType As String = "F") Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveFavourites

    End Sub

    Public Sub LoadFavourites(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition, Optional ByVal iValueSetType As String = "F") Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadFavourites

    End Sub

    Public Sub LoadHistory(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHistory

    End Sub

    Public Function LoadFavouriteChildren(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition, ByVal iValueSetId As String) As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadFavouriteChildren

    End Function

    Public Sub SaveUserFavourites(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iPersonalValues As dramevel.bi.et.selector.api.ISelPersonalValues, ByVal iValueSetId As String, ByVal iValueSetText As String) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveUserFavourites

    End Sub

    Public Sub LoadHierNodes(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierachy As dramevel.bi.et.selector.api.ISelHierarchy, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions, Optional ByVal iReturnValues As Boolean = False, Optional ByVal iWithRestNodes As Boolean = False) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierNodes

    End Sub

    Public Sub DeleteFavourites(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iDeleteValues As dramevel.bi.et.selector.api.ISelPersonalValues, Optional ByVal iValueSetType As String = "F", Optional ByVal iValueSetId As String = Nothing) Implements dramevel.bi.et.selector.api.ISelGetMetaData.DeleteFavourites

    End Sub

    Public Function CreateNewVariable() As dramevel.bi.et.selector.api.ISelVariable Implements dramevel.bi.et.selector.api.ISelGetMetaData.CreateNewVariable

    End Function

    Public ReadOnly Property HierHistory() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierHistory
        Get

        End Get
    End Property


    Public Sub LoadHierHistory(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierHistory

    End Sub


    Public Sub SaveHierHistory(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveHierHistory

    End Sub


    Public ReadOnly Property SupportsHierHistory() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierHistory
        Get

        End Get
    End Property

    Public Sub ValidateInputString(ByVal iStringValue As String, ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues, ByRef eErrorValues As dramevel.bi.et.selector.api.ISelFullSelectedValues, ByRef eErrorString As String) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateInputString

    End Sub

    Public Sub ValidateVariableValues(ByVal iVariables As dramevel.bi.et.selector.api.ISelVariables, ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateVariableValues

    End Sub

    Public Sub GetValuesForVariables(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iVariables As dramevel.bi.et.selector.api.ISelVariables, ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.GetValuesForVariables

    End Sub

    Public ReadOnly Property SupportsContextFreeVariableConversion() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsContextFreeVariableConversion
        Get
            Return dramevel.bi.et.selector.api.SELTSupport.NotSupported
        End Get
    End Property
End Class
