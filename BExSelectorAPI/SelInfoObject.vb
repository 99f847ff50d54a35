' Holds the metadata and UI settings for one characteristic: its texts, hierarchies, attributes,
' allowed operators and text types, read and presentation modes, multiplicities and many
' permission flags. The constructor fixes the technical name, creates the text holder and the
' attribute and hierarchy collections, and sets the user-chosen read mode and presentation type.
' Every other setting keeps its type default until it is assigned. FillTextTypes and FillOperators
' derive AllowedTextTypes and AllowedOperators from deserialized metadata. FillOperators reads
' TextType, so TextType must be set before that call for the right format block to be used.
Imports System

Partial Friend Class SelInfoObject : Inherits SelCollectionEntryBase : Implements ISelInfoObject
    ' *----------------------------------------------------------------------------*
    ' * methods
    ' *----------------------------------------------------------------------------*
    Friend Sub New(ByVal iTechname As String)
        ' Only the user-set read mode and presentation type get a start value; ReadMode and
        ' PresentationType are not touched here, so they start as the enum member whose value is
        ' 0.
        pUserSetReadMode = SELTReadMode.[Default]
        pUserSetPresType = SELTPresentation.[Default]
        ' TechName has no setter, so this is the only place the name is given; _Key returns it as
        ' the entry identifier.
        pTechName = iTechname
        ' Created here so that AddAttribute can add to it and Attributes does not return Nothing
        ' after construction.
        pAttributes = New SelAttributes("")
        ' Assigned through the Friend property; the text properties and DisplayText dereference
        ' it, so it must not be Nothing.
        TextObject = New SelTextObject
        ' Hierarchies has no setter, so this collection stays the one AddHierarchy fills for the
        ' object's whole lifetime.
        pHierarchies = New SelHierarchies("dummy")
    End Sub

    Friend Property TextObject() As SelTextObject
        Get
            Return pTextObject
        End Get
        Set(ByVal Value As SelTextObject)
            pTextObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared Friend but implements ISelInfoObject.AllowSettings, so code outside the assembly
    ''' can still read and write it through the interface; the other Friend members that implement
    ''' the interface work the same way.
    ''' </summary>
    Friend Property AllowSettings() As Boolean Implements ISelInfoObject.AllowSettings
        Get
            Return pAllowDisplaySettings
        End Get
        Set(ByVal iAllowDisplaySettings As Boolean)
            pAllowDisplaySettings = iAllowDisplaySettings
        End Set
    End Property

    ''' <summary>
    ''' This attribute defines if the favourite functionality is available for a characteristic.
    ''' </summary>
    Public Property AllowFavourites() As Boolean Implements ISelInfoObject.AllowFavourites
        Get
            Return pAllowFavourites
        End Get
        Set(ByVal iAllowFavourites As Boolean)
            pAllowFavourites = iAllowFavourites
        End Set
    End Property

    ''' <summary>
    ''' This attribute defines if the last used selection functionality is available for a characteristic.
    ''' </summary>
    Public Property AllowHistory() As Boolean Implements ISelInfoObject.AllowHistory
        Get
            Return pAllowHistory
        End Get
        Set(ByVal iAllowHistory As Boolean)
            pAllowHistory = iAllowHistory
        End Set
    End Property

    ''' <summary>
    ''' The object stores selection conditions made in the UI for the characteristic.
    ''' </summary>
    Public Property SelectionConditions() As ISelSelectionConditions _
                  Implements ISelInfoObject.SelectionConditions
        Get
            ' Not created in the constructor, so it is Nothing until something assigns it; Values
            ' and CharVariableValues below behave the same.
            Return pSelectionConditions
        End Get
        Set(ByVal iValue As ISelSelectionConditions)
            pSelectionConditions = iValue
        End Set
    End Property

    ''' <summary>
    ''' Friend only and not part of the interface, so this member is reachable only within the
    ''' assembly.
    ''' </summary>
    Friend Property Values() As ISelSelectionValues
        Get
            Return pValues
        End Get
        Set(ByVal Value As ISelSelectionValues)
            pValues = Value
        End Set
    End Property

    Friend Property CharVariableValues() As ISelVariables
        Get
            Return pCharVariableValues
        End Get
        Set(ByVal Value As ISelVariables)
            pCharVariableValues = Value
        End Set
    End Property

    Protected Overrides ReadOnly Property _Key() As String
        Get
            ' The technical name from the constructor, so TechName and this identifier always
            ' agree.
            Return pTechName
        End Get
    End Property

    ''' <summary>
    ''' IsDate and IsVersion both compare against this value, so changing it changes both derived
    ''' flags.
    ''' </summary>
    Friend Property BaseCharName() As String Implements ISelInfoObject.BaseCharName
        Get
            Return pBaseCharName
        End Get
        Set(ByVal Value As String)
            pBaseCharName = Value
        End Set
    End Property

    Friend Property UseConcatenatedValue() As Boolean Implements ISelInfoObject.UseConcatenatedValue
        Get
            Return pUseConcatenatedValue
        End Get
        Set(ByVal Value As Boolean)
            pUseConcatenatedValue = Value
        End Set
    End Property

    Friend Property IsStructureTimeDependent() As Boolean Implements ISelInfoObject.IsStructureTimeDependent
        Get
            Return pIsStructureTimeDependent
        End Get
        Set(ByVal iIsStructureTimeDependent As Boolean)
            pIsStructureTimeDependent = iIsStructureTimeDependent
        End Set
    End Property

    Friend Property IsTimeDependent() As Boolean Implements ISelInfoObject.IsTimeDependent
        Get
            Return pIsTimeDependent
        End Get
        Set(ByVal iIsTimeDependent As Boolean)
            pIsTimeDependent = iIsTimeDependent
        End Set
    End Property

    Friend Property IsVersionDependent() As Boolean Implements ISelInfoObject.IsVersionDependent
        Get
            Return pIsVersionDependent
        End Get
        Set(ByVal iIsVersionDependent As Boolean)
            pIsVersionDependent = iIsVersionDependent
        End Set
    End Property

    ''' <summary>
    ''' The info provider name of the DimensionMember.
    ''' </summary>
    Public Property InfoProviderName() As String Implements ISelInfoObject.InfoProviderName
        Get
            Return pInfoProviderName
        End Get
        Set(ByVal iValue As String)
            pInfoProviderName = iValue
        End Set
    End Property

    ''' <summary>
    ''' The longest available text (long, medium, short) of the characteristic
    ''' </summary>
    Public ReadOnly Property DisplayText() As String _
                  Implements ISelInfoObject.DisplayText
        Get
            Return TextObject.GetLongestAvailableText
        End Get
    End Property

    ''' <summary>
    ''' Returns the collection of hierarchy objects
    ''' </summary>
    Public ReadOnly Property Hierarchies() As ISelHierarchies _
                        Implements ISelInfoObject.Hierarchies
        Get
            Return pHierarchies
        End Get
    End Property

    ''' <summary>
    ''' This collection contains additional information about all the available attributes of this characteristic. 
    ''' The attribute entry is of type Info Object and is only available if the attribute is also an info object.
    ''' </summary>
    Public ReadOnly Property Attributes() As ISelAttributes _
                  Implements ISelInfoObject.Attributes
        Get
            Return pAttributes
        End Get
    End Property

    ''' <summary>
    ''' Has no setter; only FillTextTypes replaces the stored value.
    ''' </summary>
    Public ReadOnly Property AllowedTextTypes() As SelAllowedTextTypes _
                  Implements ISelInfoObject.AllowedTextTypes
        Get
            Return pAllowedTextTypes
        End Get
    End Property

    Public Property Visible() As Boolean Implements ISelInfoObject.Visible
        Get
            Return pVisible
        End Get
        Set(ByVal iValue As Boolean)
            pVisible = iValue
        End Set
    End Property

    Public Property Position() As Integer Implements ISelInfoObject.Position
        Get
            Return pPosition
        End Get
        Set(ByVal iValue As Integer)
            pPosition = iValue
        End Set
    End Property

    ''' <summary>
    ''' No range check: zero or negative values are stored as given, and the value starts at 0 until
    ''' set, as Position above does.
    ''' </summary>
    Public Property MaxRows() As Integer Implements ISelInfoObject.MaxRows
        Get
            Return pMaxRows
        End Get
        Set(ByVal iValue As Integer)
            pMaxRows = iValue
        End Set
    End Property

    ''' <summary>
    ''' Has no setter; only FillOperators replaces it, using the format block that matches TextType
    ''' at the time of that call.
    ''' </summary>
    Public ReadOnly Property AllowedOperators() As SelAllowedOperators Implements ISelInfoObject.AllowedOperators
        Get
            Return pAllowedOperators
        End Get
    End Property

    Public Property AllowExcludeOption() As Boolean Implements ISelInfoObject.AllowExcludeOption
        Get
            Return pAllowExcludeOption
        End Get
        Set(ByVal iValue As Boolean)
            pAllowExcludeOption = iValue
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from UserSetPresentationType, which the constructor sets to Default; assigning
    ''' one does not change the other.
    ''' </summary>
    Public Property PresentationType() As SELTPresentation Implements ISelInfoObject.PresentationType
        Get
            Return pPresentationType
        End Get
        Set(ByVal iPresentationType As SELTPresentation)
            pPresentationType = iPresentationType
        End Set
    End Property

    ''' <summary>
    ''' The information object name of the DimensionMember. 
    ''' This is independent from which hierarchy the DimensionMember belongs to.
    ''' </summary>
    Public ReadOnly Property TechName() As String Implements ISelInfoObject.TechName
        Get
            ' Goes through _Key, so it returns the name passed to the constructor.
            Return _Key
        End Get
    End Property

    Public Property TextType() As SELTTextType Implements ISelInfoObject.TextType
        Get
            Return pTextType
        End Get
        Set(ByVal iTextType As SELTTextType)
            pTextType = iTextType
        End Set
    End Property

    ''' <summary>
    ''' Used by BAPI to add selected attributes to info object collection.
    ''' Manual user addition of an attribute is not foreseen (yet), 
    ''' so the attribute object itself is well prepared.
    ''' </summary>
    Public Function AddAttribute(ByVal iAttribute As ISelAttribute) As Boolean Implements ISelInfoObject.AddAttribute
        ' DirectCast to the concrete SelAttribute, so an ISelAttribute from any other
        ' implementation throws InvalidCastException before anything is added.
        pAttributes.Add(DirectCast(iAttribute, SelAttribute))
    End Function

    ''' <summary>
    ''' Used by BAPI to add selected hierarchies to hierarchy collection.
    ''' Manual user addition of a hierarchy is not foreseen (yet), 
    ''' so the hierarchy object itself is well prepared.
    ''' </summary>
    Public Function AddHierarchy(ByVal iHierarchy As ISelHierarchy) As Boolean Implements ISelInfoObject.AddHierarchy
        ' Passes the interface reference through without a cast, unlike AddAttribute.
        pHierarchies.Add(iHierarchy)
    End Function

    ''' <summary>
    ''' Defines if restrictions are available for the characteristic. 
    ''' </summary>
    Public Property AllowRestrictions() As Boolean Implements ISelInfoObject.AllowRestrictions
        Get
            Return pAllowRestrictions
        End Get
        Set(ByVal iAllowRestrictions As Boolean)
            pAllowRestrictions = iAllowRestrictions
        End Set
    End Property

    ''' <summary>
    ''' Defines if variables are available for the characteristic
    ''' </summary>
    Public Property AllowVariableMaintenance As Boolean Implements ISelInfoObject.AllowVariableMaintenance
    ''' <summary>
    ''' Auto-implemented like AllowVariableMaintenance above and the two below: they only store what
    ''' is assigned and start at False or the enum's zero value.
    ''' </summary>
    Public Property AllowHierarchyVariables As Boolean Implements ISelInfoObject.AllowHierarchyVariables
    Public Property AllowOnlyHierarchies As Boolean Implements ISelInfoObject.AllowOnlyHierarchies
    Public Property QueryDesignTimeReadMode As SELTReadMode Implements ISelInfoObject.QueryDesignTimeReadMode

    ''' <summary>
    ''' A separate flag from AllowVariableMaintenance and AllowHierarchyVariables; setting one does
    ''' not change the others.
    ''' </summary>
    Public Property AllowVariables() As Boolean Implements ISelInfoObject.AllowVariables
        Get
            Return pAllowVariables
        End Get
        Set(ByVal iAllowVariables As Boolean)
            pAllowVariables = iAllowVariables
        End Set
    End Property

    Public Property AllowValues() As Boolean Implements ISelInfoObject.AllowValues
        Get
            Return pAllowValues
        End Get
        Set(ByVal iValue As Boolean)
            pAllowValues = iValue
        End Set
    End Property

    ''' <summary>
    ''' Whether a value help should logically be available (e.g. if characteristic represents chart of account)
    ''' </summary>
    Public Property AllowValueHelp() As Boolean Implements ISelInfoObject.AllowValueHelp
        Get
            Return pAllowValueHelp
        End Get
        Set(ByVal iValue As Boolean)
            pAllowValueHelp = iValue
        End Set
    End Property

    ''' <summary>
    ''' Is set to true once meta data was set for 1st. time.
    ''' </summary>
    Public Property MetaDataLoaded() As Boolean Implements ISelInfoObject.MetaDataLoaded
        Get
            ' Nothing in this class sets it by itself; it changes only through this setter.
            Return pMetaDataLoaded
        End Get
        Set(ByVal iValue As Boolean)
            pMetaDataLoaded = iValue
        End Set
    End Property


    ''' <summary>
    ''' Creates an initialized instance of class selAttribute.
    ''' </summary>
    Public Function CreateAttribute() As ISelAttribute Implements ISelInfoObject.CreateAttribute
    End Function

    ''' <summary>
    ''' Creates an initialized instance of class selHierarchy.
    ''' </summary>
    Public Function CreateHierarchy() As ISelHierarchy Implements ISelInfoObject.CreateHierarchy
    End Function

    ''' <summary>
    ''' Defines the selection status of an characteristic.
    ''' </summary>
    Public Property DisplayType() As SELTDisplayType Implements ISelInfoObject.DisplayType
        Get
            Return pDisplayType
        End Get
        Set(ByVal iDisplayType As SELTDisplayType)
            pDisplayType = iDisplayType
        End Set
    End Property

    Public Property ValueMultiplicity() As SELTMultiplicity Implements ISelInfoObject.ValueMultiplicity
        Get
            Return pValueMultiplicity
        End Get
        Set(ByVal iValueMultiplicity As SELTMultiplicity)
            pValueMultiplicity = iValueMultiplicity
        End Set
    End Property

    Public Property HierMultiplicity() As SELTMultiplicity Implements ISelInfoObject.HierMultiplicity
        Get
            Return pHierMultiplicity
        End Get
        Set(ByVal iHierMultiplicity As SELTMultiplicity)
            pHierMultiplicity = iHierMultiplicity
        End Set
    End Property

    Public Property RangeMultiplicity() As SELTMultiplicity Implements ISelInfoObject.RangeMultiplicity
        Get
            Return pRangeMultiplicity
        End Get
        Set(ByVal iRangeMultiplicity As SELTMultiplicity)
            pRangeMultiplicity = iRangeMultiplicity
        End Set
    End Property

    ''' <summary>
    ''' The read mode indicates whether master data has to be retrieved for the characteristic of the object. 
    ''' This may be useful for performance reasons since reading master data can be time consuming.
    ''' </summary>
    Public Property ReadMode() As SELTReadMode Implements ISelInfoObject.ReadMode
        Get
            ' Separate from UserSetReadMode: the constructor sets only UserSetReadMode, and
            ' assigning either one leaves the other as it was.
            Return pReadMode
        End Get
        Set(ByVal iReadMode As SELTReadMode)
            pReadMode = iReadMode
        End Set
    End Property

    ''' <summary>
    ''' This property contains values the ReadMode can be set to for the current InfoObjectTN.
    ''' </summary>
    Public Property AllowedReadModes() As SELTReadMode() Implements ISelInfoObject.AllowedReadModes
        Get
            ' Returns the stored array reference itself, so a caller that changes its elements
            ' changes this object's allowed modes; it is Nothing until assigned.
            Return pAllowedReadModes
        End Get
        Set(ByVal Value As SELTReadMode())
            pAllowedReadModes = Value
        End Set
    End Property

    ''' <summary>
    ''' The long text.
    ''' </summary>
    Public Property LongText() As String Implements ISelInfoObject.LongText
        Get
            Return TextObject.LongText
        End Get
        Set(ByVal Value As String)
            TextObject.LongText = Value
        End Set
    End Property

    ''' <summary>
    ''' The medium text.
    ''' </summary>
    Public Property MediumText() As String Implements ISelInfoObject.MediumText
        Get
            Return TextObject.MediumText
        End Get
        Set(ByVal Value As String)
            TextObject.MediumText = Value
        End Set
    End Property

    ''' <summary>
    ''' The short text
    ''' </summary>
    Public Property ShortText() As String Implements ISelInfoObject.ShortText
        Get
            Return TextObject.ShortText
        End Get
        Set(ByVal Value As String)
            TextObject.ShortText = Value
        End Set
    End Property

    ''' <summary>
    ''' The Default value of start mode, this will give value help
    ''' which is asked by the APPL.(usage of f4).
    ''' </summary>
    Public Property StartMode() As SELTStartMode Implements ISelInfoObject.StartMode
        Get
            Return pStartMode
        End Get
        Set(ByVal Value As SELTStartMode)
            Me.pStartMode = Value
        End Set
    End Property

    Public Property AllowTrex() As Boolean Implements ISelInfoObject.AllowTrex
        Get
            ' Stored independently; setting it neither creates nor clears SessionHandle.
            Return pAllowTrex
        End Get
        Set(ByVal Value As Boolean)
            pAllowTrex = Value
        End Set
    End Property

    ''' <summary>
    ''' Session handle for search via TREX in UI.
    ''' </summary>
    Public Property SessionHandle() As String _
                  Implements ISelInfoObject.SessionHandle
        Get
            Return Me.pSessionHandle
        End Get
        Set(ByVal Value As String)
            Me.pSessionHandle = Value
        End Set
    End Property

    Public Property IsHierarchyActive() As Boolean Implements ISelInfoObject.IsHierarchyActive
        Get
            ' Not derived from ActiveHierarchy; the flag and the hierarchy reference are set
            ' separately and nothing here keeps them in step.
            Return pIsHierarchyActive
        End Get
        Set(ByVal Value As Boolean)
            pIsHierarchyActive = Value
        End Set
    End Property

    Public Property ActiveHierarchy() As ISelHierarchy Implements ISelInfoObject.ActiveHierarchy
        Get
            Return pActiveHierarchy
        End Get
        Set(ByVal Value As ISelHierarchy)
            pActiveHierarchy = Value
        End Set
    End Property

    Public Property VHParameters() As SelVHParameters Implements ISelInfoObject.VHParameters
        Get
            ' Not created in the constructor, so it is Nothing until assigned, as is
            ' VariableEditor below.
            Return pVHParameters
        End Get
        Set(ByVal Value As SelVHParameters)
            pVHParameters = Value
        End Set
    End Property

    Public Property VariableType() As SELTVariableType Implements ISelInfoObject.VariableType
        Get
            Return pVariableType
        End Get
        Set(ByVal Value As SELTVariableType)
            pVariableType = Value
        End Set
    End Property

    Public ReadOnly Property IsDate() As Boolean Implements ISelInfoObject.IsDate
        Get
            ' Uses the VB = operator, so a BaseCharName of Nothing compares as empty and gives
            ' False. For example, a value of "0DATE" gives True, while "0CALDAY" gives False.
            Return BaseCharName = "0DATE"
        End Get
    End Property

    Public ReadOnly Property IsVersion() As Boolean Implements ISelInfoObject.IsVersion
        Get
            ' Same comparison as IsDate against a different base name; both can be False, but they
            ' cannot both be True.
            Return BaseCharName = "0HIER_VERS"
        End Get
    End Property

    Public Property VariableEditor() As ISelVariableEditor Implements ISelInfoObject.VariableEditor
        Get
            Return pVariableEditor
        End Get
        Set(ByVal Value As ISelVariableEditor)
            pVariableEditor = Value
        End Set
    End Property

    Friend Property AllowHierarchies() As Boolean Implements ISelInfoObject.AllowHierarchies
        Get
            Return pAllowHierarchies
        End Get
        Set(ByVal Value As Boolean)
            pAllowHierarchies = Value
        End Set
    End Property

    Friend Property IsTempHierJoinAllowed() As Boolean Implements ISelInfoObject.IsTempHierJoinAllowed
        Get
            Return pIsTempHierJoinAllowed
        End Get
        Set(ByVal Value As Boolean)
            pIsTempHierJoinAllowed = Value
        End Set
    End Property

    Friend Property AllowVariableOffset() As Boolean Implements ISelInfoObject.AllowVariableOffset
        Get
            Return pAllowVariableOffset
        End Get
        Set(ByVal Value As Boolean)
            pAllowVariableOffset = Value
        End Set
    End Property

    Public Property IsCompoundCharacteristic() As Boolean Implements ISelInfoObject.IsCompoundCharacteristic
        Get
            Return pCompoundCharacteristic
        End Get
        Set(ByVal Value As Boolean)
            pCompoundCharacteristic = Value
        End Set
    End Property

    Public Property UserSetReadMode() As SELTReadMode Implements ISelInfoObject.UserSetReadMode
        Get
            ' Starts as SELTReadMode.Default from the constructor, independent of ReadMode.
            Return pUserSetReadMode
        End Get
        Set(ByVal Value As SELTReadMode)
            pUserSetReadMode = Value
        End Set
    End Property

    Public Property SupportedSearchFormat() As SELTPresFormat Implements ISelInfoObject.SupportedSearchFormat
        Get
            Return pSupportedSearchFormat
        End Get
        Set(ByVal Value As SELTPresFormat)
            pSupportedSearchFormat = Value
        End Set
    End Property

    Public Property UserSetPresentationType() As SELTPresentation Implements ISelInfoObject.UserSetPresentationType
        Get
            Return pUserSetPresType
        End Get
        Set(ByVal Value As SELTPresentation)
            pUserSetPresType = Value
        End Set
    End Property

    ''' <summary>
    ''' Picks the supported-format block that matches the current TextType and turns its
    ''' selection-option strings into AllowedOperators. For example, with TextType MediumText the
    ''' MediumText block's SupportedSelOpts are used. Any TextType other than the three text types
    ''' falls to ExternalNCFormat.
    ''' </summary>
    Friend Sub FillOperators(ByVal iDeSer_Attr As BExSelectorDeSer_MetaData)
        Try
            Dim lOperators() As String
            Dim lNCFormat As BExSelectorDeSer_SupportedFormat
            Select Case Me.TextType
                Case SELTTextType.LongText
                    lNCFormat = iDeSer_Attr.LongText
                Case SELTTextType.MediumText
                    lNCFormat = iDeSer_Attr.MediumText
                Case SELTTextType.ShortText
                    lNCFormat = iDeSer_Attr.ShortText
                Case Else
                    lNCFormat = iDeSer_Attr.ExternalNCFormat
            End Select
            ' A chosen block that is Nothing throws here, and the Catch below wraps that as well.
            lOperators = lNCFormat.SupportedSelOpts
            ' The last step of the Try, so if anything earlier throws, AllowedOperators keeps its
            ' previous value.
            pAllowedOperators = SELConvert.ToAllowedOperators(lOperators)
        Catch iEx As Exception
            ' Every failure, whether a missing block or a conversion error, leaves as
            ' SelSelectorException wrapping the original, so callers need to catch only that type.
            Throw New SelSelectorException(iEx)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a text type as allowed only when its block's SUPPORTS_RETURN is exactly "X". Any other
    ''' value, including lower-case "x" or Nothing, leaves that flag unset. For example, "X" for
    ''' long and short but anything else for medium gives long and short allowed and medium not.
    ''' There is no Try here, so a missing block raises a plain exception, unlike FillOperators.
    ''' </summary>
    Friend Sub FillTextTypes(ByVal iDeSer_Attr As BExSelectorDeSer_MetaData)
        Dim lAllowedTextTypes As SelAllowedTextTypes
        If iDeSer_Attr.LongText.SUPPORTS_RETURN = "X" Then
            lAllowedTextTypes.LongText = True
        End If
        If iDeSer_Attr.MediumText.SUPPORTS_RETURN = "X" Then
            lAllowedTextTypes.MediumText = True
        End If
        If iDeSer_Attr.ShortText.SUPPORTS_RETURN = "X" Then
            lAllowedTextTypes.ShortText = True
        End If
        ' Built in a local and assigned once at the end, so AllowedTextTypes is replaced as a
        ' whole; if reading a block throws part-way, the previous value stays.
        pAllowedTextTypes = lAllowedTextTypes
    End Sub

End Class
