Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmOperator Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmOperator
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1OPERATOR"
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
    Public Shared Function Create() As QDmOperator
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmOperator
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmOperator))
        Create = CType(infoObject, QDmOperator)
    End Function
#End Region 'Constructor
    ''' <summary>
    ''' Fallback with fourteen two-letter codes, used when the base load returns False. The
    ''' result is True in both cases.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' The first six codes compare against one value, while BT and NB take a range.
            CreateValue("EQ", QDgGlobal.TextPool("445", "Equal to"))
            CreateValue("NE", QDgGlobal.TextPool("446", "Not Equal to"))
            CreateValue("LT", QDgGlobal.TextPool("447", "Less than"))
            CreateValue("GT", QDgGlobal.TextPool("448", "Greater than"))
            CreateValue("LE", QDgGlobal.TextPool("449", "Less than or equal to"))
            CreateValue("GE", QDgGlobal.TextPool("450", "Greater than or equal to"))
            CreateValue("BT", QDgGlobal.TextPool("451", "Between"))
            CreateValue("NB", QDgGlobal.TextPool("452", "Not Between"))
            ' TC/BC, TP/BP and TS/BS are top/bottom pairs by count, percent and sum. Text keys
            ' 453 to 458 follow the same order.
            CreateValue("TC", QDgGlobal.TextPool("453", "Top N"))
            CreateValue("BC", QDgGlobal.TextPool("454", "Bottom N"))
            CreateValue("TP", QDgGlobal.TextPool("455", "Top %"))
            CreateValue("BP", QDgGlobal.TextPool("456", "Bottom Percent"))
            CreateValue("TS", QDgGlobal.TextPool("457", "Top Sum"))
            CreateValue("BS", QDgGlobal.TextPool("458", "Bottom Sum"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmOperator
#End Region 'QDmOperator Class Definition
