' Holds two typed collections of model objects: selection lines owned by a selection, and formula
' lines owned by a formula. Adding a line sets its back reference to the owning collection, and
' removing it clears that reference. The selection-line collection also asks its selection to
' redisplay after each change. Overloads taking a characteristic use the characteristic's name as
' the key, and Clear empties each line before emptying the collection.
Option Explicit On 


Imports dramevel.bi.et.QueryDesigner.Interfaces

Friend Class QDcSelectionLine
    Inherits QDcCollectionBase

    ''' <summary>
    ''' When True, Add and Insert neither set the line's back reference nor refresh the selection.
    ''' Remove and the setters still do both.
    ''' </summary>
    Private mIsStandardCollection As Boolean

    '
    ' Construction
    '================
    Private Sub Init(ByVal iIsStandardCollection As Boolean)

        mIsStandardCollection = iIsStandardCollection
        IsContainingModelObjects = True

    End Sub

    '' @cmember Constructor
    Public Sub New(ByVal iSelection As QDbSelection, ByVal iSelectionObjectType As QDeFilterType, _
                   ByVal iDebugId As String, Optional ByVal iIsStandardCollection As Boolean = False)
        MyBase.New(iDebugId)
        Init(iIsStandardCollection)
        ' Init runs before the owning selection and its filter type are stored.
        Selection = iSelection
        SelectionObjectType = iSelectionObjectType
    End Sub

    '
    '  Selectionline iaccess: Add, Remove, Item, Contains, Insert
    '==========================================================

    Public Overridable Overloads Function Add(ByVal iValue As QDbSelectionLine) As Integer
        If mIsStandardCollection = False Then
            ' The back reference and the refresh both happen before the line is actually added to
            ' the collection.
            iValue.SelectionLines = Me
            RefreshSelection()
        End If

        Return Add(CType(iValue, IQDCollectionEntry), False)
    End Function

    Public Overridable Overloads Sub Remove(ByVal iValue As QDbSelectionLine)
        ' Remove always clears the back reference and refreshes, whatever the standard-collection
        ' flag says.
        MyBase.Remove(CType(iValue, IQDCollectionEntry))
        iValue.SelectionLines = Nothing
        RefreshSelection()
    End Sub

    Public Overridable Overloads Function Contains(ByVal iValue As QDbSelectionLine) As Boolean
        Return MyBase.Contains(CType(iValue, IQDCollectionEntry))
    End Function

    Public Overridable Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbSelectionLine)
        If mIsStandardCollection = False Then
            iValue.SelectionLines = Me
            RefreshSelection()
        End If

        Insert(iIndex, CType(iValue, IQDCollectionEntry), False)
    End Sub

    Public Overridable Overloads Default Property Item(ByVal iIndex As Integer) As QDbSelectionLine
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbSelectionLine)
            ' Replacing a line or changing its index refreshes the selection afterwards but does
            ' not touch back references.
            MyBase.Item(iIndex) = Value
            RefreshSelection()
        End Set
    End Property

    Public Overridable Overloads Default Property Item(ByVal iKey As String) As QDbSelectionLine
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbSelectionLine)
            MyBase.Item(iKey) = Value
            RefreshSelection()
        End Set
    End Property

    Public Overloads Property IndexOf(ByVal iValue As QDbSelectionLine) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
            RefreshSelection()
        End Set
    End Property

    Private Sub RefreshSelection()
        Dim lSheetElement As QDbSelection = Selection
        ' Does nothing when the collection has no selection. Otherwise the selection is told that
        ' only its Using list changed.
        If lSheetElement Is Nothing = False Then lSheetElement.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
    End Sub

    '
    '  Selectionline iaccess: Add, Remove, Item, Contains, Insert
    '==========================================================
    Public Overridable Overloads Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
        ' Lookup is by the characteristic's name, so two characteristic objects with the same name
        ' reach the same line.
        Return Contains(iCharacteristic.Name.Value)
    End Function

    Public Overridable Overloads Default Property Item(ByVal iCharacteristic As QDbCharacteristic) As QDbSelectionLine
        Get
            Return Me(iCharacteristic.Name.Value)
        End Get
        Set(ByVal Value As QDbSelectionLine)
            Me(iCharacteristic.Name.Value) = Value
        End Set
    End Property

    Public Overridable Overloads Sub Remove(ByVal iCharacteristic As QDbCharacteristic)
        Remove(iCharacteristic.Name.Value)
    End Sub

    '
    ' Methods
    '============
    Public Overrides Sub Clear()

        For Each lSelectionLine As QDbSelectionLine In Me
            ' Each line is cleared before the collection is emptied, so the lines lose their
            ' content and not only their membership.
            lSelectionLine.Clear()
        Next

        MyBase.Clear()
    End Sub

    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
        For Each lSelectionLine As QDbSelectionLine In Me
            ' Gathers the elements of every line into cElements, passing the optional type filter
            ' on to each line.
            lSelectionLine.ElementsGet(cElements, iType)
        Next
    End Sub
