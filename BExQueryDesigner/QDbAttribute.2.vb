' represents an attribute
Friend Class QDbAttribute
  Inherits QDbElement 'ATTRUID,ELTXREF,ELTPROP
  Implements IQDPropertyProvider

#Region "Member"
  Private WithEvents mAttributeMeta As QDbAttributeMeta 'ATTRNM
  Private mValuePresentation As New QDpValuePresentation(Me) 'IOBJPRSNT
  Private mValuePresentationText As New QDpValuePresentationText(Me, mValuePresentation) 'VALUEPRESENTATIONTEXT
#End Region

  ' define an Empty instance
  Shared Sub New()
    ' EmptyInstance hands out this one shared instance on every call, so callers must not change
    ' it as if it were their own element.
    Empty = New QDbAttribute
  End Sub

  ' create an new instance of an empty element (virtual constructor of Empty)
  Public Overrides Function EmptyInstance() As QDbElement
    ' Returns the same shared object each time, never a new instance.
    Return Empty
  End Function

  ' initialize element
  Private Sub Init()
    pElementType = QDeElementType.Attribute
    pElementSubType = QDeElementType.Attribute
    pIconId = QDgConstants.IconId.Attribute
    pRequiredTables = Communication.IRZX0.QueryTableName.ELTATTR
    ' The overridden AreaType setter discards the value; the getter always yields Attribute,
    ' whatever is assigned here.
    AreaType = QDeAreaType.Attribute
  End Sub

  'ctor
  Public Sub New()
    Init()
  End Sub

  'ctor
  Public Sub New(ByVal iUid As String)
    MyBase.New(iUid)
    ' Init runs after the base constructor so these type settings replace the base defaults.
    Init()
  End Sub

  '----------
  'AttributeMeta

  ' create an attribute
  Friend Shared Function Create(ByVal iAttributeMeta As QDbAttributeMeta) As QDbAttribute
    Dim bAttribute As QDbAttribute
    Dim bAttributeUid As String = ""

    ' find an attribute with this attributeMeta in elements
    For Each bElement As QDbElement In QDgGlobal.Elements
      If TypeOf bElement Is QDbAttribute Then
        bAttribute = CType(bElement, QDbAttribute)
        ' Matching is by reference, not by name: two distinct meta instances with the same name
        ' get different uids.
        If bAttribute.AttributeMeta Is iAttributeMeta Then
          bAttributeUid = bAttribute.Uid
          Exit For
        End If
      End If
    Next

    ' create next available attributeUid for characteristic
    If bAttributeUid = "" Then
      ' A new virtual uid is drawn only when no existing attribute carries this meta, so
      ' repeated calls for one meta resolve to one element.
      bAttributeUid = QDgGlobal.NewVirtualUid()
    End If

    'create attribute
    bAttribute = Create(bAttributeUid)
    ' Set on the found or new element so Name, Characteristic and ToTable can read from it.
    bAttribute.mAttributeMeta = iAttributeMeta

    Return bAttribute
  End Function

  ' Find attribute in elements, create it if it doesn't exist
  Friend Shared Function Create(ByVal iUid As String) As QDbAttribute
    Dim bElement As QDbElement
    bElement = QDgGlobal.Elements(iUid)
    ' An unknown uid yields a new attribute; a known uid returns the existing element.
    If bElement Is Nothing Then
      bElement = New QDbAttribute(iUid)
    Else
      ' check type
      If Not TypeOf bElement Is QDbAttribute Then
        Dim bMessage As String = "Element {0} ({1}) is of type {2}, requested type is {3}."
        Dim bException As New QDxElementException(String.Format(bMessage, bElement.Text.Value, bElement.Uid, bElement.GetType().Name, "QDbAttribute"))
        bException.Uid = bElement.Uid
        Throw bException
      End If
    End If
    Return CType(bElement, QDbAttribute)
  End Function

  '-----------
  'element characteristics
  ' element is always fully initialized
  Public Overrides ReadOnly Property IsInitial() As Boolean
    Get
      Return False
    End Get
  End Property

  'Attribute name
  Public Overrides ReadOnly Property Name() As QDpName
    Get
      ' The stored name is refreshed from the meta on every read; without a meta the last stored
      ' value is returned.
      If Not mAttributeMeta Is Nothing Then
        MyBase.Name.Value = mAttributeMeta.Name
      End If
      Return MyBase.Name
    End Get
  End Property

  ' get characteristic to which the attribute belongs
  Public ReadOnly Property Characteristic() As QDbCharacteristic
    Get
      ' Needs mAttributeMeta to be set, either by Create(meta) or by FromTable.
      Return mAttributeMeta.Characteristic
    End Get
  End Property

  ' get element's attribute meta instance
  Public ReadOnly Property AttributeMeta() As QDbAttributeMeta
    Get
      Return mAttributeMeta
    End Get
  End Property

  ' get reference to property
  Public ReadOnly Property ValuePresentation() As QDpValuePresentation
    Get
      Return mValuePresentation
    End Get
  End Property

  ' get reference to property
  Public ReadOnly Property ValuePresentationText() As QDpValuePresentationText
    Get
      Return mValuePresentationText
    End Get
  End Property

  ' get element's area type
  Public Overrides Property AreaType() As QDeAreaType
    Get
      Return QDeAreaType.Attribute
    End Get
    Set(ByVal Value As QDeAreaType)
    End Set
  End Property

