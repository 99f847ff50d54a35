Option Explicit On
Option Strict On

''' <summary>Property for presentation of exception in dataCell
''' </summary>
Friend Class QDpExceptionPresentationOnCells
    Inherits QDpEnumeratorBase
    Private Const cPropertyName As String = "DisplayOnCells"

    Public Const OnEvaluated As String = ""
    Public Const OnAll As String = "ALL"
    Public Const OnSelected As String = "SELECTED"
    Private mDisplayOnCell As QDpBoolean = Nothing
    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        ' Not restricted: the full MetaExceptionPresentationOnCells list comes from the base
        ' ValuesAllowed.
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaExceptionPresentationOnCells
        pDisplayText = QDgGlobal.TextPool("497", "Data cells")                  'Data cells
    End Sub

    ''' <summary>Constructor</summary>
    ''' <param name="iOwner">Owner of property</param>
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <param name="iPropertyName">Property name of presentation on DataCells on which the Exception handling will be performed (e.g. "DisplayOncells"); mainly required for action restore.</param>
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Protected Overrides Property pValue() As Object
        Get
            ' When a linked flag exists and is False, the value reads as OnEvaluated whatever
            ' is stored. Without a flag, the stored value is returned.
            If Not (mDisplayOnCell Is Nothing OrElse mDisplayOnCell.Value = True) Then
                Return OnEvaluated
            Else
                Return MyBase.pValue
            End If
        End Get
        Set(ByVal Value As Object)
            ' The value is stored first. For exception owners, any value other than OnSelected
            ' then resets the matching structure-member property to OnEvaluated.
            MyBase.pValue = Value
            If TypeOf pOwner Is QDbException Then
                Dim eException As QDbException = CType(pOwner, QDbException)
                ' Value must not be Nothing here, because ToString is called on it.
                If Not Value.ToString = QDpExceptionPresentationOnCells.OnSelected Then
                    ' Reference identity decides which of the two structure pairs is reset. If
                    ' Me is neither, nothing is reset.
                    If Me Is eException.DisplayOnDataCellsStructure1 Then
                        eException.DisplayOnDataCellsStructureMember1.Value = QDpExceptionPresentationOnCells.OnEvaluated
                    ElseIf Me Is eException.DisplayOnDataCellsStructure2 Then
                        eException.DisplayOnDataCellsStructureMember2.Value = QDpExceptionPresentationOnCells.OnEvaluated
                    End If
                End If
            End If
        End Set
    End Property


    ''' <summary>Exception DisplayOnCells</summary>
    ''' <remarks>
    ''' <list type="bullet">  
    '''    <item>- '' (initial) display the condition cells itself</item>
    '''    <item>- 'ALL' (surrounding of condition cells)</item>
    '''  </list></remarks>
    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.AbapValue
        End Get
        Set(ByVal Value As String)
            ' "" and "ALL" are kept. Any other value, including an unknown code such as "XYZ",
            ' becomes SELECTED. Nothing compares equal to "" and so stays OnEvaluated.
            Select Case Value
                Case QDpExceptionPresentationOnCells.OnEvaluated
                    MyBase.AbapValue = QDpExceptionPresentationOnCells.OnEvaluated
                Case QDpExceptionPresentationOnCells.OnAll
                    MyBase.AbapValue = QDpExceptionPresentationOnCells.OnAll
                Case Else
                    MyBase.AbapValue = QDpExceptionPresentationOnCells.OnSelected
            End Select
        End Set
    End Property
End Class
