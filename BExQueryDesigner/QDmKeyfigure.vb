Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmKeyfigure Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmKeyfigure
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1KYFNM"
#End Region 'Declarations

#Region " Constructor "
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        ' Overrides the base default, so this object reports that it has no values. There is
        ' no LoadValues override, so while local only LoadValues returns False and no list is
        ' built.
        pValuesExist = False
    End Sub 'New

    ''' <summary>
    ''' Returns the single instance for cInfoObjectName, constructing it only on the first call.
    ''' </summary>
    Public Shared Function Create() As QDmKeyfigure
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmKeyfigure
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmKeyfigure))
        Create = CType(infoObject, QDmKeyfigure)
    End Function
#End Region 'Constructor

#Region " Protected Methods "
#End Region 'Protected Methods

End Class 'QDmKeyfigure
#End Region 'QDmKeyfigure Class Definition