#Region "To/FromTable"

  ' get internal element data from isEltAttr
  Protected Overrides Sub FromTable(ByVal isEltAttr As Communication.RZX0.RSZ_X_ELTATTR, ByVal iElements As QDcElement)
    MyBase.FromTable(isEltAttr, iElements)

    ' get characteristic
    mAttributeMeta = QDbAttributeMeta.Create(isEltAttr.IOBJNM, isEltAttr.ATTRINM, "")

    ' get data
    mValuePresentation.AbapValue = isEltAttr.IOBJPRSNT 'VALUEPRESENTATION
    ' Both properties decode the single IOBJPRSNT field; ToTable merges them back into that one
    ' field.
    mValuePresentationText.AbapValue = isEltAttr.IOBJPRSNT 'VALUEPRESENTATIONTEXT

    ' get properties (0RBR)
    mHidden = QDgEnum.ToHidden(isEltAttr.HIDDEN)

    ' get where used element
    Dim bWhereUsed As QDbElement = Nothing
    ' If ELTUID names no known element, no where-used link is added, and ToTable will then write
    ' no ELTATTR record.
    QDbElement.ElementLookup(isEltAttr.ELTUID, bWhereUsed, iElements)
    If Not bWhereUsed Is Nothing Then
      WhereUsedAdd(bWhereUsed)
    End If
  End Sub

  ' get internal element data from isEltProp
  ' ! VIsible element only, not TPOOL or HIERARCHY
  Protected Overrides Sub FromTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, ByVal iElements As QDcElement)
    MyBase.FromTable(isEltProp, iElements)
  End Sub

  ' transfer internal element data to itEltAttr
  ' ! VIsible element only, not TPOOL
  Protected Overrides Function ToTable(ByVal itEltAttr As Communication.RZX0.RSZ_X_ELTATTRTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    Dim bIsUsed As Boolean
    Dim bSelection As QDbSelection = Nothing

    ' create record for itEltAttr
    Dim bEltAttr As New Communication.RZX0.RSZ_X_ELTATTR
    bEltAttr.ATTRUID = UidGet(iToTableInfo)
    bEltAttr.ATTRINM = mAttributeMeta.Name
    bEltAttr.IOBJNM = Characteristic.Name.Value
    bEltAttr.IOBJPRSNT = mValuePresentation.ToAbap(mValuePresentationText) 'VALUEPRESENTATION

    ' initialize properties
    bEltAttr.HIDDEN = QDgEnum.ToAbap(mHidden)

    ' get parent selection (varies from other element types)
    For Each bElement As QDbElement In WhereUsed
      ' Only the first selection in WhereUsed counts; any further selections are ignored for
      ' ELTUID and POSIT.
      If TypeOf bElement Is QDbSelection Then
        bSelection = CType(bElement, QDbSelection)
        bIsUsed = True
        Exit For
      End If
    Next

    ' Without a using selection nothing is added and False is returned.
    If bIsUsed = True Then
      bEltAttr.ELTUID = bSelection.UidGet(iToTableInfo)
      ' Written as one more than the index from bSelection(Me), so an index of 0 is stored as 1.
      bEltAttr.POSIT = QDgEnum.ToAbap(bSelection(Me) + 1, 4)

      ' add record to ET_ELT_ATTR
      itEltAttr.Add(bEltAttr)
    End If

    Return bIsUsed
  End Function

  '  reset/set table in which element is used (internal method without further consequences)
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' The base fills the common ELTXREF fields first; attributes are then always marked
    ' optional, and the result is always True.
    MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
    ' VOPTIONAL (ELTXREF only)
    isEltXRef.OPTIONAL = QDgEnum.ToAbap(True)
    Return True
  End Function

#End Region

  ' get list of elements (same type) that are ignored when deleting this element
  Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
    ' Every element in WhereUsed goes on the ignore list.
    cIgnoreList.AddRange(WhereUsed, True)
  End Sub
#Region "DisplayInfo"
  '----------
  'DisplayInfo

  Default Public Overrides ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
    Get
      Dim bViewPoolId As String = MyBase.ViewPoolId(iDisplayContext)
      If Not iDisplayContext.ParentCharacteristic Is Nothing Then
        ' The parent characteristic's id is put in front, joined by "_", so the same attribute
        ' under two characteristics gets distinct ids; for example, "C" and "A" give "C_A".
        bViewPoolId = iDisplayContext.ParentCharacteristic.ViewPoolId(iDisplayContext) & "_" & bViewPoolId
      End If
      Return bViewPoolId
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
#End Region

  '#region CommandAllowed

  ' check if given command is allowed for element
  ' - no general rules
  ' - command specific test, may allow the commands to be executed
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
    ' Copy is explicitly refused; removal, cut and paste are allowed.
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
    ' The base runs after the local decision and receives cResult, so it can still change it.
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub

  '#region Paste

  ' test if pasting of given source is allowed, return the relative positions where pasting is possible
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    Dim bResult As QDeRelativePositions = QDeRelativePositions.Nil
    Dim bSelection As QDbDrilldown = Nothing
    ' Pasting an element onto itself is never allowed.
    If cPasteInfo.SourceAvailable AndAlso Not cPasteInfo.SourceContains(Me) Then
      If cPasteInfo.TargetAreaIsFlat Then
        Dim bTargetArea As QDbArea = ParentArea(QDeAreaType.Flat)
        ' IsForwarded makes the flat area answer AboveAndBelow without testing children, unless
        ' it finds the source already present.
        cPasteInfo.IsForwarded = True
        bResult = bTargetArea.PasteAllowed(cPasteInfo)
      ElseIf cPasteInfo.TargetAreaIsSheet AndAlso cPasteInfo.SourceIsAttribute() Then
        Dim bDrilldown As QDbElement = Parent(QDeElementType.Selection)
        If TypeOf bDrilldown Is QDbDrilldown Then
          bSelection = CType(bDrilldown, QDbDrilldown)
        End If
        If Not bSelection Is Nothing Then
          bResult = bSelection.PasteAllowed(cPasteInfo)
          ' The drilldown answers relative to itself; a Below answer is widened so the source
          ' can land on either side of this attribute.
          If bResult = QDeRelativePositions.Below Then
            bResult = QDeRelativePositions.AboveAndBelow
          End If
        End If
      End If
    End If
    Return bResult
  End Function

  ' paste data from source with relative position (above, below, on)
  Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    Dim bDrilldown As QDbElement
    Dim bSelection As QDbDrilldown = Nothing
    Dim bResult As Boolean

    If iPasteInfo.SourceAvailable Then
      If iPasteInfo.TargetAreaIsFlat Then
        ' DoAreaPaste handles Undo/Redo, just pass on the buffer
        Dim bTargetArea As QDbArea = ParentArea(QDeAreaType.Flat)
        ' DoAreaPaste records undo itself; this branch leaves the result at its default.
        bTargetArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
      Else
        bDrilldown = Parent(QDeElementType.Selection)
        If TypeOf bDrilldown Is QDbDrilldown Then
          bSelection = CType(bDrilldown, QDbDrilldown)
        End If
        If Not bSelection Is Nothing Then
          Dim bPosition As Integer
          bPosition = bSelection(Me)
          ' Without the Above flag the insert goes after this attribute. For example, an
          ' attribute at index 2 gives 3 for Below and stays at 2 when Above is set.
          If (iRelativePosition And QDeRelativePositions.Above) <> QDeRelativePositions.Above Then
            bPosition += 1
          End If
          bResult = bSelection.Paste(bPosition, iPasteInfo, eUndoBuffer)
        End If
      End If
    End If
    Return bResult
  End Function

#Region "IQDPropertyProvider implementation"
  ' returns the objects which children are displayed in the sights window
  Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
    ' The property window shows the meta's children, not this element's.
    Return mAttributeMeta
  End Function

  ''' <summary>
  ''' Changes raised by the meta are re-raised as this element's, so views bound to the attribute
  ''' redraw.
  ''' </summary>
  Private Sub mAttributeMeta_RedisplayNecessary(ByVal iSender As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) Handles mAttributeMeta.RedisplayNecessary
    ' redirect
    OnRedisplayNecessary(iEventArgs)
  End Sub
#End Region

End Class
