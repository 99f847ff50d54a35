Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmHierRest Class Definition "
''' <remarks>
''' All static IQDInfoObject are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static IQDInfoObject object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static IQDInfoObject objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmHierRest
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1HIER_REST"
#End Region 'Declarations

#Region " Constructor "
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other meta objects, this one goes to the back end from the start and is open
    ''' for load on demand, so IsAllowed returns True. It has no local fallback list, so its
    ''' values come only from the back end.
    ''' </summary>
    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesLocalOnly = False
        pLoadOnDemand = True
        pIsTechnical = True
    End Sub 'New

    ''' <summary>
    ''' Reuses the instance already held under cInfoObjectName and constructs one only when none
    ''' exists. The CType cast fails if another type holds that name.
    ''' </summary>
    Public Shared Function Create() As QDmHierRest
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHierRest
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHierRest))
        Create = CType(infoObject, QDmHierRest)
    End Function
#End Region 'Constructor

#Region " Protected Methods "
#End Region 'Protected Methods

End Class
#End Region 'QDmHierRest Class Definition
