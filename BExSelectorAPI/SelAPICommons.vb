''' <summary>
''' Factory Class to provide context objects for different application
''' </summary>
''' <remarks></remarks>
''' <history>
''' 13.09.2010: coding
''' </history>

Public Class SELContextFactory

    ''' <summary>
    ''' The constructor is private and every member is Shared, so callers never create a factory
    ''' instance; they call the GetDefaultContext overloads directly.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Advanced design-time setup: every toolbar option is on, values, ranges and hierarchies all
    ''' allow multiple picks, values are read from master data, and expand/collapse is off.
    ''' GetDefaultContext also falls back to this builder for any caller it does not list.
    ''' </summary>
    Private Shared Function GetQueryDesignerContext(ByVal iSelectionObjectName As String) As SelContext

        ' Each builder creates its own SelGetMetaData over a fresh SelRfcInterface, so two
        ' contexts from this factory never share a value source instance.
        Dim cMetadata As New SelGetMetaData(New SelRfcInterface)

        Dim cSelectionObject As ISelInfoObject = New SelInfoObject(iSelectionObjectName)
        cSelectionObject.AllowValues = True
        cSelectionObject.AllowValueHelp = True
        cSelectionObject.AllowFavourites = True
        cSelectionObject.AllowHistory = True
        cSelectionObject.AllowSettings = True
        cSelectionObject.AllowVariables = True
        cSelectionObject.AllowRestrictions = True
        cSelectionObject.AllowExcludeOption = True
        ' The three multiplicities are independent; GetDefaultContext overloads that take a
        ' hierarchy overwrite all three afterwards.
        cSelectionObject.DisplayType = SELTDisplayType.Default
        cSelectionObject.HierMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.RangeMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.ValueMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.ReadMode = SELTReadMode.MasterData
        ' This is the only caller-specific builder that turns concatenated values off; all four
        ' others set UseConcatenatedValue to True.
        cSelectionObject.UseConcatenatedValue = False

        ' The constructor only stores the selection object; ValueSource, SelectorType and the
        ' flags are set after it, and Selections stays Nothing until GetDefaultContext assigns it.
        Dim cContext As New SelContext(cSelectionObject)
        cContext.ValueSource = cMetadata
        cContext.SelectorType = SELTSelectorType.Advanced
        cContext.ExecutionMode = SELTExecutionMode.DesignTime
        cContext.AllowExpandCollapse = False

        Return cContext

    End Function 'GetQueryDesignerContext

    ''' <summary>
    ''' Simple runtime setup: only values and value help are offered, ranges and hierarchies are
    ''' disabled (None), and several values may be picked. ReadMode and AllowExcludeOption are not
    ''' touched, so they keep whatever SelInfoObject gives them by default.
    ''' </summary>
    Private Shared Function GetStructureMemberContext(ByVal iSelectionObjectName As String) As SelContext

        Dim cMetadata As New SelGetMetaData(New SelRfcInterface)

        Dim cSelectionObject As ISelInfoObject = New SelInfoObject(iSelectionObjectName)
        cSelectionObject.AllowValues = True
        cSelectionObject.AllowValueHelp = True
        cSelectionObject.AllowSettings = False
        cSelectionObject.AllowVariables = False
        cSelectionObject.AllowRestrictions = False
        cSelectionObject.AllowFavourites = False
        cSelectionObject.AllowHistory = False
        cSelectionObject.DisplayType = SELTDisplayType.Default
        cSelectionObject.HierMultiplicity = SELTMultiplicity.None
        cSelectionObject.RangeMultiplicity = SELTMultiplicity.None
        cSelectionObject.ValueMultiplicity = SELTMultiplicity.Multiple
        ' The long text is replaced by the key figures window title from SELTexts, so the selector
        ' caption does not come from the InfoObject's own text here.
        cSelectionObject.LongText = SELTexts.KeyFiguresWindowTitle
        cSelectionObject.UseConcatenatedValue = True

        Dim cContext As New SelContext(cSelectionObject)
        cContext.ValueSource = cMetadata
        cContext.SelectorType = SELTSelectorType.Simple
        cContext.ExecutionMode = SELTExecutionMode.RunTime
        cContext.AllowExpandCollapse = True

        Return cContext

    End Function 'GetStructureMemberContext

    ''' <summary>
    ''' Value help setup: exactly one value can be chosen, with no ranges or hierarchies, while
    ''' settings, favourites and history stay available. ExecutionMode is never assigned, so the
    ''' context keeps the enum field's default value.
    ''' </summary>
    Private Shared Function GetValueHelpContext(ByVal iSelectionObjectName As String) As SelContext

        Dim cMetadata As New SelGetMetaData(New SelRfcInterface)

        Dim cSelectionObject As ISelInfoObject = New SelInfoObject(iSelectionObjectName)
        cSelectionObject.AllowValues = True
        cSelectionObject.AllowValueHelp = True
        cSelectionObject.AllowSettings = True
        cSelectionObject.AllowVariables = False
        cSelectionObject.AllowRestrictions = False
        cSelectionObject.AllowFavourites = True
        cSelectionObject.AllowHistory = True
        cSelectionObject.UseConcatenatedValue = True
        cSelectionObject.DisplayType = SELTDisplayType.Default
        cSelectionObject.HierMultiplicity = SELTMultiplicity.None
        cSelectionObject.RangeMultiplicity = SELTMultiplicity.None
        cSelectionObject.ValueMultiplicity = SELTMultiplicity.Single

        Dim cContext As New SelContext(cSelectionObject)
        cContext.ValueSource = cMetadata
        cContext.SelectorType = SELTSelectorType.Simple
        cContext.AllowExpandCollapse = False

        Return cContext

    End Function 'GetValueHelpContext

    ''' <summary>
    ''' Variable screen setup: multiple values, ranges and hierarchies, restrictions, history and
    ''' favourites on, settings and variables off, read mode Query. SelectorType is not assigned, so
    ''' it stays at the field default rather than Simple or Advanced.
    ''' </summary>
    Private Shared Function GetVarScreenContext(ByVal iSelectionObjectName As String) As SelContext

        Dim cMetadata As New SelGetMetaData(New SelRfcInterface)

        Dim cSelectionObjects As New SelInfoObjects("Dummy")

        Dim cSelectionObject As ISelInfoObject = New SelInfoObject(iSelectionObjectName)
        cSelectionObject.AllowValues = True
        cSelectionObject.AllowValueHelp = True
        cSelectionObject.AllowSettings = False
        cSelectionObject.AllowVariables = False
        cSelectionObject.AllowRestrictions = True
        cSelectionObject.AllowHistory = True
        cSelectionObject.AllowFavourites = True
        cSelectionObject.DisplayType = SELTDisplayType.Default
        cSelectionObject.HierMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.RangeMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.ValueMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.ReadMode = SELTReadMode.Query
        cSelectionObject.UseConcatenatedValue = True

        Dim cContext As New SelContext(cSelectionObject)
        cContext.SelectionObject = cSelectionObject
        cContext.ValueSource = cMetadata
        cContext.ExecutionMode = SELTExecutionMode.RunTime
        cContext.AllowExpandCollapse = True

        Return cContext

    End Function 'GetVarScreenContext

    'context: Analyzer filter
    Private Shared Function GetAnalyzerContext(ByVal iSelectionObjectName As String) As SelContext

        ' Analyzer filter setup: ranges and values are multiple but hierarchies are disabled, the
        ' exclude option is on, variables are off and values are read in Query mode. SelectorType
        ' is left at its default, as in the variable screen builder.
        Dim cMetadata As New SelGetMetaData(New SelRfcInterface)

        Dim cSelectionObject As ISelInfoObject = New SelInfoObject(iSelectionObjectName)
        cSelectionObject.AllowFavourites = True
        cSelectionObject.AllowHistory = True
        cSelectionObject.AllowValues = True
        cSelectionObject.AllowValueHelp = True
        cSelectionObject.AllowSettings = True
        cSelectionObject.AllowVariables = False
        cSelectionObject.AllowRestrictions = True
        cSelectionObject.AllowExcludeOption = True
        cSelectionObject.DisplayType = SELTDisplayType.Default
        cSelectionObject.HierMultiplicity = SELTMultiplicity.None
        cSelectionObject.RangeMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.ValueMultiplicity = SELTMultiplicity.Multiple
        cSelectionObject.ReadMode = SELTReadMode.Query
        cSelectionObject.UseConcatenatedValue = True

        Dim cContext As New SelContext(cSelectionObject)
        cContext.SelectionObject = cSelectionObject
        cContext.ExecutionMode = SELTExecutionMode.RunTime
        cContext.ValueSource = cMetadata
        cContext.AllowExpandCollapse = True

        Return cContext

    End Function 'GetAnalyzerContext()

    'default contexts for different applications
    Public Shared Function GetDefaultContext(ByVal iCaller As SELTCaller, ByVal iSelectionObjectName As String) As SelContext

        ' The Selections assignment is made only here, after the builder runs, so the three
        ' caller-keyed overloads and GetDefaultContextByExtDate all hand out an empty selection
        ' collection.
        Dim iContext As SelContext

        ' The caller value picks the builder; any SELTCaller member not named below reaches Case
        ' Else and gets the query designer context, so adding a new caller type without a Case
        ' silently yields design-time behaviour.
        Select Case iCaller
            Case SELTCaller.QueryDefinition
                iContext = GetQueryDesignerContext(iSelectionObjectName)
            Case SELTCaller.AnalyzerFilter
                iContext = GetAnalyzerContext(iSelectionObjectName)
            Case SELTCaller.VariableFilter
                iContext = GetVarScreenContext(iSelectionObjectName)
            Case SELTCaller.StructureMemberSelection
                iContext = GetStructureMemberContext(iSelectionObjectName)
            Case SELTCaller.ValueHelpTool
                iContext = GetValueHelpContext(iSelectionObjectName)
            Case Else
                iContext = GetQueryDesignerContext(iSelectionObjectName)
        End Select

        ' A new, empty SelSelectedValues replaces the Nothing left by the builder; the string is
        ' only its debug id.
        iContext.Selections = New SelSelectedValues("dummy")

        Return iContext

    End Function

    ''' <summary>
    ''' Same as the two-argument overload, then records the InfoProvider on the selection object;
    ''' the caller's multiplicities are kept.
    ''' </summary>
    Public Shared Function GetDefaultContext(ByVal iCaller As SELTCaller, ByVal iSelectionObjectName As String, ByVal iInfoProviderName As String) As SelContext

        Dim iContext As SelContext

        iContext = GetDefaultContext(iCaller, iSelectionObjectName)
        iContext.SelectionObject.InfoProviderName = iInfoProviderName

        Return iContext

    End Function

    ''' <summary>
    ''' Hierarchy variant: after the caller's builder runs, the active hierarchy is set and the
    ''' multiplicities are forced to hierarchy Single, values None and ranges None, whatever the
    ''' builder chose. IsHierarchyActive is not set here, unlike the SelVHParameters overload.
    ''' </summary>
    Public Shared Function GetDefaultContext(ByVal iCaller As SELTCaller, ByVal iSelectionObjectName As String, ByVal iInfoProviderName As String, _
                                            ByVal iHierarchyName As String, ByVal iHierarchyVersion As String, _
                                            ByVal iHierarchyDateTo As Date) As SelContext

        Dim iContext As SelContext

        iContext = GetDefaultContext(iCaller, iSelectionObjectName)
        iContext.SelectionObject.InfoProviderName = iInfoProviderName
        ' The Date is turned into text with the fixed pattern year-month-day, four, two and two
        ' digits with hyphens, because SelHierarchy takes the key date as a string.
        iContext.SelectionObject.ActiveHierarchy = New SelHierarchy(iHierarchyName, iHierarchyVersion, iHierarchyDateTo.ToString("yyyy-MM-dd"))
        iContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.None
        iContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.None
        iContext.SelectionObject.HierMultiplicity = SELTMultiplicity.Single

        Return iContext

    End Function

    ''' <summary>
    ''' The query designer's hierarchy context: the hierarchy's key date comes as its external
    ''' text, and the caller's preset multiplicities stay.
    ''' </summary>
    Public Shared Function GetDefaultContextByExtDate(ByVal iCaller As SELTCaller, ByVal iSelectionObjectName As String, ByVal iInfoProviderName As String, _
                                                      ByVal iHierarchyName As String, ByVal iHierarchyVersion As String, ByVal iHierarchyDateTo As String, _
                                                      ByVal iHierarchyDateFrom As String, ByVal iHierarchyChangeable As Boolean, _
                                                      ByVal iTempHierJoinType As String) As SelContext

        ' Builds on the three-argument overload, so the InfoProvider is set and the caller's
        ' multiplicities stay unchanged; the hierarchy date string is passed to SelHierarchy
        ' exactly as received, without any Date parsing or reformatting.
        Dim iContext As SelContext = GetDefaultContext(iCaller, iSelectionObjectName, iInfoProviderName)
        iContext.SelectionObject.ActiveHierarchy = New SelHierarchy(iHierarchyName, iHierarchyVersion, iHierarchyDateTo)

        Return iContext

    End Function

    ''' <summary>
    ''' Builds a context around a selection object the caller already configured, without a caller
    ''' switch. The passed object itself is changed (VHParameters, InfoProviderName, ReadMode).
    ''' SelectorType, ExecutionMode and Selections are left at their defaults, so Selections is
    ''' Nothing here, unlike the other overloads.
    ''' </summary>
    Public Shared Function GetDefaultContext(ByVal cSelectionObject As ISelInfoObject, ByVal iSelVHParams As SelVHParameters, ByVal iActiveHierarchyName As String, _
                                            ByVal iActiveHierarchyVersion As String, ByVal iActiveHierarchyDateTo As Date) As SelContext

        Dim cMetadata As New SelGetMetaData(New SelRfcInterface)

        cSelectionObject.VHParameters = iSelVHParams
        ' iSelVHParams must not be Nothing, since its VHParameters structure is read for the
        ' InfoProvider and the read mode.
        cSelectionObject.InfoProviderName = iSelVHParams.VHParameters.INFOPROV
        ' The backend's F4_MODE code is mapped to a SELTReadMode by SELConvert.ToReadMode,
        ' overriding any read mode already on the object.
        cSelectionObject.ReadMode = SELConvert.ToReadMode(iSelVHParams.VHParameters.F4_MODE)

        Dim cContext As New SelContext(cSelectionObject)
        cContext.ValueSource = cMetadata
        cContext.AllowExpandCollapse = True

        ' AndAlso stops before Trim when the name is Nothing. A name of only spaces trims to
        ' length 0, so no hierarchy is activated and the selection object keeps its own
        ' multiplicities.
        If (Not iActiveHierarchyName Is Nothing AndAlso Trim(iActiveHierarchyName).Length > 0) Then
            cContext.SelectionObject.ActiveHierarchy = New SelHierarchy(iActiveHierarchyName, iActiveHierarchyVersion, iActiveHierarchyDateTo.ToString("yyyy-MM-dd"))
            cContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.None
            cContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.None
            cContext.SelectionObject.HierMultiplicity = SELTMultiplicity.Single
            ' This is the only place in the factory that sets IsHierarchyActive; the other
            ' hierarchy overloads only assign ActiveHierarchy.
            cContext.SelectionObject.IsHierarchyActive = True
        End If

        Return cContext

    End Function

End Class


''' <summary>
''' Context Object for BEx Selector
''' </summary>
''' <remarks></remarks>
''' <history>
''' 13.09.2010: coding
''' </history>

