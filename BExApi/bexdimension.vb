' Wraps one deserialized dimension record (BExDeSer_Dim) of a request. Read-only properties
' translate its single-letter and digit code fields into enums. CreateFromDeSer fills the child
' collections for attributes, filters, members, hierarchies, node types and characteristic members
' from the deserialized arrays. The owning BExRequest supplies the list format, handle and data
' provider. The navigation methods (Expand, Sort, SetPresentation, SetHierarchy and the like) do
' not change local state: each one that does not exit early builds a BExParameter with a CMD name,
' the InfoObject and the data provider and workbook names, and passes it to the application's
' Process after calling ThrowServerStateNeeded. GetMemberList instead makes a direct backend call
' and parses the XML reply into a DataTable of the nested CharacteristicValue type.
Option Strict On
''' <summary>
''' The three GUID constants below are the COM class, interface and events identities that the
''' ComClass attribute exposes; COM clients bind to these values, so they must not change.
''' </summary>
<ComClass(BExDimension.ClassId, BExDimension.InterfaceId, BExDimension.EventsId)> Public Class BExDimension

    Public Const ClassId As String = "6E2749F8-FE26-4852-A35B-EE61914F633F"
    Public Const InterfaceId As String = "8A24F960-7C04-4C14-BFA7-5FC18354E716"
    Public Const EventsId As String = "20D19DC3-9EEC-4C6D-81D6-E2DB50AF7AB5"

#Region "Members"
    ''' <summary>
    ''' The dimension has no direct presentation (structures / nv)
    ''' </summary>
    Public Const cChaprIni As String = " "
    ''' <summary>
    ''' These are values of the IOBJPRSNT field that Presentation reads: 2 maps to Key, 0 to KeyText
    ''' and 3 to TextKey.
    ''' </summary>
    Public Const cChaprKey As String = "2"
    Public Const cChaprKeyText As String = "0"
    Public Const cChaprTextKey As String = "3"
    ''' <summary>
    ''' Axis letters stored in the AXIS field and sent as the AXIS parameter by Expand: X is the
    ''' columns axis and Y the rows axis.
    ''' </summary>
    Private Const cAxisX As String = "X"
    Private Const cAxisY As String = "Y"
    Private Const cAxisS As String = "S"
    ''' <summary>
    ''' The constructor creates each child collection empty, with this dimension as owner, and
    ''' CreateFromDeSer fills them; for structures, CreateFromDeSer also replaces
    ''' pCharacteristicMembers.
    ''' </summary>
    Private pAtrs As BExAttributes
    Private pCharacteristicMembers As BExCharacteristicMembers
    ''' <summary>
    ''' Deserialized record behind almost every property; it stays Nothing until CreateFromDeSer
    ''' runs.
    ''' </summary>
    Private pDim As BExDeSer_Dim
    Private pFilters As BExFilters
    Private pHierarchies As BExHierarchies
    Private pMembers As BExMembers
    Private pNodeTypes As BExNodeTypes
    Private pRequest As BExRequest
#End Region


#Region "Enums"
    ''' <summary>
    ''' The aliases at the end share the number of the member they equal, so KeyAndText and
    ''' KEY_TEXT, for example, behave exactly like KeyText in every Select Case of this class.
    ''' </summary>
    Public Enum BExDimensionPresentation
        Text
        Key
        TextKey
        KeyText
        LongText
        MiddleText
        None
        ShortText
        TextAndKeyShort
        TextAndKeyMiddle
        TextAndKeyLong
        KeyAndTextshort
        KeyAndTextMiddle
        KeyAndTextLong
        KeyAndMasterDataAttributes
        MasterDataAttributes
        MasterDataAttributesAndKey
        MasterDataAttributesAndText
        MasterDataAttributesText
        TextAndKeyAndMasterDataAttributes
        TextAndMasterDataAttributes
        TruncatedText
        Undefined
        KEY_TEXT = KeyText
        KeyAndText = KeyText
        TEXT_KEY = TextKey
        TextAndKey = TextKey
    End Enum
    ''' <summary>
    ''' DimensionReadMode turns these into the READ_MODE letters D, M and Q for GetMemberList;
    ''' aliases such as Fact or Master reuse the same numbers and so send the same letter.
    ''' </summary>
    Public Enum BExDimensionReadMode
        PostedValue
        DimensionTable
        MasterdataTable
        Display = DimensionTable
        Fact = PostedValue
        Master = MasterdataTable
        PostedData = PostedValue
        PostedValues = PostedValue
    End Enum
    ''' <summary>
    ''' TextType returns, and PossibleTextTypes offers, only Default, Long, Middle and Short; the
    ''' other members are accepted by CharacteristicValue but get no special text choice there.
    ''' </summary>
    Public Enum BExDimensionTextType
        [Short]
        Middle
        [Long]
        [Default]
        Key
        KeyFirst
        KeyLast
        TECHNICAL_NAME
        Text
        DefaultText = [Default]
        LONG_TEXT = [Long]
        LongText = [Long]
        MIDDLE_TEXT = Middle
        MiddleText = Middle
        SHORT_TEXT = [Short]
        ShortText = [Short]
    End Enum
    ''' <summary>
    ''' Sort and SortType map Hierarchy, Key, Text, Selection and Keyfigure to the letters H, K, T,
    ''' S and W; SORT_DISPLAY has no letter, so Sort sends nothing for it.
    ''' </summary>
    Public Enum BExSortType
        Hierarchy
        Key
        Selection
        Text
        Keyfigure
        SORT_DISPLAY
        KeyOnly = Key
        SortKey = Key
        SortText = Text
        TextOnly = Text
    End Enum
    ''' <summary>
    ''' XAXIS equals Columns, YAXIS equals Rows, and Free, FREECHARACTERISTICS, FREE_CHARS and
    ''' biw_Filter all equal Slicer, so CrossAxis is the only value that Expand turns away.
    ''' </summary>
    Public Enum BExAxis
        Rows
        Columns
        Slicer
        CrossAxis
        RowsAxis = Rows
        YAXIS = Rows
        ColumnsAxis = Columns
        XAXIS = Columns
        SlicerAxis = Slicer
        Free = Slicer
        FREECHARACTERISTICS = Slicer
        FREE_CHARS = Slicer
        biw_Filter = Slicer
    End Enum
    ''' <summary>
    ''' ActiveSelection maps the stored code 1 to Single, X to Multiple, and a blank or empty code
    ''' to None.
    ''' </summary>
    Public Enum BExActiveSelection
        None
        [Single]
        Multiple
    End Enum
    Public Enum BExHierarchyState
        Active
        Inactive
    End Enum
    Public Enum BExSortDirection
        Ascending
        Descending
        ABC = Ascending
        ASC = Ascending
        BExAscending = Ascending
        BExDescending = Descending
        CBA = Descending
    End Enum
    ''' <summary>
    ''' Shared by Summation and SuppressResults, both of which read the NOSUMS codes U (Always) and
    ''' C (Conditional), and by SetResultSuppression when it sends a new setting.
    ''' </summary>
    Public Enum BExSuppressResult
        Never
        Conditional
        Always
    End Enum
