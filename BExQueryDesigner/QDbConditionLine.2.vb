' Holds one condition line: up to two structure members, a comparison operator and low/high
' values, identified by its key. FromTable fills it from range rows whose FACIOBJNM marks a row
' either as a structure member ("1STRUC", placed by its FACTOR) or as the value ("1VALUE").
' ToTable writes the matching row for each RangeLineType. The line also acts as a named object
' whose name is its key, reports the elements it refers to through ElementsGet, and checks whether
' its members are very hidden.
Partial Friend Class QDbConditionLine
	Inherits QDbModelBase
	Implements IQDNamedObject

#Region "Members"
#End Region

#Region "Properties"
    Public ReadOnly Property StrMem1Element() As IQDStructureMember
        Get
            Dim E As IQDStructureMember = Nothing
            ' An empty uid gives Nothing; otherwise the member is looked up in the global element
            ' registry.
            If mStructureMember1.Value <> "" Then
                E = QDgGlobal.Elements.Item(mStructureMember1.Value)
            End If
            Return E
        End Get
    End Property
    Public ReadOnly Property StrMem2Element() As IQDStructureMember
        Get
            Dim E As IQDStructureMember = Nothing
            If mStructureMember2.Value <> "" Then
                E = QDgGlobal.Elements.Item(mStructureMember2.Value)
            End If
            Return E
        End Get
    End Property
    Public ReadOnly Property StructureMember1() As QDpStructureMember
        Get
            Return mStructureMember1
        End Get
    End Property
    Public ReadOnly Property StructureMember2() As QDpStructureMember
        Get
            Return mStructureMember2
        End Get
    End Property
    Public ReadOnly Property [Operator]() As QDpConditionOperator
        Get
            Return mOperator
        End Get
    End Property
    Public ReadOnly Property Low() As QDpNamedObject
        Get
            Return mLow
        End Get
    End Property
    Public ReadOnly Property High() As QDpNamedObject
        Get
            ' For operators other than "BT" and "NB" the high value is cleared on every read, so
            ' only those two operators keep a high value.
            If mOperator.Value <> "BT" And mOperator.Value <> "NB" Then
                mHigh.Value = Nothing
            End If
            Return mHigh
        End Get
    End Property
    Public ReadOnly Property ConditionLines() As QDcConditionLine
        Get
            Return mConditionLineList
        End Get
    End Property
    Public Shadows ReadOnly Property Key() As String
        Get
            Return MyBase.Key
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal iKey As String)
        ' The key is set once here; the shadowing Key property only reads it back.
        MyBase.Key = iKey
    End Sub
#End Region

