' Defines value classes and meta info objects that feed value lists to the query designer. The two
' QDbValue subclasses find out, once per instance through Init, whether a value names a target
' currency or unit. They do this through a remote member-text call whose first returned row
' selects among a fixed value, a value taken from an info object, or a variable. Each QDmMetaBase
' subclass is bound to one info-object name and follows the same Create pattern: it reuses the
' instance registered under that name in QDgGlobal.InfoObjects or constructs a new one, then
' checks its type. Their LoadValues overrides fill the list either from fixed key/text pairs taken
' from the text pool, or from the current info provider, or from a rows/columns area.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.usage
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports SAP.Connector

#Region "QDbValueTranslationTypeCurrency"
''' <summary>
''' Value whose target-currency details are filled lazily by Init; until Init has run, every getter
''' below returns its initial Nothing or False.
''' </summary>
Friend Class QDbValueTranslationTypeCurrency
    Inherits QDbValue

#Region "Members"

    ''' <summary>
    ''' Holds an object only in the fixed-currency case. In the two other handled cases it stays
    ''' Nothing, ProvidesTargetCurrency is True and one of the two From flags says where the
    ''' currency comes from.
    ''' </summary>
    Private mTargetCurrency As IQDNamedObject = Nothing
    Private mProvidesTargetCurrency As Boolean = False
    Private mTargetCurrencyFromInfoObject As Boolean = False
    Private mTargetCurrencyFromVariable As Boolean = False
    ''' <summary>
    ''' Guards Init so that the remote lookup runs at most once per instance.
    ''' </summary>
    Private mTargetCurrencyLoaded As Boolean = False

#End Region 'Members

#Region "Constructor"

    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, _
                    ByVal iName As String, _
                    ByVal iText As String)

        MyBase.new(iCharacteristic, iName, iText)

    End Sub 'New

#End Region ' Constructor

