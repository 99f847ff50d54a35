' Defines the common contract of structure members: a Uid, with a variant resolved through copy
' info, links to the owning structure and parent member, and children gathered either one level
' down or deep. Access is handled by requesting and releasing QDeAccess levels and comparing what
' is allowed with what is already achieved. Members are read from RSZ_X_ELTPROP rows against an
' element collection and written back through copy info.
Imports dramevel.bi.et.Communication.RZX0

''' <exclude />
''' <summary>
''' This is the interface of all specialized structure members.
''' </summary>
Friend Interface IQDStructureMember
    Inherits IQDChangeable, IQDDisplayable, IQDCollectionEntry

    Property Uid As String
    Function UidGet(ByVal iToTableInfo As QDbCopyInfo) As String
    Property ParentStructure As QDbStructure
    Property ParentMember As IQDStructureMember
    ReadOnly Property ChildMembers As QDcElement
    ReadOnly Property IsKeyfigure As Boolean

    ' statt dispose!!
    Sub Clear()

    Function IsChild(ByVal iParent As IQDStructureMember) As Boolean
    Function AccessAllowed() As QDeAccess
    Function AccessAchieved() As QDeAccess
    Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean
    Function ReleaseAccessLevel(ByVal iLevel As QDeAccess) As Boolean

    Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
    Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
    Sub ChildMembersDeep(ByVal cMembers As QDcElement)

    ' alle Elemente, die für Internal Variable Dependencies relevant sind 
    Function GetSwitchDependencies() As QDcElement

End Interface
