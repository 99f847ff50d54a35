Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmOperatorGroup Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmOperatorGroup
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1OPERATOR_GROUP"
#End Region 'Declarations

#Region " Constructor "
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property
    Protected Sub New()
        MyBase.New(cInfoObjectName)
        ' Repeats the base default of True. There is no LoadValues override, so while local
        ' only no fixed list is added and LoadValues returns False.
        pValuesExist = True
    End Sub 'New

    ''' <summary>
    ''' Returns the single instance for cInfoObjectName, constructing it only on the first call.
    ''' </summary>
    Public Shared Function Create() As QDmOperatorGroup
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmOperatorGroup
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmOperatorGroup))
        Create = CType(infoObject, QDmOperatorGroup)
    End Function
#End Region 'Constructor

End Class 'QDmOperatorGroup
#End Region 'QDmOperatorGroup Class Definition