#Region "Methods"

    Public ReadOnly Property TargetCurrency() As IQDNamedObject
        Get
            Return mTargetCurrency
        End Get
    End Property 'TargetCurrency

    Public ReadOnly Property ProvidesTargetCurrency() As Boolean
        Get
            Return mProvidesTargetCurrency
        End Get
    End Property

    Public ReadOnly Property TargetCurrencyFromInfoObject() As Boolean
        Get
            Return mTargetCurrencyFromInfoObject
        End Get
    End Property

    Public ReadOnly Property TargetCurrencyFromVariable() As Boolean
        Get
            Return mTargetCurrencyFromVariable
        End Get
    End Property

    Public ReadOnly Property TargetCurrencyLoaded() As Boolean
        Get
            Return mTargetCurrencyLoaded
        End Get
    End Property

    ''' <summary>
    ''' Call this before reading the target-currency properties. The loaded flag is set whatever the
    ''' lookup returns, so a failed lookup is not retried on later calls. The Boolean result of
    ''' GetTargetCurrency is discarded here.
    ''' </summary>
    Public Sub Init()
        If Not mTargetCurrencyLoaded Then
            GetTargetCurrency()
            mTargetCurrencyLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Asks the server for the member text of this value's key (Name) under the info object name
    ''' 1CTTNM, with the text-required and actual flags set, then classifies the first returned row
    ''' by its CHANM.
    ''' </summary>
    Private Function GetTargetCurrency() As Boolean
        Dim GetTargetCurrency_Ok As Boolean

        Dim iInfoObjectName As String = "1CTTNM"
        Dim iCharacInternValue As String = Me.Name
        Dim iTextRequired As String = "X"

        Dim lMemberText As RSRDEP
        Dim iActualFlag As String = "1"

        Dim iMemberTextGetExp As RSZX_IPAR_MEMBER_TEXT_GET
        Dim eMemberTextGetTextTable As RSRDEPTable
        Dim iMemberTextGetExpTable As New RSZX_IPAR_MEMBER_TEXT_GETTable

        Dim lMessage As QDcMessage = Nothing
        Dim lInfoObject As IQDNamedObject = Nothing
        Dim lErrorCode As Integer
        Dim lRfcException As RfcException = Nothing

        ' A single selection row with SELTP 1 is sent as the only entry of the input table.
        iMemberTextGetExp = New RSZX_IPAR_MEMBER_TEXT_GET  'SELTP like TYPE_SEL
        eMemberTextGetTextTable = New RSRDEPTable


        ' An empty key leaves nothing to look up, so all four results are cleared without calling
        ' the server.
        If Me.Name = "" Then
            mTargetCurrency = Nothing
            mProvidesTargetCurrency = False
            mTargetCurrencyFromInfoObject = False
            mTargetCurrencyFromVariable = False
            GetTargetCurrency_Ok = True
        Else
            iMemberTextGetExp.SELTP = "1"
            iMemberTextGetExpTable.Add(iMemberTextGetExp)

            ' The call goes through the SAP connector, and the results come back in
            ' eMemberTextGetTextTable and lErrorCode.
            Try
                'RfcCall rszxMemberTextGet
                CommunicationFactory.RZX0.rszxMemberTextGet(iInfoObjectName, iCharacInternValue, Nothing, Nothing, Nothing, iTextRequired, Nothing, iActualFlag, Nothing, Nothing, _
                                                               iMemberTextGetExpTable, Nothing, eMemberTextGetTextTable, lErrorCode)

            Catch ex As RfcException
                ' The exception is kept and replaced by the communication layer's call-error code,
                ' so both failure paths reach the same GetServerError check below.
                lRfcException = ex
                lErrorCode = CommunicationFactory.CRfcError.RfcErrorCall  'special errorcode: occures if Exp2. not on RFCEXCEPTION
            End Try

            ' Only the first row is read, and only when GetServerError returns True and at least
            ' one row came back; every other outcome clears all four results.
            If QDbMessageManager.GetServerError(lErrorCode, lRfcException, 1) AndAlso eMemberTextGetTextTable.Count > 0 Then
                lMemberText = eMemberTextGetTextTable(0)
                'CHANM = "0CURRENCY" -->  Konstante, CHANM = "1VARIABLE" --> Variable, CHANM = "0IOBJNM" --> dyn. fuer Char XXX festgelegte Einheit
                If lMemberText.CHANM = "0CURRENCY" Then
                    ' The row's internal key and short text become a currency value created
                    ' through MetaCurrency.CreateValue.
                    mTargetCurrency = QDmMetaBase.MetaCurrency.CreateValue(lMemberText.CHAVL_INT, lMemberText.TXTSH)
                    mProvidesTargetCurrency = True
                    mTargetCurrencyFromInfoObject = False
                    mTargetCurrencyFromVariable = False

                ElseIf lMemberText.CHANM = "0IOBJNM" Then
                    mTargetCurrency = Nothing
                    mProvidesTargetCurrency = True
                    mTargetCurrencyFromInfoObject = True
                    mTargetCurrencyFromVariable = False

                ElseIf lMemberText.CHANM = "1VARIABLE" Then 'variable
                    mTargetCurrency = Nothing
                    mProvidesTargetCurrency = True
                    mTargetCurrencyFromInfoObject = False
                    mTargetCurrencyFromVariable = True
                End If


            Else
                mTargetCurrency = Nothing
                mProvidesTargetCurrency = False
                mTargetCurrencyFromInfoObject = False
                mTargetCurrencyFromVariable = False
            End If

        End If

        Return GetTargetCurrency_Ok

    End Function 'GetTargetCurrency

#End Region 'Methods

End Class 'QDbValueTranslationTypeCurrency
#End Region 'QDbValueTranslationTypeCurrency


#Region "QDbValueTranslationTypeUnit"
''' <summary>
''' Unit counterpart of QDbValueTranslationTypeCurrency. It uses the same lazy Init, the same remote
''' call and the same three-way classification, but looks up the info object name 1UOMNM and treats
''' 0UNIT as a fixed unit built through MetaUnit.CreateValue.
''' </summary>
Friend Class QDbValueTranslationTypeUnit
    Inherits QDbValue

#Region "Members"

    ''' <summary>
    ''' Holds a unit object only when the server row names a fixed unit; the info-object and
    ''' variable cases leave it Nothing and set the matching flag instead.
    ''' </summary>
    Private mTargetUnit As IQDNamedObject = Nothing
    Private mProvidesTargetUnit As Boolean = False
    Private mTargetUnitFromInfoObject As Boolean = False
    Private mTargetUnitFromVariable As Boolean = False
    ''' <summary>
    ''' Guards Init so that the unit lookup runs at most once per instance.
    ''' </summary>
    Private mTargetUnitLoaded As Boolean = False

#End Region 'Members