Public Class SelContext
    Implements ISelContext


    ''' <summary>
    ''' Friend, so only code in this assembly can create contexts, in practice through
    ''' SELContextFactory. Every property other than SelectionObject starts at its type default
    ''' until it is set.
    ''' </summary>
    Friend Sub New(ByVal iSelectionObject As ISelInfoObject)
        pSelectionObject = iSelectionObject
    End Sub

    Private pSelectionObject As ISelInfoObject
    ''' <summary>
    ''' GetDefaultContext overloads write hierarchy and InfoProvider settings through this property
    ''' after construction, so they change the same object that was passed to the constructor.
    ''' </summary>
    Public Property SelectionObject() As ISelInfoObject Implements ISelContext.SelectionObject
        Get
            Return pSelectionObject
        End Get
        Set(ByVal value As ISelInfoObject)
            pSelectionObject = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until assigned; the caller-keyed factory overloads assign an empty
    ''' SelSelectedValues.
    ''' </summary>
    Private pSelections As ISelFullSelectedValues
    Public Property Selections() As ISelFullSelectedValues Implements ISelContext.Selections
        Get
            Return pSelections
        End Get
        Set(ByVal value As ISelFullSelectedValues)
            pSelections = value
        End Set
    End Property

    ''' <summary>
    ''' The backend access object; every factory method assigns a new SelGetMetaData here.
    ''' </summary>
    Private pValueSource As ISelGetMetaData
    Public Property ValueSource() As ISelGetMetaData Implements ISelContext.ValueSource
        Get
            Return pValueSource
        End Get
        Set(ByVal value As ISelGetMetaData)
            pValueSource = value
        End Set
    End Property

    ''' <summary>
    ''' No factory method assigns DisplayFormat, so contexts from the factory report the enum's
    ''' default presentation.
    ''' </summary>
    Private pDisplayFormat As SELTPresentation
    Public Property DisplayFormat() As SELTPresentation Implements ISelContext.DisplayFormat
        Get
            Return pDisplayFormat
        End Get
        Set(ByVal value As SELTPresentation)
            pDisplayFormat = value
        End Set
    End Property

    Private pSelectorType As SELTSelectorType
    Public Property SelectorType() As SELTSelectorType Implements ISelContext.SelectorType
        Get
            Return pSelectorType
        End Get
        Set(ByVal value As SELTSelectorType)
            pSelectorType = value
        End Set
    End Property

    Private pSessionHandle As Integer

    Private pAllowExpandCollapse As Boolean
    ''' <summary>
    ''' Auto-implemented and never set by the factory, so it is False unless a caller assigns it.
    ''' </summary>
    Public Property AllowContainsPattern As Boolean Implements ISelContext.AllowContainsPattern

    ''' <summary>
    ''' Factory values: False for query designer and value help, True for the other callers and for
    ''' the SelVHParameters overload.
    ''' </summary>
    Public Property AllowExpandCollapse() As Boolean Implements ISelContext.AllowExpandCollapse
        Get
            Return pAllowExpandCollapse
        End Get
        Set(ByVal value As Boolean)
            pAllowExpandCollapse = value
        End Set
    End Property

    Private pExecutionMode As SELTExecutionMode
    Public Property ExecutionMode() As SELTExecutionMode Implements ISelContext.ExecutionMode
        Get
            Return pExecutionMode
        End Get
        Set(ByVal value As SELTExecutionMode)
            pExecutionMode = value
        End Set
    End Property

End Class

''' <summary>
''' Collection of SelAttributes - provides generic collection helper functions
''' </summary>
''' <remarks></remarks>
''' <history>
''' 13.09.2010: coding
''' </history>

