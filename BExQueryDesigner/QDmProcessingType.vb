Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmProcessingType Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmProcessingType
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1PROCESSING_TYPE"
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
    Public Shared Function Create() As QDmProcessingType
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmProcessingType
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmProcessingType))
        Create = CType(infoObject, QDmProcessingType)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Codes are inserted as 5, 1, 3, 4, 6, so list order is not key order, and there
            ' is no code "2".
            CreateValue("5", QDgGlobal.TextPool("ZYZ", "User Entry or Default Value"))
            CreateValue("1", QDgGlobal.TextPool("ZYY", "Replacement Path"))
            CreateValue("3", QDgGlobal.TextPool("ZYX", "Customer Exit"))
            CreateValue("4", QDgGlobal.TextPool("ZYW", "SAP Exit"))
            CreateValue("6", QDgGlobal.TextPool("ZYV", "Authorization"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function
End Class 'QDmProcessingType
#End Region 'QDmProcessingType Class Definition