#Region "Constructor"

    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, _
                    ByVal iName As String, _
                    ByVal iText As String)

        MyBase.new(iCharacteristic, iName, iText)

    End Sub 'New

#End Region ' Constructor

#Region "Methods"

    Public ReadOnly Property TargetUnit() As IQDNamedObject
        Get
            Return mTargetUnit
        End Get
    End Property 'TargetUnit

    Public ReadOnly Property ProvidesTargetUnit() As Boolean
        Get
            Return mProvidesTargetUnit
        End Get
    End Property

    Public ReadOnly Property TargetUnitFromInfoObject() As Boolean
        Get
            Return mTargetUnitFromInfoObject
        End Get
    End Property

    Public ReadOnly Property TargetUnitFromVariable() As Boolean
        Get
            Return mTargetUnitFromVariable
        End Get
    End Property

    Public ReadOnly Property TargetUnitLoaded() As Boolean
        Get
            Return mTargetUnitLoaded
        End Get
    End Property

    ''' <summary>
    ''' As with the currency class, the loaded flag is set even when the lookup fails, and the
    ''' Boolean result of GetTargetUnit is not used.
    ''' </summary>
    Public Sub Init()
        If Not mTargetUnitLoaded Then
            GetTargetUnit()
            mTargetUnitLoaded = True
        End If
    End Sub

    Private Function GetTargetUnit() As Boolean
        Dim GetTargetUnit_Ok As Boolean

        Dim iInfoObjectName As String = "1UOMNM"
        Dim iCharacInternValue As String = Me.Name
        Dim iTextRequired As String = "X"

        Dim lMemberText As RSRDEP
        Dim iActualFlag As String = "1"

        Dim iMemberTextGetExp As RSZX_IPAR_MEMBER_TEXT_GET
        Dim eMemberTextGetTextTable As RSRDEPTable
        Dim iMemberTextGetExpTable As New RSZX_IPAR_MEMBER_TEXT_GETTable

        Dim lMessage As QDcMessage = Nothing
        Dim lInfoObject As IQDNamedObject = Nothing
        Dim lErrorCode As Integer
        Dim lRfcException As RfcException = Nothing

        iMemberTextGetExp = New RSZX_IPAR_MEMBER_TEXT_GET  'SELTP like TYPE_SEL
        eMemberTextGetTextTable = New RSRDEPTable


        ' An empty key clears all four results without a server call.
        If Me.Name = "" Then
            mTargetUnit = Nothing
            mProvidesTargetUnit = False
            mTargetUnitFromInfoObject = False
            mTargetUnitFromVariable = False
            GetTargetUnit_Ok = True
        Else
            iMemberTextGetExp.SELTP = "1"
            iMemberTextGetExpTable.Add(iMemberTextGetExp)

            ' A connector exception is converted into the call-error code so that the check below
            ' handles it like a reported error.
            Try
                'RfcCall rszxMemberTextGet
                CommunicationFactory.RZX0.rszxMemberTextGet(iInfoObjectName, iCharacInternValue, Nothing, Nothing, Nothing, iTextRequired, Nothing, iActualFlag, Nothing, Nothing, _
                                                               iMemberTextGetExpTable, Nothing, eMemberTextGetTextTable, lErrorCode)

            Catch ex As RfcException
                lRfcException = ex
                lErrorCode = CommunicationFactory.CRfcError.RfcErrorCall  'special errorcode: occures if Exp2. not on RFCEXCEPTION
            End Try

            ' The first row decides, and only when GetServerError returns True and rows came back;
            ' otherwise every result is cleared.
            If QDbMessageManager.GetServerError(lErrorCode, lRfcException, 1) AndAlso eMemberTextGetTextTable.Count > 0 Then
                lMemberText = eMemberTextGetTextTable(0)
                'CHANM = "0UNIT" -->  Konstante, CHANM = "1VARIABLE" --> Variable, CHANM = "0IOBJNM" --> dyn. fuer Char XXX festgelegte Einheit
                If lMemberText.CHANM = "0UNIT" Then
                    ' The row's internal key and short text form the fixed unit value.
                    mTargetUnit = QDmMetaBase.MetaUnit.CreateValue(lMemberText.CHAVL_INT, lMemberText.TXTSH)
                    mProvidesTargetUnit = True
                    mTargetUnitFromInfoObject = False
                    mTargetUnitFromVariable = False

                ElseIf lMemberText.CHANM = "0IOBJNM" Then
                    mTargetUnit = Nothing
                    mProvidesTargetUnit = True
                    mTargetUnitFromInfoObject = True
                    mTargetUnitFromVariable = False

                ElseIf lMemberText.CHANM = "1VARIABLE" Then 'variable
                    mTargetUnit = Nothing
                    mProvidesTargetUnit = True
                    mTargetUnitFromInfoObject = False
                    mTargetUnitFromVariable = True
                End If


            Else
                mTargetUnit = Nothing
                mProvidesTargetUnit = False
                mTargetUnitFromInfoObject = False
                mTargetUnitFromVariable = False
            End If

        End If

        Return GetTargetUnit_Ok

    End Function 'GetTargetUnit

