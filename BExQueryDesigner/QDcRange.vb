' Holds QDbRange entries for one selection line and keeps that line's selection informed. In an
' extended list, Add and Insert set each range's Ranges back-reference to this list and ask the
' selection, reached through SelectionLine, to redisplay. A standard list, made by the
' single-argument constructor or with the flag set, skips both steps on Add and Insert. Remove and
' the item and index setters request the redisplay in both kinds of list. Ranges can also be found
' by a named object's key, and Clear and ElementsGet pass through to each range.
Imports dramevel.bi.et.common.appl

Class QDcRange
    Inherits QDcCollectionBase
    ''' <summary>
    ''' Public field that may stay Nothing, in which case Selection is Nothing and RefreshSelection
    ''' does nothing.
    ''' </summary>
    Public SelectionLine As QDbSelectionLine

#Region "member"
    Private mIsStandardCollection As Boolean  'IsStandardCollection (no extension; NO Selection/Selectionline)
#End Region


#Region "Initialisation"
    Private Sub Init(ByVal iIsStandardCollection As Boolean)
        mIsStandardCollection = iIsStandardCollection

        IsContainingQueryElements = True
    End Sub

    '---------------------------------------------------------------------------------------------------- create extended version
    Public Sub New(ByVal iSelectionline As QDbSelectionLine, ByVal iDebugId As String, Optional ByVal iIsStandardCollection As Boolean = False)

        MyBase.New(iDebugId)

        Init(iIsStandardCollection)
        ' Set after Init and not checked, so Nothing is allowed.
        Me.SelectionLine = iSelectionline

    End Sub

    '--------------------------------------------------------------------------------------------------------------------------- New
    Public Sub New(ByVal iDebugId As String)

        MyBase.New(iDebugId)
        ' The single-argument constructor always makes a standard list with no selection line.
        Init(True)
    End Sub
#End Region


#Region "Collection methods"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Overridable Overloads Function Add(ByVal iValue As QDbRange) As Integer

        ' Calls through the overridable two-argument overload, so a subclass that overrides that
        ' overload also changes this path.
        Add = Add(iValue, False)

    End Function
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Overridable Overloads Function Add(ByVal iValue As QDbRange, ByVal iWithDuplicates As Boolean) As Integer
        'extension/selection
        If Not mIsStandardCollection Then 'only if not del by selection itself
            ' A range already owned by another list only triggers the debug assertion, and
            ' ownership then moves to this list anyway. The redisplay request is raised before the
            ' range is in the base collection.
            Log.Debug.Assert(iValue.Ranges Is Nothing Or iValue.Ranges Is Me, QDgGlobal.DisplayClassAndMethod & "- Range cannot belong to more than one Ranges collection!", "")
            iValue.Ranges = Me
            RefreshSelection()
        End If
        Add = MyBase.Add(iValue, iWithDuplicates)
    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Overridable Overloads Sub Remove(ByVal iValue As QDbRange)
        'extension/selection
        If iValue.Ranges Is Me Then iValue.Ranges = Nothing 'remove owner
        ' Remove clears the owner only when it is this list, before the base removal.
        RefreshSelection()
        ' The redisplay request above runs before the range leaves the base collection. Unlike Add
        ' and Insert, Remove does this in standard lists too.
        MyBase.Remove(iValue)
    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Overridable Overloads Function Contains(ByVal iValue As QDbRange) As Boolean

        Contains = MyBase.Contains(iValue)

    End Function

    ' ---------------------------------------------------------------------------------------------------------------------- Insert
    Public Overridable Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbRange)
        'extension/selection
        If Not mIsStandardCollection Then 'only if not del by selection itself
            Log.Debug.Assert(iValue.Ranges Is Nothing Or iValue.Ranges Is Me, QDgGlobal.DisplayClassAndMethod & "- Range cannot belong to more than one Ranges collection!", "")
            iValue.Ranges = Me
            RefreshSelection()
        End If
        ' Insert always passes False for duplicates, while Add forwards the caller's flag.
        MyBase.Insert(iIndex, iValue, False)

    End Sub

    ' ------------------------------------------------------------------------------------------------------------------- Item (1)
    Default Public Overridable Overloads Property Item(ByVal iIndex As Integer) As QDbRange

        Get
            Return MyBase.Item(iIndex)
        End Get

        Set(ByVal Value As QDbRange)
            MyBase.Item(iIndex) = Value
            ' The setters replace an entry without setting the new range's owner, then request a
            ' redisplay in both kinds of list.
            RefreshSelection()
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Overridable Overloads Property Item(ByVal iKey As String) As QDbRange

        Get
            ' Return a specific member
            Return MyBase.Item(iKey)
        End Get

        Set(ByVal Value As QDbRange)
            ' Set a specific member
            MyBase.Item(iKey) = Value
            RefreshSelection()
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Overloads Property IndexOf(ByVal iValue As QDbRange) As Integer

        Get
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
            RefreshSelection()
        End Set

    End Property

#End Region

#Region "Extension"
    '----------------------------------------------------------------------------------------------------------- redisplayIfNeeded

    Private Sub RefreshSelection()
        ' Shared by every changing member; it is a no-op when there is no selection line or no
        ' selection.
        Dim eSelection As QDbSelection = Selection
        If Not eSelection Is Nothing Then
            eSelection.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If
    End Sub
#End Region

#Region "Properties (public)"

    Public ReadOnly Property Selection() As QDbSelection
        Get
            ' The selection is derived from SelectionLine on every read rather than stored.
            Dim mSelectionLine As QDbSelectionLine = Me.SelectionLine
            Selection = Nothing
            If Not mSelectionLine Is Nothing Then
                Selection = Me.SelectionLine.Selection
            End If
        End Get
    End Property
#End Region

#Region "Method (public)"

    Public Overloads Function Contains(ByVal iNamedObject As IQDNamedObject) As Boolean
        'implicit cast IQDNamedObject into QDbElement (Instance, Structure, Variable)
        If Not iNamedObject Is Nothing Then
            ' Looks up by the object's Key; a Nothing argument returns False, the default Boolean
            ' result.
            Contains = MyBase.Contains(iNamedObject.Key)
        End If
    End Function
#End Region

    '---------------------------------------------------------------------------------------------------------------------- Item3
    Default Public Overridable Overloads Property Item(ByVal iNamedObject As IQDNamedObject) As QDbRange
        Get
            ' Return a specific member
            'implicit cast IQDNamedObject into QDbElement (Instance, Structure, Variable)
            If Not iNamedObject Is Nothing Then Return Me.Item(iNamedObject.Key)
            ' Reading with a Nothing key object gives Nothing, and writing with one is ignored.
            Return Nothing
        End Get

        Set(ByVal Value As QDbRange)
            ' Set a specific member
            'implicit cast IQDNamedObject into QDbElement (Instance, Structure, Variable)
            If Not iNamedObject Is Nothing Then Me.Item(iNamedObject.Key) = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------------------- Clear
    Public Overrides Sub Clear()
        ' Each range is cleared before the list itself, so the ranges are emptied even if other
        ' code still holds them.
        For Each eRange As QDbRange In Me
            eRange.Clear()
        Next
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' Each range appends its elements to the caller's cElements, and iType is passed through
    ''' unchanged.
    ''' </summary>
    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As System.Type = Nothing)
        For Each eRange As QDbRange In Me
            eRange.ElementsGet(cElements, iType)
        Next
    End Sub

End Class
