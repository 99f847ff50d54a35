' Pools SelUIHierarchySelector windows through the base queue. Create only constructs a selector,
' with no initialisation bracket or detail control.
Option Explicit On 

Imports dramevel.bi.et.selector.BExSelectorDialog

''' <summary>Pool class for the hierarchy selector windows.</summary>
''' <remarks></remarks>
Friend Class QDbPoolSelectHier
    Inherits QDbPoolBase

    Private mApplicationData As QDbApplicationData

    Protected Overrides Function Create() As Object
        Return New SelUIHierarchySelector
    End Function

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        mApplicationData = iApplicationData
    End Sub

    Public Overloads Sub Add(ByVal iItem As SelUIHierarchySelector)
        MyBase.Add(iItem)
    End Sub

    Public Overloads Function [Get]() As SelUIHierarchySelector
        ' CType throws if something other than a selector was queued through the base Add(Object).
        Return CType(MyBase.Get(), SelUIHierarchySelector)
    End Function

End Class
