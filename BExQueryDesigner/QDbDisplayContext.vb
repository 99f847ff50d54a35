' Holds the settings for displaying query elements in one area: the area type, two optional skip
' sets (nodes only, or nodes with their children), the column structure, the parent
' characteristic, the redisplay scope, a view key extension and a nesting counter for hierarchical
' structures. Skip sets are kept internally as Nothing and exposed as QDcElement.Empty. The add
' methods replace that shared Empty with a fresh collection before adding. The shared Empty
' context is meant to stay unchanged, which the AreaType setter asserts.
Imports dramevel.bi.et.common.appl

Partial Friend Class QDbDisplayContext
    Implements IQDDebugSupport
    Private mColumnStructure As QDbStructure

    ''' <summary>
    ''' Shared default context with area type Nil; callers must not modify it, because every user of
    ''' Empty gets the same object.
    ''' </summary>
    Public Shared ReadOnly Empty As New QDbDisplayContext(QDeAreaType.Nil)

    Public Sub New(ByVal iAreaType As QDeAreaType)
        mAreaType = iAreaType
    End Sub

    Public Overloads Property AreaType() As QDeAreaType
        Get
            Return mAreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            Log.Debug.Assert(Me IsNot Empty, QDgGlobal.DisplayClassAndMethod & "- Empty cannot be changed!", "")
            mAreaType = Value
        End Set
    End Property
    ''' <summary>
    ''' Picks one of two backing fields by iNodeOnly and translates between the internal Nothing and
    ''' the public QDcElement.Empty, so readers never get Nothing and the shared Empty is never
    ''' stored.
    ''' </summary>
    Private Property mSkipElements(ByVal iNodeOnly As Boolean) As QDcElement
        Get
            Dim lEl As QDcElement
            If iNodeOnly Then
                lEl = gSkipNodeOnly
            Else
                lEl = gSkipWithChildren
            End If
            If lEl Is Nothing Then
                lEl = QDcElement.Empty
            End If
            Return lEl
        End Get
        Set(ByVal Value As QDcElement)
            Dim lEl As QDcElement = Value
            If lEl Is QDcElement.Empty Then
                lEl = Nothing
            End If
            If iNodeOnly Then
                gSkipNodeOnly = lEl
            Else
                gSkipWithChildren = lEl
            End If
        End Set
    End Property
    Public Overloads ReadOnly Property SkipElements(ByVal iNodeOnly As Boolean) As QDcElement
        Get
            Return mSkipElements(iNodeOnly)
        End Get
    End Property
    Public Sub SkipElementAdd(ByVal iElement As QDbElement, _
                              ByVal iNodeOnly As Boolean)
        Dim lEl As QDcElement = mSkipElements(iNodeOnly)
        ' Empty is shared, so a new collection is created instead of adding to it; the write-back
        ' after the add then stores that new collection, which would otherwise be lost.
        If lEl Is QDcElement.Empty Then
            lEl = New QDcElement(QDgGlobal.DisplayClassAndMethod())
        End If
        lEl.Add(iElement, True)
        mSkipElements(iNodeOnly) = lEl
    End Sub
    Public Sub SkipElementAddRange(ByVal iElements As QDcElement, _
                                   ByVal iNodeOnly As Boolean)
        Dim lEl As QDcElement = mSkipElements(iNodeOnly)
        If lEl Is QDcElement.Empty Then
            lEl = New QDcElement(QDgGlobal.DisplayClassAndMethod())
        End If
        lEl.AddRange(iElements)
        mSkipElements(iNodeOnly) = lEl
    End Sub

    Public Property ColumnStructure() As QDbStructure
        Get
            Return mColumnStructure
        End Get
        Set(ByVal Value As QDbStructure)
            mColumnStructure = Value
        End Set
    End Property

    Public Property ParentCharacteristic() As QDbCharacteristic
        Get
            Return mParentCharacteristic
        End Get
        Set(ByVal Value As QDbCharacteristic)
            mParentCharacteristic = Value
        End Set
    End Property

    Public Property RedisplayDetails() As QDaChangeDetailEventArgs
        Get
            Return mRedisplayDetails
        End Get
        Set(ByVal Value As QDaChangeDetailEventArgs)
            ' Assigning Nothing widens the redisplay to AllChanged; until a value is assigned, the
            ' field holds TextAndUsing.
            If Value Is Nothing Then
                mRedisplayDetails = QDaChangeDetailEventArgs.AllChanged
            Else
                mRedisplayDetails = Value
            End If
        End Set
    End Property

    Public Property ViewKeyExtension() As String
        Get
            Return mViewKeyExtension
        End Get
        Set(ByVal Value As String)
            mViewKeyExtension = Value
        End Set
    End Property

    Public ReadOnly Property IsHierarchicalStructure() As Boolean
        Get
            Return (mHierarchicalStructureCount > 0)
        End Get
    End Property

    ''' <summary>
    ''' Nesting counter: each True call adds one and each False call subtracts one, clamped at zero.
    ''' For example True, True, False leaves 1, so IsHierarchicalStructure stays True until the
    ''' second False, and any further False calls keep the count at 0.
    ''' </summary>
    Public Sub HierarchicalStructure(ByVal iSet As Boolean)
        mHierarchicalStructureCount += CInt(IIf(iSet, 1, -1))
        If mHierarchicalStructureCount < 0 Then
            mHierarchicalStructureCount = 0
        End If
    End Sub

#Region "Interface Members"

    ''' <summary>
    ''' The debug text is only the area type name, which DebugProtocol writes as a single line.
    ''' </summary>
    Public ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            Return mAreaType.ToString
        End Get
    End Property

#End Region

    Private mAreaType As QDeAreaType
    Private gSkipNodeOnly As QDcElement
    Private gSkipWithChildren As QDcElement
    Private mParentCharacteristic As QDbCharacteristic
    Private mRedisplayDetails As QDaChangeDetailEventArgs = QDaChangeDetailEventArgs.TextAndUsing
    Private mViewKeyExtension As String
	Private mHierarchicalStructureCount As Integer

#Region "Debug Methods"

    Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub
    Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        cProtocol.WriteLine(_Debug)
    End Sub
    Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- not implemented yet", "")
    End Sub
    Public Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- not implemented yet", "")
    End Sub

#End Region

End Class
