' Models two query-designer elements: attributes and calculated keyfigures. A QDbAttribute is tied
' to a QDbAttributeMeta and a display characteristic. Create either reuses an element from
' QDgGlobal.Elements by uid or builds a new one, and throws if the uid belongs to another type. An
' attribute is read from and written to RSZ_X_ELTATTR rows, and its WhereUsed list links it to the
' selection or drilldown that owns it. Paste requests go to the flat area or to that drilldown.
' QDbCalculatedKeyfigure is a formula with a shared Empty template, an authorization check before
' its first save, and call-late checks that recurse through its formula tokens.
Option Strict On
Option Explicit On 

Imports System.Collections.Generic

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0

Friend Class QDbAttribute
  Inherits QDbElement
  Implements IQDPropertyProvider

  ''' <summary>
  ''' Shared blank instance returned by EmptyInstance; it comes from the parameterless constructor,
  ''' so it has no attribute meta.
  ''' </summary>
  Public Shared ReadOnly Empty As QDbAttribute = New QDbAttribute()
  Public Overrides Function EmptyInstance() As QDbElement
    Return Empty
  End Function

  ''' <summary>
  ''' Used by both constructors and by Create when iWithInit is True, so an existing element passed
  ''' through Create(uid, True) has these type fields set again.
  ''' </summary>
  Private Sub Init()
    pElementType = QDeElementType.Attribute
    pElementSubType = QDeElementType.Attribute
    pRequiredTables = IRZX0.QueryTableName.RszXEltattr
    AreaType = QDeAreaType.Attribute
  End Sub

  Public Sub New()
    MyBase.New()

    Init()
  End Sub

  Public Sub New(ByVal iUid As String)
    MyBase.New(iUid)

    Init()
  End Sub

  ''' <summary>
  ''' WithEvents lets mAttributeMeta_RedisplayNecessary relay the meta's redisplay event. The field
  ''' is set only by the first Create overload and by FromTable, and Characteristic and ToTable read
  ''' through it.
  ''' </summary>
  Private WithEvents mAttributeMeta As QDbAttributeMeta

  ''' <summary>
  ''' Reuses the uid of an existing attribute that has the same meta object and display
  ''' characteristic, so both requests resolve to one element. Otherwise it takes a fresh virtual
  ''' uid. The meta and characteristic are then written onto whichever element the uid overload
  ''' returns, without running Init.
  ''' </summary>
  Friend Shared Function Create(ByVal iAttributeMeta As QDbAttributeMeta, ByVal iDisplayCharacteristic As QDbCharacteristic) As QDbAttribute
    Dim retAttributeUid As String = ""
    For Each lElement As QDbElement In QDgGlobal.Elements
      If TypeOf lElement Is QDbAttribute Then
        Dim lAttribute As QDbAttribute = CType(lElement, QDbAttribute)
        ' Both tests compare references, not values. DisplayCharacteristic takes its value from
        ' the first drilldown in WhereUsed when there is one, so the match is against that
        ' drilldown's characteristic rather than the stored field.
        If lAttribute.AttributeMeta Is iAttributeMeta AndAlso _
           iDisplayCharacteristic Is lAttribute.DisplayCharacteristic Then
          retAttributeUid = lAttribute.Uid
          Exit For
        End If
      End If
    Next lElement
    ' An empty uid here means the scan found no match.
    If retAttributeUid = "" Then
      retAttributeUid = QDgGlobal.NewVirtualUid
    End If
    Dim retAttribute As QDbAttribute = Create(retAttributeUid, False)

    retAttribute.mAttributeMeta = iAttributeMeta
    retAttribute.mDisplayCharacteristic = iDisplayCharacteristic

    Return retAttribute
  End Function

  ''' <summary>
  ''' Looks the uid up in the global element collection. A missing uid creates a new attribute, and
  ''' a uid held by another element type raises QDxElementException carrying that uid. A newly built
  ''' element has already run Init in its constructor, so iWithInit matters mainly for reused
  ''' elements.
  ''' </summary>
  Friend Shared Function Create(ByVal iUid As String, ByVal iWithInit As Boolean) As QDbAttribute
    Dim retElement As QDbElement = QDgGlobal.Elements(iUid)
    If retElement Is Nothing Then
      retElement = New QDbAttribute(iUid)
    Else
      If Not TypeOf retElement Is QDbAttribute Then
        Dim lMessage As String = "Element {0} ({1}) is of type {2}, requested type is {3}."
        Dim lElementException As QDxElementException = New QDxElementException(String.Format(lMessage, retElement.Text.Value, retElement.Uid, retElement.GetType.Name, "QDbAttribute"))
        lElementException.Uid = retElement.Uid
        Throw lElementException
      End If
    End If

    If iWithInit Then CType(retElement, QDbAttribute).Init()

    Return CType(retElement, QDbAttribute)
  End Function

  Public Overrides ReadOnly Property IsInitial() As Boolean
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Copies the meta's name into the base name on each read, so the name follows the meta. Without
  ''' a meta, the base name is returned unchanged.
  ''' </summary>
  Public Overrides ReadOnly Property Name() As QDpName
    Get
      If mAttributeMeta IsNot Nothing Then
        MyBase.Name.Value = mAttributeMeta.Name
      End If
      Return MyBase.Name
    End Get
  End Property

  ''' <summary>
  ''' Unlike Name, this reads through mAttributeMeta with no check, so it needs an attribute that
  ''' has a meta.
  ''' </summary>
  Public Overloads ReadOnly Property Characteristic() As QDbCharacteristic
    Get
      Return mAttributeMeta.Characteristic
    End Get
  End Property

  Public ReadOnly Property AttributeMeta() As QDbAttributeMeta
    Get
      Return mAttributeMeta
    End Get
  End Property

  ''' <summary>
  ''' Field initializers run in declaration order, so mValuePresentation exists before
  ''' mValuePresentationText is built on it below.
  ''' </summary>
  Private mValuePresentation As QDpValuePresentation = New QDpValuePresentation(Me)
  Public ReadOnly Property ValuePresentation() As QDpValuePresentation
    Get
      Return mValuePresentation
    End Get
  End Property

  ''' <summary>
  ''' The text object is bound to the presentation object, and ToTable combines the two through
  ''' mValuePresentation.ToAbap.
  ''' </summary>
  Private mValuePresentationText As QDpValuePresentationText = New QDpValuePresentationText(Me, mValuePresentation)
  Public ReadOnly Property ValuePresentationText() As QDpValuePresentationText
    Get
      Return mValuePresentationText
    End Get
  End Property

  Public Overrides Property AreaType() As QDeAreaType
    Get
      Return QDeAreaType.Attribute
    End Get
    Set(ByVal Value As QDeAreaType)

    End Set
  End Property
  ' Area type is not changeable

  Private mDisplayCharacteristic As QDbCharacteristic
  ''' <summary>
  ''' Reading this property has a side effect. If a drilldown uses the attribute, the first
  ''' drilldown's characteristic overwrites the stored field; otherwise the value set by Create or
  ''' FromTable is returned.
  ''' </summary>
  Public Overloads ReadOnly Property DisplayCharacteristic() As QDbCharacteristic
    Get
      Dim lElement As QDbElement = Nothing
      Dim lDrilldown As QDbDrilldown = Nothing

      For Each lElement In WhereUsed
        If TypeOf lElement Is QDbDrilldown Then
          lDrilldown = CType(lElement, QDbDrilldown)
          mDisplayCharacteristic = lDrilldown.Characteristic
          Exit For
        End If
      Next lElement

      Return mDisplayCharacteristic
    End Get
  End Property

  ''' <summary>
  ''' Builds the meta from the row's IOBJNM and ATTRINM and the display characteristic from IOBJNM.
  ''' Both the presentation and its text read the same IOBJPRSNT value. ELTUID is then resolved to
  ''' the owning element and recorded in WhereUsed, which is where DisplayCharacteristic and ToTable
  ''' look for it.
  ''' </summary>
  Protected Overrides Sub FromTable(ByVal isEltAttr As RSZ_X_ELTATTR, ByVal iElements As QDcElement)
    MyBase.FromTable(isEltAttr, iElements)

    mAttributeMeta = QDbAttributeMeta.Create(isEltAttr.IOBJNM, isEltAttr.ATTRINM, "")
    mDisplayCharacteristic = QDbCharacteristic.Create(isEltAttr.IOBJNM)
    mValuePresentation.AbapValue = isEltAttr.IOBJPRSNT
    mValuePresentationText.AbapValue = isEltAttr.IOBJPRSNT
    mHidden.AbapValue = isEltAttr.HIDDEN

    ' Where used elements
    Dim retElement As QDbElement = Nothing
    ElementLookup(isEltAttr.ELTUID, retElement, iElements)
    ' If ELTUID cannot be resolved, the attribute keeps no where-used link.
    If retElement IsNot Nothing Then
      WhereUsedAdd(retElement)
    End If
  End Sub

  ''' <summary>
  ''' RSZ_X_ELTPROP rows carry nothing attribute-specific, so the base reader handles them.
  ''' </summary>
  Protected Overloads Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
    MyBase.FromTable(isEltProp, iElements)
  End Sub

  ''' <summary>
  ''' Writes one RSZ_X_ELTATTR row, and only when the copy info asks for attributes. The row is
  ''' linked to the first selection in WhereUsed. If there is no selection, nothing is added and the
  ''' result is False, which is also the function's result.
  ''' </summary>
  Protected Overrides Function ToTable(ByVal itEltAttr As RSZ_X_ELTATTRTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean

    Dim retHasActiveSelections As Boolean = False
    Dim lElement As QDbElement
    Dim lSelection As QDbSelection = Nothing

    If iToTableInfo.CopyWithAttributes Then
      Dim lEltAttr As RSZ_X_ELTATTR = Nothing
      lEltAttr = New RSZ_X_ELTATTR()
      lEltAttr.ATTRUID = UidGet(iToTableInfo)
      lEltAttr.ATTRINM = mAttributeMeta.Name
      lEltAttr.IOBJPRSNT = mValuePresentation.ToAbap(mValuePresentationText)
      lEltAttr.HIDDEN = mHidden.AbapValue

      ' WhereUsed
      For Each lElement In WhereUsed
        If TypeOf lElement Is QDbSelection Then
          lSelection = CType(lElement, QDbSelection)
          retHasActiveSelections = True
          Exit For
        End If
      Next lElement

      ' Currently, all of these elements have to be selections.
      If retHasActiveSelections Then
        lEltAttr.ELTUID = lSelection.UidGet(iToTableInfo)
        ' POSIT is the attribute's index in the selection's using list plus one, passed with
        ' length 4. For example, index 2 gives position 3.
        lEltAttr.POSIT = QDgEnum.ToAbap(lSelection.UsingIndexOf(Me) + 1, 4)
        ' Only a drilldown supplies a characteristic name; for other selections IOBJNM stays
        ' unset.
        If TypeOf lSelection Is QDbDrilldown Then
          lEltAttr.IOBJNM = CType(lSelection, QDbDrilldown).Characteristic.Name.Value
        End If
        itEltAttr.Add(lEltAttr)
      End If
    End If

    Return retHasActiveSelections

  End Function
  ''' <summary>
  ''' After the base fills the cross-reference row, OPTIONAL and LAYTP are overridden. A drilldown
  ''' source makes the link mandatory with a Nil layout type; any other source makes it optional in
  ''' the Attribute area.
  ''' </summary>
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    MyBase.ToTable(iSource, isEltXRef, iToTableInfo)

    If TypeOf iSource Is QDbDrilldown Then
      isEltXRef.OPTIONAL = QDgEnum.ToAbap(False)
      isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Nil)
    Else
      isEltXRef.OPTIONAL = QDgEnum.ToAbap(True)
      isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Attribute)
    End If

    Return True
  End Function

  ''' <summary>
  ''' Adds every element in WhereUsed to the ignore list. The cast requires WhereUsed to be a
  ''' QDcElement at run time.
  ''' </summary>
  Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
    cIgnoreList.AddRange(CType(WhereUsed, QDcElement), True)
  End Sub

  ''' <summary>
  ''' A switch takes precedence over the extension flag, and the plain attribute icon is the
  ''' fallback.
  ''' </summary>
  Public Overrides ReadOnly Property IconId() As Integer
    Get
      If WithSwitch(False) Then
        Return QDgConstants.IconId.AttributeSwitched
      Else
        If Me.pIsExtended Then
          Return QDgConstants.IconId.AttributeExtension
        Else
          Return QDgConstants.IconId.Attribute
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Prefixes the base id with the parent characteristic's own view pool id and an underscore. For
  ''' example, parent "C1" and base "A1" give "C1_A1". Without a parent characteristic, the base id
  ''' is returned.
  ''' </summary>
  Default Public Overrides ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
    Get
      Dim retViewPoolId As String = MyBase.ViewPoolId(iDisplayContext)
      If iDisplayContext.ParentCharacteristic IsNot Nothing Then
        retViewPoolId = iDisplayContext.ParentCharacteristic.ViewPoolId(iDisplayContext) & "_" & retViewPoolId
      End If
      Return retViewPoolId
    End Get
  End Property

  Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
    Get
      Select Case iDescriptionType
        Case QDeDescriptionType.ObjectName
          Return QDgGlobal.TextPool("177", "Attribute")
        Case Else
          Return MyBase.Description(iDescriptionType)
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Sets the allowance for four commands, with Copy refused, then lets the base adjust cResult.
  ''' Because the base runs last, it can still change these settings.
  ''' </summary>
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

    Select Case iCommand.Name
      Case "RemoveModelObject"
        ToCommandAllowed(True, cResult)
      Case "Cut"
        ToCommandAllowed(True, cResult)
      Case "Copy"
        ToCommandAllowed(False, cResult)
      Case "Paste"
        ToCommandAllowed(True, cResult)
    End Select

    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub

  ''' <summary>
  ''' Returns Nil unless a source is available that does not contain this attribute. Flat targets
  ''' are answered by the parent flat area, with the info marked as forwarded. Sheet targets accept
  ''' only attribute sources and ask the parent drilldown. Any other target stays Nil.
  ''' </summary>
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

    Dim retRelativePositions As QDeRelativePositions = QDeRelativePositions.Nil

    If cPasteInfo.SourceAvailable _
    AndAlso Not cPasteInfo.SourceContains(Me) Then
      If cPasteInfo.TargetAreaIsFlat Then
        Dim lArea As QDbArea = ParentArea(QDeAreaType.Flat)
        cPasteInfo.IsForwarded = True
        retRelativePositions = lArea.PasteAllowed(cPasteInfo)
      ElseIf cPasteInfo.TargetAreaIsSheet Then
        If cPasteInfo.SourceIsAttribute Then
          Dim lElement As QDbElement = Parent(QDeElementType.Selection)
          Dim lDrilldown As QDbDrilldown = Nothing
          If TypeOf lElement Is QDbDrilldown Then
            lDrilldown = CType(lElement, QDbDrilldown)
          End If
          If lDrilldown IsNot Nothing Then
            retRelativePositions = lDrilldown.PasteAllowed(cPasteInfo)
            ' An answer of Below from the drilldown is widened, so the attribute can take the
            ' pasted one on either side.
            If retRelativePositions = QDeRelativePositions.Below Then
              retRelativePositions = QDeRelativePositions.AboveAndBelow
            End If
          End If
        End If
      End If
    End If

    Return retRelativePositions
  End Function

  ''' <summary>
  ''' Paths that reach neither the flat area's nor the drilldown's Paste return False, the
  ''' default value of the function.
  ''' </summary>
  Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

    ' Flat targets go to the flat area's DoAreaPaste. Any other target is inserted into the parent
    ' drilldown at a position worked out from this attribute's own index.
    If iPasteInfo.SourceAvailable Then
      If iPasteInfo.TargetAreaIsFlat Then
        Dim lArea As QDbArea = ParentArea(QDeAreaType.Flat)
        Return lArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
      Else
        Dim lElement As QDbElement = Parent(QDeElementType.Selection)
        Dim lDrilldown As QDbDrilldown = Nothing
        If TypeOf lElement Is QDbDrilldown Then
          lDrilldown = CType(lElement, QDbDrilldown)
        End If
        If lDrilldown IsNot Nothing Then
          Dim lInsertionIndex As Integer = lDrilldown.UsingIndexOf(Me)
          ' If the Above flag is set, the paste goes in at the attribute's own index, before it;
          ' otherwise at the next index. For example, an attribute at index 2 pasted Below gives
          ' 3.
          If (iRelativePosition And QDeRelativePositions.Above) <> QDeRelativePositions.Above Then
            lInsertionIndex += 1
          End If
          Return lDrilldown.Paste(lInsertionIndex, iPasteInfo, eUndoBuffer)
        End If
      End If
    End If

  End Function

  ''' <summary>
  ''' Properties of an attribute report the attribute meta as their parent, not the attribute
  ''' itself.
  ''' </summary>
  Public Overloads Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
    Return mAttributeMeta
  End Function

  ''' <summary>
  ''' Relays the meta's redisplay request as this element's own, passing the same event args.
  ''' </summary>
  Private Sub mAttributeMeta_RedisplayNecessary(ByVal iSender As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) Handles mAttributeMeta.RedisplayNecessary
    OnRedisplayNecessary(iEventArgs)
  End Sub
End Class

''' <summary>
''' Calculated keyfigure: a reusable formula element that acts as a keyfigure, tied to the meta
''' keyfigure characteristic.
''' </summary>
Friend Class QDbCalculatedKeyfigure
  Inherits QDbFormula
  Implements IQDValueType
  Implements IQDCallLate

  Public Shared ReadOnly Empty As QDbCalculatedKeyfigure = New QDbCalculatedKeyfigure(False)
  ''' <summary>
  ''' Runs after the Empty field initializer and fills the shared template with its default property
  ''' values. The text default is localized through the text pool.
  ''' </summary>
  Shared Sub New()
    Empty.Name.Value = ""
    Empty.Text.Value = QDgGlobal.TextPool("247", "New calculated keyfigure")
    Empty.SignInversion.Value = False
    Empty.ScalingFactor.Value = ""
    Empty.DecimalPlaces.Value = ""
    Empty.TargetCurrency.Value = QDbValue.Empty
    Empty.ConversionTypeCurrency.Value = QDbValue.Empty
    Empty.FormulaCollision.Value = "3"
    Empty.Hidden.Value = ""
    Empty.Highlight.Value = False
  End Sub
  Public Overrides Function EmptyInstance() As QDbElement
    Return Empty
  End Function

  ''' <summary>
  ''' Loads every element of the calculated-keyfigure type from the info provider and keeps only
  ''' those that really are QDbCalculatedKeyfigure instances.
  ''' </summary>
  Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
    Dim retCalculatedKeyfigures As New QDcElement("QDbCalculatedKeyfigure::Load")

    Dim lElements As QDcElement = QDbElement.Load(iInfoProvider, QDeElementType.CalculatedKeyfigure)
    Dim lCalculatedKeyFigure As QDbElement

    For Each lCalculatedKeyFigure In lElements
      If TypeOf lCalculatedKeyFigure Is QDbCalculatedKeyfigure Then
        retCalculatedKeyfigures.Add(lCalculatedKeyFigure, False)
      End If
    Next lCalculatedKeyFigure

    Return retCalculatedKeyfigures
  End Function

  ''' <summary>
  ''' The required tables are combined as Or flags, so all three are needed. LastChanged starts
  ''' equal to Created, and the aggregation call-late flag starts True.
  ''' </summary>
  Private Sub Init()
    pElementType = QDeElementType.CalculatedKeyfigure
    pElementSubType = QDeElementType.CalculatedKeyfigure
    pIconId = QDgConstants.IconId.CalculatedKeyfigure
    pRequiredTables = (IRZX0.QueryTableName.RszXEltprop _
                       Or IRZX0.QueryTableName.RszXFormdef _
                       Or IRZX0.QueryTableName.RszXFormula)
    Reusable = True
    Created = QDsChangeData.Create
    LastChanged = Created

    ' by default we parse the text for variables. 
    ' when calculated keyfigures are loaded into infoproviders, the flag will be changed
    ' in QdbElementWB
    pParseTextForVariables = True

    ' Set per default the aggregation under exception on calculation
    Me.AggregationCallLate.Value = True
  End Sub

  Public Sub New(Optional ByVal iIsInverse As Boolean = False)
    MyBase.New(iIsInverse)
    Init()
  End Sub

  Public Sub New(ByVal iUid As String, Optional ByVal iIsInverse As Boolean = False)
    MyBase.New(iUid, iIsInverse)
    Init()
  End Sub

  ''' <summary>
  ''' Same lookup as QDbAttribute.Create by uid, but with no re-initialization option. A missing uid
  ''' builds a non-inverse keyfigure.
  ''' </summary>
  Friend Shared Function Create(ByVal iUid As String) As QDbCalculatedKeyfigure
    Dim retElement As QDbElement = QDgGlobal.Elements(iUid)
    If retElement Is Nothing Then
      retElement = New QDbCalculatedKeyfigure(iUid, False)
    Else
      If Not TypeOf retElement Is QDbCalculatedKeyfigure Then
        Dim lMessage As String = "Element {0} ({1}) is of type {2}, requested type is {3}."
        Dim lElementException As QDxElementException = New QDxElementException(String.Format(lMessage, retElement.Text.Value, retElement.Uid, retElement.GetType.Name, "QDbCalculatedKeyfigure"))
        lElementException.Uid = retElement.Uid
        Throw lElementException
      End If
    End If
    Return CType(retElement, QDbCalculatedKeyfigure)
  End Function

  ''' <summary>
  ''' Supplies the object name and the save and save-as command texts; every other description type
  ''' comes from the base.
  ''' </summary>
  Default Public Overloads Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
    Get
      Select Case iDescriptionType
        Case QDeDescriptionType.ObjectName
          Return QDgGlobal.TextPool("176", "Calculated keyfigure")
        Case QDeDescriptionType.SaveCommandText
          Return QDgGlobal.TextPool("ZVU", "Save calculated keyfigure")
        Case QDeDescriptionType.SaveAsCommandText
          Return QDgGlobal.TextPool("ZVG", "Save calculated keyfigure as...")
        Case Else
          Return MyBase.Description(iDescriptionType)
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property IsKeyfigure() As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' NewCalculated is allowed only in info-provider areas, EditElement anywhere, and Cut is
  ''' refused. The base runs afterwards and may change the result.
  ''' </summary>
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) AndAlso iCommand.Name = "NewCalculated" Then
      ToCommandAllowed(True, cResult)
    ElseIf iCommand.Name = "EditElement" Then
      ToCommandAllowed(True, cResult)
    ElseIf iCommand.Name = "Cut" Then
      '' not allowed to cut a whole element in flat area
      ToCommandAllowed(False, cResult)
    End If

    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub

  ''' <summary>
  ''' Info-provider areas add the new, edit and save entries; formula operand areas add token
  ''' insertion. Flags are combined with Or, so entries already set by the caller stay.
  ''' </summary>
  Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
      cPopupMenu = cPopupMenu Or QDePopupMenu.CalculatedNew _
        Or QDePopupMenu.EditElement _
        Or QDePopupMenu.SaveElement
    End If

    Select Case iCommandContext.AreaType

      Case QDeAreaType.FormulaOperands
        cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken
    End Select

    MyBase.ContextMenu(iCommandContext, cPopupMenu)
  End Sub

  ''' <summary>
  ''' Shadows the base property and returns the meta keyfigure. DisplayCharacteristic below does the
  ''' same whatever view is passed.
  ''' </summary>
  Public Shadows ReadOnly Property Characteristic() As QDbCharacteristic
    Get
      Return QDmMetaBase.MetaKeyfigure
    End Get
  End Property
  Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic Implements IQDValueType.DisplayCharacteristic
    Return QDmMetaBase.MetaKeyfigure
  End Function
  ''' <summary>
  ''' Hands the shared Empty template to every property as its parent, regardless of which property
  ''' is asked.
  ''' </summary>
  Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
    Return Empty
  End Function

  ''' <summary>
  ''' The saved version is raised to at least 100 when the input mode is set to anything other than
  ''' "N", or when a unit conversion type is set. For example, a base of 50 becomes 100, and a base
  ''' of 101 stays 101.
  ''' </summary>
  Public Overrides ReadOnly Property VersionToSave() As Integer
    Get
      Dim rRetVal As Integer = MyBase.VersionToSave

      If Not InputMode.IsDefault AndAlso InputMode.Value <> "N" Then
        rRetVal = System.Math.Max(rRetVal, 100)
      End If

      If Not ConversionTypeUnit.IsDefault Then
        rRetVal = System.Math.Max(rRetVal, 100)
      End If

      Return rRetVal
    End Get
  End Property

  ''' <summary>
  ''' Maximum Version of Calculated Keyfigure supported by current release
  ''' </summary>
  Public Overrides ReadOnly Property VersionMax() As Integer
    Get
      Return 102
    End Get
  End Property

  ''' <summary>
  ''' Only new keyfigures that have a parent query get an authorization check against that query's
  ''' info provider. An RFC exception is turned into an RFC-call error code, and GetServerError
  ''' decides whether the save continues. Tokens become formula lines only if the save goes ahead,
  ''' but UsingRefresh runs in every case.
  ''' </summary>
  Protected Overrides Function SavePreProcess() As Boolean
    Dim rRetCode As Boolean = True

    If Me.IsNew Then
      Dim lRetCode As Integer = 0
      Dim lSystemError As SAP.Connector.RfcException = Nothing
      ' check if current user is authorized for query role
      Dim lParentQuery As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)

      If lParentQuery IsNot Nothing Then
        Try
          dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxComponentAuthtyCheck(lParentQuery.InfoProvider.Name.Value, Me.Name.Value, "", "", QDgEnum.ToAbap(ElementType), "01", lRetCode)
        Catch ex As SAP.Connector.RfcException
          lSystemError = ex
          lRetCode = CommunicationFactory.CRfcError.RfcErrorCall
        End Try
        If Not QDbMessageManager.GetServerError(lRetCode, lSystemError, 1, "") Then
          ' processing stopped. No permission to create.
          rRetCode = False
        End If
      End If
    End If

    If rRetCode Then
      If Me.Tokens IsNot Nothing Then
        Me.TokensToFormulaLines()
      End If
    End If

    Me.UsingRefresh()

    Return rRetCode
  End Function

  Protected Overrides ReadOnly Property ReusableAllowed() As Boolean
    Get
      ' Calculated keyfigures can be reusable, both for inbound and outbound.
      Return True
    End Get
  End Property

  ''' <summary>
  ''' The getter returns True regardless of what was set; the setter still passes the value to the
  ''' base.
  ''' </summary>
  Public Overrides Property Reusable() As Boolean
    Get
      Return True
    End Get
    Set(ByVal Value As Boolean)
      MyBase.Reusable = Value
    End Set
  End Property

  ''' <summary>
  ''' Every token whose model object implements IQDCallLate must accept this keyfigure's exception
  ''' aggregation, and the loop stops at the first refusal. With no tokens, the result is True.
  ''' Nested calculated keyfigures answer through CallLateAllowedIQDCallLate, which recurses into
  ''' their own tokens.
  ''' </summary>
  Public Function CallLateAllowed() As Boolean
    Dim retAllowed As Boolean = True
    Dim lCallLate As IQDCallLate = Nothing
    Dim lLineNumber As QDbFormulaLine = Nothing
    Dim lAggregationCallLate As QDeAggregationType = QDeAggregationType.Nil

    lAggregationCallLate = QDgEnum.ToAggregationType(Me.AggregationException.Value)

    Dim lToken As QDbFormulaToken = Nothing
    If Tokens IsNot Nothing Then
      For Each lToken In Tokens
        If TypeOf lToken.ModelObject Is IQDCallLate Then
          lCallLate = CType(lToken.ModelObject, IQDCallLate)
          retAllowed = retAllowed AndAlso lCallLate.CallLateAllowed(QDgEnum.ToAggregationType(Me.AggregationException.Value))
          If Not retAllowed Then
            Exit For
          End If
        End If
      Next lToken
    End If

    Return retAllowed
  End Function

  ''' <summary>
  ''' A requested aggregation of None counts as Summation. It must equal this keyfigure's own
  ''' exception aggregation before the tokens are checked. For example, a caller passing None to a
  ''' keyfigure whose exception aggregation is Summation goes on to the token check.
  ''' </summary>
  Private Function CallLateAllowedIQDCallLate(ByVal iAggregation As QDeAggregationType) As Boolean Implements IQDCallLate.CallLateAllowed
    Dim retAllowed As Boolean = False
    Dim lAggregation As QDeAggregationType

    lAggregation = iAggregation
    If lAggregation = QDeAggregationType.None Then
      lAggregation = QDeAggregationType.Summation
    End If
    retAllowed = lAggregation = QDgEnum.ToAggregationType(Me.AggregationException.Value)

    If retAllowed Then
      ' check also, if tokens are call late allowed
      retAllowed = Me.CallLateAllowed()
    End If

    Return retAllowed
  End Function

End Class
