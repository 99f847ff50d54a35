Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmIniViewPrio Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmIniViewPrio
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1INIVIEW_PRIO"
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
    Public Shared Function Create() As QDmIniViewPrio
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmIniViewPrio
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmIniViewPrio))
        Create = CType(infoObject, QDmIniViewPrio)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Uses the back-end values when the base load succeeds. Otherwise it adds the two fixed
    ''' refresh options and marks the list loaded, so the result is True in both cases.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Keys "1" and "2" are the stored codes. The display texts come from the text pool
            ' under keys ZUG and ZUF.
            CreateValue("1", QDgGlobal.TextPool("ZUG", "Refresh dynamically"))
            CreateValue("2", QDgGlobal.TextPool("ZUF", "Refresh as designed"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmIniViewPrio
#End Region 'QDmIniViewPrio Class Definition
