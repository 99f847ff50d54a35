Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmMemberAccessMode Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmMemberAccessMode
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1MEMBER_ACCESS_MODE"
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
    Public Shared Function Create() As QDmMemberAccessMode
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmMemberAccessMode
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmMemberAccessMode))
        Create = CType(infoObject, QDmMemberAccessMode)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Four one-letter codes: Q, D, M and P.
            CreateValue("Q", QDgGlobal.TextPool("553", "Only posted values for navigation"))
            CreateValue("D", QDgGlobal.TextPool("554", "Only values in InfoProvider"))
            CreateValue("M", QDgGlobal.TextPool("555", "Values in master data table"))
            ' Text key 549 is shared with code "1" of QDmIsEmpty, so changing it changes both
            ' lists.
            CreateValue("P", QDgGlobal.TextPool("549", "Characteristic relationships"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmMemberAccessMode
#End Region 'QDmMemberAccessMode Class Definition
