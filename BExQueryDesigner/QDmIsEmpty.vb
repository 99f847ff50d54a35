Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmIsEmpty Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmIsEmpty
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1IS_EMPTY"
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
    Public Shared Function Create() As QDmIsEmpty
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmIsEmpty
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmIsEmpty))
        Create = CType(infoObject, QDmIsEmpty)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            CreateValue("0", QDgGlobal.TextPool("548", "Booked values"))
            ' Text key 549 is also used by QDmMemberAccessMode for code "P", so both lists
            ' show the same text.
            CreateValue("1", QDgGlobal.TextPool("549", "Characteristic relationships"))
            CreateValue("2", QDgGlobal.TextPool("550", "Master data"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmIsEmpty
#End Region 'QDmIsEmpty Class Definition