#End Region


#Region "Properties"
    Public ReadOnly Property ActiveCondition() As String
        Get
            Return pDim.ACTIVE_CONDITION
        End Get
    End Property
    Public ReadOnly Property ActiveSelection() As BExActiveSelection
        Get
            ' Codes are compared exactly. Any other value is reported through RaiseXMessage and
            ' then Nothing is returned, which for this enum is its zero value, None.
            Dim SELECTION As String = pDim.ACTIVE_SELECTION
            Select Case SELECTION
                Case "1"
                    Return BExActiveSelection.Single
                Case "X"
                    Return BExActiveSelection.Multiple
                Case " ", ""
                    Return BExActiveSelection.None
            End Select
            BExXMessage.RaiseXMessage(New Exception("BExDimesnion.ActiveSelection: Invalid ActiveSelection"))
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property AggregationAllowed() As Boolean
        Get
            ' A flat list format takes precedence over everything else: aggregation is refused
            ' whatever the dimension type.
            If Request.Properties.ListFormat = BExProperties.BExListFormat.Flat Then
                Return False
            End If
            If Not IsStructure Then
                Return True
            End If
            ' a structure can contain one char member for aggregation
            Dim iVisibleCounter As Integer
            Dim iMember As BExMember
            For Each iMember In Members
                If iMember.Visiblity = BExMember.BExVisibility.Visible Then
                    iVisibleCounter += 1
                End If
            Next
            ' Zero or one visible member in a structure allows aggregation.
            If iVisibleCounter < 2 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Attributes() As BExAttributes
        Get
            Return pAtrs
        End Get
    End Property
    Public ReadOnly Property Axis() As BExAxis
        Get
            ' Only X and Y are recognised; every other value, including S or an empty code, falls
            ' through to Slicer without raising a message.
            Dim AxisValue As String = pDim.AXIS
            Select Case AxisValue
                Case cAxisX
                    Return BExAxis.Columns
                Case cAxisY
                    Return BExAxis.Rows
            End Select
            Return BExAxis.Slicer
        End Get
    End Property
    Public ReadOnly Property CharacteristicMembers() As BExCharacteristicMembers
        Get
            Return pCharacteristicMembers
        End Get
    End Property
    Public ReadOnly Property ContainsKeyfigure() As Boolean
        Get
            ' Exact match on X; any other value yields False.
            If pDim.CONTAINS_KYF = "X" Then
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property CurrentHierarchy() As BExHierarchy
        Get
            Dim Hierarchy As BExHierarchy
            ' A hierarchy matches on name and version, plus either the same DateTo or, when the
            ' dimension's own date is the all-zeros string, any date. The first match in
            ' collection order wins, and Nothing is returned when none matches.
            For Each Hierarchy In pHierarchies
                If Hierarchy.Name = HierarchyName And Hierarchy.DateTo = HierarchyDate And Hierarchy.Version = HierarchyVersion Then
                    Return Hierarchy
                End If
                If Hierarchy.Name = HierarchyName And HierarchyDate = "00000000" And Hierarchy.Version = HierarchyVersion Then
                    Return Hierarchy
                End If
            Next
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Filters() As BExFilters
        Get
            Return pFilters
        End Get
    End Property
    Public ReadOnly Property GetSortedMembers() As SortedList
        Get
            ' Keyed by Position, so the SortedList enumerates members in ascending position.
            ' SortedList.Add throws ArgumentException if two members share a position.
            Dim Sorted As New SortedList
            Dim Member As BExMember
            For Each Member In pMembers
                Sorted.Add(Member.Position, Member)
            Next
            Return Sorted
        End Get
    End Property
    Public ReadOnly Property GISAttribute() As String
        Get
            Return pDim.GISATTRINM
        End Get
    End Property
    Public ReadOnly Property GISType() As String
        Get
            Return pDim.GISTP
        End Get
    End Property
    Public ReadOnly Property Hierarchies() As BExHierarchies
        Get
            Return pHierarchies
        End Get
    End Property
    Public ReadOnly Property HierarchyActive() As Boolean
        Get
            ' Only X and empty are accepted; any other code is reported, and the property then
            ' returns False.
            Dim ActiveValue As String = pDim.HRY_ACTIVE
            Select Case ActiveValue
                Case ""
                    Return False
                Case "X"
                    Return True
            End Select
            BExXMessage.RaiseXMessage(New Exception("Invalid Hierarchy active"))
            Return False
        End Get
    End Property
    Public ReadOnly Property HierarchyDate() As String
        Get
            Return pDim.DATETO
        End Get
    End Property
    Public ReadOnly Property HierarchyVersion() As String
        Get
            Return pDim.VERSION
        End Get
    End Property
    Public ReadOnly Property HierarchyName() As String
        Get
            Return pDim.HIENM
        End Get
    End Property
    Public ReadOnly Property InfoObject() As String
        Get
            Return pDim.IOBJNM
        End Get
    End Property
    Public ReadOnly Property IsStructure() As Boolean
        Get
            ' IsStructure is consulted by AggregationAllowed, Presentation, CreateFromDeSer,
            ' GetFilterText and GetMemberList, so an unexpected code here raises a message in each
            ' of them.
            Dim StructureValue As String = pDim.IS_STRUCTURE
            Select Case StructureValue
                Case "X"
                    Return True
                Case ""
                    Return False
            End Select
            BExXMessage.RaiseXMessage(New Exception("Invalid IsStructure"))
            Return False
        End Get
    End Property
    Public ReadOnly Property TLevelText(ByVal iIndex As Integer) As String
        Get
            Try
                ' The TLevels array is indexed relative to MINTLEVEL with an extra offset of one:
                ' with MINTLEVEL 2, iIndex 5 reads element 2. An index outside the array is traced
                ' together with the dimension text, and an empty string is returned instead of an
                ' exception.
                Return CType(pDim.TLevels.GetValue(iIndex - pDim.MINTLEVEL - 1), BExDeSer_TLevel).TXTSH
            Catch ex As IndexOutOfRangeException
                Trace.WriteLine("BExDimension.TlevelText: " & CStr(iIndex) & " " & Text)
                Trace.Flush()
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property MaxTLevel() As Integer
        Get
            Return pDim.MAXTLEVEL
        End Get
    End Property
    Public ReadOnly Property Members() As BExMembers
        Get
            Return pMembers
        End Get
    End Property
    Public ReadOnly Property MinTLevel() As Integer
        Get
            Return pDim.MINTLEVEL
        End Get
    End Property
    Public ReadOnly Property NodeTypes() As BExNodeTypes
        Get
            Return pNodeTypes
        End Get
    End Property
    Public ReadOnly Property Posit() As Integer
        Get
            ' CInt converts the stored POSIT string; a non-numeric value throws
            ' InvalidCastException.
            Return CInt(pDim.POSIT)
        End Get
    End Property
    Public ReadOnly Property PossiblePresentations() As IEnumerable
        Get
            ' A fixed list of the five presentations that PresentationText covers, independent of
            ' this dimension's data.
            Dim Presentations As New ArrayList
            Presentations.Add(BExDimensionPresentation.None)
            Presentations.Add(BExDimensionPresentation.Key)
            Presentations.Add(BExDimensionPresentation.KeyText)
            Presentations.Add(BExDimensionPresentation.TextKey)
            Presentations.Add(BExDimensionPresentation.Text)
            Return Presentations
        End Get
    End Property
    Public ReadOnly Property PossibleTextTypes() As IEnumerable
        Get
            ' A fixed list of the four text types that PresentationTextType covers.
            Dim TextTypes As New ArrayList
            TextTypes.Add(BExDimensionTextType.Default)
            TextTypes.Add(BExDimensionTextType.Long)
            TextTypes.Add(BExDimensionTextType.Middle)
            TextTypes.Add(BExDimensionTextType.Short)
            Return TextTypes
        End Get
    End Property
    Public ReadOnly Property PossibleSortTypes() As IEnumerable
        Get
            Dim SortTypes As New ArrayList
            SortTypes.Add(BExSortType.Key)
            SortTypes.Add(BExSortType.Text)
            ' Hierarchy sorting is offered only when a hierarchy name is set. The list order is
            ' Key, Text, optional Hierarchy, Selection, Keyfigure.
            If HierarchyName <> String.Empty Then
                SortTypes.Add(BExSortType.Hierarchy)
            End If
            SortTypes.Add(BExSortType.Selection)
            SortTypes.Add(BExSortType.Keyfigure)
            Return SortTypes
        End Get
    End Property
    Public ReadOnly Property Presentation() As BExDimensionPresentation
        Get
            ' Each IOBJPRSNT code folds several text lengths into one presentation, and TextType
            ' reads the same field to get the length. Code C therefore gives TextKey here and
            ' Middle there, and code 4 gives Text here and Long there.
            Dim PresentationValue As String = pDim.IOBJPRSNT
            Select Case PresentationValue
                Case "6"
                    Return BExDimensionPresentation.None
                Case "0"
                    Return BExDimensionPresentation.KeyText
                Case "1"
                    Return BExDimensionPresentation.Text
                Case "2"
                    Return BExDimensionPresentation.Key
                Case "3"
                    Return BExDimensionPresentation.TextKey
                Case "4"
                    Return BExDimensionPresentation.Text
                Case "5"
                    Return BExDimensionPresentation.Text
                Case "7"
                    Return BExDimensionPresentation.Text
                Case "B"
                    Return BExDimensionPresentation.TextKey
                Case "C"
                    Return BExDimensionPresentation.TextKey
                Case "D"
                    Return BExDimensionPresentation.TextKey
                Case "E"
                    Return BExDimensionPresentation.KeyText
                Case "F"
                    Return BExDimensionPresentation.KeyText
                Case "G"
                    Return BExDimensionPresentation.KeyText
                ' An empty code is accepted only for structures, which are shown as Text; for
                ' other dimensions it is reported like an unknown code.
                Case ""
                    If IsStructure Then
                        Return BExDimensionPresentation.Text
                    Else
                        BExXMessage.RaiseXMessage(New Exception("Invalid Presentation"))
                    End If
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid Presentation"))
            End Select
            ' Reached only after a reported error. Nothing here is the enum's zero value, Text.
            Return Nothing
        End Get
    End Property
    Public Shared ReadOnly Property PresentationText(ByVal iPresentation As BExDimensionPresentation) As String
        Get
            ' Display text for the five presentations listed in PossiblePresentations; the other
            ' values have no case here.
            Select Case iPresentation
                Case BExDimensionPresentation.Key
                    Return BExAPITexts.Key
                Case BExDimensionPresentation.KeyText
                    Return BExAPITexts.KeyAndText
                Case BExDimensionPresentation.None
                    Return BExAPITexts.None
                Case BExDimensionPresentation.Text
                    Return BExAPITexts.Text
                Case BExDimensionPresentation.TextKey
                    Return BExAPITexts.TextAndKey
            End Select
        End Get
    End Property
    Public ReadOnly Property PresentationText() As String
        Get
            ' This goes through Presentation first, so the invalid-code messages of Presentation
            ' also arise here.
            Return PresentationText(Presentation)
        End Get
    End Property
    Public Shared ReadOnly Property PresentationTextType(ByVal iTextType As BExDimensionTextType) As String
        Get
            ' Display text for the four text types listed in PossibleTextTypes.
            Select Case iTextType
                Case BExDimensionTextType.Default
                    Return BExAPITexts.Default
                Case BExDimensionTextType.Long
                    Return BExAPITexts.LongText
                Case BExDimensionTextType.Middle
                    Return BExAPITexts.MiddleText
                Case BExDimensionTextType.Short
                    Return BExAPITexts.ShortText
            End Select
        End Get
    End Property
    Public ReadOnly Property PresentationTextType() As String
        Get
            ' This goes through TextType, which never raises a message, so any stored code yields
            ' one of the four texts.
            Return PresentationTextType(TextType)
        End Get
    End Property
    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property
    Public ReadOnly Property SortDirection() As BExSortDirection
        Get
            Dim Direction As String = pDim.S_DIR
            ' Only A and D are recognised; anything else is reported through RaiseXMessage.
            Select Case Direction
                Case "A"
                    Return BExSortDirection.Ascending
                Case "D"
                    Return BExSortDirection.Descending
            End Select

            BExXMessage.RaiseXMessage(New Exception("SortDirection"))
        End Get
    End Property
    Public ReadOnly Property SortObject() As String
        Get
            Return pDim.S_OBJ
        End Get
    End Property
    Public ReadOnly Property SortType() As BExSortType
        Get
            Dim Type As String = pDim.S_TYP
            ' S and F both read back as Selection, while Sort always writes S for Selection.
            Select Case Type
                Case "K"
                    Return BExSortType.Key
                Case "T"
                    Return BExSortType.Text
                Case "S", "F"
                    Return BExSortType.Selection
                Case "H"
                    Return BExSortType.Hierarchy
                Case "W"
                    Return BExSortType.Keyfigure
            End Select
            BExXMessage.RaiseXMessage(New Exception("Invalid Sort Type"))
        End Get
    End Property
    Public ReadOnly Property StartLevel() As Integer
        Get
            ' CInt converts the stored STRT_LVL string; a non-numeric value throws
            ' InvalidCastException.
            Return CInt(pDim.STRT_LVL)
        End Get
    End Property
    Public ReadOnly Property Sumable() As Boolean
        Get
            ' Only an exact X or an empty code is accepted; any other value is reported.
            Dim SumableValue As String = pDim.SUMABLE
            Select Case SumableValue
                Case ""
                    Return False
                Case "X"
                    Return True
            End Select
            BExXMessage.RaiseXMessage(New Exception("Invalid Summable"))
        End Get
    End Property
    Public ReadOnly Property Summation() As BExSuppressResult
        Get
            ' Unlike SuppressResults, any code other than U or C, including unknown ones, maps to
            ' Never without a message.
            Dim NoSum As String = pDim.NOSUMS
            Select Case NoSum
                Case "U"
                    Return BExSuppressResult.Always
                Case "C"
                    Return BExSuppressResult.Conditional
            End Select
            Return BExSuppressResult.Never
        End Get
    End Property
    Public ReadOnly Property SuppressResults() As BExSuppressResult
        Get
            ' The strict variant of Summation: empty means Never, and any code other than empty, U
            ' or C is reported through RaiseXMessage.
            Dim NoSum As String = pDim.NOSUMS
            Select Case NoSum
                Case ""
                    Return BExSuppressResult.Never
                Case "U"
                    Return BExSuppressResult.Always
                Case "C"
                    Return BExSuppressResult.Conditional
            End Select
            BExXMessage.RaiseXMessage(New Exception("Invalid Result Suppression in BExDimension,SuppressResults"))
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return pDim.IOBJTXT
        End Get
    End Property
    Public ReadOnly Property TextType() As BExDimensionTextType
        Get
            ' Derives only the text length from IOBJPRSNT. Codes 0 to 3 and 6, and any unknown
            ' code, give Default, so this property never raises a message.
            Dim TextTypeValue As String = pDim.IOBJPRSNT
            Select Case TextTypeValue
                Case "6"
                    Return BExDimensionTextType.Default
                Case "0"
                    Return BExDimensionTextType.Default
                Case "1"
                    Return BExDimensionTextType.Default
                Case "2"
                    Return BExDimensionTextType.Default
                Case "3"
                    Return BExDimensionTextType.Default
                Case "4"
                    Return BExDimensionTextType.Long
                Case "G"
                    Return BExDimensionTextType.Long
                Case "D"
                    Return BExDimensionTextType.Long
                Case "5"
                    Return BExDimensionTextType.Middle
                Case "C"
                    Return BExDimensionTextType.Middle
                Case "F"
                    Return BExDimensionTextType.Middle
                Case "E"
                    Return BExDimensionTextType.Short
                Case "B"
                    Return BExDimensionTextType.Short
                Case "7"
                    Return BExDimensionTextType.Short
                Case Else
                    Return BExDimensionTextType.Default
            End Select
        End Get
    End Property

