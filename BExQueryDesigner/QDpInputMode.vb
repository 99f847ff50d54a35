Option Explicit On
Option Strict On

''' <summary>
''' Property: Data change
''' </summary>
''' <remarks></remarks>
Class QDpInputMode
    Inherits QDpEnumeratorBase
    Implements IQDPropertyPrio

#Region " constants "
    Private Const cPropertyName As String = "InputMode"
#End Region

#Region " InputMode constants "
    ''' <summary>
    ''' The empty string is both the default code and what ValueInitial returns, so an unset
    ''' data change mode is written out as empty.
    ''' </summary>
    Public Const [Default] As String = ""
    Public Const No As String = "N"
    Public Const PlanningFunction As String = "F"
    Public Const PlanningUser As String = "U"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaInputMode
        pDisplayText = QDgGlobal.TextPool("328", "Data change")
    End Sub
#End Region

#Region " new/delete "
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

    Protected Overrides Function ValueInitial() As String
        Return [Default]
    End Function

#Region " Validation "

    ''' <summary>
    ''' InputMode is only settable for objects, which can actively change a cell key figure
    ''' </summary>
    ''' <returns>false, if we are not a cell, structure member or calculated/restricted keyfigure</returns>
    ''' <remarks></remarks>
    Public Overrides Function IsCheckAllowed() As Boolean
        ' The check is a positive list. Any owner that is not a structure member, cell,
        ' restricted or calculated key figure is rejected, including drilldowns.
        If Not (QDgGlobal.TypeChecks.IsStructureMember(pOwner) _
                    OrElse QDgGlobal.TypeChecks.IsCell(pOwner) _
                    OrElse QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) _
                    OrElse QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) _
                    ) Then
            Return False
        End If
        Return True
    End Function

#End Region

#Region " override currently unsupported parts "
    ''' <summary>
    ''' "F" (DataChange via planning function) is not supported by formulas
    ''' </summary>
    ''' <returns>List of supported values</returns>
    ''' <remarks></remarks>
    Public Overrides Function ValuesAllowed() As QDcValue
        ' The returned collection is changed before it is returned. The cast assumes the base
        ' yields a QDcCollectionBase and throws at run time otherwise. Only formula owners
        ' lose "F"; all other owners keep the full list.
        Dim lResult As QDcValue = MyBase.ValuesAllowed()
        'F not yet implemented
        If TypeOf pOwner Is QDbFormula Then
            CType(lResult, QDcCollectionBase).Remove(PlanningFunction)        'remove F
        End If
        Return lResult
    End Function

#End Region

#Region " IQDPropertyPrio "
    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            ' 10 is the highest PrioIndex among these properties: Highlight has 5 and the
            ' aggregation properties 7 to 9.
            Return 10
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            Dim lResult As QDbElement = Nothing
            If TypeOf pOwner Is QDbElement Then
                lResult = CType(pOwner, QDbElement)
            End If
            Return lResult
        End Get
    End Property
#End Region

End Class
