' Models a characteristic info object whose values, attributes and variables may belong to a base
' characteristic it points to. Values and attributes are reached through getters that follow the
' base chain when this object is not its own base. Variables are merged from the local list and
' the base's list into a combined collection. FromTable copies flags and modes from a server row,
' and the load methods only go to the server when those flags, or VariableAdd and AttributeAdd,
' say data exists. ToDisplayDetail turns the loaded collections into child view nodes.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.Interface
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Framework.Connector
Imports dramevel.bi.et.QueryDesigner.API.[QDo00]
Imports dramevel.bi.et.QueryDesigner.ReferenceTypes
Imports SAP.Connector

''' <summary>
''' Shared info-object behaviour comes from the base class; the interface is satisfied through the
''' ValuePresentation property.
''' </summary>
Friend Class QDbCharacteristic
  Inherits QDbInfoObject
  Implements IQDPropertiesCharacteristic

#Region "Fields"

  ''' <summary>
  ''' Local values, returned only while this object is its own base; a derived characteristic
  ''' reaches the base's collection through ValuesGet instead.
  ''' </summary>
  Private mValues As New QDcValue(Me, "QDbCharacteristic-Values")
  Private mAttributes As New QDcAttributeMeta(Me, "QDbCharacteristic-Attributes")
  ''' <summary>
  ''' Filled by FromTable only when the compound state is CompoundedNormal; unlike values and
  ''' attributes it is never redirected to the base.
  ''' </summary>
  Private mCompounds As New QDcCharacteristic("QDbCharacteristic-Compounds")
  ''' <summary>
  ''' Holds only variables defined directly on this characteristic; WithEvents lets
  ''' RedisplayNecessaryHandler receive its RedisplayNecessary events.
  ''' </summary>
  Protected WithEvents pVariables As New QDcVariable(Me, QDeInfoObjectType.Variable, "QDbCharacteristic-Variables")
  ''' <summary>
  ''' Combined list rebuilt by VariablesUpdate: local variables first, then the base's variables;
  ''' this is the collection shown in the tree.
  ''' </summary>
  Private mVariablesAll As New QDcVariable(Me, QDeInfoObjectType.Variable, "QDbCharacteristic-VariablesAll")
  ''' <summary>
  ''' The three exist flags are set from server flags in FromTable and decide whether the Get and
  ''' Load methods contact the server at all.
  ''' </summary>
  Protected pVariablesExist As Boolean
  Private mAttributesExist As Boolean
  Protected pValuesExist As Boolean
  Friend ValuesOrdered As Boolean
  Friend HierarchiesExist As Boolean
  Friend HierarchiesVersionDependent As Boolean
  Friend HierarchiesTimeDependent As Boolean
  Friend HierarchiesStructureTimeDependent As Boolean
  Friend HierarchiesJoinable As Boolean
  Friend LongTextExist As Boolean
  Friend MediumTextExist As Boolean
  Friend ShortTextExist As Boolean
  Friend NavigationMode As QDeNavigationMode
  Friend SelectionMode As QDeSelectionMode
  ''' <summary>
  ''' A non-Nothing constant makes IsHidden true regardless of the selection and navigation modes.
  ''' </summary>
  Friend ConstantValue As QDbValue
  Private mValuePresentation As New QDpValuePresentation(Me)
  Private mValuePresentationText As New QDpValuePresentationText(Me)
  Friend GisType As String
  Friend GisAttributeName As String
  Friend LowerCaseAllowed As Boolean
  Friend CompoundState As QDeCompoundState
  Friend CompoundValue As QDbValue
  ''' <summary>
  ''' Both access modes receive their values from the server row in FromTable.
  ''' </summary>
  Private mF4QueryDesign As New QDpMemberAccessMode(Me, "F4QueryDesign")
  Private mF4QueryExec As New QDpMemberAccessMode(Me, "F4QueryExec")

#End Region

#Region "Protected Constructors"

  ''' <summary>
  ''' Protected so instances come from Create; the constructor registers itself in the global
  ''' registry, which is what lets later Create calls with the same name return this instance.
  ''' </summary>
  Protected Sub New(ByVal iName As String)
    MyBase.New()
    _Name = iName
    pIconId = QDgConstants.IconId.CharacteristicActive
    ' _Text only changes these captions when instance debugging is on, by appending the view pool
    ' key.
    mAttributes.Text = _Text(QDgGlobal.TextPool("072", "Attributes"))
    mVariablesAll.Text = _Text(QDgGlobal.TextPool("073", "Variables"))
    mValues.Text = _Text(QDgGlobal.TextPool("074", "Values"))
    QDgGlobal.InfoObjects.Add(Me, False)
  End Sub