#End Region


#Region "Class - Methods"
    ''' <summary>
    ''' Collapsing is expressed as Expand to the slicer, which sends the COLLAPSE command without an
    ''' AXIS parameter.
    ''' </summary>
    Public Sub Collapse()
        Expand(BExDimension.BExAxis.Slicer)
    End Sub
    ''' <summary>
    ''' Same as Collapse, but passes the parent InfoObject name on as PARENT_IOBJNM when it is not
    ''' empty.
    ''' </summary>
    Public Sub Collapse(ByVal iParentIobjnm As String)
        Expand(BExAxis.Slicer, iParentIobjnm)
    End Sub
#End Region


#Region "New"
    ''' <summary>
    ''' Links the request and creates the empty child collections only. pDim remains Nothing, so
    ''' CreateFromDeSer must be called before any property that reads it.
    ''' </summary>
    Friend Sub New(ByVal iRequest As BExRequest)
        pRequest = iRequest
        pAtrs = New BExAttributes(Me)
        pFilters = New BExFilters(Me)
        pMembers = New BExMembers(Me)
        pHierarchies = New BExHierarchies(Me)
        pNodeTypes = New BExNodeTypes(Me)
        pCharacteristicMembers = New BExCharacteristicMembers(Me)
    End Sub
#End Region


