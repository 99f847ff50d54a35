Option Explicit On
Option Strict On

''' <summary>
''' A property holding the UID of a member of a structure; the members of that structure are the
''' values allowed. Without a structure of its own (a new condition line) it restricts nothing and
''' leaves the shared provider to the editor that points it at a structure.
''' </summary>
Friend Class QDpStructureMember
    Inherits QDpEnumeratorBase

    Public Const Nil As String = ""

    Private mStructure As QDbStructure

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaStructure
    End Sub

    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public Property [Structure]() As QDbStructure
        Get
            Return mStructure
        End Get
        Set(ByVal Value As QDbStructure)
            mStructure = Value
            pValuesAllowedRestricted = Value IsNot Nothing
        End Set
    End Property

    Public Overrides Function ValuesAllowed() As QDcValue
        If mStructure IsNot Nothing Then QDmMetaBase.MetaStructure.Structure = mStructure
        Return MyBase.ValuesAllowed()
    End Function

    Private mMember As QDbElement

    ''' <summary>
    ''' The member's current UID: a new member's virtual UID is replaced by the server's on save, and its holders look
    ''' the member up by this value afterwards.
    ''' </summary>
    Protected Overrides Property pValue() As Object
        Get
            If mMember IsNot Nothing Then Return mMember.Uid
            Return MyBase.pValue
        End Get
        Set(ByVal Value As Object)
            MyBase.pValue = Value
            mMember = TryCast(QDgGlobal.Elements(If(TryCast(Value, String), "")), QDbElement)
        End Set
    End Property

End Class

''' <summary>
''' A structure member property that also allows all members of the structure ("ALL").
''' </summary>
Friend Class QDpStructureMemberAll
    Inherits QDpStructureMember

    Public Const All As String = "ALL"

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaStructureAll
    End Sub

    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public Overrides Function ValuesAllowed() As QDcValue
        Dim lStructure As QDbStructure = [Structure]
        Dim lException As QDbException = TryCast(pOwner, QDbException)
        ' An exception's StructureMember1 is defined on the query's first structure, StructureMember2 on its second.
        Dim lQuery As QDbQuery = If(lException Is Nothing, Nothing, CType(lException.Parent(QDeElementType.Query), QDbQuery))
        If lStructure Is Nothing AndAlso lQuery IsNot Nothing Then
            lStructure = If(Name = "StructureMember2", lQuery.Sheet.SecondStructure, lQuery.Sheet.FirstStructure)
        End If
        QDmMetaBase.MetaStructureAll.Structure = lStructure
        Dim lValues As QDcValue = New QDcValue(pCharacteristic, QDgGlobal.DisplayClassAndMethod)
        pCharacteristic.GetValues(False)
        lValues.AddRange(pCharacteristic.Values, True)
        Return lValues
    End Function

End Class