#End Region

#Region "Public Constructors"

  ''' <summary>
  ''' Returns the instance already registered under the name, or constructs one, so repeated calls
  ''' with one name share a single object.
  ''' </summary>
  Public Shared Function Create(ByVal iInfoObjectName As String) As QDbCharacteristic
    Dim cInfoObject As QDbInfoObject = QDgGlobal.InfoObjects(iInfoObjectName)
    If cInfoObject Is Nothing Then
      cInfoObject = New QDbCharacteristic(iInfoObjectName)
    End If
    CreateTypeCheck(cInfoObject, GetType(QDbCharacteristic))
    Return CType(cInfoObject, QDbCharacteristic)
  End Function

  ''' <summary>
  ''' Idempotent per name: a second call with an existing name returns the stored value and ignores
  ''' iText. On a derived characteristic Values resolves to the base's collection, so the value is
  ''' added there.
  ''' </summary>
  Public Overridable Function CreateValue(ByVal iName As String, ByVal iText As String) As QDbValue
    If Values.Contains(iName) Then
      Return Values.Item(iName)
    End If
    Dim cValue As New QDbValue(Me, iName, iText)
    Values.Add(cValue, False)
    Return cValue
  End Function

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' Example: selection NotAllowed with navigation allowed gives False; both NotAllowed gives True;
  ''' any constant value gives True. ToDisplayHeader disposes hidden characteristics.
  ''' </summary>
  Public ReadOnly Property IsHidden() As Boolean
    Get
      Return Not ConstantValue Is Nothing OrElse _
             (SelectionMode = QDeSelectionMode.NotAllowed AndAlso NavigationMode = QDeNavigationMode.NotAllowed)
    End Get
  End Property

  Public ReadOnly Property IsDateCharacteristic() As Boolean
    Get
      ' Exact, case-sensitive comparison against the two names.
      Return (Name.Value = "0DATE") OrElse (Name.Value = "0CALDAY")
    End Get
  End Property

  Public ReadOnly Property IsBaseCharacteristic() As Boolean
    Get
      ' Most delegating members branch on this: an object with no base, or whose base is itself,
      ' owns its own collections.
      Return (BaseCharacteristic Is Nothing) OrElse (BaseCharacteristic Is Me)
    End Get
  End Property

#End Region

#Region "Overridden Properties"

  Public Overrides ReadOnly Property InfoObjectType() As QDeInfoObjectType
    Get
      ' Nil is treated as unset and reported as Characteristic.
      If pInfoObjectType = QDeInfoObjectType.Nil Then
        Return QDeInfoObjectType.Characteristic
      End If
      Return pInfoObjectType
    End Get
  End Property

#End Region

#Region "Data Members used for referenced info objects"

  ''' <summary>
  ''' Recursion walks the base chain until it reaches a characteristic that is its own base; for A
  ''' based on B based on C, A.ValuesGet returns C's mValues.
  ''' </summary>
  Protected Function ValuesGet() As QDcValue
    If IsBaseCharacteristic Then
      Return mValues
    End If
    Return BaseCharacteristic.ValuesGet()
  End Function

  Friend ReadOnly Property Values() As QDcValue
    Get
      Return ValuesGet()
    End Get
  End Property

  Protected Function AttributesGet() As QDcAttributeMeta
    If IsBaseCharacteristic Then
      Return mAttributes
    End If
    Return BaseCharacteristic.AttributesGet()
  End Function

  Friend ReadOnly Property Attributes() As QDcAttributeMeta
    Get
      Return AttributesGet()
    End Get
  End Property

  Friend ReadOnly Property Compounds() As QDcCharacteristic
    Get
      Return mCompounds
    End Get
  End Property

  Private Function BaseVariablesExist() As Boolean
    Return BaseCharacteristic.VariablesExist
  End Function

  ''' <summary>
  ''' For a derived characteristic the flags are combined with OrElse, so it reports variables if
  ''' either it or its base chain has any. Attributes and values take the base's answer alone.
  ''' </summary>
  Friend ReadOnly Property VariablesExist() As Boolean
    Get
      If IsBaseCharacteristic Then
        Return pVariablesExist
      End If
      Return pVariablesExist OrElse BaseVariablesExist()
    End Get
  End Property

  Private Function BaseAttributesExist() As Boolean
    Return BaseCharacteristic.AttributesExist
  End Function

  Friend ReadOnly Property AttributesExist() As Boolean
    Get
      If IsBaseCharacteristic Then
        ' A base counts as having attributes when the server flag is set or when any attribute has
        ' already been added.
        Return mAttributesExist OrElse mAttributes.Count > 0
      End If
      Return BaseAttributesExist()
    End Get
  End Property

  Private Function BaseValuesExist() As Boolean
    Return BaseCharacteristic.ValuesExist
  End Function

  Friend ReadOnly Property ValuesExist() As Boolean
    Get
      If IsBaseCharacteristic Then
        Return pValuesExist
      End If
      Return BaseValuesExist()
    End Get
  End Property

  ''' <summary>
  ''' While True, VariablesUpdate returns at once and leaves the combined list as it was.
  ''' </summary>
  Protected pSuppressVariablesUpdate As Boolean = False

  ''' <summary>
  ''' Rebuilds the combined list from scratch. The Loaded and InfoProvider expanded states are read
  ''' before clearing and written back afterwards, so a rebuild keeps what the tree shows as loaded
  ''' or expanded.
  ''' </summary>
  Protected Sub VariablesUpdate(ByVal iReload As Boolean)

    If pSuppressVariablesUpdate Then
      Return
    End If

    Dim aLoaded As Boolean = mVariablesAll.Loaded
    Dim aExpanded As Boolean = DirectCast(mVariablesAll, QDcCollectionBase).Expanded(QDeAreaType.InfoProvider)

    mVariablesAll.BeginInit()
    DirectCast(mVariablesAll, QDcElementMeta).Clear()
    mVariablesAll.AddRange(pVariables, False)
    ' Only a derived characteristic appends the base's variables; reading
    ' BaseCharacteristic.Variables on a derived base rebuilds that base's own combined list first.
    If Not IsBaseCharacteristic Then
      mVariablesAll.AddRange(BaseCharacteristic.Variables, True)
    End If
    mVariablesAll.EndInit()
    mVariablesAll.Loaded = aLoaded
    DirectCast(mVariablesAll, QDcCollectionBase).Expanded(QDeAreaType.InfoProvider) = aExpanded

  End Sub

  Public ReadOnly Property Variables() As QDcVariable
    Get
      ' A base returns its local list directly; a derived characteristic rebuilds and returns the
      ' combined list on every access.
      If IsBaseCharacteristic Then
        Return pVariables
      End If
      VariablesUpdate(False)
      Return mVariablesAll
    End Get
  End Property

  ''' <summary>
  ''' Inserts at the given position without setting the exist flag, touching the base or rebuilding
  ''' the combined list, unlike VariableAdd.
  ''' </summary>
  Public Sub VariablesAdd(ByVal iPosition As Integer, ByVal iVariable As QDbVariable)
    pVariables.Insert(iPosition, iVariable, False)
  End Sub

  Public ReadOnly Property BaseCharacteristic() As QDbCharacteristic
    Get
      Return DirectCast(pBaseInfoObject, QDbCharacteristic)
    End Get
  End Property

  ''' <summary>
  ''' The setter moves the RedisplayNecessary subscription from the old base's variables to the new
  ''' base's. IsBaseCharacteristic is read before and after the assignment because it depends on the
  ''' current base. Example: going from no base to B removes nothing, then subscribes to B's
  ''' variables.
  ''' </summary>
  Protected Overrides Property pBaseInfoObject() As QDbInfoObject
    Get
      Return MyBase.pBaseInfoObject
    End Get
    Set(ByVal value As QDbInfoObject)
      Dim oCharacteristic As QDbCharacteristic = DirectCast(MyBase.pBaseInfoObject, QDbCharacteristic)
      If Not IsBaseCharacteristic Then
        RemoveHandler oCharacteristic.Variables.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
      End If
      oCharacteristic = DirectCast(value, QDbCharacteristic)
      MyBase.pBaseInfoObject = value
      If Not IsBaseCharacteristic Then
        AddHandler oCharacteristic.Variables.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
      End If
    End Set
  End Property

  Public ReadOnly Property F4QueryDesign() As QDpMemberAccessMode
    Get
      Return mF4QueryDesign
    End Get
  End Property

  Public ReadOnly Property F4QueryDesignDefault() As String
    Get
      Return "M"
    End Get
  End Property

  Public ReadOnly Property F4QueryExec() As QDpMemberAccessMode
    Get
      Return mF4QueryExec
    End Get
  End Property

  Public ReadOnly Property F4QueryExecDefault() As String
    Get
      Return "M"
    End Get
  End Property

#End Region

#Region "Public Methods"

  Public Property ValuePresentation() As QDpValuePresentation Implements IQDPropertiesCharacteristic.ValuePresentation
    Get
      Return mValuePresentation
    End Get
    Set(ByVal value As QDpValuePresentation)
      mValuePresentation = value
    End Set
  End Property
  ''' <summary>
  ''' While still at its default, the text presentation is chosen from the text flags in priority
  ''' order: long gives "2", medium "1", short "0". With both long and short texts it becomes "2";
  ''' with none it stays unchanged.
  ''' </summary>
  Public ReadOnly Property ValuePresentationText() As QDpValuePresentationText
    Get
      If mValuePresentationText.IsDefault Then
        If LongTextExist Then
          mValuePresentationText.Value = "2"
        ElseIf MediumTextExist Then
          mValuePresentationText.Value = "1"
        ElseIf ShortTextExist Then
          mValuePresentationText.Value = "0"
        End If
      End If
      Return mValuePresentationText
    End Get
  End Property

  ''' <summary>
  ''' A derived characteristic forwards to its base chain. On the base, the redisplay event is
  ''' raised before the first attribute is added, while AttributesExist is still False.
  ''' </summary>
  Public Sub AttributeAdd(ByVal iAttribute As QDbAttributeMeta)
    If IsBaseCharacteristic Then
      If Not AttributesExist Then
        OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
      End If
      mAttributes.Add(iAttribute, True)
      mAttributesExist = True
    Else
      BaseCharacteristic.AttributeAdd(iAttribute)
    End If
  End Sub

  ''' <summary>
  ''' Returns whether attributes are loaded. A base loads from the server only when flagged and
  ''' either not yet loaded or iReload is set. A derived characteristic asks its base and, on
  ''' success, copies the base's attributes into its own collection. An unflagged base that was
  ''' never loaded returns False.
  ''' </summary>
  Public Function GetAttributes(ByVal iReload As Boolean) As Boolean
    Dim cRetVal As Boolean
    If IsBaseCharacteristic Then
      cRetVal = mAttributes.Loaded
      If mAttributesExist AndAlso (Not cRetVal OrElse iReload) Then
        cRetVal = LoadAttributes()
      End If
    Else
      cRetVal = BaseCharacteristic.GetAttributes(iReload)
      If cRetVal Then
        mAttributes.AddRange(BaseCharacteristic.Attributes, True)
      End If
    End If
    If cRetVal Then
      mAttributes.Loaded = True
    End If
    Return cRetVal
  End Function

  ''' <summary>
  ''' Returns the Loaded state of the collection rather than the result of LoadValues, so a failed
  ''' reload still returns True if values were loaded before. A derived characteristic delegates
  ''' entirely.
  ''' </summary>
  Public Overridable Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean
    If IsBaseCharacteristic Then
      If pValuesExist Then
        If Not Values.Loaded OrElse iReload Then
          LoadValues()
        End If
      End If
      Return Values.Loaded
    End If
    Return BaseCharacteristic.GetValues(iReload)
  End Function

  ''' <summary>
  ''' Loads this characteristic's own variables into the local list and disposes the temporary
  ''' collection, then recurses into the base chain and rebuilds the combined list. It always
  ''' returns True, even when the load returns Nothing.
  ''' </summary>
  Public Overridable Function GetVariables(ByVal iReload As Boolean) As Boolean
    If pVariablesExist Then
      If Not Variables.Loaded OrElse iReload Then
        Dim cVariables As QDcVariable = QDbVariable.Load(Me, "1")
        If Not cVariables Is Nothing Then
          pVariables.AddRange(cVariables, True)
          cVariables.Dispose()
        End If
        Variables.Loaded = True
      End If
    End If
    If Not IsBaseCharacteristic Then
      BaseCharacteristic.GetVariables(iReload)
    End If
    VariablesUpdate(iReload)
    Return True
  End Function

  ''' <summary>
  ''' The variable is inserted at the front of the local list and also passed down the base chain,
  ''' so it appears in each list along the way before the combined list is rebuilt.
  ''' </summary>
  Public Overridable Function VariableAdd(ByVal iVariable As QDbVariable) As Boolean
    pVariablesExist = True
    pVariables.Insert(0, iVariable, True)
    If Not IsBaseCharacteristic Then
      BaseCharacteristic.VariableAdd(iVariable)
    End If
    VariablesUpdate(False)
    Return True
  End Function

  ''' <summary>
  ''' Fetches values with their texts from the server for the base characteristic in the context of
  ''' the first registered InfoProvider. The whole request and fill hold the global connection lock.
  ''' An RfcException is turned into an error code, and the result is True only when that code is
  ''' zero.
  ''' </summary>
  Public Overridable Function LoadValues() As Boolean
    Dim cErrors As Integer
    Dim tRszxIparValGet As New RSZX_IPAR_VAL_GETTable
    Dim tRszxAttrinm As New RSZX_ATTRINMTable
    Dim tRszxSelOpt As New RSZX_SELOPTTable
    Dim tRszxEparValGet As New RSZX_EPAR_VAL_GETTable
    Dim tRszxValues As New RSZX_VALUESTable
    Dim tRszxChaVlkeyTexts As New RSZX_CHAVLKEYTEXTTable
    Dim oRszxIparValGet As New RSZX_IPAR_VAL_GET
    Dim oRszxSelOpt As New RSZX_SELOPT
    Dim oValue As QDbValue
    Dim cValues As QDcValue
    Dim eSapConnector As RfcException = Nothing

    SyncLock QDgGlobal.ConnectionSync
      oRszxIparValGet.HANDLE = "0000"
      oRszxIparValGet.CHANM = BaseCharacteristic.Name.Value
      ' Requires at least one registered InfoProvider.
      oRszxIparValGet.INFOCUBE = QDgGlobal.InfoProviders(0).Name.Value
      oRszxIparValGet.CONTEXT = "03"
      tRszxIparValGet.Add(oRszxIparValGet)

      'Fill selections
      If BaseCharacteristic.Name.Value <> "0CURRENCY" Then
        oRszxSelOpt.IOBJNM = "1ROWCOUNT"
        oRszxSelOpt.SIGN = "I"
        oRszxSelOpt.OPTION = "LE"
        oRszxSelOpt.LOW = "5000"
        tRszxSelOpt.Add(oRszxSelOpt)
      End If

      ' Resolves to the base's collection on a derived characteristic, so the fill lands there.
      cValues = Values
      Try
        Call CommunicationFactory.RZX0.rszxValuesGet(tRszxIparValGet, tRszxAttrinm, tRszxSelOpt, tRszxEparValGet, tRszxValues, tRszxChaVlkeyTexts, cErrors)
      Catch eSapConnector
        cErrors = CommunicationFactory.CRfcError.RfcErrorCall
      End Try
      ' The collection is changed only when the error check passes; on failure its contents and
      ' Loaded state stay as they were.
      If QDbMessageManager.GetServerError(cErrors, eSapConnector, 1, "") Then
        cValues.BeginInit()
        For Each oRszxChaVlkeyText As RSZX_CHAVLKEYTEXT In tRszxChaVlkeyTexts
          ' An existing value only has its text replaced. New ones are created as a currency or
          ' unit translation subtype when this object is the matching meta characteristic, and as
          ' a plain value otherwise.
          If cValues.Contains(oRszxChaVlkeyText.CHAVL_EXT_NC) Then
            oValue = cValues.Item(oRszxChaVlkeyText.CHAVL_EXT_NC)
            oValue.Text.Value = oRszxChaVlkeyText.TEXT
          Else
            If Me Is QDmMetaBase.MetaTranslationTypeCurrency Then
              cValues.Add(New QDbValueTranslationTypeCurrency(Me, oRszxChaVlkeyText.CHAVL_EXT_NC, oRszxChaVlkeyText.TEXT), False)
            ElseIf Me Is QDmMetaBase.MetaTranslationTypeUnit Then
              cValues.Add(New QDbValueTranslationTypeUnit(Me, oRszxChaVlkeyText.CHAVL_EXT_NC, oRszxChaVlkeyText.TEXT), False)
            Else
              cValues.Add(New QDbValue(Me, oRszxChaVlkeyText.CHAVL_EXT_NC, oRszxChaVlkeyText.TEXT), False)
            End If
          End If
          ' Caps the collection at 500 entries: with an empty collection and 700 returned rows,
          ' the loop stops after the 500th value is added. Text updates to existing entries do not
          ' raise the count.
          If cValues.Count >= 500 Then
            Exit For
          End If
        Next
        cValues.Loaded = True
        cValues.EndInit()
      End If
    End SyncLock

    Return (cErrors = 0)
  End Function

  ''' <summary>
  ''' Reads attribute definitions for the base characteristic's name. Each returned row reuses the
  ''' entry already stored under that attribute name, or builds a new meta object. The row is copied
  ''' into it and a text-only redisplay is raised for it.
  ''' </summary>
  Public Function LoadAttributes() As Boolean
    Dim cErrors As Integer
    Dim tExp As New RSZ_X_ATTRIBUTESTable
    Dim oExp As RSZ_X_ATTRIBUTES
    Dim oAttributeMeta As QDbAttributeMeta
    Dim eSapConnector As RfcException

    oAttributeMeta = Nothing

    eSapConnector = Nothing
    Try
      CommunicationFactory.RZX0.rszxAttributesGet(BaseCharacteristic.Name.Value, "", tExp, cErrors)
    Catch eSapConnector
      cErrors = CommunicationFactory.CRfcError.RfcErrorCall
    End Try
    If QDbMessageManager.GetServerError(cErrors, eSapConnector, 1, "") Then
      For Each oExp In tExp
        If Not DirectCast(mAttributes, QDcValue).Contains(oExp.ATTRINM) Then
          oAttributeMeta = New QDbAttributeMeta(Me, oExp.ATTRINM)
        Else
          oAttributeMeta = mAttributes(oExp.ATTRINM)
        End If
        oAttributeMeta.FromTable(oExp)
        oAttributeMeta.OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)
      Next
      mAttributes.Loaded = True
    End If
    Return (cErrors = 0)
  End Function

#End Region

#Region "Overridable methods"

  ''' <summary>
  ''' Runs the base class first, then replaces every characteristic flag. Each collection is cleared
  ''' so a repeated call starts empty, and its expander mirrors the matching exist flag.
  ''' </summary>
  Friend Overrides Sub FromTable(ByVal isInfoObject As RSZ_X_COBPRO, ByVal itCompound As RSZ_X_IOBJ_CMPTable)
    MyBase.FromTable(isInfoObject, itCompound)
    ' Meta characteristics are always treated as having variables, whatever the server flag says.
    pVariablesExist = (QDgEnum.ToBoolean(isInfoObject.VAREXIST) Or InfoObjectType = QDeInfoObjectType.Meta)
    mVariablesAll.Clear()
    mVariablesAll.Expander = pVariablesExist
    mAttributesExist = QDgEnum.ToBoolean(isInfoObject.ATTRIBFL)
    mAttributes.Clear()
    mAttributes.Expander = mAttributesExist
    pValuesExist = Not QDgEnum.ToBoolean(isInfoObject.NOVALFL)
    mValues.Clear()
    mValues.Expander = pValuesExist
    ' A derived characteristic links its own values collection to the base's collection as the
    ' referenced collection.
    If Not IsBaseCharacteristic Then
      mValues.ReferencedCollection = BaseCharacteristic.Values
    End If
    ValuesOrdered = QDgEnum.ToBoolean(isInfoObject.SIDMONFL)
    HierarchiesExist = QDgEnum.ToBoolean(isInfoObject.HIETABFL)
    HierarchiesVersionDependent = QDgEnum.ToBoolean(isInfoObject.HIEVERFL)
    HierarchiesTimeDependent = QDgEnum.ToBoolean(isInfoObject.HIETIMEDEP)
    HierarchiesStructureTimeDependent = QDgEnum.ToBoolean(isInfoObject.HIESTRTIMEDEP)
    LongTextExist = QDgEnum.ToBoolean(isInfoObject.TXTLGFL)
    MediumTextExist = QDgEnum.ToBoolean(isInfoObject.TXTMDFL)
    ShortTextExist = QDgEnum.ToBoolean(isInfoObject.TXTSHFL)
    CompoundState = QDgEnum.ToCompoundState(isInfoObject.CMPSTA)
    NavigationMode = QDgEnum.ToNavigationMode(isInfoObject.CHANAV)
    SelectionMode = QDgEnum.ToSelectionMode(isInfoObject.CHASEL)
    ' An empty constant field means no constant and clears any previous one.
    If isInfoObject.CHACONST <> "" Then
      ConstantValue = New QDbValue(Me, isInfoObject.CHACONST)
    Else
      ConstantValue = Nothing
    End If
    mValuePresentation.AbapValue = isInfoObject.CHAPRSNT

    ' Both presentations are fed from the same server field.
    mValuePresentationText.AbapValue = isInfoObject.CHAPRSNT

    GisType = isInfoObject.GISTP
    GisAttributeName = isInfoObject.GISATTRINM
    LowerCaseAllowed = QDgEnum.ToBoolean(isInfoObject.LOWERCASE)
    If CompoundState = QDeCompoundState.CompoundedNormal Then
      ' Only compound rows whose owner name equals this characteristic are used; each compound
      ' goes through Create, so it shares the registered instance.
      For Each oCmp As RSZ_X_IOBJ_CMP In itCompound
        If Name.Value = oCmp.IOBJNM Then
          Dim cCharacteristic As QDbCharacteristic = QDbCharacteristic.Create(oCmp.IOBJCMP)
          Compounds.Add(cCharacteristic, True)
        End If
      Next
    End If
    mF4QueryDesign.AbapValue = isInfoObject.F4DEFAULT
    mF4QueryExec.AbapValue = isInfoObject.F4QUERYEXEC

  End Sub

  ''' <summary>
  ''' Collapse is always allowed here; the base class then gets its turn to adjust the result.
  ''' </summary>
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
    Select Case iCommand.Name
      Case "Collapse"
        QDgGlobal.ToCommandAllowed(True, cResult)
    End Select
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub

  Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
    ' The clipboard entry is added before the base class adds its own entries.
    cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
  End Sub

  Private Function _Text(ByVal iText As String) As String
    If QDgConstants.InstanceDebug Then
      Return iText & "-" & QDbViewManager.ViewPoolKey(QDeAreaType.InfoProvider, _Instance)
    End If
    Return iText
  End Function

  ''' <summary>
  ''' Hidden characteristics ask for their view to be disposed; in the compound area the header gets
  ''' an information icon instead.
  ''' </summary>
  Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    If IsHidden Then
      Return QDeToDisplayResult.Dispose
    Else
      ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)
      If iDisplayContext.AreaType = QDeAreaType.CompoundInfo Then
        cView.IconId = QDgConstants.IconId.MessageInformation
      End If
    End If
  End Function

  ''' <summary>
  ''' Clears and rebuilds the child nodes on each call. In the CompoundInfo area nothing is added,
  ''' so a compound shown there gets no children of its own.
  ''' </summary>
  Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    Dim cResult As QDeToDisplayResult = QDeToDisplayResult.Display

    cView.Deps.Clear()

    If Not iDisplayContext.AreaType = QDeAreaType.CompoundInfo Then
      'Insert Compounds
      If Compounds.Count > 0 Then
        Dim cCharacteristicCompoundView As IQDView
        Dim cCompoundDisplayContext As New QDbDisplayContext(QDeAreaType.CompoundInfo)
        ' Combines the name with the area type's numeric value, so each characteristic and area
        ' gets its own compound view key.
        cCompoundDisplayContext.ViewKeyExtension = Name.Value & iDisplayContext.AreaType
        cCharacteristicCompoundView = mCompounds.ToDisplay(cCompoundDisplayContext)
        ' The loop ends only because adding a node to cView removes it from the temporary view's
        ' Deps; the emptied temporary view is then disposed.
        Do While cCharacteristicCompoundView.Deps.Count > 0
          cView.Deps.Add(cCharacteristicCompoundView.Deps.Item(0))
        Loop
        cCharacteristicCompoundView.Dispose()
      End If

      Dim cSubView As IQDView
      'Insert Attributes
      If AttributesExist AndAlso Not iDisplayContext.AreaType = QDeAreaType.SelectionInfoProvider AndAlso Not iDisplayContext.AreaType = QDeAreaType.SelectionInfoProviderKeyfigure Then
        cSubView = mAttributes.ToDisplay(iDisplayContext)
        ' The three sub-nodes get the distinct ascending tags ZZZ0, ZZZ1 and ZZZ2 for attributes,
        ' variables and values.
        CType(cSubView, QDbViewNode).Tag = "ZZZ0"
        cView.Add(cSubView, -1)
      End If

      'Insert Variables
      cSubView = mVariablesAll.ToDisplay(iDisplayContext)
      CType(cSubView, QDbViewNode).Tag = "ZZZ1"
      cView.Add(cSubView, -1)

      'Insert Values
      If ValuesExist Then
        cSubView = mValues.ToDisplay(iDisplayContext)
        CType(cSubView, QDbViewNode).Tag = "ZZZ2"
        cView.Add(cSubView, -1)
      End If

    End If

    Return cResult
  End Function

  Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
    Get
      Dim cResult As String
      Select Case iDescriptionType
        Case QDeDescriptionType.ObjectName
          cResult = QDgGlobal.TextPool("172", "Characteristic")
        Case QDeDescriptionType.TaskBarDetails
          cResult = MyBase.Description(iDescriptionType)
          ' A derived characteristic appends the "Based on:" label plus the base's name and text
          ' to the task bar details.
          If Not IsBaseCharacteristic Then
            cResult = cResult & QDgGlobal.TextPool("075", "Based on:") & vbCrLf & BaseCharacteristic.Description(QDeDescriptionType.TaskBarNameAndText)
          End If
        Case Else
          cResult = MyBase.Description(iDescriptionType)
      End Select
      Return cResult
    End Get
  End Property

  Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
    ' Multi-selection is allowed when the item passes the type check against QDbCharacteristic.
    Return QDgGlobal.TypeChecks.IsType(iIQDDisplayable, GetType(QDbCharacteristic), True)
  End Function