#Region "Methods"
    ''' <summary>
    ''' Stores the dimension record and fills each child collection. The filter and member
    ''' collections both receive the condition and fact arrays together with this dimension's
    ''' InfoObject name, and the hierarchies are built from the HRYS field of the record itself.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iDim As BExDeSer_Dim, ByVal iAtr() As BExDeSer_Atr, ByVal iCon() As BExDeSer_Con, ByVal iFac() As BExDeSer_Fac, ByVal iMem() As BExDeSer_Mem, ByVal iHrys() As BExDeSer_Hrys, ByVal iNodeTypes() As BExDeSer_NodeType)
        pDim = iDim
        pAtrs.CreateFromDeSer(iAtr)
        ' filters after attributes
        pFilters.CreateFromDeSer(iCon, iFac, iDim.IOBJNM)
        pMembers.CreateFromDeSer(iMem, iDim.IOBJNM, iCon, iFac)
        pHierarchies.CreateFromDeSer(iDim.HRYS)
        pNodeTypes.CreateFromDeSer(iNodeTypes)

        'create a structure shadow for structure handling
        Dim iTuple As BExCharacteristicMembers.KeyTextTuple
        Dim iMember As BExMember
        ' For structures, each member is copied into a fresh characteristic-member collection,
        ' carrying its Member value and its text and flagged as having text. Other dimensions keep
        ' the empty collection created in the constructor.
        If IsStructure Then
            pCharacteristicMembers = New BExCharacteristicMembers(Me)
            For Each iMember In Members
                iTuple.ChaVl = iMember.Member
                iTuple.Text = iMember.Text
                iTuple.HasText = True
                pCharacteristicMembers.AddCharacteristicMember(iTuple)
            Next
        End If
    End Sub
    Public Shared ReadOnly Property DimensionReadMode(ByVal iReadMode As BExDimensionReadMode) As String
        Get
            ' Letters sent as READ_MODE by GetMemberList: D for the dimension table, M for master
            ' data and Q for posted values.
            Select Case iReadMode
                Case BExDimensionReadMode.DimensionTable
                    Return "D"
                Case BExDimensionReadMode.MasterdataTable
                    Return "M"
                Case BExDimensionReadMode.PostedValue
                    Return "Q"
            End Select
        End Get
    End Property
    Public Shared ReadOnly Property DimensionSortType(ByVal iSortType As BExSortType) As String
        Get
            ' Display text for each sort type that Sort can send; SORT_DISPLAY has no case.
            Select Case iSortType
                Case BExSortType.Hierarchy
                    Return BExAPITexts.Hierarchy
                Case BExSortType.Key
                    Return BExAPITexts.Key
                Case BExSortType.Text
                    Return BExAPITexts.Text
                Case BExSortType.Selection
                    Return BExAPITexts.Selection
                Case BExSortType.Keyfigure
                    Return BExAPITexts.Keyfigure
            End Select
        End Get
    End Property
    Public ReadOnly Property DimensionSortType() As String
        Get
            ' This goes through SortType, so an unrecognised stored sort code is reported there
            ' first.
            Return DimensionSortType(SortType)
        End Get
    End Property
    ''' <summary>
    ''' Sends DRILL_TO_LEVEL for this InfoObject; the level string is passed through as given,
    ''' without checks here.
    ''' </summary>
    Public Sub DrillToLevel(ByVal iLevel As String)
        Dim Parameter As New BExParameter()
        Request.DataProvider.Application.ThrowServerStateNeeded()
        Parameter.Add("CMD", "DRILL_TO_LEVEL")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("LEVEL", iLevel)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    Public Sub Expand(ByVal iAxis As BExAxis, ByVal iParentIobjnm As String)
        Dim Axis As String
        Dim Parameter As New BExParameter()
        ' ThrowServerStateNeeded runs before the axis is examined, so even CrossAxis, which leaves
        ' without calling Process, goes through this call.
        Request.DataProvider.Application.ThrowServerStateNeeded()
        With Parameter
            ' Columns and Rows send EXPAND with the X or Y axis letter, and Slicer sends COLLAPSE
            ' with no axis at all.
            Select Case iAxis
                Case BExAxis.Columns
                    Axis = cAxisX
                    .Add("AXIS", Axis)
                    .Add("CMD", "EXPAND")
                Case BExAxis.Rows
                    Axis = cAxisY
                    .Add("AXIS", Axis)
                    .Add("CMD", "EXPAND")
                Case BExAxis.Slicer
                    .Add("CMD", "COLLAPSE")
                Case Else
                    Exit Sub
            End Select
            .Add("IOBJNM", InfoObject)
            .Add("DATA_PROVIDER", Request.DataProvider.Name)
            .Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
            ' PARENT_IOBJNM is added only for a non-empty parent. In VB a Nothing string also
            ' compares equal to an empty one, so Nothing omits it too.
            If iParentIobjnm <> "" Then
                .Add("PARENT_IOBJNM", iParentIobjnm)
            End If
        End With
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    ''' <summary>
    ''' Expands without a parent, so no PARENT_IOBJNM is sent.
    ''' </summary>
    Public Sub Expand(ByVal iAxis As BExAxis)
        Expand(iAxis, "")
    End Sub
    Public Function GetFilterText(ByVal iMaxLen As Integer) As String
        ' Structures take their filter text from the member collection. Other dimensions take it
        ' from the filter collection, which also receives the raw IOBJPRSNT code for formatting;
        ' iMaxLen is passed on unchanged in both cases.
        If IsStructure Then
            Return pMembers.GetFilterText(iMaxLen)
        End If
        Return pFilters.GetFilterText(iMaxLen, pDim.IOBJPRSNT)
    End Function
    ''' <summary>
    ''' Returns a one-column table of members. Structures are answered locally, and all other
    ''' dimensions are read from the backend in the requested read mode and formatted with the given
    ''' text type and presentation.
    ''' </summary>
    Public Function GetMemberList(ByVal iTextType As BExDimensionTextType, ByVal iPresentation As BExDimensionPresentation, ByVal iReadMode As BExDimensionReadMode) As DataTable
        Dim Member As CharacteristicValue
        Dim ChildNode As Xml.XmlNode
        Dim ChildNodes As Xml.XmlNodeList
        Dim ParameterString As String
        Dim iMember As BExMember
        Dim ItemNode As Xml.XmlNode
        Dim ItemNodes As Xml.XmlNodeList
        Dim ReturnString As String
        Dim Parameter As BExParameter
        Dim ReturnBin() As Byte
        Dim MemberList As DataTable
        Dim ReturnXml As New Xml.XmlDocument()
        MemberList = New DataTable()

        ' Structures fill one BExMember per row from Members. The text type, presentation and read
        ' mode are not used, and no backend call is made.
        If IsStructure Then
            MemberList.Columns.Add(InfoObject).DataType = GetType(BExMember)
            For Each iMember In Members
                MemberList.Rows.Add(New BExMember() {iMember})
            Next
        Else
            Parameter = New BExParameter()
            ' Every entry uses index 0. READ_MODE carries the letter from DimensionReadMode, and
            ' HANDLE carries the handle of this dimension's request.
            Parameter.Add("INFOCUBE", 0, Request.Properties.InfoCube)
            Parameter.Add("DIMENSION", 0, InfoObject)
            Parameter.Add("READ_MODE", 0, DimensionReadMode(iReadMode))
            Parameter.Add("HANDLE", 0, Request.Handle)
            Parameter.Add("APPLICATION", 0, "GET_MEMBERS")
            ParameterString = Parameter.ToString

            Request.DataProvider.Application.BackendCall(ParameterString, ReturnString, ReturnBin, True)
            ' Setting XmlResolver to Nothing stops LoadXml from fetching external resources, such
            ' as DTDs, referenced by the reply in ReturnString.
            ReturnXml.XmlResolver = Nothing
            ReturnXml.LoadXml(ReturnString)

            ItemNodes = ReturnXml.GetElementsByTagName("item")
            ' The single column is named after the InfoObject and typed as CharacteristicValue, so
            ' callers get one object per row and its toString, not separate key and text columns.
            MemberList.Columns.Add(InfoObject).DataType = GetType(CharacteristicValue)
            For Each ItemNode In ItemNodes
                ' Each item element becomes one CharacteristicValue row, in document order, built
                ' with the caller's text type and presentation.
                Member = New CharacteristicValue(iTextType, iPresentation)
                ChildNodes = ItemNode.ChildNodes
                For Each ChildNode In ChildNodes
                    ' The order of the tests matters: names ending in INT or EXT, such as
                    ' CHAVL_INT, are caught by the suffix tests first. The _NC names do not end in
                    ' INT or EXT, so they fall through to the exact comparisons, and child
                    ' elements with any other name are ignored.
                    If ChildNode.Name.EndsWith("INT") Then
                        Member.CharacteristicValueInternal = ChildNode.InnerText
                    ElseIf ChildNode.Name = CharacteristicValue.CHAVL_INT_NC Then
                        Member.CharacteristicValueInternalNotCompounded = ChildNode.InnerText
                    ElseIf ChildNode.Name.EndsWith("EXT") Then
                        Member.CharacteristicValueExternal = ChildNode.InnerText
                    ElseIf ChildNode.Name = CharacteristicValue.CHAVL_EXT_NC Then
                        Member.CharacteristicValueExternalNotCompounded = ChildNode.InnerText
                    ElseIf ChildNode.Name.EndsWith("TXTSH") Then
                        Member.ShortText = ChildNode.InnerText
                    ElseIf ChildNode.Name.EndsWith("TXTLG") Then
                        Member.LongText = ChildNode.InnerText
                    ElseIf ChildNode.Name.EndsWith("TXTMD") Then
                        Member.MiddleText = ChildNode.InnerText
                    End If
                Next
                MemberList.Rows.Add(New CharacteristicValue() {Member})
            Next
        End If
        Return MemberList
    End Function
    Friend Function Serialize() As BExDeSer_Dim
        ' Returns the same record object that CreateFromDeSer stored; no code in this class writes
        ' to its fields, since every command goes to the server instead.
        Return pDim
    End Function
    ''' <summary>
    ''' Sends SET_DRILL_STATE for this InfoObject with the POSITION string as given.
    ''' </summary>
    Public Sub SetDrillState(ByVal iPosition As String, ByVal iState As String)
        Dim Parameter As New BExParameter()
        Request.DataProvider.Application.ThrowServerStateNeeded()
        Parameter.Add("CMD", "SET_DRILL_STATE")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("POSITION", iPosition)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    ''' <summary>
    ''' Friend entry point for switching hierarchy. ACTIVE is sent as X or empty, and version and
    ''' date are added only when non-empty, so an empty string means that parameter is left out.
    ''' </summary>
    Friend Sub SetHierarchy(ByVal iHierarchyName As String, ByVal iActive As Boolean, ByVal iVersion As String, ByVal iDate As String)
        Dim Parameter As New BExParameter()
        Request.DataProvider.Application.ThrowServerStateNeeded()
        Dim Active As String
        If iActive Then
            Active = "X"
        Else
            Active = ""
        End If
        Parameter.Add("CMD", "SET_HIERARCHY")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("ACTIVE", Active)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("HIERARCHY_NAME", iHierarchyName)
        If iVersion <> "" Then Parameter.Add("HIERARCHY_VERSION", iVersion)
        If iDate <> "" Then Parameter.Add("HIERARCHY_DATE", iDate)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    ''' <summary>
    ''' Sends the same command as the Boolean overload below; Active maps to X and Inactive to an
    ''' empty string.
    ''' </summary>
    Public Sub SetHierarchyState(ByVal iHierarchyState As BExHierarchyState)
        Dim Parameter As New BExParameter()
        Request.DataProvider.Application.ThrowServerStateNeeded()

        Dim Active As String
        If iHierarchyState = BExHierarchyState.Active Then
            Active = "X"
        Else
            Active = ""
        End If
        Parameter.Add("CMD", "SET_HIERARCHY_STATE")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("ACTIVE", Active)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    Public Sub SetNavigationState(ByVal iAxis As BExAxis, ByVal iPosition As Integer)
        Dim Parameter As New BExParameter()
        Dim Axis As String
        ' Unlike Expand, the slicer is sent as an empty AXIS string within SET_NAV_STATE rather
        ' than as a COLLAPSE command.
        Select Case iAxis
            Case BExAxis.Columns
                Axis = "X"
            Case BExAxis.Rows
                Axis = "Y"
            Case BExAxis.Slicer
                Axis = ""
        End Select
        Request.DataProvider.Application.ThrowServerStateNeeded()
        ' ALL is always sent empty, and POSITION is the integer converted to its decimal string.
        Parameter.Add("CMD", "SET_NAV_STATE")
        Parameter.Add("ALL", "")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("AXIS", Axis)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("POSITION", iPosition.ToString)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    ''' <summary>
    ''' Boolean form of SetHierarchyState; True sends ACTIVE as X.
    ''' </summary>
    Public Sub SetHierarchyState(ByVal iActive As Boolean)
        Dim Parameter As New BExParameter()
        Dim Active As String
        If iActive Then
            Active = "X"
        End If
        Request.DataProvider.Application.ThrowServerStateNeeded()
        Parameter.Add("CMD", "SET_HIERARCHY_STATE")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("ACTIVE", Active)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    Public Sub SetPresentation(ByVal iPresentation As BExDimensionPresentation)
        Dim Parameter As New BExParameter()
        Dim Presentation As String
        Request.DataProvider.Application.ThrowServerStateNeeded()
        ' Only the five basic presentations and the nine length-specific KEY and TEXT variants
        ' have a command value. The master-data-attribute values, TruncatedText and Undefined exit
        ' without sending anything, after the server-state check has already run.
        Select Case iPresentation
            Case BExDimensionPresentation.Key
                Presentation = "KEY"
            Case BExDimensionPresentation.KeyText
                Presentation = "KEY_TEXT"
            Case BExDimensionPresentation.None
                Presentation = "NONE"
            Case BExDimensionPresentation.Text
                Presentation = "TEXT"
            Case BExDimensionPresentation.TextKey
                Presentation = "TEXT_KEY"
            Case BExDimensionPresentation.KeyAndTextLong
                Presentation = "KEY_TEXT_LG"
            Case BExDimensionPresentation.KeyAndTextMiddle
                Presentation = "KEY_TEXT_MD"
            Case BExDimensionPresentation.KeyAndTextshort
                Presentation = "KEY_TEXT_SH"
            Case BExDimensionPresentation.LongText
                Presentation = "TEXT_LG"
            Case BExDimensionPresentation.MiddleText
                Presentation = "TEXT_MD"
            Case BExDimensionPresentation.ShortText
                Presentation = "TEXT_SH"
            Case BExDimensionPresentation.TextAndKeyLong
                Presentation = "TEXT_KEY_LG"
            Case BExDimensionPresentation.TextAndKeyMiddle
                Presentation = "TEXT_KEY_MD"
            Case BExDimensionPresentation.TextAndKeyShort
                Presentation = "TEXT_KEY_SH"
            Case Else
                Exit Sub
        End Select
        Parameter.Add("CMD", "SET_PRESENTATION")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("PRESENTATION", Presentation)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    Public Sub SetResultSuppression(ByVal iSuppressResult As BExSuppressResult)
        Dim Parameter As New BExParameter()
        Request.DataProvider.Application.ThrowServerStateNeeded()
        Dim Suppress As String
        ' Each BExSuppressResult member has a case, so Case Else is reached only for a number
        ' outside the enum.
        Select Case iSuppressResult
            Case BExSuppressResult.Always
                Suppress = "ALWAYS"
            Case BExSuppressResult.Conditional
                Suppress = "CONDITIONAL"
            Case BExSuppressResult.Never
                Suppress = "NEVER"
            Case Else
                Exit Sub
        End Select
        Parameter.Add("CMD", "SET_SUPPRESSION")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("RESULT_SUPPRESSION", Suppress)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
    ''' <summary>
    ''' The sort direction defaults to Ascending, and aliases such as ABC or CBA map through their
    ''' numeric values. ATTRINM is sent only for a non-empty object name.
    ''' </summary>
    Public Sub Sort(ByVal iSortType As BExSortType, Optional ByVal iDirection As BExSortDirection = BExSortDirection.Ascending, Optional ByVal iObject As String = "")
        Dim Parameter As New BExParameter()
        Dim Direction As String = ""
        Request.DataProvider.Application.ThrowServerStateNeeded()
        Dim Type As String
        ' The type letters match those that SortType reads back, with Selection always sent as S;
        ' SORT_DISPLAY exits before anything is sent.
        Select Case iSortType
            Case BExSortType.Hierarchy
                Type = "H"
            Case BExSortType.Key
                Type = "K"
            Case BExSortType.Text
                Type = "T"
            Case BExSortType.Selection
                Type = "S"
            Case BExSortType.Keyfigure
                Type = "W"
            Case Else
                Exit Sub
        End Select
        Select Case iDirection
            Case BExSortDirection.Ascending
                Direction = "A"
            Case BExSortDirection.Descending
                Direction = "D"
        End Select
        If iObject <> "" Then Parameter.Add("ATTRINM", iObject)
        Parameter.Add("CMD", "SORT")
        Parameter.Add("IOBJNM", InfoObject)
        Parameter.Add("SORT_TYPE", Type)
        Parameter.Add("SORT_DIRECTION", Direction)
        Parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        Parameter.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        Request.DataProvider.Application.Process(Parameter)
    End Sub
