Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmLocalAggregationOnResult Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmLocalAggregationOnResult
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1LOCAL_AGGREGATION_ON_RESULT"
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
    Public Shared Function Create() As QDmLocalAggregationOnResult
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmLocalAggregationOnResult
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmLocalAggregationOnResult))
        Create = CType(infoObject, QDmLocalAggregationOnResult)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Codes are two digits with a leading zero, "00" to "13". They are not
            ' interchangeable with the one-character codes of QDmLocalAggregationOnItems.
            CreateValue("00", QDgGlobal.TextPool("591", "(Nothing Defined)"))
            CreateValue("03", QDgGlobal.TextPool("375", "Minimum"))
            CreateValue("02", QDgGlobal.TextPool("374", "Maximum"))
            ' Summation, its rounded variant and first/last value exist only in this list, not
            ' in the item list.
            CreateValue("01", QDgGlobal.TextPool("373", "Summation"))
            CreateValue("13", QDgGlobal.TextPool("404", "Summation of Rounded Values"))
            CreateValue("04", QDgGlobal.TextPool("402", "Counting all Values"))
            CreateValue("05", QDgGlobal.TextPool("403", "Count all Values <> 0"))
            CreateValue("11", QDgGlobal.TextPool("385", "First Value"))
            CreateValue("12", QDgGlobal.TextPool("386", "Last Value"))
            CreateValue("06", QDgGlobal.TextPool("379", "Average Of All Values"))
            CreateValue("07", QDgGlobal.TextPool("380", "Average of all Values <> 0"))
            CreateValue("08", QDgGlobal.TextPool("387", "Standard Deviation"))
            CreateValue("09", QDgGlobal.TextPool("388", "Variance"))
            CreateValue("10", QDgGlobal.TextPool("398", "Suppress Result"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmLocalAggregationOnResult
#End Region 'QDmLocalAggregationOnResult Class Definition