#End Region 'Methods

End Class 'QDbValueTranslationTypeUnit
#End Region 'QDbValueTranslationTypeUnit


#Region "QDmActualData"
''' <summary>
''' Meta info object for 0ACTUALDATA, marked technical and loaded on demand; it adds no fixed values
''' of its own.
''' </summary>
Friend Class QDmActualData
    Inherits QDmMetaBase

#Region "Members"

    ''' <summary>
    ''' Must match the literal passed to MyBase.New in the constructor, because Create looks the
    ''' instance up by this constant and not by the constructor's name.
    ''' </summary>
    Const cInfoObjectName As String = "0ACTUALDATA"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("0ACTUALDATA")
        pValuesLocalOnly = False
        pLoadOnDemand = True
        pIsTechnical = True
    End Sub 'New

    ''' <summary>
    ''' Returns the instance already registered under cInfoObjectName if there is one, otherwise a
    ''' new one. The final CType throws an InvalidCastException if the object found under that name
    ''' is of another type.
    ''' </summary>
    Public Shared Shadows Function Create() As QDmActualData
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmActualData
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmActualData))

        Return CType(lInfoObject, QDmActualData)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' pValuesExist is set from whether the current info provider lists this name among all its
    ''' info objects, before the base call loads the values.
    ''' </summary>
    Public Overrides Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean
        'success is assured by CreateValue; assume there is data
        pValuesExist = QDbInfoProvider.CurrentInfoProvider.InfoObjects(QDeInfoObjectFilter.All).Contains(cInfoObjectName)
        Return MyBase.GetValues(iReload)
    End Function 'GetValues

#End Region 'Methods

End Class 'QDmActualData
#End Region 'QDmActualData

#Region "QDmAddNLS"
''' <summary>
''' Same setup as QDmActualData, but for 0NEARLINE and not marked technical.
''' </summary>
Friend Class QDmAddNLS
    Inherits QDmMetaBase

#Region "Members"

    ''' <summary>
    ''' Must stay equal to the literal in the constructor for the Create lookup to find this
    ''' instance.
    ''' </summary>
    Const cInfoObjectName As String = "0NEARLINE"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("0NEARLINE")
        pValuesLocalOnly = False
        pLoadOnDemand = True
        pIsTechnical = False
    End Sub 'New

    ''' <summary>
    ''' Reuses the registered instance or creates one, then checks its type, as the other meta
    ''' classes here do.
    ''' </summary>
    Public Shared Shadows Function Create() As QDmAddNLS
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmAddNLS
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmAddNLS))

        Return CType(lInfoObject, QDmAddNLS)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Existence follows the current info provider's list of all info objects and is set before the
    ''' base load runs.
    ''' </summary>
    Public Overrides Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean
        'success is assured by CreateValue; assume there is data
        pValuesExist = QDbInfoProvider.CurrentInfoProvider.InfoObjects(QDeInfoObjectFilter.All).Contains(cInfoObjectName)
        Return MyBase.GetValues(iReload)
    End Function 'GetValues

#End Region 'Methods

End Class 'QDmAddNLS
#End Region 'QDmAddNLS

