' Holds the input of a node retrieval request: object type, mode, view ID, node ID, object key and
' an optional list of selectable sub-object types. Four constructors fill these fields from
' explicit values, from an OSContext, from a copy of another instance with a new node ID, or from
' an OSContext plus an OSNodeData. After construction only SelectableSubObjectTypes can still
' change, because every other field is exposed through read-only properties. The Key property
' joins all fields into one string, and IsEqual compares instances only through that string.
Imports dramevel.bi.et.common

Friend Class OSGetNodesIParams
    Private mObjectType As BExObjects.BExObjectType

    Private mMode As OSMode

    Private mViewID As String

    Private mNodeID As String

    Private mObjKey As String

    ''' <summary>
    ''' Built from explicit values, so ObjectKey stays Nothing and no sub-object types are set.
    ''' </summary>
    Public Sub New(ByVal pObjType As BExObjects.BExObjectType, _
                   ByVal pMode As OSMode, _
                   ByVal pViewID As String, _
                   Optional ByVal pNodeID As String = "")
        mObjectType = pObjType
        mMode = pMode
        mViewID = pViewID
        mNodeID = pNodeID
    End Sub

    Public Sub New(ByVal pContext As OSContext, _
                   ByVal pViewID As String, _
                   Optional ByVal pNodeID As String = "")
        mObjectType = pContext.ObjectType
        mMode = pContext.Mode
        mViewID = pViewID
        mNodeID = pNodeID
    End Sub

    ''' <summary>
    ''' Copies every field of pOther except the node ID, which pNodeID replaces. The sub-object type
    ''' array is cloned, so a later change to one instance's array does not alter the other.
    ''' </summary>
    Public Sub New(ByVal pOther As OSGetNodesIParams, ByVal pNodeID As String)
        With pOther
            mObjectType = .ObjectType
            mMode = .Mode
            mViewID = .ViewID
            mObjKey = .ObjectKey
            If .SelectableSubObjectTypes IsNot Nothing Then
                SelectableSubObjectTypes = CType(.SelectableSubObjectTypes.Clone, BExObjects.BExObjectType())
            End If
        End With
        mNodeID = pNodeID
    End Sub

    ''' <summary>
    ''' Object type, node ID and object key come from the node data, and only the mode comes from
    ''' the context. If piNodeData is Nothing, the type keeps its zero value and the node ID and key
    ''' stay Nothing.
    ''' </summary>
    Public Sub New(ByVal piContext As OSContext, _
                   ByVal piViewID As String, _
                   ByVal piNodeData As OSNodeData)
        mMode = piContext.Mode
        mViewID = piViewID
        If piNodeData IsNot Nothing Then
            With piNodeData
                mObjectType = .ObjType
                mNodeID = .NodeID
                mObjKey = .ObjKeyInt
            End With
        End If
    End Sub

    Public ReadOnly Property ObjectType() As BExObjects.BExObjectType
        Get
            Return mObjectType
        End Get
    End Property

    Public ReadOnly Property ObjectKey() As String
        Get
            Return mObjKey
        End Get
    End Property

    Public ReadOnly Property Mode() As OSMode
        Get
            Return mMode
        End Get
    End Property

    Public ReadOnly Property ViewID() As String
        Get
            Return mViewID
        End Get
    End Property

    Public ReadOnly Property NodeID() As String
        Get
            Return mNodeID
        End Get
    End Property

    ''' <summary>
    ''' With the view ID must not be Nothing, because ToString is called on it unconditionally.
    ''' Example: type BExObjectTypeQuery, mode M, view V1, node N7, no object key and sub-types A
    ''' and B give "BExObjectTypeQuery.M.V1.N7;;A/B/". The semicolons keep node ID and object key
    ''' apart even when either is empty.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Dim lKey As String = mObjectType.ToString & "." &
            mMode.ToString & "." &
            mViewID.ToString & "."
            If mNodeID IsNot Nothing Then
                lKey = lKey & mNodeID.ToString
            End If
            lKey = lKey & ";"
            If mObjKey IsNot Nothing Then
                lKey = lKey & mObjKey.ToString
            End If
            lKey = lKey & ";"
            If SelectableSubObjectTypes IsNot Nothing Then
                For Each lObjectType As BExObjects.BExObjectType In SelectableSubObjectTypes
                    lKey = lKey & lObjectType.ToString & "/"
                Next
            End If
            Return lKey
        End Get
    End Property

    ''' <summary>
    ''' Equal exactly when the Key strings match. A field added to this class takes part in equality
    ''' only if Key includes it.
    ''' </summary>
    Public Function IsEqual(ByVal pOther As OSGetNodesIParams) As Boolean
        If pOther Is Nothing Then
            Return False
        End If
        Return Key = pOther.Key
    End Function

    ''' <summary>
    ''' Public and writable after construction. Its order matters, because Key lists the types in
    ''' array order.
    ''' </summary>
    Public SelectableSubObjectTypes() As BExObjects.BExObjectType

End Class
