Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmLocalAggregationAxis Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmLocalAggregationAxis
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1LOCAL_AGGREGATION_AXIS"
#End Region 'Declarations

#Region " Constructor "
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub 'New

    ''' <summary>
    ''' Returns the single instance for cInfoObjectName, constructing it only on the first call.
    ''' </summary>
    Public Shared Function Create() As QDmLocalAggregationAxis
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmLocalAggregationAxis
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmLocalAggregationAxis))
        Create = CType(infoObject, QDmLocalAggregationAxis)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Codes "0" to "2" are the stored values. "0" keeps the standard direction, while
            ' "1" and "2" force rows or columns.
            CreateValue("0", QDgGlobal.TextPool("ZXQ", "Use standard direction"))
            CreateValue("1", QDgGlobal.TextPool("ZXP", "Calculate along rows"))
            CreateValue("2", QDgGlobal.TextPool("ZXO", "Calculate along columns"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class ' QDmLocalAggregationAxis
#End Region 'QDmLocalAggregationAxis Class Definition