#Region "QDmAggregationException"
''' <summary>
''' Meta info object for 1AGGREGATION_EXCEPTION whose list falls back to fixed aggregation keys.
''' </summary>
Friend Class QDmAggregationException
    Inherits QDmMetaBase
#Region "Members"

    Const cInfoObjectName As String = "1AGGREGATION_EXCEPTION"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1AGGREGATION_EXCEPTION")
    End Sub 'New

    Public Shared Shadows Function Create() As QDmAggregationException
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmAggregationException
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmAggregationException))

        Return CType(lInfoObject, QDmAggregationException)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' When the base load reports False, a fixed list of 19 aggregation keys with text-pool texts
    ''' is created and the list is marked loaded. The result is Values.Loaded, so the fallback path
    ''' returns True.
    ''' </summary>
    Public Overrides Function LoadValues() As Boolean

        If Not MyBase.LoadValues() Then
            CreateValue("", QDgGlobal.TextPool("399", "Use Standard Aggregation"))
            CreateValue("SUM", QDgGlobal.TextPool("373", "Summation"))
            CreateValue("MAX", QDgGlobal.TextPool("374", "Maximum"))
            CreateValue("MIN", QDgGlobal.TextPool("375", "Minimum"))
            CreateValue("NO1", QDgGlobal.TextPool("376", "Exception If More Than One Record Occurs"))
            CreateValue("NO2", QDgGlobal.TextPool("377", "Exception If More Than One Value Occurs"))
            CreateValue("NOP", QDgGlobal.TextPool("378", "Exception If More Than One Value <> 0 Occurs"))
            CreateValue("AVG", QDgGlobal.TextPool("379", "Average Of All Values"))
            CreateValue("AV0", QDgGlobal.TextPool("380", "Average Of All Values <> 0"))
            CreateValue("AV1", QDgGlobal.TextPool("381", "Average Weighted With Calendar Days"))
            CreateValue("AV2", QDgGlobal.TextPool("382", "Average Weighted With Working Days"))
            CreateValue("CNT", QDgGlobal.TextPool("383", "Counting All Values"))
            CreateValue("CN0", QDgGlobal.TextPool("384", "Counting All Values <> 0"))
            CreateValue("FIR", QDgGlobal.TextPool("385", "First Value"))
            CreateValue("LAS", QDgGlobal.TextPool("386", "Last Value"))
            CreateValue("STD", QDgGlobal.TextPool("387", "Standard Deviation"))
            CreateValue("VAR", QDgGlobal.TextPool("388", "Variance"))
            CreateValue("NHA", QDgGlobal.TextPool("520", "No aggregation along hierarchy"))
            CreateValue("NGA", QDgGlobal.TextPool("521", "No aggregation of postable nodes along hierarchy"))

            Values.Loaded = True

        End If

        LoadValues = Values.Loaded
    End Function 'LoadValues

#End Region 'Methods

End Class 'QDmAggregationException
#End Region 'QDmAggregationException

#Region "QDmAlertLevel"
''' <summary>
''' Meta info object for 1ALERT_LEVEL with a fixed fallback list of nine levels.
''' </summary>
Friend Class QDmAlertLevel
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "1ALERT_LEVEL"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1ALERT_LEVEL")
    End Sub 'New

    Public Shared Shadows Function Create() As QDmAlertLevel
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmAlertLevel
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmAlertLevel))

        Return CType(lInfoObject, QDmAlertLevel)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Uses the same fallback as QDmAggregationException. Keys run 01 to 09 in the order good,
    ''' critical, bad, but the text-pool numbers do not follow that order: key 04 takes text 486 and
    ''' key 07 takes text 483.
    ''' </summary>
    Public Overrides Function LoadValues() As Boolean
        If Not MyBase.LoadValues Then
            CreateValue("01", QDgGlobal.TextPool("480", "Good 1"))
            CreateValue("02", QDgGlobal.TextPool("481", "Good 2"))
            CreateValue("03", QDgGlobal.TextPool("482", "Good 3"))
            CreateValue("04", QDgGlobal.TextPool("486", "Critical 1"))
            CreateValue("05", QDgGlobal.TextPool("487", "Critical 2"))
            CreateValue("06", QDgGlobal.TextPool("488", "Critical 3"))
            CreateValue("07", QDgGlobal.TextPool("483", "Bad 1"))
            CreateValue("08", QDgGlobal.TextPool("484", "Bad 2"))
            CreateValue("09", QDgGlobal.TextPool("485", "Bad 3"))
            Values.Loaded = True
        End If

        LoadValues = Values.Loaded
    End Function 'LoadValues

#End Region 'Methods

End Class 'QDmAlertLevel
#End Region 'QDmAlertLevel

#Region "QDmCalendarDay"
''' <summary>
''' Meta info object for 0CALDAY, explicitly not technical, with no LoadValues override, so its
''' values come entirely from the base class.
''' </summary>
Friend Class QDmCalendarDay
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "0CALDAY"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("0CALDAY")
        pIsTechnical = False
    End Sub 'New

    Public Shared Shadows Function Create() As QDmCalendarDay
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmCalendarDay
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmCalendarDay))

        Return CType(lInfoObject, QDmCalendarDay)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