Partial Friend Class SelAttributes
    Inherits SelCollectionBase
    Implements ISelAttributes

#Region "Public Methods and Properties"

    ''' <summary>
    ''' The optional id is only forwarded to SelCollectionBase for debugging; an empty string is the
    ''' default.
    ''' </summary>
    Sub New(Optional ByVal iDebugId As String = "")
        MyBase.New(iDebugId)
    End Sub

    ''' <summary>
    ''' Shadows hides the base Add so callers of this class can only pass a SelAttribute; the base
    ''' collection does the actual storage and returns its position.
    ''' </summary>
    Public Shadows Function Add(ByVal iValue As SelAttribute) As Integer
        Return MyBase.Add(iValue)
    End Function

    Public Shadows Sub Remove(ByVal iValue As SelAttribute)
        MyBase.Remove(iValue)
    End Sub

    ''' <summary>
    ''' Overloads rather than Shadows keeps the base Contains overloads visible, which the
    ''' string-keyed interface Contains below relies on.
    ''' </summary>
    Public Overloads Function Contains(ByVal iValue As SelAttribute) As Boolean
        Return MyBase.Contains(iValue)
    End Function

    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelAttribute)
        MyBase.Insert(iIndex, iValue)
    End Sub

    ''' <summary>
    ''' Returns the base entry at that index as a SelAttribute; the setter stores the given
    ''' attribute at that index.
    ''' </summary>
    Default Public Shadows Property Item(ByVal iIndex As Integer) As SelAttribute
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As SelAttribute)
            MyBase.Item(iIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Lookup by key goes to the base collection's key index, so keys follow whatever the base uses
    ''' for entries.
    ''' </summary>
    Default Public Shadows Property Item(ByVal iKey As String) As SelAttribute
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As SelAttribute)
            MyBase.Item(iKey) = Value
        End Set
    End Property

    ''' <summary>
    ''' A read-only property rather than a method, returning the base collection's index for the
    ''' given attribute.
    ''' </summary>
    Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelAttribute) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
    End Property

