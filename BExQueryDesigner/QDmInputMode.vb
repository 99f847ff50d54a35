Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmInputMode Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmInputMode
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1INPUT_MODE"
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
    Public Shared Function Create() As QDmInputMode
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmInputMode
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmInputMode))
        Create = CType(infoObject, QDmInputMode)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Text keys 229 and 231 are shared with QDmInputModeFormula, so changing those
            ' texts changes both lists.
            CreateValue("N", QDgGlobal.TextPool("229", "Do not allow data change"))
            CreateValue("F", QDgGlobal.TextPool("230", "Allow data change by planning function"))
            CreateValue("U", QDgGlobal.TextPool("231", "Allow data change by user entry or by planning function"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmInputMode
#End Region 'QDmInputMode Class Definition