#End Region 'Methods

End Class 'QDmCalendarDay
#End Region 'QDmCalendarDay

#Region "QDmCharacteristic"
''' <summary>
''' Meta info object for 1CHARACTERISTIC whose values are the characteristics known to the current
''' info provider.
''' </summary>
Friend Class QDmCharacteristic
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "1CHARACTERISTIC"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1CHARACTERISTIC")
    End Sub 'New

    Public Shared Shadows Function Create() As QDmCharacteristic
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmCharacteristic
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmCharacteristic))

        Return CType(lInfoObject, QDmCharacteristic)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every read, after GetValues has refreshed the list. It keeps each
    ''' value whose key names an info object of the current provider that is not technical. The
    ''' lookup is limited to dimensions when iFilter is InDimensions and covers all info objects
    ''' otherwise. Example: for values A and B, where A's info object is technical and B has none,
    ''' the result is empty.
    ''' </summary>
    Public Shadows ReadOnly Property ValuesNonTechnical(Optional ByVal iFilter As QDeInfoObjectFilter = QDeInfoObjectFilter.All) As QDcValue
        Get
            Dim lInfoObject As QDbInfoObject
            Dim lValue As QDbValue = Nothing

            ValuesNonTechnical = New QDcValue(Me, QDgGlobal.DisplayClassAndMethod)

            'ensure correct data is available
            GetValues()

            For Each lValue In Me.Values
                Select Case iFilter
                    Case QDeInfoObjectFilter.InDimensions
                        lInfoObject = QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.InDimensions).Item(lValue.Name)

                    Case Else 'QDeInfoObjectFilter.All
                        lInfoObject = QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.All).Item(lValue.Name)

                End Select

                ' A key with no matching info object is dropped as well.
                If Not lInfoObject Is Nothing Then
                    If Not lInfoObject.IsTechnical Then
                        ValuesNonTechnical.Add(lValue, False)
                    End If
                End If
            Next
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Does not consult the base load. It walks every info object of the current provider and adds
    ''' one value per QDbCharacteristic, keyed by its name and carrying its plain resolved text; all
    ''' other info object types are skipped.
    ''' </summary>
    Public Overrides Function LoadValues() As Boolean
        Dim lInfoObject As QDbInfoObject

        'per default return all values : QDmCharacteristic1000Member
        For Each lInfoObject In QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.All)
            If TypeOf lInfoObject Is QDbCharacteristic Then
                CreateValue(lInfoObject.Name.Value, lInfoObject.Text.ValueResolvedPlain)
            End If
        Next
        Values.Loaded = True

        LoadValues = Values.Loaded

    End Function 'LoadValues

#End Region 'Methods

End Class 'QDmCharacteristic
#End Region 'QDmCharacteristic