#End Region

    ''' <summary>
    ''' One member row of GetMemberList: the internal and external key, each also in a
    ''' not-compounded form, and three text lengths, plus the text type and presentation that
    ''' toString uses to format them.
    ''' </summary>
    Public Class CharacteristicValue
        Private pChavlInt As String
        Private pChavlIntNc As String
        Private pChavlExt As String
        Private pChavlExtNc As String
        Private pTextShort As String
        Private pTextMiddle As String
        Private pTextLong As String
        Private pPresentation As BExDimensionPresentation
        Private pTextType As BExDimensionTextType

        ''' <summary>
        ''' Element names for the reply fields; GetMemberList compares child names directly against
        ''' CHAVL_INT_NC and CHAVL_EXT_NC.
        ''' </summary>
        Friend Shared TXTLG As String = "TXTLG"
        Friend Shared TXTSH As String = "TXTSH"
        Friend Shared TXTMD As String = "TXTMD"
        Friend Shared CHATEXT As String = "CHATEXT"
        Friend Shared CHAVL_EXT As String = "CHAVL_EXT"
        Friend Shared CHAVL_EXT_NC As String = "CHAVL_EXT_NC"
        Friend Shared CHAVL_INT As String = "CHAVL_INT"
        Friend Shared CHAVL_INT_NC As String = "CHAVL_INT_NC"
        ''' <summary>
        ''' Without arguments a value formats as its text alone, chosen by the Default text rule.
        ''' </summary>
        Public Sub New()
            pTextType = BExDimensionTextType.Default
            pPresentation = BExDimensionPresentation.Text
        End Sub
        Public Sub New(ByVal iTextType As BExDimensionTextType, ByVal iPresentation As BExDimensionPresentation)
            pTextType = iTextType
            pPresentation = iPresentation
        End Sub
        Public Property CharacteristicValueExternal() As String
            Get
                Return pChavlExt
            End Get
            Set(ByVal Value As String)
                pChavlExt = Value
            End Set
        End Property
        Public Property CharacteristicValueExternalNotCompounded() As String
            Get
                Return pChavlExtNc
            End Get
            Set(ByVal Value As String)
                pChavlExtNc = Value
            End Set
        End Property
        Public Property CharacteristicValueInternal() As String
            Get
                Return pChavlInt
            End Get
            Set(ByVal Value As String)
                pChavlInt = Value
            End Set
        End Property
        Public Property CharacteristicValueInternalNotCompounded() As String
            Get
                Return pChavlIntNc
            End Get
            Set(ByVal Value As String)
                pChavlIntNc = Value
            End Set
        End Property
        Public Property LongText() As String
            Get
                Return pTextLong
            End Get
            Set(ByVal Value As String)
                pTextLong = Value
            End Set
        End Property
        Public Property MiddleText() As String
            Get
                Return pTextMiddle
            End Get
            Set(ByVal Value As String)
                pTextMiddle = Value
            End Set
        End Property
        Public Property ShortText() As String
            Get
                Return pTextShort
            End Get
            Set(ByVal Value As String)
                pTextShort = Value
            End Set
        End Property

        ''' <summary>
        ''' Builds the display string from presentation and text type. Example: external key 1000,
        ''' long text North, Default type and KeyText presentation give 1000[North]; with TextKey
        ''' the same value gives North[1000].
        ''' </summary>
        Public Overridable Function toString() As String
            Dim sAdd As String
            ' Default takes the first of long and middle text that is not Nothing, even if it is
            ' empty, then a non-empty short text, then the external key.
            If pTextType = BExDimensionTextType.Default Then
                If Not pTextLong Is Nothing Then
                    sAdd = pTextLong
                ElseIf Not pTextMiddle Is Nothing Then
                    sAdd = pTextMiddle
                ElseIf Not pTextShort Is Nothing AndAlso pTextShort <> "" Then
                    sAdd = pTextShort
                Else
                    sAdd = pChavlExt
                End If
            End If
            If pPresentation <> BExDimensionPresentation.Key Then
                ' For an explicit length, sAdd is still Nothing at this point, which VB treats as
                ' equal to an empty string, so the chosen length is taken.
                If sAdd = "" Then
                    If pTextType = BExDimensionTextType.Long Then
                        sAdd = pTextLong
                    ElseIf pTextType = BExDimensionTextType.Middle Then
                        sAdd = pTextMiddle
                    ElseIf pTextType = BExDimensionTextType.Short Then
                        sAdd = pTextShort
                    End If
                End If
            Else
                ' The Key presentation never shows text.
                sAdd = ""
            End If

            Dim PreAdd As String
            ' Every presentation except Text carries the external key.
            If pPresentation <> BExDimensionPresentation.Text Then
                PreAdd = pChavlExt
            Else
                PreAdd = ""
            End If

            If pPresentation = BExDimensionPresentation.Key Then
                Return PreAdd
            ElseIf pPresentation = BExDimensionPresentation.Text Then
                Return sAdd
            ElseIf pPresentation = BExDimensionPresentation.KeyText Then
                Return PreAdd & "[" & sAdd & "]"
            ElseIf pPresentation = BExDimensionPresentation.TextKey Then
                Return sAdd & "[" & PreAdd & "]"
            Else
                Return ""
            End If

        End Function

    End Class

End Class