#End Region

#Region "ISelAttributes implementation"

    ''' <summary>
    ''' Explicit interface member: interface callers see ISelAttribute, while the setter casts to
    ''' SelAttribute, so assigning any other ISelAttribute implementation throws
    ''' InvalidCastException.
    ''' </summary>
    Private Shadows Property ISelAttributes_Item(ByVal iIndex As Integer) As ISelAttribute Implements ISelAttributes.Item
        Get
            Return Item(iIndex)
        End Get
        Set(ByVal Value As ISelAttribute)
            Item(iIndex) = CType(Value, SelAttribute)
        End Set
    End Property

    ''' <summary>
    ''' Calls the inherited Contains(String) overload, which stays visible because the typed
    ''' Contains above is declared with Overloads.
    ''' </summary>
    Private Shadows Function ISelAttributes_Contains(ByVal iKey As String) As Boolean Implements ISelAttributes.Contains
        Return Contains(iKey)
    End Function

    ''' <summary>
    ''' Bypasses the shadowed Item and goes straight to the base key indexer; the setter has the
    ''' same SelAttribute cast rule as the index indexer.
    ''' </summary>
    Private Shadows Property ISelAttributes_Item(ByVal iKey As String) As ISelAttribute Implements ISelAttributes.Item
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As ISelAttribute)
            MyBase.Item(iKey) = CType(Value, SelAttribute)
        End Set
    End Property

    ''' <summary>
    ''' Routes to the typed Insert, which takes a SelAttribute, so the argument must be a
    ''' SelAttribute at run time or the implicit conversion fails.
    ''' </summary>
    Public Sub Insert1(ByVal iIndex As Integer, ByVal iValue As ISelAttribute) Implements ISelAttributes.Insert
        Insert(iIndex, iValue)
    End Sub

    ''' <summary>
    ''' Like Insert1, goes through the typed Remove, so only SelAttribute instances can be passed
    ''' without a conversion failure.
    ''' </summary>
    Public Sub Remove1(ByVal iValue As ISelAttribute) Implements ISelAttributes.Remove
        Remove(iValue)
    End Sub

    ''' <summary>
    ''' Clear is shadowed so it can implement ISelAttributes.Clear while still emptying the base
    ''' collection.
    ''' </summary>
    Public Shadows Sub Clear() Implements ISelAttributes.Clear
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' Exposes the base count through the interface.
    ''' </summary>
    Public ReadOnly Shadows Property Count() As Integer Implements ISelAttributes.Count
        Get
            Return MyBase.Count
        End Get
    End Property

