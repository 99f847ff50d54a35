' Provides the common base for the designer's fixed technical characteristics and holds a shared
' field for each of them. Each one is looked up by its own name through Create. Every instance
' subscribes in its constructor to a shared event, so one OnInitializeMeta call empties the value
' lists of all instances built so far. Values start as local only: LoadValues then returns False
' without asking the base class, and the derived overrides in this document answer False by
' creating their fixed code and text pairs. After FromTable receives a back-end record whose
' IOBJNM matches this object's name, later loads go through the base class instead.
Option Strict On
#Region " Imports "
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.BExCommon
#End Region 'Imports

#Region " QDmMetaBase Class Definition "
Friend MustInherit Class QDmMetaBase
    Inherits QDbCharacteristic
    Implements IQDLoadOnDemand

#Region " Declarations "
    ''' <summary>
    ''' Shared rather than per instance, so a single raise reaches the handler of every instance,
    ''' whatever its derived type.
    ''' </summary>
    Private Shared Event InitializeMeta()

    ''' <summary>
    ''' Set to True by the base constructor and stays True until a derived constructor or FromTable
    ''' clears it. While it is True, LoadValues skips the base class load and returns False.
    ''' </summary>
    Protected pValuesLocalOnly As Boolean
    ''' <summary>
    ''' Backs IsAllowed. Nothing here sets it, so it stays False unless a derived constructor sets
    ''' it, as QDmHierRest does.
    ''' </summary>
    Protected pLoadOnDemand As Boolean
#End Region 'Declarations

    ''' <summary>
    ''' Each call clears the Values of every QDmMetaBase instance constructed before it, because
    ''' each of them registered InitializeMetaHandler in its constructor.
    ''' </summary>
    Shared Sub OnInitializeMeta()
        RaiseEvent InitializeMeta()
    End Sub

