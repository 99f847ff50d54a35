' Represents one selector attribute as a keyed entry in a selector collection, with its technical
' name as the key. It holds two kinds of state: capabilities read from deserialized metadata, and
' display settings the client can change. After construction, callers pass the metadata to
' FillOperators and FillTextTypes to set the read-only allowed operators and allowed text types.
' The long, medium and short texts and DisplayText are not stored here; they all read through the
' shared TextObject, so assigning a new TextObject changes all four at once.
Imports SITS = dramevel.bi.et.selector.interfaces.SELSTypes
Imports ITS = dramevel.bi.et.selector.interfaces.SELTypes
Imports BExDeSer_MetaData = dramevel.bi.et.selector.api.BExSelectorDeSer_MetaData


Friend Class SelAttribute

    Inherits SelCollectionEntryBase
    Implements ISelAttribute

#Region "Private Member Variables"
    'attribute properties that can not be set by the user
    Private pTechName As String
    ''' <summary>
    ''' Has no setter, so it changes only when FillOperators runs and keeps its default value until
    ''' then.
    ''' </summary>
    Private pAllowedOperators As SelAllowedOperators
    Private pAllowedExcludeOption As Boolean
    Private pPresentationType As SELTPresentation
    Private pTextType As SELTTextType
    Private pSupportedSearchFormat As SELTPresFormat
    ''' <summary>
    ''' VB names are case-insensitive, so the MetaDataLoaded property reads and writes this field
    ''' even though it spells it pMetaDataLoaded.
    ''' </summary>
    Private pMetadataLoaded As Boolean = False
    ''' <summary>
    ''' Values are allowed by default and value help is not, until the client changes them.
    ''' </summary>
    Private pAllowValues As Boolean = True
    Private pAllowValueHelp As Boolean = False
    Private pVisible As Boolean
    Private pPosition As Integer
    Private pAllowedTextTypes As SelAllowedTextTypes
    Private pTextObject As SelTextObject
#End Region

    ''' <summary>
    ''' The technical name is fixed at construction and becomes the collection key through _Key. A
    ''' fresh text object is created so the text properties have something to delegate to before any
    ''' assignment.
    ''' </summary>
    Friend Sub New(ByVal iTechName As String)
        MyBase.New()
        pTechName = iTechName
        pTextObject = New SelTextObject()
    End Sub

#Region "Private Properties"
    Friend Property TextObject() As SelTextObject
        Get
            Return pTextObject
        End Get
        Set(ByVal value As SelTextObject)
            pTextObject = value
        End Set
    End Property

    ''' <summary>
    ''' The collection identifies this entry by its technical name, and TechName returns this same
    ''' value.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pTechName
        End Get
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Reads the supported selection options from the metadata's external format and converts them
    ''' into the allowed-operator set. Any failure, such as missing external-format data or a
    ''' conversion error, is rethrown wrapped in SelSelectorException, so callers handle a single
    ''' exception type.
    ''' </summary>
    Friend Sub FillOperators(ByVal iDeSer_Attr As BExDeSer_MetaData)
        Try
            Dim lstSupportedOP As String()
            lstSupportedOP = iDeSer_Attr.ExternalFormat.SupportedSelOpts
            'Set Allowed Operators
            pAllowedOperators = SELConvert.ToAllowedOperators(lstSupportedOP)
        Catch ex As Exception
            Throw New SelSelectorException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a text type as allowed only when its SUPPORTS_RETURN flag equals "X". For example,
    ''' flags "X", "" and "X" for long, medium and short allow long and short text but not medium.
    ''' Unlike FillOperators, this method has no Try, so exceptions reach the caller unwrapped.
    ''' </summary>
    Friend Sub FillTextTypes(ByVal iDeSer_Attr As BExDeSer_MetaData)

        ' Flags whose marker is not "X" keep whatever value they had when this local was declared.
        Dim lTextTypes As SelAllowedTextTypes
        If iDeSer_Attr.LongText.SUPPORTS_RETURN = "X" Then
            lTextTypes.LongText = True
        End If
        If iDeSer_Attr.MediumText.SUPPORTS_RETURN = "X" Then
            lTextTypes.MediumText = True
        End If
        If iDeSer_Attr.ShortText.SUPPORTS_RETURN = "X" Then
            lTextTypes.ShortText = True
        End If
        ' The result replaces the earlier set rather than merging with it, so calling this again
        ' fully re-derives the allowed text types.
        pAllowedTextTypes = lTextTypes
    End Sub

