' Converts exception value rows and cell restriction rows between RSZ_X_RANGE records and designer
' property objects, and collects the elements those rows refer to. FromTable fills the properties
' from a record, and ToTable writes them back with fixed values for the fields the designer does
' not edit. QDbExceptionCellRestriction reuses the base constructor, key and alert level, but
' declares its own private operator and low fields. The base class's members keep working on the
' base fields. The overrides here work on the new ones.
Imports System.ComponentModel
Imports dramevel.bi.et.Core
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.QueryDesigner.Core
Imports Syncfusion.Windows.Forms.Grid
Class QDbExceptionValue

    Inherits QDbModelBase
    Implements IQDNamedObject

    ''' <summary>
    ''' Goes into TERM for cell restrictions, while cFACTOR goes into FACTOR for exception values;
    ''' the key fills the other field in each case.
    ''' </summary>
    Friend Const cTERM As String = "0000"
    Friend Const cFACTOR As String = "0000"

    ''' <summary>
    ''' The owning exception is kept so that ElementsGet in the subclass can walk up from it to the
    ''' query.
    ''' </summary>
    Public Sub New(ByVal iKey As String, ByVal iException As QDbException)
        MyBase.New()
        MyBase.Key = iKey
        mException = iException
    End Sub

#Region "IQDNamedObject"

    ''' <summary>
    ''' Shadows the base Key so that it is read-only through this type.
    ''' </summary>
    Public Shadows ReadOnly Property Key() As String
        Get
            Return MyBase.Key
        End Get
    End Property

    Public ReadOnly Property LowHighFlag() As QDeLowHighFlag Implements IQDNamedObject.LowHighFlag
        Get
            LowHighFlag = QDeLowHighFlag.UID
        End Get
    End Property

    ''' <summary>
    ''' Name always mirrors Key, and the setter ignores its value, so renaming through
    ''' IQDNamedObject changes nothing.
    ''' </summary>
    Public Property Name() As String Implements IQDNamedObject.Name
        Get
            Return Key
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Private Event RedisplayNecessary1 As IQDNamedObject.RedisplayNecessaryEventHandler Implements IQDNamedObject.RedisplayNecessary

    Public Shadows ReadOnly Property Text() As QDpText Implements IQDNamedObject.Text
        Get
            Return mText
        End Get
    End Property
#End Region

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    Private mException As QDbException = Nothing
    Public ReadOnly Property Exception() As QDbException
        Get
            Return mException
        End Get
    End Property

    Private mAlertLevel As QDpAlertLevel = New QDpAlertLevel(Me)
    Public ReadOnly Property AlertLevel() As QDpAlertLevel
        Get
            AlertLevel = mAlertLevel
        End Get
    End Property

    Private mOperator As QDpExceptionOperator = New QDpExceptionOperator(Me, "OperatorValue")
    Public ReadOnly Property OperatorValue() As QDpExceptionOperator
        Get
            OperatorValue = mOperator
        End Get
    End Property

    Private mLow As QDpNamedObject = New QDpNamedObject(Me, "LowValue")
    Public ReadOnly Property LowValue() As QDpNamedObject
        Get
            Return mLow
        End Get
    End Property

    ''' <summary>
    ''' The getter below has a side effect: reading HighValue sets the high value to Nothing unless
    ''' OperatorValue is "BT" or "NB", so the high value survives only for those two operators.
    ''' </summary>
    Private mHigh As QDpNamedObject = New QDpNamedObject(Me, "HighValue")
    Public ReadOnly Property HighValue() As QDpNamedObject
        Get
            If OperatorValue.Value = "BT" OrElse _
               OperatorValue.Value = "NB" Then
                Return mHigh
            Else
                mHigh.Value = Nothing
                Return mHigh
            End If
        End Get
    End Property

    ''' <summary>
    ''' Alert level and operator are set through AbapValue. Low and high are rebuilt by CreateValue
    ''' from each flag, raw value and text, using iElements to resolve them.
    ''' </summary>
    Friend Overridable Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)
        mAlertLevel.AbapValue = isRange.ALERTLEVEL
        mOperator.AbapValue = isRange.OPT
        mLow.Value = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, iElements)
        mHigh.Value = QDgGlobal.CreateValue(isRange.HIGHFLAG, isRange.HIGH, isRange.HIGHTXTLG, iElements)
    End Sub

    ''' <summary>
    ''' Always returns True. The TERM field takes the key, FACTOR takes cFACTOR, and SELTP is
    ''' derived from the low value's flag. The high value is read from mHigh directly, not through
    ''' HighValue, so this method does not clear it.
    ''' </summary>
    Friend Overridable Function ToTable(ByVal isRange As RSZ_X_RANGE, ByVal iEnum As Integer, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ToTable = True
        isRange.ENUM = QDgEnum.ToAbap(iEnum, 4)
        isRange.FACIOBJNM = "1VALUE"
        isRange.ATTRINM = ""
        isRange.TERM = Key
        isRange.FACTOR = cFACTOR
        isRange.FACTORTYPE = "0"
        isRange.SELTP = QDgEnum.ToAbap(GetSELTP(mLow))
        isRange.SIGN = "I"
        isRange.OPT = mOperator.Value
        isRange.LOW = QDgGlobal.GetValue(mLow.Value, iToTableInfo)
        isRange.HIGH = QDgGlobal.GetValue(mHigh.Value, iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow.Value))
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mHigh.Value))
        isRange.ALERTLEVEL = mAlertLevel.Value
    End Function

    ''' <summary>
    ''' Constant and Value both give Range, Nil gives Nil and UID gives RestrictedKeyfigure. Any
    ''' other flag matches no case, so the function returns the enum's default zero value.
    ''' </summary>
    Protected Function GetSELTP(ByVal iLow As QDpNamedObject) As QDeSelectionType
        Select Case QDgGlobal.GetValueFlag(iLow.Value)
            Case QDeLowHighFlag.Constant
                Return QDeSelectionType.Range
            Case QDeLowHighFlag.Value
                Return QDeSelectionType.Range
            Case QDeLowHighFlag.Nil
                Return QDeSelectionType.Nil
            Case QDeLowHighFlag.UID
                Return QDeSelectionType.RestrictedKeyfigure
        End Select
    End Function

    Private mExceptionLineList As QDcExceptionLine = Nothing
    Private mText As New QDpText(Me, "Text")

    ''' <summary>
    ''' Overridden by the cell restriction class, which calls this first and then clears its own
    ''' fields.
    ''' </summary>
    Public Overridable Sub Clear()
        mAlertLevel.Value = Nothing
        mOperator.Value = Nothing
        mLow.Value = Nothing
        mHigh.Value = Nothing
    End Sub

    ''' <summary>
    ''' Each of the low and high values is added only if IsType accepts it for iType. The high value
    ''' is read through HighValue, so for operators other than "BT" and "NB" it has just been set to
    ''' Nothing.
    ''' </summary>
    Overridable Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As System.Type = Nothing)
        If QDgGlobal.TypeChecks.IsType(LowValue.Value, iType, True) Then
            Call cElements.Add(DirectCast(LowValue.Value, QDbElement), True)
        End If
        If QDgGlobal.TypeChecks.IsType(HighValue.Value, iType, True) Then
            Call cElements.Add(DirectCast(HighValue.Value, QDbElement), True)
        End If
    End Sub

End Class

''' <summary>
''' A cell restriction stores only an operator, one low value and a characteristic. It has no high
''' value and reads no alert level from the record.
''' </summary>
Class QDbExceptionCellRestriction

    Inherits QDbExceptionValue

    Public Sub New(ByVal iKey As String, ByVal iException As QDbException)
        MyBase.New(iKey, iException)
    End Sub

    ''' <summary>
    ''' Reads FACIOBJNM into the characteristic. The operator and low value land in this class's own
    ''' fields, not in the base ones.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)
        mOperator.AbapValue = isRange.OPT
        mLow.Value = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, iElements)
        mCharacteristic.Value = isRange.FACIOBJNM
    End Sub

    ''' <summary>
    ''' Places the key in FACTOR and cTERM in TERM, the reverse of the base class. HIGH, HIGHFLAG
    ''' and ALERTLEVEL are left as the record already has them.
    ''' </summary>
    Friend Overrides Function ToTable(ByVal isRange As RSZ_X_RANGE, ByVal iEnum As Integer, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ToTable = True
        isRange.ENUM = QDgEnum.ToAbap(iEnum, 4)
        isRange.FACIOBJNM = mCharacteristic.Value
        isRange.ATTRINM = ""
        isRange.TERM = cTERM
        isRange.FACTOR = Key
        isRange.FACTORTYPE = "0"
        isRange.SELTP = QDgEnum.ToAbap(GetSELTP(mLow))
        isRange.SIGN = "I"
        isRange.OPT = mOperator.Value
        isRange.LOW = QDgGlobal.GetValue(mLow.Value, iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow.Value))
    End Function

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    Private mCharacteristic As New QDpCharacteristicQuery(Me, "Characteristic")
    Public ReadOnly Property Characteristic() As QDpCharacteristicQuery
        Get
            Return mCharacteristic
        End Get
    End Property