#Region " Constructor "
    ''' <summary>
    ''' Sets defaults shared by all meta objects. Derived constructors run after this call and can
    ''' override them: for example, QDmKeyfigure sets pValuesExist to False and QDmHierRest sets
    ''' pValuesLocalOnly to False.
    ''' </summary>
    Protected Sub New(ByVal iName As String)
        MyBase.New(iName)
        pInfoObjectType = QDeInfoObjectType.Characteristic
        pValuesExist = True
        pValuesLocalOnly = True
        pIsTechnical = True
        ' Without this registration, OnInitializeMeta would leave this instance's values in place.
        AddHandler InitializeMeta, AddressOf InitializeMetaHandler
    End Sub

    ''' <summary>
    ''' Only empties the value list; flags such as pValuesLocalOnly and pLoadOnDemand keep their
    ''' state.
    ''' </summary>
    Private Sub InitializeMetaHandler()
        Values.Clear()
    End Sub
#End Region 'Constructor

#Region " IQDInfoObject Implementation "
    ''' <summary>
    ''' Shadows the base Name so that it always reports InfoObjectName and silently ignores
    ''' assignments. The name therefore always matches the constant that each Create looks up.
    ''' </summary>
    Public Shadows Property Name() As String
        Get
            Return InfoObjectName
        End Get
        Set(ByVal Value As String)
            ' we can not set any other than the standard name 
        End Set
    End Property

    ''' <summary>
    ''' Each derived class returns its private constant here, the same constant its Create passes to
    ''' QDgGlobal.InfoObjects.
    ''' </summary>
    Protected MustOverride ReadOnly Property InfoObjectName() As String

#End Region 'IQDInfoObject Implementation

#Region " Meta Data "
    ''' <summary>
    ''' These initializers run their Create calls when this class is first used, in declaration
    ''' order. Create returns any instance already held under its name, so these fields and
    ''' later Create calls share one object per name.
    ''' </summary>
    ' Declared so that the initializers run at first use and no earlier (QDgGlobal's collections must exist).
    Shared Sub New()
    End Sub

    ''' <summary>
    ''' Each field holds whatever Create returns for that name, after CreateTypeCheck has been
    ''' applied to it against the expected derived type.
    ''' </summary>
    Friend Shared MetaKeyfigure As QDmKeyfigure = QDmKeyfigure.Create
    Friend Shared MetaDate As QDmDate = QDmDate.Create
    Friend Shared MetaCalendarDay As QDmCalendarDay = QDmCalendarDay.Create
    Friend Shared MetaHierarchyVersion As QDmHierarchyVersion = QDmHierarchyVersion.Create
    Friend Shared MetaHierarchyNode As QDmHierarchyNode = QDmHierarchyNode.Create
    Friend Shared MetaCurrency As QDmCurrency = QDmCurrency.Create
    Friend Shared MetaTranslationTypeCurrency As QDmTranslationTypeCurrency = QDmTranslationTypeCurrency.Create
    Friend Shared MetaUnit As QDmUnit = QDmUnit.Create
    Friend Shared MetaTranslationTypeUnit As QDmTranslationTypeUnit = QDmTranslationTypeUnit.Create
    Friend Shared MetaCondition As QDmCondition = QDmCondition.Create
    Friend Shared MetaException As QDmException = QDmException.Create
    Friend Shared MetaStructure As QDmStructure = QDmStructure.Create
    Friend Shared MetaStructureAll As QDmStructureAll = QDmStructureAll.Create
    Friend Shared MetaValue As QDmValue = QDmValue.Create
    Friend Shared MetaRow As QDmRow = QDmRow.Create
    Friend Shared MetaColumn As QDmColumn = QDmColumn.Create
    Friend Shared MetaText As QDmText = QDmText.Create
    Friend Shared MetaFormula As QDmFormula = QDmFormula.Create
    Friend Shared MetaVariable As QDmVariable = QDmVariable.Create
    Friend Shared MetaFormulaCollision As QDmFormulaCollision = QDmFormulaCollision.Create
    Friend Shared MetaOperatorGroup As QDmOperatorGroup = QDmOperatorGroup.Create
    Friend Shared MetaScalingFactor As QDmScalingFactor = QDmScalingFactor.Create
    Friend Shared MetaDecimalPlaces As QDmDecimalPlaces = QDmDecimalPlaces.Create
    Friend Shared MetaValuePresentation As QDmValuePresentation = QDmValuePresentation.Create
    Friend Shared MetaValuePresentationText As QDmValuePresentationText = QDmValuePresentationText.Create
    Friend Shared MetaDataChange As QDmDataChange = QDmDataChange.Create
    Friend Shared MetaResultCols As QDmResultCols = QDmResultCols.Create
    Friend Shared MetaResultRows As QDmResultRows = QDmResultRows.Create
    Friend Shared MetaZeroSuppression As QDmZeroSuppression = QDmZeroSuppression.Create
    Friend Shared MetaZeroSuppressionUsage As QDmZeroSuppressionUsage = QDmZeroSuppressionUsage.Create
    Friend Shared MetaSignPresentation As QDmSignPresentation = QDmSignPresentation.Create
    Friend Shared MetaZeroPresentation As QDmZeroPresentation = QDmZeroPresentation.Create
    Friend Shared MetaDisplayResult As QDmDisplayResult = QDmDisplayResult.Create
    Friend Shared MetaIsEmpty As QDmIsEmpty = QDmIsEmpty.Create
    Friend Shared MetaActualData As QDmActualData = QDmActualData.Create
    Friend Shared MetaAddNLS As QDmAddNLS = QDmAddNLS.Create
    Friend Shared MetaProcessingType As QDmProcessingType = QDmProcessingType.Create
    Friend Shared MetaVariableType As QDmVariableType = QDmVariableType.Create
    Friend Shared MetaParameterSelection As QDmParameterSelection = QDmParameterSelection.Create
    Friend Shared MetaEntryType As QDmEntryType = QDmEntryType.Create
    Friend Shared MetaReplaceWith As QDmReplaceWith = QDmReplaceWith.Create
    Friend Shared MetaReplaceAttribute As QDmReplaceAttribute = QDmReplaceAttribute.Create
    Friend Shared MetaReplaceObject As QDmReplaceObject = QDmReplaceObject.Create
    Friend Shared MetaReplaceInterval As QDmReplaceInterval = QDmReplaceInterval.Create
    Friend Shared MetaDimensionSign As QDmDimensionSign = QDmDimensionSign.Create
    Friend Shared MetaAggregationException As QDmAggregationException = QDmAggregationException.Create
    Friend Shared MetaCharacteristic As QDmCharacteristic = QDmCharacteristic.Create
    Friend Shared MetaInputMode As QDmInputMode = QDmInputMode.Create
    Friend Shared MetaInputModeFormula As QDmInputModeFormula = QDmInputModeFormula.Create
    Friend Shared MetaLocalAggregationAxis As QDmLocalAggregationAxis = QDmLocalAggregationAxis.Create
    Friend Shared MetaLocalAggregationOnItems As QDmLocalAggregationOnItems = QDmLocalAggregationOnItems.Create
    Friend Shared MetaLocalAggregationOnResult As QDmLocalAggregationOnResult = QDmLocalAggregationOnResult.Create
    Friend Shared MetaSortType As QDmSortType = QDmSortType.Create
    Friend Shared MetaSortDirection As QDmSortDirection = QDmSortDirection.Create
    Friend Shared MetaSortObject As QDmSortObject = QDmSortObject.Create
    Friend Shared MetaHierarchySortType As QDmHierarchySortType = QDmHierarchySortType.Create
    Friend Shared MetaHierarchyChildPosition As QDmHierarchyChildPosition = QDmHierarchyChildPosition.Create
    Friend Shared MetaHierarchySuppressParentsWithOneChild As QDmHierarchySuppressParentsWithOneChild = QDmHierarchySuppressParentsWithOneChild.Create
    Friend Shared MetaHierarchySuppressPostableNodes As QDmHierarchySuppressPostableNodes = QDmHierarchySuppressPostableNodes.Create
    Friend Shared MetaHierarchyExpandLevel As QDmHierarchyExpandLevel = QDmHierarchyExpandLevel.Create
    Friend Shared MetaCharacteristicRowsCols As QDmCharacteristicRowsCols = QDmCharacteristicRowsCols.Create
    Friend Shared MetaCharacteristicAssignment As QDmCharacteristicAssignment = QDmCharacteristicAssignment.Create
    Friend Shared MetaConditionType As QDmConditionType = QDmConditionType.Create
    Friend Shared MetaOperator As QDmOperator = QDmOperator.Create
    Friend Shared MetaExceptionPresentationOnCells As QDmExceptionPresentationOnCells = QDmExceptionPresentationOnCells.Create
    Friend Shared MetaExceptionPresentationOnTuple As QDmExceptionPresentationOnTuple = QDmExceptionPresentationOnTuple.Create
    Friend Shared MetaExceptionType As QDmExceptionType = QDmExceptionType.Create
    Friend Shared MetaCellRestrictionOperator As QDmExceptionCellRestrictionOperator = QDmExceptionCellRestrictionOperator.Create
    Friend Shared MetaAlertLevel As QDmAlertLevel = QDmAlertLevel.Create
    Friend Shared MetaCuDim As QDmCuDim = QDmCuDim.Create
    ''' <summary>
    ''' Among the derived classes shown, QDmHierRest is the only one that sets pLoadOnDemand, so it
    ''' is the only one of them whose IsAllowed reports True.
    ''' </summary>
    Friend Shared MetaHierRest As QDmHierRest = QDmHierRest.Create
    Friend Shared MetaMemberAccessMode As QDmMemberAccessMode = QDmMemberAccessMode.Create
    Friend Shared MetaDrillState As QDmDrillstate = QDmDrillstate.Create
    Friend Shared MetaHidden As QDmHidden = QDmHidden.Create
    Friend Shared MetaDisaggregation As QDmDisaggregation = QDmDisaggregation.Create
    Friend Shared MetaDisaggregationFunction As QDmDisaggregationFunction = QDmDisaggregationFunction.Create
    Friend Shared MetaHierarchyDisaggregation As QDmHierarchyDisaggregation = QDmHierarchyDisaggregation.Create
    Friend Shared MetaIniViewPrio As QDmIniViewPrio = QDmIniViewPrio.Create
    Friend Shared MetaValueSet As QDmValueSet = QDmValueSet.Create
    Friend Shared MetaVisualizationLevel As QDmVisualizationLevel = QDmVisualizationLevel.Create
