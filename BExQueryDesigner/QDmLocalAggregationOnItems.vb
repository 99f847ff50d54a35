Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmLocalAggregationOnItems Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmLocalAggregationOnItems
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1LOCAL_AGGREGATION_ON_ITEMS"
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
    Public Shared Function Create() As QDmLocalAggregationOnItems
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmLocalAggregationOnItems
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmLocalAggregationOnItems))
        Create = CType(infoObject, QDmLocalAggregationOnItems)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Values are added in this order, not in
    ''' key order ("3" comes before "2"), so nothing should assume the list is sorted by code.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            CreateValue("", QDgGlobal.TextPool("591", "(Nothing Defined)"))
            ' Text keys 591, 375, 374 and 398 are shared with QDmLocalAggregationOnResult.
            CreateValue("3", QDgGlobal.TextPool("375", "Minimum"))
            CreateValue("2", QDgGlobal.TextPool("374", "Maximum"))
            CreateValue("4", QDgGlobal.TextPool("383", "Counting All Values"))
            CreateValue("5", QDgGlobal.TextPool("384", "Counting All Values <> 0"))
            CreateValue("6", QDgGlobal.TextPool("396", "Average of all Values"))
            CreateValue("7", QDgGlobal.TextPool("397", "Average of all Values <> 0"))
            CreateValue("C", QDgGlobal.TextPool("391", "Normalize Sub-Totals"))
            CreateValue("G", QDgGlobal.TextPool("392", "Normalize Result (Incl. Filter)"))
            CreateValue("R", QDgGlobal.TextPool("393", "Normalize Overall Result (Excl. Filter)"))
            CreateValue("S", QDgGlobal.TextPool("394", "Ranked List"))
            CreateValue("O", QDgGlobal.TextPool("395", "Ranked List (Olympic)"))
            ' Here code "0" means Suppress Result. QDmLocalAggregationOnResult uses two-digit
            ' codes and "10" for the same text 398.
            CreateValue("0", QDgGlobal.TextPool("398", "Suppress Result"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmLocalAggregationOnItems
#End Region 'QDmLocalAggregationOnItems Class Definition
