Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmInputModeFormula Class Definition "
''' <remarks>
''' All static objects are derived from QDbInfoObject which are unique by name  
''' Therefore each object can be only instantiated once.
''' Each static object has a static constant CInfoObjectName to make sure 
''' the object is not constructed more than once.
''' Static objects can only be constructed with the Create method. 
''' This method always returns the same object instance for a specific name.
''' </remarks>
Friend Class QDmInputModeFormula
    Inherits QDmMetaBase

#Region " Declarations "
    Private Const cInfoObjectName As String = "1INPUT_MODE_FORMULA"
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
    Public Shared Function Create() As QDmInputModeFormula
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmInputModeFormula
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmInputModeFormula))
        Create = CType(infoObject, QDmInputModeFormula)
    End Function
#End Region 'Constructor

    ''' <summary>
    ''' Same fallback as QDmInputMode but without code "F", so formulas offer only "N" and "U".
    ''' </summary>
    Public Overloads Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not MyBase.LoadValues Then
            ' Reuses text keys 229 and 231 from QDmInputMode, so the shared codes show
            ' identical texts.
            CreateValue("N", QDgGlobal.TextPool("229", "Do not allow data change"))
            CreateValue("U", QDgGlobal.TextPool("231", "Allow data change by user entry or by planning function"))
            Values.Loaded = True
        End If
        LoadValues = Values.Loaded
    End Function

End Class 'QDmInputModeFormula
#End Region 'QDmInputModeFormula Class Definition