#End Region 'Meta Data

#Region "IQDLoadOnDemand Members"

    ''' <summary>
    ''' Lets a back-end definition switch this object from local values to back-end values. Example:
    ''' QDmOperator, named 1OPERATOR, receives a record whose IOBJNM is 1OPERATOR and sets
    ''' pValuesLocalOnly to False; a record with any other name leaves the flag as it was. The base
    ''' parsing runs first, before the comparison.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isInfoObject As dramevel.bi.et.Communication.RZX0.RSZ_X_COBPRO, ByVal itCompound As dramevel.bi.et.Communication.RZX0.RSZ_X_IOBJ_CMPTable)
        MyBase.FromTable(isInfoObject, itCompound)
        If Name = isInfoObject.IOBJNM Then
            pValuesLocalOnly = False
        End If
    End Sub

    ''' <summary>
    ''' While pValuesLocalOnly is True, the function result is never assigned, so it returns False
    ''' without touching Values. Otherwise it returns the base load result. Derived overrides such
    ''' as QDmOperator treat either kind of False as the signal to create their fixed values and set
    ''' Values.Loaded.
    ''' </summary>
    Public Overrides Function LoadValues() As Boolean
        ' default behaviour is to load only directly from datbase if the object does not exist in the back end
        If Not pValuesLocalOnly Then
            ' pLoadOnDemand plays no part here; whether the base load runs depends only on
            ' pValuesLocalOnly.
            LoadValues = MyBase.LoadValues()
        End If
    End Function

    ''' <summary>
    ''' Only forwards to the base method; the override exists so that the call is bound to
    ''' IQDLoadOnDemand.GetValues.
    ''' </summary>
    Public Overrides Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean Implements IQDLoadOnDemand.GetValues
        Return MyBase.GetValues(iReload)
    End Function

    ''' <summary>
    ''' Reports pLoadOnDemand, which is False unless a derived constructor sets it.
    ''' </summary>
    Public ReadOnly Overridable Property IsAllowed() As Boolean Implements IQDLoadOnDemand.IsAllowed
        Get
            Return pLoadOnDemand
        End Get
    End Property

    ''' <summary>
    ''' Reflects Values.Loaded. The setter discards its value, so setting Loaded through
    ''' IQDLoadOnDemand does not change the load state; only loading or clearing Values does.
    ''' </summary>
    Public Overridable Property Loaded() As Boolean Implements IQDLoadOnDemand.Loaded
        Get
            Return Values.Loaded
        End Get
        Set(ByVal value As Boolean)
            ' we do not need to set loaded.
        End Set
    End Property

#End Region

End Class
#End Region 'QDmMetaBase Class Definition
