' Holds one exception cell restriction, made of a characteristic, an operator and a single low
' value, which FromTable reads from and ToTable writes back to a RSZ_X_RANGE row. It keeps its own
' three property fields beside those of QDbExceptionValue. Clear and ElementsGet chain to the
' base, so both sets are reset and reported. Reading LowCellRestriction can clear the stored low
' value, and ElementsGet and ToTable then see that cleared state.
Option Explicit On 
Option Strict On
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication.IRZX0

Friend Class QDbExceptionCellRestriction
    Inherits QDbExceptionValue

    Public Sub New(ByVal iKey As String, ByVal iException As QDbException)
        MyBase.New(iKey, iException)
    End Sub

    ''' <summary>
    ''' Loads the object from RSZ_X_RANGE.
    ''' </summary>
    ''' <param name="isRange">RSZ_X_RANGE strucutre supplying the required information</param>
    ''' <param name="iElements">List of elements to reference query elements if necessary</param>
    Friend Overrides Sub FromTable(isRange As RSZ_X_RANGE, iElements As QDcElement)

        ' Only the operator, low value and characteristic are read. HIGH and ALERTLEVEL in the row
        ' are ignored, and the base FromTable is not called.
        mOperator.AbapValue = isRange.OPT
        mLow.Value = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, iElements)
        mCharacteristic.Value = isRange.FACIOBJNM

    End Sub

    ''' <summary>
    ''' Inserts or updates the object within RSZ_X_RANGE.
    ''' </summary>
    ''' <param name="isRange">RSZ_X_RANGE strucutre supplying the required information</param>
    Friend Overrides Function ToTable(isRange As RSZ_X_RANGE, iEnum As Integer,
                                      iToTableInfo As QDbToTableInfo) As Boolean

        Dim cResult As Boolean = True

        ' Unlike the base row, Key goes into FACTOR and the constant cTERM into TERM. No HIGH,
        ' HIGHFLAG or ALERTLEVEL is written, and the result is always True.
        isRange.ENUM = QDgEnum.ToAbap(iEnum, 4)
        isRange.FACIOBJNM = mCharacteristic.Value
        isRange.ATTRINM = ""
        isRange.TERM = cTERM
        isRange.FACTOR = Key
        isRange.FACTORTYPE = "0"
        ' SELTP follows the low value's flag through the base GetSELTP; for example, a low with
        ' flag Constant gives Range.
        isRange.SELTP = QDgEnum.ToAbap(GetSELTP(mLow))
        isRange.SIGN = "I"
        isRange.OPT = mOperator.Value
        isRange.LOW = QDgGlobal.GetValue(mLow.Value, iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow.Value))

        Return cResult
    End Function

#Region "Deps"
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns characteristic (FACIOBJNM)
    ''' </summary>
    ReadOnly Property Characteristic() As QDpCharacteristicQuery
        Get
            Return mCharacteristic
        End Get
    End Property

    ReadOnly Property OperatorCellRestriction() As QDpExceptionCellRestrictionOperator
        Get
            Return mOperator
        End Get
    End Property

    ''' <summary>
    ''' Returns low value only if it is allowed
    ''' </summary>
    ReadOnly Property LowCellRestriction() As QDpNamedObject
        Get
            ' Side effect: for operators AL, NA and AG the stored low value is cleared on read, so
            ' a later ToTable, which uses mLow directly, works on the cleared value.
            If OperatorCellRestriction.Value = "AL" OrElse
                OperatorCellRestriction.Value = "NA" OrElse
                OperatorCellRestriction.Value = "AG" Then
                mLow.Value = Nothing
            End If
            Return mLow
        End Get
    End Property

    Public Overrides Sub Clear()
        ' Base Clear resets the inherited alert level, operator, low and high; the lines below
        ' reset this class's separate fields.
        MyBase.Clear()
        mCharacteristic.Value = Nothing
        mOperator.Value = Nothing
        mLow.Value = Nothing
    End Sub

    Public Overrides Sub ElementsGet(cElements As QDcElement, Optional iType As Type = Nothing)
        MyBase.ElementsGet(cElements, iType)
        ' Reads through LowCellRestriction, so under AL, NA or AG the low value is cleared first
        ' and never added.
        If QDgGlobal.TypeChecks.IsType(LowCellRestriction.Value, iType) Then
            cElements.Add(CType(LowCellRestriction.Value, QDbElement), True)
        End If
    End Sub

#Region "Members"
    ''' <summary>
    ''' Each name passed matches the property that exposes the field.
    ''' </summary>
    Private mCharacteristic As QDpCharacteristicQuery = New QDpCharacteristicQuery(Me, "Characteristic")
    Private mOperator As QDpExceptionCellRestrictionOperator = New QDpExceptionCellRestrictionOperator(Me, "OperatorCellRestriction")
    Private mLow As QDpNamedObject = New QDpNamedObject(Me, "LowCellRestriction")
#End Region

End Class