#Region "lowvalue"

    ''' <summary>
    ''' These private fields reuse the base names, so inside this class mOperator and mLow mean
    ''' these instances, while the base's OperatorValue, LowValue and HighValue still use the base
    ''' fields.
    ''' </summary>
    Private mOperator As QDpExceptionCellRestrictionOperator = New QDpExceptionCellRestrictionOperator(Me, "OperatorCellRestriction")
    Public ReadOnly Property OperatorCellRestriction() As QDpExceptionCellRestrictionOperator
        Get
            OperatorCellRestriction = mOperator
        End Get
    End Property

    Private mLow As QDpNamedObject = New QDpNamedObject(Me, "LowCellRestriction")
    ''' <summary>
    ''' For "AL", "NA" and "AG" the low value is set to Nothing each time it is read. Any other
    ''' operator keeps it.
    ''' </summary>
    Public Shadows ReadOnly Property LowCellRestriction() As QDpNamedObject
        Get
            If OperatorCellRestriction.Value = "AL" OrElse _
               OperatorCellRestriction.Value = "NA" OrElse _
               OperatorCellRestriction.Value = "AG" Then
                mLow.Value = Nothing
            End If
            Return mLow
        End Get
    End Property
#End Region

    Public Overrides Sub Clear()
        MyBase.Clear()
        mCharacteristic.Value = Nothing
        mOperator.Value = Nothing
        mLow.Value = Nothing
    End Sub

    ''' <summary>
    ''' Collects the base low and high values first, then this class's low value if it is an
    ''' element, then the drilldown for the characteristic.
    ''' </summary>
    Overrides Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
        Dim lSheet As QDbQuery = Nothing
        Dim lDrilldown As QDbDrilldown
        Dim lParent As QDbElement

        lParent = Nothing
        lDrilldown = Nothing

        MyBase.ElementsGet(cElements, iType)
        If TypeOf LowCellRestriction.Value Is QDbElement AndAlso _
           QDgGlobal.TypeChecks.IsType(LowCellRestriction.Value, iType, True) Then
            Call cElements.Add(DirectCast(LowCellRestriction.Value, QDbElement), True)
        End If

        ' The drilldown is looked up only when the exception has a query parent and a
        ' characteristic value is set; otherwise nothing more is added.
        lParent = Exception.Parent(QDeElementType.Query)
        If TypeOf lParent Is QDbQuery Then
            lSheet = DirectCast(lParent, QDbQuery)
            If Not Characteristic Is Nothing AndAlso Not Characteristic.Value Is Nothing Then
                lDrilldown = lSheet.Sheet.FindDrilldown(Characteristic.Value)
                If Not lDrilldown Is Nothing AndAlso _
                   QDgGlobal.TypeChecks.IsType(lDrilldown, iType, True) Then
                    Call cElements.Add(lDrilldown, True)
                End If
            End If
        End If

    End Sub

End Class
