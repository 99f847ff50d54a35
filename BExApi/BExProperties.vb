''' <summary>
''' The query properties of a data provider, as the server sends them (ID/VALUE pairs, the IDs
''' being the parameter names of BExConstants). A Set method sends SET_PROPERTIES with the new value.
''' </summary>
Public Class BExProperties

    ''' <summary>
    ''' Flat and Tabular are other names for ListFormat (value 1), so they compare equal to it, and
    ''' SetListFormat treats all three alike by sending FLAT_LIST as X.
    ''' </summary>
    Public Enum BExListFormat
        MultiDimensionalListFormat = 0
        ListFormat = 1
        Flat = ListFormat
        Tabular = ListFormat
    End Enum

    ''' <summary>
    ''' The getter reads the stored number through Number, so a missing or non-numeric value comes
    ''' back as Value (0). The setter sends the member's integer, for example TextFromUser as 3.
    ''' </summary>
    Public Enum BExZeroPresentation
        Value = 0
        Hidden = 1
        ValueNoUnit = 2
        TextFromUser = 3
    End Enum

    ''' <summary>
    ''' Read and sent as integers, as BExZeroPresentation is; a missing value reads as PreFix.
    ''' </summary>
    Public Enum BExSignPresentation
        PreFix = 0
        PostFix = 1
        Bracket = 2
        NoSign = 3
    End Enum

    ''' <summary>
    ''' Suppressed and Removed_And_Suppressed share the values 1 and 2 with AllValuesZero and
    ''' Active, so a value read back equals both of its names.
    ''' </summary>
    Public Enum BExZeroSuppression
        None = 0
        AllValuesZero = 1
        Active = 2
        Suppressed = AllValuesZero
        Removed_And_Suppressed = Active
    End Enum

    ''' <summary>
    ''' Sent as its integer under ZERO_SUPPRESSION_AXIS; a missing value reads as RowsAndColumns.
    ''' </summary>
    Public Enum BExZeroSuppressionAxis
        RowsAndColumns = 0
        Rows = 1
        Columns = 2
    End Enum

    ''' <summary>
    ''' Read and sent as integers under SUMPOSIT_ROWS; with no stored value the getter gives
    ''' ResultInTree.
    ''' </summary>
    Public Enum BExResultPositionRows
        ResultInTree = 0
        ResultInTextColumn = 1
    End Enum

    ''' <summary>
    ''' Same scheme under SUMPOSIT_COLUMNS; a missing value reads as ResultInLine.
    ''' </summary>
    Public Enum BExResultPositionColumns
        ResultInLine = 0
        ResultInHeading = 1
    End Enum

    ''' <summary>
    ''' No property ID holds this value: CurrencyTranslationType derives it from whether a target
    ''' currency is set.
    ''' </summary>
    Public Enum BExCurrencyTranslationType
        NoConversion = 0
        CurrencyToCurrency = 1
    End Enum

    ''' <summary>
    ''' Supplies the data provider, the application names and the Process call that SetProperties
    ''' uses.
    ''' </summary>
    Private pRequest As BExRequest
    ''' <summary>
    ''' Maps each property ID to its value as last received. Only CreateFromDeSer fills it. The Set
    ''' methods send to the server but leave this table unchanged, so a getter shows a new value
    ''' only after the properties are loaded again.
    ''' </summary>
    Private pTable As New Hashtable

    Friend Sub New(ByVal iRequest As BExRequest)
        pRequest = iRequest
    End Sub

    ''' <summary>
    ''' Replaces all stored values with the given records. When an ID occurs twice, the later
    ''' record's value is kept.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iProperties() As BExDeSer_Properties)
        pTable.Clear()
        For Each lProperty As BExDeSer_Properties In iProperties
            pTable(lProperty.ID) = lProperty.VALUE
        Next
    End Sub

    ''' <summary>
    ''' Builds one record per table entry. The order follows the Hashtable's enumeration, not the
    ''' order in which CreateFromDeSer received the records.
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Properties()
        Dim lList As New ArrayList
        For Each lEntry As DictionaryEntry In pTable
            Dim lProperty As BExDeSer_Properties
            lProperty.ID = CStr(lEntry.Key)
            lProperty.VALUE = CStr(lEntry.Value)
            lList.Add(lProperty)
        Next
        Return CType(lList.ToArray(GetType(BExDeSer_Properties)), BExDeSer_Properties())
    End Function

    ''' <summary>
    ''' Returns an empty string both for an absent ID and for one stored as Nothing, so the getters
    ''' built on it never return Nothing.
    ''' </summary>
    Private Function Text(ByVal iId As String) As String
        If pTable.Contains(iId) AndAlso Not pTable(iId) Is Nothing Then Return CStr(pTable(iId))
        Return ""
    End Function

    ''' <summary>
    ''' True only when the stored text is exactly X; an absent ID or an empty value gives False.
    ''' </summary>
    Private Function Flag(ByVal iId As String) As Boolean
        Return Text(iId) = "X"
    End Function

    ''' <summary>
    ''' Integer.TryParse leaves lValue at 0 when parsing fails, so an absent, empty or non-numeric
    ''' value gives 0. For example, 2 gives 2 and 1.5 gives 0.
    ''' </summary>
    Private Function Number(ByVal iId As String) As Integer
        Dim lValue As Integer
        Integer.TryParse(Text(iId), lValue)
        Return lValue
    End Function

    ''' <summary>Sends SET_PROPERTIES with the given name/value pairs.</summary>
    Private Sub SetProperties(ByVal ParamArray iNameValues() As String)
        Dim lParameter As New BExParameter
        ' Reads the arguments as name/value pairs at even and odd positions. With an odd count the
        ' last name has no partner and the loop stops before it: for three arguments the bound is
        ' 1, so only the pair at 0 is added.
        For i As Integer = 0 To iNameValues.Length - 2 Step 2
            lParameter.Add(iNameValues(i), iNameValues(i + 1))
        Next
        ' The caller's pairs go first, then the application name, the data provider name and the
        ' set-properties command. Process sends the whole set in one call.
        lParameter.Add(BExConstants.cParameterApplicationName, pRequest.DataProvider.Application.Name)
        lParameter.Add(BExConstants.cParameterDataProviderName, pRequest.DataProvider.Name)
        lParameter.Add(BExConstants.cParameterCmd, BExConstants.cCMDSetProperties)
        pRequest.DataProvider.Application.Process(lParameter)
    End Sub

    ''' <summary>
    ''' Encodes a Boolean the way Flag decodes it: True becomes X, False an empty string.
    ''' </summary>
    Private Shared Function X(ByVal iFlag As Boolean) As String
        Return CStr(IIf(iFlag, "X", ""))
    End Function

    Public ReadOnly Property Query() As String
        Get
            Return Text(BExConstants.cParameterQuery)
        End Get
    End Property

    Public ReadOnly Property InfoCube() As String
        Get
            Return Text(BExConstants.cParameterInfoCube)
        End Get
    End Property

    Public ReadOnly Property QueryDescription() As String
        Get
            Return Text(BExConstants.cParameterDescription)
        End Get
    End Property

    Public ReadOnly Property QueryAuthor() As String
        Get
            Return Text(BExConstants.cParameterAuthor)
        End Get
    End Property

    Public ReadOnly Property QueryModifier() As String
        Get
            Return Text(BExConstants.cParameterLastChangedBy)
        End Get
    End Property

    Public ReadOnly Property QueryModifiedTime() As String
        Get
            Return Text(BExConstants.cParameterLastChangedTime)
        End Get
    End Property

    Public ReadOnly Property ListFormat() As BExListFormat
        Get
            ' The list format is stored only as the FLAT_LIST flag: X reads as ListFormat,
            ' anything else as MultiDimensionalListFormat.
            Return CType(IIf(Flag("FLAT_LIST"), BExListFormat.ListFormat, BExListFormat.MultiDimensionalListFormat), BExListFormat)
        End Get
    End Property

    Public Sub SetListFormat(ByVal iFormat As BExListFormat)
        SetProperties("FLAT_LIST", X(iFormat = BExListFormat.ListFormat))
    End Sub

    Public ReadOnly Property ZeroPresentation() As BExZeroPresentation
        Get
            Return CType(Number(BExConstants.cParameterZeroPresentation), BExZeroPresentation)
        End Get
    End Property

    Public Sub SetZeroPresentation(ByVal iPresentation As BExZeroPresentation)
        SetProperties(BExConstants.cParameterZeroPresentation, CStr(CInt(iPresentation)))
    End Sub

    Public ReadOnly Property ZeroText() As String
        Get
            Return Text(BExConstants.cParameterZeroText)
        End Get
    End Property

    Public Sub SetZeroText(ByVal iText As String)
        SetProperties(BExConstants.cParameterZeroText, iText)
    End Sub

    Public ReadOnly Property ZeroSuppression() As BExZeroSuppression
        Get
            Return CType(Number(BExConstants.cParameterZeroSuppression), BExZeroSuppression)
        End Get
    End Property

    Public ReadOnly Property ZeroSuppressionAxis() As BExZeroSuppressionAxis
        Get
            ' The ID is written out here and again in SetZeroSuppression. Both spellings must stay
            ' the same for the getter to read what the setter sends.
            Return CType(Number("ZERO_SUPPRESSION_AXIS"), BExZeroSuppressionAxis)
        End Get
    End Property

    Public ReadOnly Property ApplyZeroSuppressionToMembersOfStructure1() As Boolean
        Get
            Return Flag("ZERO_SUPPRESSION_STRUCTURE1")
        End Get
    End Property

    Public ReadOnly Property ApplyZeroSuppressionToMembersOfStructure2() As Boolean
        Get
            Return Flag("ZERO_SUPPRESSION_STRUCTURE2")
        End Get
    End Property

    Public Sub SetZeroSuppression(ByVal iSuppression As BExZeroSuppression, ByVal iAxis As BExZeroSuppressionAxis, ByVal iStructure1 As Boolean, ByVal iStructure2 As Boolean)
        ' All four settings go out in one SET_PROPERTIES call, so both structure flags are sent as
        ' X or empty each time, even when only the suppression mode changes.
        SetProperties(BExConstants.cParameterZeroSuppression, CStr(CInt(iSuppression)), "ZERO_SUPPRESSION_AXIS", CStr(CInt(iAxis)), _
                      "ZERO_SUPPRESSION_STRUCTURE1", X(iStructure1), "ZERO_SUPPRESSION_STRUCTURE2", X(iStructure2))
    End Sub

    Public ReadOnly Property SignPresentation() As BExSignPresentation
        Get
            Return CType(Number(BExConstants.cParameterSignPresentation), BExSignPresentation)
        End Get
    End Property

    Public Sub SetSignPresentation(ByVal iPresentation As BExSignPresentation)
        SetProperties(BExConstants.cParameterSignPresentation, CStr(CInt(iPresentation)))
    End Sub

    Public ReadOnly Property ResultPositionRows() As BExResultPositionRows
        Get
            Return CType(Number("SUMPOSIT_ROWS"), BExResultPositionRows)
        End Get
    End Property

    Public Sub SetResultPositionRows(ByVal iPosition As BExResultPositionRows)
        SetProperties("SUMPOSIT_ROWS", CStr(CInt(iPosition)))
    End Sub

    Public ReadOnly Property ResultPositionColumns() As BExResultPositionColumns
        Get
            Return CType(Number("SUMPOSIT_COLUMNS"), BExResultPositionColumns)
        End Get
    End Property

    Public Sub SetResultPositionColumns(ByVal iPosition As BExResultPositionColumns)
        SetProperties("SUMPOSIT_COLUMNS", CStr(CInt(iPosition)))
    End Sub

    Public ReadOnly Property AllowInput() As Boolean
        Get
            Return Flag(BExConstants.cParameterInput)
        End Get
    End Property

    Public Sub SetAllowInput(ByVal iAllow As Boolean)
        SetProperties(BExConstants.cParameterInput, X(iAllow))
    End Sub

    Public ReadOnly Property UniversalHierarchyOnRows() As Boolean
        Get
            Return Flag(BExConstants.cParameterUniversalPresentationHierarchyActiveRows)
        End Get
    End Property

    Public ReadOnly Property UniversalHierarchyOnColumns() As Boolean
        Get
            Return Flag(BExConstants.cParameterUniversalPresentationHierarchyActiveColumns)
        End Get
    End Property

    Public Sub SetUniversalPresentationHierarchyOnRows(ByVal iActive As Boolean, ByVal iLevel As Integer)
        ' The level is sent as decimal text and goes out even when iActive is False.
        SetProperties(BExConstants.cParameterUniversalPresentationHierarchyActiveRows, X(iActive), _
                      BExConstants.cParameterUniversalPresentationHierarchyLevelRows, CStr(iLevel))
    End Sub

    Public Sub SetUniversalPresentationHierarchyOnColumns(ByVal iActive As Boolean, ByVal iLevel As Integer)
        SetProperties(BExConstants.cParameterUniversalPresentationHierarchyActiveColumns, X(iActive), _
                      BExConstants.cParameterUniversalPresentationHierarchyLevelColumns, CStr(iLevel))
    End Sub

    Public ReadOnly Property SuppressRepeatedKeyValues() As Boolean
        Get
            Return Flag(BExConstants.cParameterSuppression)
        End Get
    End Property

    Public Sub SetSupppressRepeatedKeyValues(ByVal iSuppress As Boolean)
        SetProperties(BExConstants.cParameterSuppression, X(iSuppress))
    End Sub

    Public ReadOnly Property DisplayScalingFactor() As Boolean
        Get
            Return Flag(BExConstants.cParameterShowScalingFactors)
        End Get
    End Property

    Public Sub SetDisplayScalingFactor(ByVal iDisplay As Boolean)
        SetProperties(BExConstants.cParameterShowScalingFactors, X(iDisplay))
    End Sub

    Public ReadOnly Property DisplayDocumentLinksOnMetaData() As Boolean
        Get
            Return Flag(BExConstants.cParameterShowMetaDocuments)
        End Get
    End Property

    Public ReadOnly Property DisplayDocumentLinksOnMasterData() As Boolean
        Get
            Return Flag(BExConstants.cParameterShowDocumentsOnMasterData)
        End Get
    End Property

    Public ReadOnly Property DisplayDocumentLinksOnData() As Boolean
        Get
            Return Flag(BExConstants.cParameterShowDocumentsOnData)
        End Get
    End Property

    Public Sub SetDisplayLinksForDocumentsOnMetaData(ByVal iDisplay As Boolean)
        SetProperties(BExConstants.cParameterShowMetaDocuments, X(iDisplay))
    End Sub

    Public Sub SetDisplayLinksForDocumentsOnMasterData(ByVal iDisplay As Boolean)
        SetProperties(BExConstants.cParameterShowDocumentsOnMasterData, X(iDisplay))
    End Sub

    Public Sub SetDisplayLinksForDocumentsOnData(ByVal iDisplay As Boolean)
        SetProperties(BExConstants.cParameterShowDocumentsOnData, X(iDisplay))
    End Sub

    Public ReadOnly Property CurrencyName() As String
        Get
            Return Text(BExConstants.cParameterTargetCurrency)
        End Get
    End Property

    Public ReadOnly Property CurrencyTranslationName() As String
        Get
            Return Text(BExConstants.cParameterTranslationType)
        End Get
    End Property

    Public ReadOnly Property CurrencyTranslationType() As BExCurrencyTranslationType
        Get
            ' Derived, not stored: an empty or absent target currency gives NoConversion, and any
            ' other text, for example EUR, gives CurrencyToCurrency.
            Return CType(IIf(CurrencyName = "", BExCurrencyTranslationType.NoConversion, BExCurrencyTranslationType.CurrencyToCurrency), BExCurrencyTranslationType)
        End Get
    End Property

    Public ReadOnly Property ConsiderQueryDefinitonForCurrency() As Boolean
        Get
            Return Flag(BExConstants.cParameterTranslationMethod)
        End Get
    End Property

    Public Sub SetCurrencyTranslation(ByVal iCurrency As String, ByVal iTranslation As String, ByVal iConsiderQueryDefinition As Boolean)
        ' Sends the target currency, the translation type and the flag together. An empty currency
        ' makes CurrencyTranslationType read NoConversion once the properties are loaded again.
        SetProperties(BExConstants.cParameterTargetCurrency, iCurrency, BExConstants.cParameterTranslationType, iTranslation, _
                      BExConstants.cParameterTranslationMethod, X(iConsiderQueryDefinition))
    End Sub

    ''' <summary>False switches the translation off; True keeps the query's own definition.</summary>
    Public Sub SetCurrencyTranslation(ByVal iQueryDefinition As Boolean)
        ' Clears the target currency and translation type in the same call that sends the flag, so
        ' after the next load CurrencyTranslationType reads NoConversion whatever the flag is.
        SetProperties(BExConstants.cParameterTargetCurrency, "", BExConstants.cParameterTranslationType, "", _
                      BExConstants.cParameterTranslationMethod, X(iQueryDefinition))
    End Sub

End Class