#End Region

#Region "Properties exposed to the client"

    'Properties that can be set by the client
    'General Properties
    Public Property Visible() As Boolean Implements ISelAttribute.Visible
        Get
            Return pVisible
        End Get
        Set(ByVal iValue As Boolean)
            pVisible = iValue
        End Set
    End Property

    Public Property Position() As Integer Implements ISelAttribute.Position
        Get
            Return pPosition
        End Get
        Set(ByVal iValue As Integer)
            pPosition = iValue
        End Set
    End Property

    ''' <summary>
    ''' The fill methods never set this value; only the client sets it through this property.
    ''' </summary>
    Public Property AllowExcludeOption() As Boolean Implements ISelAttribute.AllowExcludeOption
        Get
            Return pAllowedExcludeOption
        End Get
        Set(ByVal value As Boolean)
            pAllowedExcludeOption = value
        End Set
    End Property

    'General Properties, read only properties
    Public ReadOnly Property AllowedOperators() As SelAllowedOperators Implements ISelAttribute.AllowedOperators
        Get
            Return pAllowedOperators
        End Get
    End Property

    Public ReadOnly Property TechName() As String Implements ISelAttribute.TechName
        Get
            Return _Key
        End Get
    End Property

    Public Property PresentationType() As SELTPresentation Implements ISelAttribute.PresentationType
        Get
            Return pPresentationType
        End Get
        Set(ByVal iPresentationType As SELTPresentation)
            pPresentationType = iPresentationType
        End Set
    End Property

    Public Property TextType() As SELTTextType Implements ISelAttribute.TextType
        Get
            Return pTextType
        End Get

        Set(ByVal iTextType As SELTTextType)
            pTextType = iTextType
        End Set
    End Property

    ''' <summary>
    ''' Goes through the TextObject property, so a replaced text object is used straight away.
    ''' </summary>
    Public Property LongText() As String Implements ISelAttribute.LongText
        Get
            Return TextObject.LongText
        End Get
        Set(ByVal Value As String)
            TextObject.LongText = Value
        End Set
    End Property

    Public Property MediumText() As String Implements ISelAttribute.MediumText
        Get
            Return TextObject.MediumText
        End Get
        Set(ByVal Value As String)
            TextObject.MediumText = Value
        End Set
    End Property

    Public Property ShortText() As String Implements ISelAttribute.ShortText
        Get
            Return TextObject.ShortText
        End Get
        Set(ByVal Value As String)
            TextObject.ShortText = Value
        End Set
    End Property

    Public ReadOnly Property AllowedTextTypes() As SelAllowedTextTypes Implements ISelAttribute.AllowedTextTypes
        Get
            Return pAllowedTextTypes
        End Get
    End Property

    ''' <summary>
    ''' Has no storage of its own; each read asks the text object for its longest available text.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements ISelAttribute.DisplayText
        Get
            Return TextObject.GetLongestAvailableText()
        End Get
    End Property

    Public Property AllowValues() As Boolean Implements ISelAttribute.AllowValues
        Get
            Return pAllowValues
        End Get
        Set(ByVal iValue As Boolean)
            pAllowValues = iValue
        End Set
    End Property

    Public Property AllowValueHelp() As Boolean Implements ISelAttribute.AllowValueHelp
        Get
            Return pAllowValueHelp
        End Get
        Set(ByVal iValue As Boolean)
            pAllowValueHelp = iValue
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class sets this flag except this setter; callers decide when the metadata
    ''' counts as loaded.
    ''' </summary>
    Public Property MetaDataLoaded() As Boolean Implements ISelAttribute.MetaDataLoaded
        Get
            Return pMetaDataLoaded
        End Get
        Set(ByVal iValue As Boolean)
            pMetaDataLoaded = iValue
        End Set
    End Property

    Public Property SupportedSearchFormat() As SELTPresFormat Implements ISelAttribute.SupportedSearchFormat
        Get
            Return pSupportedSearchFormat
        End Get
        Set(ByVal iValue As SELTPresFormat)
            pSupportedSearchFormat = iValue
        End Set
    End Property

#End Region

End Class
