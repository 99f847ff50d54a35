' Fields of the selector entry classes, whose members are in the files named after each class.

Partial Class SelHierNodeValue
    ''' <summary>
    ''' The hierarchy node entry keeps its children, texts, keys and names in these fields. Its
    ''' parent is held only as a key string, not as a reference.
    ''' </summary>
    Private pChildren As ISelHierNodeValues
    Private pHasChildren As Boolean
    Private pInternalValue As String
    Private pNodeIObjName As String
    Private pNodeKey As String
    Private pParentKey As String
    Private pTechName As String
    ''' <summary>
    ''' No initializer is given, unlike SelAttribute, whose constructor creates its text object up
    ''' front so the text properties work before any texts are loaded.
    ''' </summary>
    Private pTextObject As SelTextObject
End Class

Partial Class SelHierSelectionCondition
    Private pGetTree As Boolean
    ''' <summary>
    ''' No initializer is given, so the default is 0.
    ''' </summary>
    Private pMaxSearchLevel As Integer
    Private pParentNodeId As String
    Private pSearchInKey As Boolean
    Private pSearchInText As Boolean
End Class

Partial Class SelHierValue
    Private pDisplayText As String
    Private pTechName As String
End Class

Partial Class SelHierarchy
    Private pDateTo As String
    Private pDateToExt As String
    Private pHierId As String
    Private pHierSID As String
    Private pHierSVER As String
    Private pIsStandard As Boolean
    Private pTechName As String
    Private pTextObject As SelTextObject
    Private pVersion As String
End Class

Partial Class SelInfoObject
    ''' <summary>
    ''' The active hierarchy and the pIsHierarchyActive flag are separate fields, so nothing in
    ''' these declarations keeps them in step.
    ''' </summary>
    Private pActiveHierarchy As ISelHierarchy
    Private pAllowDisplaySettings As Boolean
    Private pAllowExcludeOption As Boolean
    Private pAllowFavourites As Boolean
    Private pAllowHierarchies As Boolean
    Private pAllowHistory As Boolean
    Private pAllowRestrictions As Boolean
    Private pAllowTrex As Boolean
    Private pAllowValueHelp As Boolean
    ''' <summary>
    ''' No initializer is given, so the default is False. SelAttribute starts its own AllowValues at
    ''' True.
    ''' </summary>
    Private pAllowValues As Boolean
    Private pAllowVariableOffset As Boolean
    Private pAllowVariables As Boolean
    ''' <summary>
    ''' A default SelAllowedOperators has every flag False, so it allows no operator until flags are
    ''' set.
    ''' </summary>
    Private pAllowedOperators As SelAllowedOperators
    ''' <summary>
    ''' An array field defaults to Nothing, not to an empty array, so reading its Length before
    ''' assignment throws.
    ''' </summary>
    Private pAllowedReadModes As SELTReadMode()
    ''' <summary>
    ''' A default SelAllowedTextTypes allows no text type, because all four flags start False.
    ''' </summary>
    Private pAllowedTextTypes As SelAllowedTextTypes
    Private pAttributes As SelAttributes
    Private pBaseCharName As String
    Private pCharVariableValues As ISelVariables
    Private pCompoundCharacteristic As Boolean
    Private pDisplayType As SELTDisplayType
    Private pHierMultiplicity As SELTMultiplicity
    Private pHierarchies As ISelHierarchies
    Private pInfoProviderName As String
    Private pIsHierarchyActive As Boolean
    Private pIsStructureTimeDependent As Boolean
    Private pIsTempHierJoinAllowed As Boolean
    Private pIsTimeDependent As Boolean
    Private pIsVersionDependent As Boolean
    Private pMaxRows As Integer
    Private pMetaDataLoaded As Boolean
    Private pPosition As Integer
    ''' <summary>
    ''' Both presentation fields default to 0, which is SELTPresentation.Default, also named None,
    ''' undefined and SelDefault. The read mode fields likewise default to 0, SELTReadMode.Default.
    ''' </summary>
    Private pPresentationType As SELTPresentation
    Private pRangeMultiplicity As SELTMultiplicity
    Private pReadMode As SELTReadMode
    Private pSelectionConditions As ISelSelectionConditions
    Private pSessionHandle As String
    Private pStartMode As SELTStartMode
    Private pSupportedSearchFormat As SELTPresFormat
    Private pTechName As String
    Private pTextObject As SelTextObject
    Private pTextType As SELTTextType
    Private pUseConcatenatedValue As Boolean
    Private pUserSetPresType As SELTPresentation
    Private pUserSetReadMode As SELTReadMode
    Private pVHParameters As SelVHParameters
    Private pValueMultiplicity As SELTMultiplicity
    Private pValues As ISelSelectionValues
    Private pVariableEditor As ISelVariableEditor
    ''' <summary>
    ''' The default 0 is SELTVariableType.CharAndNode, which UnDef names too.
    ''' </summary>
    Private pVariableType As SELTVariableType
    Private pVisible As Boolean
End Class

Partial Class SelPersonalValue
    Private pChildren As ISelPersonalValues
    Private pDisplayText As String
    Private pFlatValue As ISelSelectionValue
    Private pFormat As SELTPresFormat
    Private pHierName As String
    Private pHighExternalValue As String
    Private pHighExternalValueNC As String
    ''' <summary>
    ''' Both flags default to SELTPersValFlag.Nil (0).
    ''' </summary>
    Private pHighFlag As SELTPersValFlag
    Private pHighText As String
    Private pHighValue As String
    Private pHighValueNC As String
    Private pLowExternalValue As String
    Private pLowExternalValueNC As String
    Private pLowFlag As SELTPersValFlag
    Private pLowText As String
    Private pLowValue As String
    Private pLowValueNC As String
    Private pNodeIObjName As String
    Private pObjName As String
    ''' <summary>
    ''' The default is 0, which is SELTOperatorType.Equal, not UnDef (-1). An operator left unset
    ''' therefore reads as Equal.
    ''' </summary>
    Private pOperator As SELTOperatorType
    ''' <summary>
    ''' The default 0 is Including, which also carries the name Unknown.
    ''' </summary>
    Private pSign As SELTSignType
    Private pTechName As String
    Private pUID As String
    Private pValueSetId As String
    Private pValueSetText As String
End Class

Partial Class SelSelectedValue
    Private pDateTo As String
    Private pHierDateToFlag As SELTLowHighFlag
    Private pHierName As String
    Private pHierNameFlag As SELTLowHighFlag
    Private pHierText As String
    Private pHierVersion As String
    Private pHierVersionFlag As SELTLowHighFlag
    Private pHighFlag As SELTLowHighFlag
    Private pLowFlag As SELTLowHighFlag
    Private pNodeIObjName As String
    Private pNonConcatenatedMode As Boolean
    ''' <summary>
    ''' Operator and sign are kept as strings here, matching ISelSelectedValue's string
    ''' ValueOperator and ValueSign. The other entry classes keep them as SELTOperatorType and
    ''' SELTSignType. Both strings default to Nothing.
    ''' </summary>
    Private pOperator As String
    Private pParentName As String
    Private pShiftHigh As String
    Private pShiftLow As String
    Private pSign As String
    ''' <summary>
    ''' Typed Object, so it can hold a value of any type.
    ''' </summary>
    Private pTag As Object
    Private pTempHierFlag As SELTLowHighFlag
    Private pTempHierValue As String
    Private pValueHighExt As String
    Private pValueHighExtNC As String
    Private pValueHighInt As String
    Private pValueHighIntNC As String
    Private pValueHighText As String
    Private pValueLowExt As String
    Private pValueLowExtNC As String
    Private pValueLowInt As String
    Private pValueLowIntNC As String
    Private pValueLowText As String
End Class

Partial Class SelSelectionCondition
    Private pFormat As SELTPresFormat
    Private pHighValue As String
    Private pLowValue As String
    Private pObjName As String
    Private pOperator As SELTOperatorType
    Private pSign As SELTSignType
End Class

Partial Class SelSelectionValue
    Private pChildren As ISelSelectionValues
    Private pColumnNames As SelDataColumns
    ''' <summary>
    ''' A System.Data.DataRow, which is Nothing until assigned.
    ''' </summary>
    Private pDataRow As DataRow
    Private pNodeIObjName As String
    Private pTechName As String
    Private pTextObject As SelTextObject
End Class

Partial Class SelVariable
    Private pContextFree As Boolean
    Private pIsDate As Boolean
    Private pIsVersion As Boolean
    Private pLongText As String
    ''' <summary>
    ''' The default 0 is SELTParameterSelection.Nil, the same value as UnDef. MultipleSingle is 6,
    ''' while All is 5.
    ''' </summary>
    Private pParameterSelection As SELTParameterSelection
    Private pTechName As String
    Private pUid As String
    ''' <summary>
    ''' This is the same enum and default as SelInfoObject's pVariableType: 0, CharAndNode.
    ''' </summary>
    Private pVariableType As SELTVariableType
End Class
