' Holds the descriptive data of one selector variable: texts, technical name, Uid, type, parameter
' selection and three flags. Inside the assembly every value is writable through Friend
' properties. ISelVariable is implemented by separate read-only private properties that forward to
' them, so code using the interface can only read. The collection key is the Uid, and DisplayText
' is the long text.
Option Strict On

''' <summary>
''' Selector variable (also used in hierarchy restrictions)
''' </summary>
Friend Partial Class SelVariable
    Inherits SelCollectionEntryBase
    Implements ISelVariable

    ''' <summary>
    ''' Sets nothing, so every field starts at its default: Nothing strings, False flags and
    ''' zero-valued enums. Uid, and with it the key, stays Nothing until the Friend setters assign
    ''' it.
    ''' </summary>
    Public Sub New()
    End Sub

    ' texts and types of the variable
    Friend Property LongText() As String
        Get
            Return pLongText
        End Get
        Set(ByVal Value As String)
            pLongText = Value
        End Set
    End Property
    Friend Property ParameterSelection() As SELTParameterSelection
        Get
            Return pParameterSelection
        End Get
        Set(ByVal Value As SELTParameterSelection)
            pParameterSelection = Value
        End Set
    End Property
    Friend Property TechName() As String
        Get
            Return pTechName
        End Get
        Set(ByVal Value As String)
            pTechName = Value
        End Set
    End Property
    ''' <summary>
    ''' _Key reads Uid each time, so changing Uid changes what _Key reports.
    ''' </summary>
    Friend Property Uid() As String
        Get
            Return pUid
        End Get
        Set(ByVal Value As String)
            pUid = Value
        End Set
    End Property
    Friend Property VariableType() As SELTVariableType
        Get
            Return pVariableType
        End Get
        Set(ByVal Value As SELTVariableType)
            pVariableType = Value
        End Set
    End Property

    ''' <summary>
    ''' IsContextFree, IsDate and IsVersion are independent booleans; no code here keeps them
    ''' mutually exclusive or ties them to VariableType.
    ''' </summary>
    Friend Property IsContextFree() As Boolean
        Get
            Return pContextFree
        End Get
        Set(ByVal Value As Boolean)
            pContextFree = Value
        End Set
    End Property

    Friend Property IsDate() As Boolean
        Get
            Return pIsDate
        End Get
        Set(ByVal Value As Boolean)
            pIsDate = Value
        End Set
    End Property
    Friend Property IsVersion() As Boolean
        Get
            Return pIsVersion
        End Get
        Set(ByVal Value As Boolean)
            pIsVersion = Value
        End Set
    End Property

#Region "PROTECTED"

    ''' <summary>
    ''' Returns the key for collection handling (here: Uid)
    ''' </summary>
    ''' <returns>Key</returns>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return Uid
        End Get
    End Property

#End Region

#Region "DEMAND"
    ' methods for interface ISelVariable
    Private ReadOnly Property ISelVariable_LongText() As String Implements ISelVariable.LongText
        Get
            ' Each interface property only forwards to its Friend counterpart, so writes made
            ' inside the assembly are visible to interface readers at once.
            Return LongText
        End Get
    End Property

    Private ReadOnly Property ISelVariable_ParameterSelection() As SELTParameterSelection Implements ISelVariable.ParameterSelection
        Get
            Return ParameterSelection
        End Get
    End Property
    Private ReadOnly Property ISelVariable_TechName() As String Implements ISelVariable.TechName
        Get
            Return TechName
        End Get
    End Property
    Private ReadOnly Property ISelVariable_Uid() As String Implements ISelVariable.Uid
        Get
            Return Uid
        End Get

    End Property
    Private ReadOnly Property ISelVariable_VariableType() As SELTVariableType Implements ISelVariable.VariableType
        Get
            Return VariableType
        End Get
    End Property

    ''' <summary>
    ''' Public, unlike the other interface members, so DisplayText can also be read on the class
    ''' type. It returns LongText unchanged, including Nothing when no long text was set.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements ISelVariable.DisplayText
        Get
            Return LongText
        End Get
    End Property

    Private ReadOnly Property ISelVariable_IsContextFree() As Boolean Implements ISelVariable.IsContextFree
        Get
            Return IsContextFree
        End Get
    End Property
    Private ReadOnly Property ISelVariable_IsDate() As Boolean Implements ISelVariable.IsDate
        Get
            Return IsDate
        End Get
    End Property
    Private ReadOnly Property ISelVariable_IsVersion() As Boolean Implements ISelVariable.IsVersion
        Get
            Return IsVersion
        End Get
    End Property

#End Region

End Class
