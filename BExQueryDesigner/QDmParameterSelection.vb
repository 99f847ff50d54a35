Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmParameterSelection Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmParameterSelection
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1PARAMETER_SELECTION"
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
    Public Shared Function Create() As QDmParameterSelection
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmParameterSelection
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmParameterSelection))
        Create = CType(infoObject, QDmParameterSelection)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Fallback used when the base load returns False. Afterwards Values.Loaded is True, and so
    ''' is the result.
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Six one-letter codes: P, M, I, S, T and Q. Code "Q" takes text key 049, outside
            ' the ZY range used by the others.
            CreateValue("P", QDgGlobal.TextPool("ZYS", "Singe Value"))
            CreateValue("M", QDgGlobal.TextPool("ZYR", "Multiple Single Values"))
            CreateValue("I", QDgGlobal.TextPool("ZYQ", "Interval"))
            CreateValue("S", QDgGlobal.TextPool("ZYP", "Selection Option"))
            CreateValue("T", QDgGlobal.TextPool("ZYO", "Precalculated Value Set"))
            CreateValue("Q", QDgGlobal.TextPool("049", "Query"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmParameterSelection
#End Region 'QDmParameterSelection Class Definition