#End Region

End Class

''' <summary>
'''  HierDetailMap structure
''' </summary>
''' <remarks></remarks>
''' <history>
''' 10.09.2010: coding
''' </history>
Public Structure BExSelectorDeSer_HierDetail
    ''' <summary>
    ''' Hierarchy header fields; all are strings except STARTLEVEL, so a non-numeric value for that
    ''' element fails XML deserialization.
    ''' </summary>
    Public HIESID As String
    Public SVER As String
    Public HIEID As String
    Public HIENM As String
    Public HIETYPE As String
    Public VERSION As String
    Public DATETO As String
    Public DATEFROM As String
    Public LOGSYS As String
    Public HIENDTFL As String
    Public TXTLG As String
    Public STARTLEVEL As Integer
End Structure

''' <summary>
'''  HierNodeDetailMap structure
''' </summary>
''' <remarks></remarks>
''' <history>
''' 10.09.2010: coding
''' </history>
Public Structure BExSelectorDeSer_HierNodeDetail
    ''' <summary>
    ''' Node detail row: RELATKEY links a node to another NODEKEY, and IS_NODE is kept as a raw
    ''' string flag rather than a Boolean.
    ''' </summary>
    Public NODEKEY As String
    Public RELATKEY As String
    Public CHAVL As String
    Public CHAVL_EXT As String
    Public TXTLG As String
    Public NIOBJNM As String
    Public NTYPEID As String
    Public IS_NODE As String
