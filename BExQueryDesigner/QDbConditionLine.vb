' Models one line of a query condition: two structure-member references, an operator, and low and
' high values, each held in a property object owned by the line. FromTable builds the line from
' range rows, one part per row, and ToTable writes it back one row per RangeLineType. Structure
' members are stored as keys and resolved through QDgGlobal.Elements each time they are read. When
' a loaded member has no parent structure, FromTable attaches one and records entries in ErrorBag,
' which RepairFinish later uses to finish the member's repair.
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl

''' <summary>
'''   A line of a contition object.
''' </summary>
Friend Class QDbConditionLine
  Inherits QDbModelBase
  Implements IQDNamedObject

  ''' <summary>
  ''' The key is kept in the base class, and FromTable asserts that every incoming row's TERM
  ''' matches it.
  ''' </summary>
  Public Sub New(ByVal iKey As String)
    MyBase.Key = iKey
  End Sub

  ''' <summary>
  '''   Returns the Element (QDbStructureMember) of member1.
  '''   If there is no member the method returns nothing
  ''' </summary>
  Public ReadOnly Property StrMem1Element() As IQDStructureMember
    Get
      Dim aElement As IQDStructureMember = Nothing

      ' An empty key means the slot is unset, so Nothing is returned without a lookup; otherwise
      ' the element found under the key must implement IQDStructureMember or the cast throws.
      If mStructureMember1.Value <> "" Then
        aElement = CType(QDgGlobal.Elements(mStructureMember1.Value), IQDStructureMember)
      End If
      Return aElement
    End Get
  End Property

  ''' <summary>
  '''   Returns the Element (QDbStructureMember) of member2.
  '''   If there is no member the method returns nothing
  ''' </summary>
  Public ReadOnly Property StrMem2Element() As IQDStructureMember
    Get
      Dim aElement As IQDStructureMember = Nothing

      If mStructureMember2.Value <> "" Then
        aElement = CType(QDgGlobal.Elements(mStructureMember2.Value), IQDStructureMember)
      End If
      Return aElement
    End Get
  End Property

  ''' <summary>
  '''   Returns the Structure member 1.
  ''' </summary>
  Public ReadOnly Property StructureMember1() As QDpStructureMember
    Get
      Return mStructureMember1
    End Get
  End Property

  ''' <summary>
  '''   Returns the Structure member 2.
  ''' </summary>
  Public ReadOnly Property StructureMember2() As QDpStructureMember
    Get
      Return mStructureMember2
    End Get
  End Property

  ''' <summary>
  '''   Returns the operator.
  ''' </summary>
  Public ReadOnly Property [Operator]() As QDpConditionOperator
    Get
      Return mOperator
    End Get
  End Property

  ''' <summary>
  '''   Returns the low value property.
  ''' </summary>
  Public ReadOnly Property Low() As QDpNamedObject
    Get
      Return mLow
    End Get
  End Property

  ''' <summary>
  '''   Returns the high value property.
  ''' </summary>
  Public ReadOnly Property High() As QDpNamedObject
    Get
      ' Only the operator codes BT and NB keep a high value; for any other operator this getter
      ' clears the stored high value itself, so reading High changes state.
      If mOperator.Value <> "BT" AndAlso mOperator.Value <> "NB" Then
        mHigh.Value = Nothing
      End If
      Return mHigh
    End Get
  End Property

  ''' <summary>
  '''   For API only (used in PersoService, must be public))
  '''   No Setet available!
  ''' </summary>
  Public ReadOnly Property ConditionLines() As QDcConditionLine
    Get
      Return mConditionLineList
    End Get
  End Property

  ''' <summary>
  '''   Returns the key of the Condition Line.
  ''' </summary>
  Public Shadows ReadOnly Property Key() As String
    Get
      Return MyBase.Key
    End Get
  End Property

  ''' <summary>
  '''   Fill the condition line from a condiotion table row.
  ''' </summary>
  Friend Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)
    Dim aRelation As QDbElement = Nothing
    Dim aMember As Integer
    Dim aStructureMember As IQDStructureMember = Nothing

    ' FACTOR picks the member slot a 1STRUC row fills, 1 or 2; any other number only triggers the
    ' debug failure below.
    aMember = QDgEnum.ToInteger(isRange.FACTOR)
    Log.Debug.Assert(MyBase.Key = isRange.TERM, QDgGlobal.DisplayClassAndMethod + "wrong term for current condition line", "")

    ' Each row carries one part of the line: a 1STRUC row names a structure member in LOW and its
    ' structure in ATTRINM, while a 1VALUE row carries the operator and both values, so a complete
    ' line is assembled over several calls.
    Select Case isRange.FACIOBJNM
      Case "1STRUC" 'A structurememeber
        aRelation = iElements(isRange.LOW)
        ' A row whose LOW element is missing or is not a structure member is skipped without any
        ' log entry.
        If Not aRelation Is Nothing AndAlso TypeOf aRelation Is IQDStructureMember Then
          aStructureMember = CType(aRelation, IQDStructureMember)
          If aMember = 1 Then
            mStructureMember1.AbapValue = aStructureMember.Uid
            mStructureMember1.Structure = aStructureMember.ParentStructure
          ElseIf aMember = 2 Then
            mStructureMember2.AbapValue = aStructureMember.Uid
            mStructureMember2.Structure = aStructureMember.ParentStructure
          Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod + "Unknown LOW", "")
          End If
          ' An unattached member gets its parent from the element named in ATTRINM, and the
          ' Contains checks keep the ErrorBag keys unique when several rows reach the same member
          ' or line.
          If aStructureMember.ParentStructure Is Nothing Then
            Dim aStructure As QDbElement = iElements(isRange.ATTRINM)
            If Not aStructure Is Nothing AndAlso TypeOf aStructure Is QDbStructure Then
              aStructureMember.ParentStructure = CType(aStructure, QDbStructure)
              If Not aRelation.ErrorBag.Contains("AddToStructure") Then
                aRelation.ErrorBag.Add("AddToStructure", aStructure)
              End If
              If Not ErrorBag.Contains("AddStructureMember") Then
                ErrorBag.Add("AddStructureMember", aStructureMember)
              End If
            End If
          End If
        End If
      Case "1VALUE"  'A low value
        mOperator.AbapValue = isRange.OPT
        ' CreateValue rebuilds each value from its flag, raw text and text length, resolving
        ' element references through iElements; these are the flags ToTable writes.
        mLow.Value = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, iElements)
        mHigh.Value = QDgGlobal.CreateValue(isRange.HIGHFLAG, isRange.HIGH, isRange.HIGHTXTLG, iElements)
      Case Else
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod + "Unknown FACIOBJNM", "")
    End Select
  End Sub

  ''' <summary>
  '''   Add Structure.
  ''' </summary>
  Public Overrides Sub RepairFinish()
    ' The base repair runs first; once it reports IsRepaired, the member recorded under
    ' AddStructureMember in FromTable is removed from the bag and its own repair is finished.
    MyBase.RepairFinish()
    If IsRepaired Then
      Dim aElement As QDbElement = CType(ErrorBag("AddStructureMember"), QDbElement)
      ErrorBag.Remove("AddStructureMember")
      aElement.RepairFinish()
    End If
  End Sub

  ''' <summary>
  '''   To table, what else?
  ''' </summary>
  Friend Function ToTable(ByVal isRange As RSZ_X_RANGE, ByVal iType As RangeLineType, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Dim aStrucutureMember As IQDStructureMember = Nothing

    ' These fields are common to every row type and are written before the type-specific ones; the
    ' function returns True in every case.
    isRange.TERM = MyBase.Key
    isRange.IOBJNM = "1CONDITION"
    isRange.FACTORTYPE = "0"
    isRange.SIGN = "I"

    Select Case iType
      Case RangeLineType.Struct1
        ' The stored key is resolved to the member object here, and the private overload writes
        ' that member's row.
        aStrucutureMember = CType(QDgGlobal.Elements(mStructureMember1.Value), IQDStructureMember)
        ToTable(isRange, iToTableInfo, aStrucutureMember)
      Case RangeLineType.Struct2
        aStrucutureMember = CType(QDgGlobal.Elements(mStructureMember2.Value), IQDStructureMember)
        ToTable(isRange, iToTableInfo, aStrucutureMember)
      Case RangeLineType.Value
        isRange.FACIOBJNM = "1VALUE"
        isRange.ATTRINM = ""
        isRange.SELTP = "1"
        isRange.OPT = mOperator.Value
        ' Values are converted to table text through iToTableInfo, and their flags are written
        ' beside them so FromTable can rebuild the same kinds of values.
        isRange.LOW = QDgGlobal.GetValue(mLow.Value, iToTableInfo)
        isRange.HIGH = QDgGlobal.GetValue(mHigh.Value, iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow.Value))
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mHigh.Value))
    End Select
    Return True
  End Function

  ''' <summary>
  '''   To table, what else?
  ''' </summary>
  Private Function ToTable(ByVal isRange As RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo, _
                            ByVal iStructureMember As IQDStructureMember) As Boolean
    Dim aRetVal As Boolean = True

    ' Writes a row in the shape FromTable's 1STRUC case reads: ATTRINM holds the parent
    ' structure's uid, LOW the member's uid with a UID flag, and the operator is fixed to equal.
    isRange.FACIOBJNM = "1STRUC"
    isRange.ATTRINM = iStructureMember.ParentStructure.UidGet(iToTableInfo)
    isRange.SELTP = "7"              'In structure
    isRange.OPT = QDgEnum.ToAbap(QDeOpt.Equal)
    isRange.LOW = iStructureMember.UidGet(iToTableInfo)
    isRange.LOWFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)
    Return aRetVal
  End Function

  ''' <summary>
  '''   Used for dependencies of the model object
  ''' </summary>
  Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
    Get
      ' A condition line reports no dependencies to the model base.
      Return Nothing
    End Get
  End Property

  ''' <summary>
  '''   Only for XML serialization !
  ''' </summary>
  Public ReadOnly Property LowHighFlag() As QDeLowHighFlag Implements IQDNamedObject.LowHighFlag
    Get
      ' Constant; every condition line reports the UID flag.
      Return QDeLowHighFlag.UID
    End Get
  End Property


  ''' <summary>
  '''   Returns the key as name.
  ''' </summary>
  Public Property Name() As String Implements IQDNamedObject.Name
    Get
      ' The name is always the key, and the setter discards any assigned value.
      Return Key
    End Get
    Set(ByVal value As String)
    End Set
  End Property

  Private Event RedisplayNecessary1 As IQDNamedObject.RedisplayNecessaryEventHandler Implements IQDNamedObject.RedisplayNecessary

  ''' <summary>
  '''   Returns the name.
  ''' </summary>
  Public ReadOnly Property Text() As QDpText Implements IQDNamedObject.Text
    Get
      Return mText
    End Get
  End Property


  ''' <summary>
  ''' Adds the low value, the high value and both structure members to cElements, in that order,
  ''' when IsType accepts each one for iType. Reading High here can clear the high value first.
  ''' </summary>
  Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
    Dim aElement As QDbElement

    If QDgGlobal.TypeChecks.IsType(Low.Value, iType, True) Then
      cElements.Add(CType(Low.Value, QDbElement), True)
    End If
    If QDgGlobal.TypeChecks.IsType(High.Value, iType, True) Then
      cElements.Add(CType(High.Value, QDbElement), True)
    End If

    ' The resolved member must also be a QDbElement for this cast to succeed.
    aElement = CType(StrMem1Element, QDbElement)
    If QDgGlobal.TypeChecks.IsType(aElement, iType, True) Then
      cElements.Add(aElement, True)
    End If
    aElement = CType(StrMem2Element, QDbElement)
    If QDgGlobal.TypeChecks.IsType(aElement, iType, True) Then
      cElements.Add(aElement, True)
    End If
  End Sub


  Public Sub ExchangeElementDetail(ByVal iElementSource As QDbElement, ByVal iElementTarget As QDbElement, _
                                   ByVal iCopyInfo As QDbCopyInfo)
    ' The comparison is by reference, so if both slots point to the source element, both are
    ' redirected to the target's uid, taken through iCopyInfo.
    If StrMem1Element Is iElementSource Then
      mStructureMember1.Value = iElementTarget.UidGet(iCopyInfo)
    End If
    If StrMem2Element Is iElementSource Then
      mStructureMember2.Value = iElementTarget.UidGet(iCopyInfo)
    End If
  End Sub

  ''' <summary>
  '''   Table filling.
  ''' </summary>
  Friend Enum RangeLineType
    ''' <summary>
    ''' Selects which row ToTable writes: member 1, member 2, or the operator and values.
    ''' </summary>
    Struct1
    Struct2
    Value
  End Enum

  ''' <summary>
  '''   Is the condition line visible?
  ''' </summary>
  Public Function CheckStructureMemberVisibility() As Boolean
    ' The line is visible unless a referenced member's Hidden value is "X". Member 2 is checked
    ' only while the result is still True, so if member 1 is hidden the result is False without
    ' any lookup of member 2. If member 1's key is empty and member 2 is not hidden, the result is
    ' True. A key missing from the global elements is logged and leaves the result unchanged.
    Dim aElement As QDbElement
    Dim aVisible As Boolean = True
    Dim aStm1 As IQDStructureMember = Nothing
    Dim aStm2 As IQDStructureMember = Nothing

    aElement = Nothing
    If mStructureMember1.Value <> "" Then
      aStm1 = CType(QDgGlobal.Elements(mStructureMember1.Value), IQDStructureMember)
      If Not aStm1 Is Nothing Then
        aElement = CType(aStm1, QDbElement)
        aVisible = Not (aElement.Hidden.Value = "X")
      Else
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod + mStructureMember1.Value + "  not in global elements", "")
      End If
    End If
    If aVisible AndAlso mStructureMember2.Value <> "" Then
      aStm2 = CType(QDgGlobal.Elements(mStructureMember2.Value), IQDStructureMember)
      If Not aStm2 Is Nothing Then
        aElement = CType(aStm2, QDbElement)
        aVisible = Not (aElement.Hidden.Value = "X")
      Else
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod + mStructureMember2.Value + "  not in global elements", "")
      End If
    End If
    Return aVisible
  End Function


#Region " Member "

  ''' <summary>
  ''' Each property object is created with this line as owner and its property name.
  ''' </summary>
  Private mStructureMember1 As New QDpStructureMember(Me, "StructureMember1")
  Private mStructureMember2 As New QDpStructureMember(Me, "StructureMember2")
  Private mOperator As New QDpConditionOperator(Me, "Operator")
  Private mLow As New QDpNamedObject(Me, "Low")
  Private mHigh As New QDpNamedObject(Me, "High")
  Private mConditionLineList As QDcConditionLine = Nothing
  Private mText As New QDpText(Me, "Text")

#End Region

End Class


