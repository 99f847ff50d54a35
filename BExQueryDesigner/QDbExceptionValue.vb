' Models one exception value row, made of an alert level, an operator, and a low and a high value,
' exchanged with a RSZ_X_RANGE row through FromTable and ToTable. Low and high may hold query
' elements; FromTable resolves these from the supplied element list, and ElementsGet hands them
' back out filtered by type. The key given at construction identifies the instance, serves as its
' name and is written to TERM. GetSELTP maps the low value's flag to the row's selection type and
' is also used by subclasses that write their own rows.
Option Explicit On 
Option Strict On

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication.IRZX0
Imports dramevel.bi.et.QueryDesigner.QDbCharacteristic

Friend Class QDbExceptionValue
    Inherits QDbModelBase
    Implements IQDNamedObject

    Public Event RedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs) Implements IQDNamedObject.RedisplayNecessary

    Public Sub New(ByVal iKey As String, ByVal iException As QDbException)
        MyBase.New()

        MyBase.Key = iKey
        mException = iException
    End Sub

#Region "IQDNamedObject"

    ReadOnly Property Key() As String Implements QDdIManageableObject.Key
        Get
            Return MyBase.Key
        End Get
    End Property

    ReadOnly Property LowHighFlag As QDeLowHighFlag Implements IQDNamedObject.LowHighFlag
        Get
            ' Reports UID regardless of what the low and high values hold.
            Return QDeLowHighFlag.UID
        End Get
    End Property

    ''' <summary>
    ''' Name mirrors Key, and values assigned to it are discarded.
    ''' </summary>
    Property Name() As String Implements IQDNamedObject.Name
        Get
            Return Key
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ReadOnly Property Text() As QDpText Implements IQDNamedObject.Text
        Get
            Return mText
        End Get
    End Property

#End Region

#Region "Deps"
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property
#End Region

    ReadOnly Property Exception() As QDbException
        Get
            Return mException
        End Get
    End Property

    ReadOnly Property AlertLevel() As QDpAlertLevel
        Get
            Return mAlertLevel
        End Get
    End Property

    ReadOnly Property OperatorValue() As QDpExceptionOperator
        Get
            Return mOperator
        End Get
    End Property

    ReadOnly Property LowValue() As QDpNamedObject
        Get
            Return mLow
        End Get
    End Property

    ReadOnly Property HighValue() As QDpNamedObject
        Get
            Return mHigh
        End Get
    End Property

    ''' <summary>
    ''' Loads the object from RSZ_X_RANGE.
    ''' </summary>
    ''' <param name="isRange">RSZ_X_RANGE strucutre supplying the required information</param>
    ''' <param name="iElements">List of elements to reference query elements if necessary</param>
    Friend Overridable Sub FromTable(isRange As RSZ_X_RANGE, iElements As QDcElement)

        ' LOW and HIGH are each turned into a value by CreateValue from their flag, raw value and
        ' text length, with referenced elements looked up in iElements.
        mAlertLevel.AbapValue = isRange.ALERTLEVEL
        mOperator.AbapValue = isRange.OPT
        mLow.Value = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, iElements)
        mHigh.Value = QDgGlobal.CreateValue(isRange.HIGHFLAG, isRange.HIGH, isRange.HIGHTXTLG, iElements)

    End Sub

    ''' <summary>
    ''' Inserts or updates the object within RSZ_X_RANGE.
    ''' </summary>
    ''' <param name="isRange">RSZ_X_RANGE strucutre supplying the required information</param>
    Friend Overridable Function ToTable(isRange As RSZ_X_RANGE, iEnum As Integer,
                                        iToTableInfo As QDbToTableInfo) As Boolean

        Dim cResult As Boolean = True

        ' ENUM is the row number passed to ToAbap with width 4, FACIOBJNM is the fixed marker
        ' 1VALUE, and SIGN is always I (include). The function returns True in every case.
        isRange.ENUM = QDgEnum.ToAbap(iEnum, 4)
        isRange.FACIOBJNM = "1VALUE"
        isRange.ATTRINM = ""
        isRange.TERM = Key
        isRange.FACTOR = cFACTOR
        isRange.FACTORTYPE = "0"
        ' SELTP comes only from the low value; for example, a low with flag Value gives Range and
        ' one with flag UID gives RestrictedKeyfigure, whatever HIGH holds.
        isRange.SELTP = QDgEnum.ToAbap(GetSELTP(mLow))
        isRange.SIGN = "I"
        isRange.OPT = mOperator.Value
        isRange.LOW = QDgGlobal.GetValue(mLow.Value, iToTableInfo)
        isRange.HIGH = QDgGlobal.GetValue(mHigh.Value, iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow.Value))
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mHigh.Value))
        isRange.ALERTLEVEL = mAlertLevel.Value

        Return cResult
    End Function

    ''' <summary>
    ''' A flag not listed below leaves the function without a Return, so the default (zero) value of
    ''' QDeSelectionType is returned.
    ''' </summary>
    Protected Overloads Function GetSELTP(iLow As QDpNamedObject) As QDeSelectionType

        Select Case QDgGlobal.GetValueFlag(iLow.Value)
            Case QDeLowHighFlag.Constant, QDeLowHighFlag.Value
                Return QDeSelectionType.Range
            Case QDeLowHighFlag.Nil
                Return QDeSelectionType.Nil
            Case QDeLowHighFlag.UID
                Return QDeSelectionType.RestrictedKeyfigure
        End Select

    End Function

    Public Overridable Sub Clear()
        ' Text and the owning exception are kept; only the four range values are reset.
        mAlertLevel.Value = Nothing
        mOperator.Value = Nothing
        mLow.Value = Nothing
        mHigh.Value = Nothing
    End Sub

    Public Overridable Sub ElementsGet(cElements As QDcElement, Optional iType As Type = Nothing)

        ' Low and high are checked separately, so both are added when both match iType.
        If QDgGlobal.TypeChecks.IsType(LowValue.Value, iType) Then
            cElements.Add(CType(LowValue.Value, QDbElement), True)
        End If
        If QDgGlobal.TypeChecks.IsType(HighValue.Value, iType) Then
            cElements.Add(CType(HighValue.Value, QDbElement), True)
        End If

    End Sub

#Region "Members"
    ''' <summary>
    ''' Property objects are created with this instance as owner and with the name of the property
    ''' that exposes them.
    ''' </summary>
    Private mAlertLevel As QDpAlertLevel = New QDpAlertLevel(Me)
    Private mOperator As QDpExceptionOperator = New QDpExceptionOperator(Me, "OperatorValue")
    Private mLow As QDpNamedObject = New QDpNamedObject(Me, "LowValue")
    Private mHigh As QDpNamedObject = New QDpNamedObject(Me, "HighValue")
    Private mExceptionLineList As QDcElement = Nothing
    Private mException As QDbException = Nothing
    Private mText As QDpText = New QDpText(Me, "Text")
#End Region

End Class