End Structure

''' <summary>
'''  RfcMetaDataMap structure
''' </summary>
''' <remarks></remarks>
''' <history>
''' 10.09.2010: coding
''' </history>
Public Structure BExSelectorDeSer_MetaData
    ''' <summary>
    ''' Fields without an XmlElement attribute map to XML elements of the same name; the attributed
    ''' ones below take readable field names but keep the element names given in the attribute.
    ''' </summary>
    Public IOBJNM As String
    Public IOBJ_TEXT As String
    Public ROLE As String
    Public IS_TIME_DEP As String
    Public IS_COMPOUND As String
    ''' <summary>
    ''' The four format fields share one structure type, so internal, external and their NC variants
    ''' are all read with the same layout.
    ''' </summary>
    <Xml.Serialization.XmlElement("SX_INT_FORMAT")> _
    Public InternalFormat As BExSelectorDeSer_SupportedFormat
    <Xml.Serialization.XmlElement("SX_EXT_FORMAT")> _
    Public ExternalFormat As BExSelectorDeSer_SupportedFormat
    <Xml.Serialization.XmlElement("SX_INT_NC_FORMAT")> _
    Public InternalNCFormat As BExSelectorDeSer_SupportedFormat
    <Xml.Serialization.XmlElement("SX_EXT_NC_FORMAT")> _
    Public ExternalNCFormat As BExSelectorDeSer_SupportedFormat
    Public TXT_LANGU_DEP As String
    Public TXT_TIME_DEP As String
    ''' <summary>
    ''' The short, medium and long text flags also use the supported-format layout, not a plain
    ''' string.
    ''' </summary>
    <Xml.Serialization.XmlElement("SX_TXTSH_EXISTS")> _
    Public ShortText As BExSelectorDeSer_SupportedFormat
    <Xml.Serialization.XmlElement("SX_TXTMD_EXISTS")> _
    Public MediumText As BExSelectorDeSer_SupportedFormat
    <Xml.Serialization.XmlElement("SX_TXTLG_EXISTS")> _
    Public LongText As BExSelectorDeSer_SupportedFormat
    Public CONV_EXISTS As String
    Public VALUEHELP_ALLOWED As String
    Public SUPPORTS_TREX As String
    Public AUTHORIZED As String
End Structure

''' <summary>
'''  RfcMetaDataMap structure
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: coding
''' </history>
Public Structure BExSelectorDeSer_OtherMetaData
    ''' <summary>
    ''' Flat structure of string fields; every field maps to an XML element of the same name.
    ''' </summary>
    Public INFOPROV As String
    Public IOBJNM As String
    Public IOBJTP As String
    Public CHABASNM As String
    Public CMPSTA As String
    Public ATTRIBFL As String
    Public HIETABFL As String
    Public HIEVERFL As String
    Public HIETJOINFL As String
    Public HIENMTFL As String
    Public HIENDTFL As String
    Public LOWERCASE As String
    Public DATATP As String
    Public CHACONST As String
End Structure

''' <summary>
'''  SupportedReadModesMap structure
''' </summary>
''' <remarks></remarks>
''' <history>
''' 10.09.2010: coding
''' </history>
Public Structure BExSelectorDeSer_ReadMode
    ''' <summary>
    ''' One read mode entry: the mode code paired with its display text.
    ''' </summary>
    Public READ_MODE As String
    Public TEXT As String
End Structure

''' <summary>
'''  SupportFormatMap structure
''' </summary>
''' <remarks></remarks>
''' <history>
''' 10.09.2010: coding
''' </history>
Public Structure BExSelectorDeSer_SupportedFormat
    ''' <summary>
    ''' XmlArray and XmlArrayItem make the serializer read the list from a T_SUPPORTED_SELOPTS
    ''' element that holds one RALDB_OPTI child element per string; an absent list element leaves
    ''' the array Nothing.
    ''' </summary>
    <Xml.Serialization.XmlArray("T_SUPPORTED_SELOPTS"), Xml.Serialization.XmlArrayItem("RALDB_OPTI")> _
    Public SupportedSelOpts() As String
    ''' <summary>
    ''' The three SUPPORTS flags remain raw strings; any conversion to Boolean happens elsewhere.
    ''' </summary>
    Public SUPPORTS_SORTING As String
    Public SUPPORTS_RETURN As String
    Public SUPPORTS_SELECTION As String
End Structure