End Class

''' <summary>
''' Works like the selection-line collection but has no standard-collection flag and does no
''' refresh.
''' </summary>
Friend Class QDcFormulaLine
    Inherits QDcCollectionBase

    '
    ' Construction
    '================
    Private Sub Init()
        IsContainingModelObjects = True
    End Sub

    '' @cmember Constructor
    Public Sub New(ByVal iFormula As QDbFormula, _
                   ByVal iDebugId As String)
        MyBase.new(iDebugId)
        Init()
        Formula = iFormula
    End Sub

    '
    '  Formulaline iaccess: Add, Remove, Item, Contains, Insert
    '==========================================================
    Public Overridable Overloads Function Add(ByVal iValue As QDbFormulaLine) As Integer
        iValue.FormulaLines = Me
        Return Add(CType(iValue, IQDCollectionEntry), False)
    End Function

    Public Overridable Overloads Sub Remove(ByVal iValue As QDbFormulaLine)
        ' The back reference is cleared before the base removal, the reverse of the selection-line
        ' order.
        iValue.FormulaLines = Nothing
        MyBase.Remove(CType(iValue, IQDCollectionEntry))
    End Sub

    Public Overridable Overloads Function Contains(ByVal iValue As QDbFormulaLine) As Boolean
        Return MyBase.Contains(CType(iValue, IQDCollectionEntry))
    End Function

    Public Overridable Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbFormulaLine)
        ' Unlike Add, Insert leaves the line's FormulaLines reference as it is.
        Insert(iIndex, CType(iValue, IQDCollectionEntry), False)
    End Sub

    Public Overridable Overloads Default Property Item(ByVal iIndex As Integer) As QDbFormulaLine
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbFormulaLine)
            MyBase.Item(iIndex) = Value
        End Set
    End Property

    Public Overridable Overloads Default Property Item(ByVal iKey As String) As QDbFormulaLine
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbFormulaLine)
            MyBase.Item(iKey) = Value
        End Set
    End Property

    Public Overloads Property IndexOf(ByVal iValue As QDbFormulaLine) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property

    '
    ' Methods
    '============
    Public Overridable Function ContainsSelectionReference() As Boolean

        ' Returns True as soon as any line references a selection. An empty collection returns
        ' False.
        For Each lFormulaLine As QDbFormulaLine In Me
            ContainsSelectionReference = lFormulaLine.ContainsSelectionReference
            If ContainsSelectionReference = True Then Exit For

        Next

    End Function

    Public ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' True only if every line is a key figure, and the loop stops at the first one that is
            ' not. An empty collection never assigns the result, so it returns False.
            For Each lFormulaLine As QDbFormulaLine In Me
                IsKeyfigure = lFormulaLine.IsKeyfigure
                If IsKeyfigure = False Then Exit For
            Next
        End Get
    End Property

    Public Overrides Sub Clear()

        For Each lFormulaLine As QDbFormulaLine In Me
            lFormulaLine.Clear()
        Next

        MyBase.Clear()
    End Sub

    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)

        For Each lFormulaLine As QDbFormulaLine In Me
            lFormulaLine.ElementsGet(cElements, iType)
        Next

    End Sub

End Class
