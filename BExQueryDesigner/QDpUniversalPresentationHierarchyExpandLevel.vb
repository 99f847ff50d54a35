Option Explicit On
Option Strict On

''' <summary>
''' Start level of the universal hierarchy presentation of rows or columns, shown as a hierarchy
''' when DisplayAsHierarchy is set.
''' </summary>
Class QDpUniversalPresentationHierarchyExpandLevel
    Inherits QDpHierarchyExpandLevel

    Private Const cPropertyName As String = "UniversalPresentationHierarchyExpandLevel"

    Private ReadOnly mDisplayAsHierarchy As QDpBoolean

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaCharacteristicRowsCols
        pDisplayText = QDgGlobal.TextPool("352", "Start level")
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iDisplayAsHierarchy As QDpBoolean)
        MyBase.New(iOwner, cPropertyName)
        mDisplayAsHierarchy = iDisplayAsHierarchy
    End Sub

    Public ReadOnly Property DisplayAsHierarchy() As QDpBoolean
        Get
            Return mDisplayAsHierarchy
        End Get
    End Property

    Public Overrides Function IsCheckAllowed() As Boolean
        Return TypeOf pOwner Is QDbAreaRowsCols
    End Function
End Class