#End Region

#Region "Protected methods for inherited classes"

  ''' <summary>
  ''' Writes the flags at detail level, then recurses into each compound with extra indentation.
  ''' Variables and attributes report the local flags, while values report the delegating property.
  ''' </summary>
  Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
    Dim oCharacteristic As QDbCharacteristic
    cProtocol.IsHierarchy = True
    cProtocol.WriteLine("CHA: " & Name.Value & "  [" & Text.ValueResolved & "]")
    cProtocol.Indent()

    cProtocol.IsDetail = True
    cProtocol.WriteLine("VariablesExist = " & pVariablesExist.ToString)
    cProtocol.WriteLine("VariablesLoaded = " & Variables.Loaded.ToString)
    cProtocol.WriteLine("AttributesExist = " & mAttributesExist.ToString)
    cProtocol.WriteLine("AttributesLoaded = " & mAttributes.Loaded.ToString)
    cProtocol.WriteLine("ValuesExist = " & ValuesExist.ToString)
    cProtocol.WriteLine("ValuesLoaded = " & Values.Loaded.ToString)
    cProtocol.WriteLine("ValuesOrdered = " & ValuesOrdered.ToString)
    cProtocol.WriteLine("HierarchiesExist = " & HierarchiesExist.ToString)
    cProtocol.WriteLine("HierarchiesVersionDependent = " & HierarchiesVersionDependent.ToString)
    cProtocol.WriteLine("HierarchiesTimeDependent = " & HierarchiesTimeDependent.ToString)

    cProtocol.WriteLine("LongTextExist = " & LongTextExist.ToString)
    cProtocol.WriteLine("MidTextExist = " & MediumTextExist.ToString)
    cProtocol.WriteLine("ShortTextExist = " & ShortTextExist.ToString)

    cProtocol.WriteLine("CompoundState = " & CompoundState.ToString)
    cProtocol.WriteLine("NavigationMode = " & NavigationMode.ToString)
    cProtocol.WriteLine("SelectionMode = " & SelectionMode.ToString)

    cProtocol.WriteLine("Presentation = " & ValuePresentation.ToString)
    cProtocol.WriteLine("LowerCaseAllowed = " & LowerCaseAllowed.ToString)
    cProtocol.IsDetail = False

    cProtocol.Unindent()

    cProtocol.Indent()
    If CompoundState = QDeCompoundState.CompoundedNormal Then
      cProtocol.WriteLine("Compounds")
      For Each oCharacteristic In mCompounds
        cProtocol.Indent()
        oCharacteristic.DebugProtocol(cProtocol)
        cProtocol.Unindent()
      Next
    End If
    cProtocol.Unindent()

  End Sub

#End Region

#Region "Event Handler RedisplayNecessary"

  ''' <summary>
  ''' Bound both to this object's own variables through Handles and to the base's variables through
  ''' the base setter. It rebuilds the combined list and passes the event on to this
  ''' characteristic's listeners.
  ''' </summary>
  Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) Handles pVariables.RedisplayNecessary
    VariablesUpdate(False)
    OnRedisplayNecessary(iEventArgs)
  End Sub

#End Region

End Class