#Region "Subs"
    ''' <summary>
    ''' Reads one range row. For "1STRUC", LOW holds a member uid that must already be registered,
    ''' and FACTOR 1 or 2 chooses which member receives it together with its parent structure; other
    ''' factors are ignored. For "1VALUE", the operator and the low and high values are built from
    ''' the row and its flags.
    ''' </summary>
    Friend Sub FromTable(ByVal isRange As Communication.RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement)
        Dim Factor As Integer
        Dim SM As IQDStructureMember = Nothing
        Factor = QDgEnum.ToInteger(isRange.FACTOR)
        Select Case isRange.FACIOBJNM
            Case "1STRUC" 'structure member
                SM = QDgGlobal.Elements.Item(isRange.LOW)
                If Factor = 1 Then
                    mStructureMember1.AbapValue = SM.Uid
                    mStructureMember1.Structure = SM.ParentStructure
                ElseIf Factor = 2 Then
                    mStructureMember2.AbapValue = SM.Uid
                    mStructureMember2.Structure = SM.ParentStructure
                End If
            Case "1VALUE" 'condition value
                mOperator.AbapValue = isRange.OPT
                mLow.Value = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, iElements)
                mHigh.Value = QDgGlobal.CreateValue(isRange.HIGHFLAG, isRange.HIGH, isRange.HIGHTXTLG, iElements)
        End Select
    End Sub

    ''' <summary>
    ''' Fills the columns shared by every row of this line: TERM from the key, "1CONDITION", factor
    ''' type "0" and sign "I". It then adds either a structure row for member 1 or 2, or the value
    ''' row with the operator, low/high values and their flags. The result is always True.
    ''' </summary>
    Friend Function ToTable(ByVal isRange As Communication.RZX0.RSZ_X_RANGE, ByVal iType As RangeLineType, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim SM As IQDStructureMember = Nothing

        isRange.TERM = Key
        isRange.IOBJNM = "1CONDITION"
        isRange.FACTORTYPE = "0"
        isRange.SIGN = "I"
        Select Case iType
            Case RangeLineType.Struct1
                SM = QDgGlobal.Elements.Item(mStructureMember1.Value)
                ToTable(isRange, iToTableInfo, SM)
            Case RangeLineType.Struct2
                SM = QDgGlobal.Elements.Item(mStructureMember2.Value)
                ToTable(isRange, iToTableInfo, SM)
            Case RangeLineType.Value
                isRange.FACIOBJNM = "1VALUE"
                isRange.ATTRINM = ""
                isRange.SELTP = "1"
                isRange.OPT = mOperator.Value
                isRange.LOW = QDgGlobal.GetValue(mLow.Value, iToTableInfo)
                isRange.HIGH = QDgGlobal.GetValue(mHigh.Value, iToTableInfo)
                isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow.Value))
                isRange.HIGHFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mHigh.Value))
        End Select
        Return (True)
	End Function

    ''' <summary>
    ''' Structure rows name the member's parent structure in ATTRINM and the member uid in LOW, with
    ''' the Equal operator and the UID flag, which is what FromTable reads back for "1STRUC".
    ''' </summary>
    Private Function ToTable(ByVal isRange As Communication.RZX0.RSZ_X_RANGE, ByVal iToTableInfo As QDbToTableInfo, ByVal iStructureMember As IQDStructureMember) As Boolean
        Dim RetVal As Boolean = True

        isRange.FACIOBJNM = "1STRUC"
        isRange.ATTRINM = iStructureMember.ParentStructure.UidGet(iToTableInfo)
        isRange.SELTP = "7"
        isRange.OPT = QDgEnum.ToAbap(QDeOpt.Equal)
        isRange.LOW = iStructureMember.UidGet(iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)

        Return (RetVal)
    End Function

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "IQDNamedObject Properties"
    Public Shadows ReadOnly Property LowHighFlag() As QDeLowHighFlag Implements IQDNamedObject.LowHighFlag
        Get
            Return QDeLowHighFlag.UID
        End Get
    End Property
    ''' <summary>
    ''' The setter ignores its value, so the name always equals the key.
    ''' </summary>
    Public Shadows Property Name() As String Implements IQDNamedObject.Name
		Get
			Return (Key)
		End Get
		Set(ByVal Value As String)

		End Set
	End Property
	Public Shadows ReadOnly Property Text() As QDpText Implements IQDNamedObject.Text
		Get
			Return mText
		End Get
	End Property
#End Region

#Region "IQDNamedObject Functions"
    ''' <summary>
    ''' Adds the low and high values and both structure member elements to cElements when each
    ''' matches iType; an empty member uid contributes Nothing.
    ''' </summary>
    Public Overloads Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing) Implements IQDNamedObject.ElementsGet
        Dim QE As QDbElement

        If QDgGlobal.TypeChecks.IsType(Low.Value, iType) Then
            cElements.Add(Low.Value, True)
        End If
        If QDgGlobal.TypeChecks.IsType(High.Value, iType) Then
            cElements.Add(High.Value, True)
        End If
        QE = StrMem1Element
        If QDgGlobal.TypeChecks.IsType(QE, iType) Then
            cElements.Add(QE, True)
        End If
        QE = StrMem2Element
        If QDgGlobal.TypeChecks.IsType(QE, iType) Then
            cElements.Add(QE, True)
        End If
    End Sub
#End Region

#Region "Private Functions"
    'CORRECTION 1057113
    Public Function IsCorrect_StructureMemberVisibility() As Boolean
        ' False when a set structure member is very hidden; member 2 is only checked if member 1
        ' passed, and a line with no members gives True.
        Dim RV As Boolean = True 'return value
        Dim SM1 As IQDStructureMember = Nothing 'structure member 1 as Element
        Dim SM2 As IQDStructureMember = Nothing 'structure member 2 as Element
        Dim QE As QDbElement = Nothing

        If mStructureMember1.Value <> "" Then
            SM1 = QDgGlobal.Elements(mStructureMember1.Value)
            QE = SM1
            RV = (QE.Hidden.Value <> QDeHidden.VeryHidden)
        End If
        If RV = True AndAlso mStructureMember2.Value <> "" Then
            SM2 = QDgGlobal.Elements(mStructureMember2.Value)
            QE = SM2
            RV = (QE.Hidden.Value <> QDeHidden.VeryHidden)
        End If
        Return (RV)
    End Function
    'CORRECTION 1057113
#End Region

End Class