#Region "QDmCharacteristicAsisgnment"
''' <summary>
''' Meta info object for 1CHARACTERISTIC_ASSIGNMENT with four fixed choices.
''' </summary>
Friend Class QDmCharacteristicAssignment
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "1CHARACTERISTIC_ASSIGNMENT"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1CHARACTERISTIC_ASSIGNMENT")
    End Sub 'New

    Public Shared Shadows Function Create() As QDmCharacteristicAssignment
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmCharacteristicAssignment
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmCharacteristicAssignment))

        Return CType(lInfoObject, QDmCharacteristicAssignment)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Unlike the fallback lists elsewhere in the file, the four fixed entries are created without
    ''' asking the base load first, and the method returns True through Values.Loaded.
    ''' </summary>
    Public Overrides Function LoadValues() As Boolean
        CreateValue("", QDgGlobal.TextPool("425", "All characteristics in the drilldown independently"))
        CreateValue("1ROW", QDgGlobal.TextPool("426", "Most detailed characteristic along rows"))
        CreateValue("1COLUMN", QDgGlobal.TextPool("427", "Most detailed characteristic along columns"))
        CreateValue("CHARACTERISTIC_COMBINATION", QDgGlobal.TextPool("428", "Single characteristics or combinations of characteristics"))
        Values.Loaded = True

        LoadValues = Values.Loaded
    End Function 'LoadValues

#End Region 'Methods

End Class 'QDmCharacteristicAssignment
#End Region 'QDmCharacteristicAssignment

#Region "QDmCharacteristicRowsCols"
''' <summary>
''' Meta info object whose values number the drilldowns and structures of a rows/columns area.
''' </summary>
Friend Class QDmCharacteristicRowsCols
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "1UNIVERSAL_PRESENTATION_HIERARCHY_EXPAND_LEVEL"

    ''' <summary>
    ''' Area that supplies the values; while it is Nothing, a load produces an empty list that is
    ''' still marked loaded.
    ''' </summary>
    Private mAreaRowsCols As QDbAreaRowsCols = Nothing

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1UNIVERSAL_PRESENTATION_HIERARCHY_EXPAND_LEVEL")
    End Sub 'New

    Public Shared Shadows Function Create() As QDmCharacteristicRowsCols
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmCharacteristicRowsCols
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmCharacteristicRowsCols))

        Return CType(lInfoObject, QDmCharacteristicRowsCols)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Public Property AreaRowsCols() As QDbAreaRowsCols
        Get
            Return mAreaRowsCols
        End Get
        Set(ByVal Value As QDbAreaRowsCols)
            mAreaRowsCols = Value
            ' Loaded is cleared before reloading so that LoadValues rebuilds the list from the new
            ' area.
            Values.Loaded = False
            'recreate the values to use display names
            LoadValues()
        End Set
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Numbers the drilldowns and structures of AreaRowsCols.Using in order, with two-digit keys
    ''' and their plain resolved text. Other elements are skipped and do not use up a number.
    ''' Example: if Using holds drilldown D, then another element X, then structure S, D gets 01 and
    ''' S gets 02. From the hundredth entry on, the key has three digits.
    ''' </summary>
    Public Overrides Function LoadValues() As Boolean
        Dim i As Integer
        Dim lCharacteristicRowCols As QDbElement = Nothing
        Dim lElement As QDbElement

        i = 1

        If Not MyBase.LoadValues Then
            If Not AreaRowsCols Is Nothing Then
                For Each lElement In AreaRowsCols.Using
                    If TypeOf lElement Is QDbDrilldown OrElse TypeOf lElement Is QDbStructure Then
                        lCharacteristicRowCols = lElement
                        ' The counter starts at 1 and advances only here, so keys have no gaps.
                        CreateValue(i.ToString("00"), lCharacteristicRowCols.Text.ValueResolvedPlain)
                        i += 1
                    End If
                Next
            End If

            Values.Loaded = True
        End If

        LoadValues = Values.Loaded
    End Function 'LoadValues
#End Region 'Methods
End Class 'QDmCharacteristicRowsCols
#End Region 'QDmCharacteristicRowsCols

#Region "QDmColumn"
''' <summary>
''' Meta info object for 1COLUMN that adds nothing beyond its name and the shared Create pattern.
''' </summary>
Friend Class QDmColumn
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "1COLUMN"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1COLUMN")
    End Sub 'New

    Public Shared Shadows Function Create() As QDmColumn
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmColumn
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmColumn))

        Return CType(lInfoObject, QDmColumn)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

#End Region 'Methods

End Class 'QDmColumn
#End Region 'QDmColumn

#Region "QDmCondition"
''' <summary>
''' Meta info object for 1CONDITION.
''' </summary>
Friend Class QDmCondition
    Inherits QDmMetaBase

#Region "Members"

    Const cInfoObjectName As String = "1CONDITION"

#End Region 'Members

#Region "Constructors"

    Protected Sub New()
        MyBase.New("1CONDITION")
        ' These three flags are set after the base constructor runs, so whatever it set is
        ' replaced: no values, no variables and not local.
        pValuesExist = False
        pVariablesExist = False
        pIsLocal = False
    End Sub 'New

    Public Shared Shadows Function Create() As QDmCondition
        Dim lInfoObject As QDbInfoObject

        lInfoObject = QDgGlobal.InfoObjects.Item(cInfoObjectName)
        If lInfoObject Is Nothing Then
            lInfoObject = New QDmCondition
        End If

        QDbInfoObject.CreateTypeCheck(lInfoObject, GetType(QDmCondition))

        Return CType(lInfoObject, QDmCondition)
    End Function 'Create

#End Region ' Constructors

#Region "Properties"

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

#End Region 'Methods

End Class 'QDmCondition
#End Region 'QDmCondition
