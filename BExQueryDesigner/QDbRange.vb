' Holds one filter range of a selection line: a low and an optional high value object, sign,
' operator, an optional hierarchy, and numeric settings such as shifts, term, factor and alert
' level. FromTable fills the range from a range row or a variable row, and ToTable writes it back
' to the same row types. CalculateKey turns operator, low and high keys with their shifts,
' hierarchy key, term and factor into the range's key, and the Low, High and Hierarchy setters
' rerun it on change. Name, Text, SelectionType and IconId are derived from these fields. The
' display, command and paste members reach the owning selection through the chain Ranges,
' SelectionLine, Selection, and they treat a missing link as a detached range.
Option Explicit On
#If QDebug = 2 Then
#Const _Debug = -1
#End If

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.diagnostics.lowlevel.tracing

''' <subst iv="#Detail#">This data object stores the data of a single range and provides the necessary functions to 
'''access meta data and convert data to a presentable form (prepare data to be displayed in the UI)</subst>
Partial Friend Class QDbRange
    Inherits QDbModelBase
    ''' <summary>
    ''' Created in every constructor with this range as its owner. FromTable fills AbapValue and
    ''' ToTable reads it back.
    ''' </summary>
    Public ValuePresentation As QDpValuePresentation
    Public FacInfoObject As QDbInfoObject
    ''' <summary>
    ''' Copied unchanged between the CurrKey/UnitKey fields and the WAERS/MEEHT row fields. Nothing
    ''' else in this class reads them.
    ''' </summary>
    Public CurrKey, UnitKey As String
    ''' <summary>
    ''' These are public fields without setters, so assigning ShiftLow, ShiftHigh, Term or Factor
    ''' directly does not refresh the key, even though CalculateKey includes them. Call a path that
    ''' runs CalculateKey after changing them.
    ''' </summary>
    Public ShiftLow, ShiftHigh, Term, Factor, FactorType, AlertLevel As Integer
    ''' <summary>
    ''' Operator is also part of the key but is not recalculated on assignment. FromTable(RSZ_X_VAR)
    ''' may rewrite it from Equal to Between or back, depending on the high value and the hierarchy.
    ''' </summary>
    Public [Operator] As QDeOpt
    Public Sign As QDeSign
    ''' <summary>
    ''' The owning collection. It is Nothing after Clone and in ranges built with the parameterless
    ''' constructor, and then Characteristic, SelectionLine and Selection all return Nothing.
    ''' </summary>
    Public Ranges As QDcRange
    ''' <summary>
    ''' Set only by FromTable(RSZ_X_RANGE). The public SelectionObjectType property reports the
    ''' selection line's value instead of this field.
    ''' </summary>
    Private mSelectionObjectType As QDeFilterType
    Private mHierarchy As QDsHierarchy

#Region "Member"
    ''' <summary>
    ''' Forwards redisplay events raised by either the low or the high object to the owning
    ''' selection. When the range is detached there is no selection, and the event is dropped.
    ''' </summary>
    Private Sub RedisplayNecessaryHandler(ByVal iSource As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) _
            Handles mLow.RedisplayNecessary, mHigh.RedisplayNecessary
        If Selection IsNot Nothing Then
            Selection.OnRedisplayNecessary(iEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that every assignment, including those in FromTable and Clear,
    ''' unhooks the previous object and hooks the new one to RedisplayNecessaryHandler.
    ''' </summary>
    Private WithEvents mLow As IQDNamedObject
    Private WithEvents mHigh As IQDNamedObject
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Builds a range outside any collection and computes its initial key from the default field
    ''' values.
    ''' </summary>
    Public Sub New()
        ValuePresentation = New QDpValuePresentation(Me)
        CalculateKey()
    End Sub
    ''' <summary>
    ''' Appends the new range to the end of iRanges. No key is computed here, so the key stays unset
    ''' until a setter or FromTable runs CalculateKey.
    ''' </summary>
    Public Sub New(ByVal iRanges As QDcRange)
        ValuePresentation = New QDpValuePresentation(Me)
        Ranges = iRanges
        Ranges.Add(Me)
    End Sub
    ''' <summary>
    ''' Inserts the new range at iPosition in iRanges instead of appending it. The key is likewise
    ''' left for a later CalculateKey.
    ''' </summary>
    Public Sub New(ByVal iRanges As QDcRange, ByVal iPosition As Integer)
        ValuePresentation = New QDpValuePresentation(Me)
        Ranges = iRanges
        Ranges.Insert(iPosition, Me)
    End Sub
#End Region

#Region "Public methods"
    ''' <subst iv="#Detail#"> Resets range to default so that is does not hold a value</subst>
    Public Sub Clear()
        ' Writes the fields directly instead of going through the Low, High and Hierarchy setters,
        ' so CalculateKey does not run and Key keeps its previous value.
        mLow = Nothing
        mHigh = Nothing
        mHierarchy = QDsHierarchy.Empty
    End Sub

#End Region

#Region "Caller-Data-Property"
    ''' <subst iv="#Detail#">Access the selection line the range belongs to</subst>
    Public ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            ' Follows the chain one step past SelectionLine and returns Nothing as soon as any
            ' link is missing.
            Dim lSelectionLine As QDbSelectionLine = SelectionLine
            Characteristic = Nothing
            If lSelectionLine IsNot Nothing Then
                Characteristic = lSelectionLine.Characteristic
            End If
        End Get
    End Property
    
    ''' <subst iv="#Detail#"> Gives access to the respective selection</subst>
    Public ReadOnly Property SelectionLine() As QDbSelectionLine
        Get
            ' The range does not store its selection line; the line is found only through the
            ' owning collection.
            Dim lRanges As QDcRange = Me.Ranges
            SelectionLine = Nothing
            If lRanges IsNot Nothing Then
                SelectionLine = lRanges.SelectionLine
            End If
        End Get
    End Property

    ''' <subst iv="#Detail#"> Gives access to the respective selection</subst>
    Public ReadOnly Property Selection() As QDbSelection
        Get
            ' Walks range to line to selection. Delete, CommandAllowed, ToDisplayHeader and Paste
            ' rely on this chain to find the access level and the parent area.
            Dim lSelectionLine As QDbSelectionLine = SelectionLine
            Selection = Nothing
            If lSelectionLine IsNot Nothing Then
                Selection = lSelectionLine.Selection
            End If
        End Get
    End Property

    Public ReadOnly Property LowIsVariable() As Boolean
        Get
            ' TypeOf on Nothing yields False, so an empty low end counts as not variable.
            Return TypeOf Me.mLow Is QDbVariable
        End Get
    End Property

    Public ReadOnly Property HighIsVariable() As Boolean
        Get
            Return TypeOf Me.mHigh Is QDbVariable
        End Get
    End Property
#End Region

#Region "Provider-Data-Property"

    ''' <summary>
    ''' Formats a from/to pair, optionally followed by signed shift values. The two flags select one
    ''' of four exhaustive cases. For example, from "A" and to "B" give "A - B" without offsets,
    ''' while with offsets, ShiftLow 2 and ShiftHigh -1 they give "A+2 - B-1". An empty to text
    ''' means the range has a single value.
    ''' </summary>
    Private Function CalculateOffsetPresentation(ByVal iFromText As String, ByVal iToText As String, _
                                             Optional ByVal iWithOffset As Boolean = False) As String
        Dim lToFilled As Boolean = iToText <> ""
        CalculateOffsetPresentation = ""
        Select Case True
            Case Not iWithOffset AndAlso Not lToFilled 'without offset, no to value
                CalculateOffsetPresentation = String.Format("{0}", iFromText)
            Case Not iWithOffset AndAlso lToFilled 'without offset, to value
                CalculateOffsetPresentation = String.Format("{0} - {1}", iFromText, iToText)
            Case iWithOffset AndAlso Not lToFilled 'with offset, no to value
                ' The three-section custom numeric format gives positive shifts a plus sign and
                ' negative shifts a minus sign; the third section handles a shift of zero.
                CalculateOffsetPresentation = String.Format("{0}{1:+0;-0;\}", iFromText, ShiftLow)
            Case iWithOffset AndAlso lToFilled 'with offset, to value
                CalculateOffsetPresentation = String.Format("{0}{2:+0;-0;\} - {1}{3:+0;-0;\}", _
                                                                iFromText, iToText, ShiftLow, ShiftHigh)
        End Select
    End Function

    ''' <subst iv="#Detail#">Name presentation of range for range selectors and for TTS request with ID</subst>
    Public Function Name(Optional ByVal iWithOffset As Boolean = False) As String
        ' With a hierarchy, only the low object's name and the hierarchy name are shown, and the
        ' high value and offsets are ignored. Without one, a missing high gives a single value and
        ' a present high gives an interval.
        Name = ""
        If mHierarchy.IsHierarchy Then
            If mLow IsNot Nothing Then
                Name = String.Format("{0} ({1})", mLow.Name, mHierarchy.Name)
            End If
        Else 'No Hierarchy
            If mHigh Is Nothing Then 'Either low value or ...
                If mLow IsNot Nothing Then
                    Name = CalculateOffsetPresentation(mLow.Name, "", iWithOffset)
                End If
            Else 'Interval
                If (mLow IsNot Nothing) AndAlso (mHigh IsNot Nothing) Then
                    Name = CalculateOffsetPresentation(mLow.Name, mHigh.Name, iWithOffset)
                End If
            End If
        End If
        ' Every path that finds no usable low object ends here, so callers always receive a
        ' non-empty string.
        If Name = "" Then
            Name = "error"
        End If
    End Function

    ''' <subst iv="#Detail#">Text presentation of Range for range selectors and for TTS request with text</subst>
    Public Function Text(Optional ByVal iWithOffset As Boolean = False) As String
        ' Same branching as Name, but it uses the resolved plain text of the value objects and the
        ' hierarchy's Text(False) in place of their names.
        Text = ""
        If mHierarchy.IsHierarchy Then
            If mLow IsNot Nothing Then
                Text = String.Format("{0} ({1})", mLow.Text.ValueResolvedPlain, mHierarchy.Text(False))
            End If
        Else 'No Hierarchy
            If mHigh Is Nothing Then 'Either low value or ...
                If mLow IsNot Nothing Then
                    Text = CalculateOffsetPresentation(mLow.Text.ValueResolvedPlain, "", iWithOffset)
                End If
            Else 'Interval
                If (mLow IsNot Nothing) AndAlso (mHigh IsNot Nothing) Then
                    Text = CalculateOffsetPresentation(mLow.Text.ValueResolvedPlain, mHigh.Text.ValueResolvedPlain, iWithOffset)
                End If
            End If
        End If
        If Text = "" Then
            Text = "error"
        End If
    End Function

    ''' <subst iv="#Detail#">Provides the type of selection (either selection or navigation attribute, 
    '''normal filter, formula, global filter etc.)</subst>
    Public ReadOnly Property SelectionType() As QDeSelectionType
        Get
            ' The checks run in order and the first match wins. A hierarchy outranks a variable
            ' low, a variable low outranks the keyfigure types, and anything else falls back to
            ' Range.
            SelectionType = QDeSelectionType.Nil
            If Hierarchy.IsHierarchy Then
                Return QDeSelectionType.Node
            ElseIf LowIsVariable Then
                ' The implicit conversion from the interface is valid because LowIsVariable has
                ' just confirmed that mLow is a QDbVariable.
                Dim lVariable As QDbVariable = mLow
                ' Only the parameter selection codes "S", "Q" and "T" get their own types. Every
                ' other code, including those listed in the comment below, is treated as a plain
                ' Range.
                Select Case lVariable.ParameterSelection.Value
                    Case "S"
                        SelectionType = QDeSelectionType.SelectOption
                    Case "Q"
                        SelectionType = QDeSelectionType.PreQuery
                    Case "T"
                        SelectionType = QDeSelectionType.PrecalculatedTable
                    Case Else 'Case "P", "L", "M", "N", "F", "R", "A"
                        SelectionType = QDeSelectionType.Range
                End Select
            ElseIf TypeOf mLow Is QDbRestrictedKeyfigure Then
                Return QDeSelectionType.RestrictedKeyfigure
            ElseIf TypeOf mLow Is QDbCalculatedKeyfigure Then
                Return QDeSelectionType.CalculatedKeyfigure
            ElseIf TypeOf mLow Is QDbKeyFigure Then
                Return QDeSelectionType.BasicKeyfigure
            Else 'needs to be last -> only filled as defaults
                SelectionType = QDeSelectionType.Range
            End If
        End Get
    End Property

    ''' <subst iv="#Detail#">Provides the type of selection object (either either selection or navigation attribute, 
    '''normal filter, formula, global filter etc.)</subst>
    Public ReadOnly Property SelectionObjectType() As QDeFilterType
        Get
            ' Not null-guarded: this throws when the range has no collection or the collection has
            ' no selection line. It is used by ToTable, which runs on attached ranges.
            Return Ranges.SelectionLine.SelectionObjectType
        End Get
    End Property

    ''' <subst iv="#Detail#">Pointer to low value of the range (or variable, restricted keyfigure, or calculated keyfigure)</subst>
    Public Property Low() As IQDNamedObject
        Get
            Return mLow
        End Get
        Set(ByVal iLow As IQDNamedObject)
            ' The comparison is by reference, so assigning the same object again neither rehooks
            ' events nor recomputes the key.
            If mLow IsNot iLow Then
                mLow = iLow
                CalculateKey()
            End If
        End Set
    End Property

    ''' <subst iv="#Detail#">Pointer to high value of the range (or variable, restricted keyfigure, or calculated keyfigure)</subst>
    Public Property High() As IQDNamedObject
        Get
            Return mHigh
        End Get
        Set(ByVal iHigh As IQDNamedObject)
            ' Same rule as the Low setter. Setting High to Nothing removes the interval end and
            ' changes the key accordingly.
            If mHigh IsNot iHigh Then
                mHigh = iHigh
                CalculateKey()
            End If
        End Set
    End Property

    ''' <subst iv="#Detail#">Information on the hierarchy addressed in this range
    '''(one structure contains name, version and date)</subst>
    Public Property Hierarchy() As QDsHierarchy
        Get
            Return mHierarchy
        End Get
        Set(ByVal iHierarchy As QDsHierarchy)
            ' The comparison is by hierarchy Key rather than by object, so a hierarchy with an
            ' equal key leaves the stored one in place and skips key recalculation.
            If mHierarchy.Key <> iHierarchy.Key Then
                mHierarchy = iHierarchy
                CalculateKey()
            End If
        End Set
    End Property
#End Region

#Region "Provider-Data-Method"

#Region "FromTable"
    ''' <subst iv="#Detail#">Fills range from inputstructure, inputplug (meta) and other elements of the query 
    '''(in case of variables or fixed values in the range).</subst>
    Friend Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)
        ' Requires a fully attached range, since the info provider is reached through the
        ' collection, its line, the line collection and the selection. A detached range fails
        ' here.
        Dim lInfoProvider As QDbInfoProvider = Ranges.SelectionLine.SelectionLines.Selection.InfoProvider
        mSelectionObjectType = QDgEnum.ToSelectionObjectType(isRange.SOTP)
        ' The As30 object type is stored as Space, so a row that carries As30 is written back with
        ' Space by ToTable.
        If mSelectionObjectType = QDeFilterType.As30 Then
            mSelectionObjectType = QDeFilterType.Space
        End If
        Sign = QDgEnum.ToSign(isRange.SIGN)
        [Operator] = QDgEnum.ToOpt(isRange.OPT)
        ' The low value is resolved against the selection line's characteristic, the query's
        ' elements and the info provider. Nothing means no matching object was found.
        mLow = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, Ranges.SelectionLine.Characteristic, _
                                     iElements, lInfoProvider)
        If mLow Is Nothing Then
            ' Only a low value of exactly 25 characters gets a second attempt. It is loaded as an
            ' element and added to iElements, so the repeated CreateValue can then resolve it from
            ' that collection.
            If isRange.LOW.Length = 25 Then ' potential constant
                Dim lElement As QDbElement = QDbElement.Load(QDeElementType.Nil, "", isRange.LOW, "")
                If lElement IsNot Nothing Then
                    iElements.Add(lElement, True)
                    mLow = QDgGlobal.CreateValue(isRange.LOWFLAG, isRange.LOW, isRange.LOWTXTLG, Ranges.SelectionLine.Characteristic, _
                                                 iElements, lInfoProvider)
                End If
            End If
        End If
        dramevel.bi.et.common.appl.Log.Debug.Assert(mLow IsNot Nothing, _
                     String.Concat(QDgGlobal.DisplayClassAndMethod(), "- No low value found!"), "")
        ' Unlike the low value, a missing high value is accepted without a retry; Nothing simply
        ' means the range has a single value.
        mHigh = QDgGlobal.CreateValue(isRange.HIGHFLAG, isRange.HIGH, isRange.HIGHTXTLG, Ranges.SelectionLine.Characteristic, _
                                      iElements, lInfoProvider)
        ' The hierarchy name, version and date are each built from their own flag and value pair.
        ' Whether IsHierarchy becomes true afterwards depends on the QDsHierarchy that results
        ' from this.
        mHierarchy.Name = QDgGlobal.CreateValue(isRange.HIENMFLAG, isRange.HIENM, isRange.HIETXTLG, iElements)
        mHierarchy.Version = QDgGlobal.CreateValue(isRange.VERSIONFLAG, isRange.VERSION, QDmMetaBase.MetaHierarchyVersion)
        mHierarchy.DateTo = QDgGlobal.CreateValue(isRange.DATETOFLAG, isRange.DATETO, QDmMetaBase.MetaDate)
        mHierarchy.TempHierJoinType = isRange.THJT
        ValuePresentation.AbapValue = isRange.CHAPRSNT
        AlertLevel = QDgEnum.ToInteger(isRange.ALERTLEVEL)
        FacInfoObject = QDgGlobal.InfoObjects.Item(isRange.FACIOBJNM)
        Factor = QDgEnum.ToInteger(isRange.FACTOR)
        FactorType = QDgEnum.ToInteger(isRange.FACTORTYPE)
        ShiftHigh = QDgEnum.ToInteger(isRange.SHIFTHIGH)
        ShiftLow = QDgEnum.ToInteger(isRange.SHIFTLOW)
        Term = QDgEnum.ToInteger(isRange.TERM)
        UnitKey = isRange.MEEHT
        CurrKey = isRange.WAERS
        ' Every field above was written directly, bypassing the setters, so the key is computed
        ' once here from the final state.
        CalculateKey()
    End Sub

    ''' <subst iv="#Detail#">Fills variable from inputstructure, inputplug (meta) and other elements of the query 
    '''(in case of variables or fixed values in the range).</subst>
    Friend Sub FromTable(ByVal isVar As RSZ_X_VAR, ByVal iElements As QDcElement)
        ' The variable row carries no element collection or info provider, so values are created
        ' only against the line's characteristic.
        Dim lMetaObject As QDbCharacteristic = Ranges.SelectionLine.Characteristic
        Sign = QDgEnum.ToSign(isVar.SIGN)
        [Operator] = QDgEnum.ToOpt(isVar.OPT)
        ' VARTYP "5" makes the low value a constant; every other type is read as a plain value.
        If isVar.VARTYP = "5" Then 'constant
            mLow = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, isVar.LOW, isVar.LOWTXTLG, lMetaObject)
        Else
            mLow = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isVar.LOW, isVar.LOWTXTLG, lMetaObject)
        End If
        'mHierarchy holds these values
        mHierarchy.SetConstantName(isVar.HIENM)
        mHierarchy.SetConstantVersion(isVar.VERSION)
        mHierarchy.SetConstantDateTo(isVar.DATETO)
        If isVar.HIGH <> "" Then
            ' VARTYP "2" makes the high value an info object; every other type is read as a plain
            ' value.
            If isVar.VARTYP = "2" Then 'info object
                mHigh = QDgGlobal.CreateValue(QDeLowHighFlag.InfoObject, isVar.HIGH, isVar.HIGHTXTLG, lMetaObject)
            Else
                mHigh = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isVar.HIGH, isVar.HIGHTXTLG, lMetaObject)
            End If
            ' With a high value present, the operator is normalized. Equal without a hierarchy
            ' becomes Between, and Between with a hierarchy becomes Equal. For example, high "X"
            ' with Equal and no hierarchy ends as Between, and the second check then leaves it
            ' unchanged.
            If [Operator] = QDeOpt.Equal Then
                If Not Hierarchy.IsHierarchy Then
                    [Operator] = QDeOpt.Between
                End If
            End If
            If [Operator] = QDeOpt.Between Then
                If Hierarchy.IsHierarchy Then
                    [Operator] = QDeOpt.Equal
                End If
            End If
        End If
        CalculateKey()
    End Sub

#End Region

#Region "ToTable"
    ''' <subst iv="#Detail#">Writes property values for saving into given table (2.48/rekeys on period)</subst>
    Public Function ToTable(ByVal isRange As RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' SelectionType and SelectionObjectType are derived at save time and not taken from stored
        ' fields, so they always reflect the current low object and selection line.
        isRange.SELTP = QDgEnum.ToAbap(SelectionType)
        isRange.SOTP = QDgEnum.ToAbap(SelectionObjectType)
        isRange.SIGN = QDgEnum.ToAbap(Sign)
        isRange.OPT = QDgEnum.ToAbap([Operator])
        'lval as metaobject -> export current copy - control ok
        isRange.LOW = QDgGlobal.GetValue(mLow, iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mLow))
        'hval as metobject
        isRange.HIGH = QDgGlobal.GetValue(mHigh, iToTableInfo)
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mHigh))
        isRange.HIENM = QDgGlobal.GetValue(Hierarchy.Name, iToTableInfo)
        isRange.HIENMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Hierarchy.Name))
        isRange.VERSION = QDgGlobal.GetValue(Hierarchy.Version, iToTableInfo)
        isRange.VERSIONFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Hierarchy.Version))
        If Hierarchy.DateToIsVariable Then
            'value is used as key in table EXISTING_VARIABLES
            isRange.DATETO = QDgGlobal.GetValue(Hierarchy.DateTo, iToTableInfo)
        Else
            ' A fixed date is written without copy info. Only a variable date needs it, as the
            ' existing comment explains.
            isRange.DATETO = QDgGlobal.GetValue(Hierarchy.DateTo)
        End If
        isRange.DATETOFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Hierarchy.DateTo))
        isRange.THJT = Hierarchy.TempHierJoinType
        isRange.CHAPRSNT = ValuePresentation.AbapValue
        isRange.ALERTLEVEL = QDgEnum.ToAbap(AlertLevel, 2)
        isRange.FACIOBJNM = QDgGlobal.GetValue(FacInfoObject)
        isRange.FACTOR = QDgEnum.ToAbap(Factor, 4)
        isRange.FACTORTYPE = QDgEnum.ToAbap(FactorType)
        isRange.SHIFTLOW = QDgEnum.ToAbap(ShiftLow)
        isRange.SHIFTHIGH = QDgEnum.ToAbap(ShiftHigh)
        isRange.TERM = QDgEnum.ToAbap(Term, 4)
        isRange.MEEHT = UnitKey
        isRange.WAERS = CurrKey
        ' Always reports success. The return value is kept for the callers' Boolean protocol.
        Return True
    End Function

    ''' <subst iv="#Detail#">Write variable for saving in tables prepared in calling function.
    '''Should be the same for selection and characteristic variables.</subst>
    Public Function ToTable(ByVal isVar As RSZ_X_VAR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        isVar.SIGN = QDgEnum.ToAbap(Sign)
        isVar.OPT = QDgEnum.ToAbap([Operator])
        ' Low and high are exported with copy info; the hierarchy values below are written without
        ' it.
        isVar.LOW = QDgGlobal.GetValue(mLow, iToTableInfo) 'Name of constant in lower
        isVar.HIGH = QDgGlobal.GetValue(mHigh, iToTableInfo) ' 0CALMONTH or Evaluation Period in uppper -> Name of constant
        Dim lHieName As String = QDgGlobal.GetValue(Hierarchy.Name)
        ' Hierarchy fields are written only when a hierarchy name exists. Otherwise the row's
        ' HIENM, VERSION and DATETO keep whatever the caller put there.
        If lHieName <> "" Then
            isVar.HIENM = lHieName
            isVar.VERSION = QDgGlobal.GetValue(Hierarchy.Version)
            isVar.DATETO = QDgGlobal.GetValue(Hierarchy.DateTo)
        End If
        Return True
    End Function

#End Region

#End Region

#Region "Common-Handling-Property"
    ''' <summary>
    ''' A range reports no dependent collection to the base class.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    ''' <subst iv="#Detail#">Deletion method</subst>
    Public Function Delete() As Boolean
        ' The result is always True.
        Delete = True
        ' The selection is captured before Dispose, so the redisplay notice does not depend on the
        ' range's links after disposal.
        Dim lSelection As QDbSelection = Selection
        Me.Dispose()
        lSelection.SendRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
    End Function

    Public Overrides Function Clone() As Object
        ' The base clone copies the range. Clearing Ranges detaches the copy, so the caller must
        ' add it to a collection before the selection-based members can work.
        Dim lClone As QDbRange = MyBase.Clone
        lClone.Ranges = Nothing 'Not part of this object
        Return lClone
    End Function

    ''' <subst iv="#Detail#">Used as identifier of the range within the selection (range copying!)</subst>
    Public Shadows ReadOnly Property Key() As String
        Get
            ' Shadows the base Key as read-only, so outside code can read the key but only
            ' CalculateKey can set it.
            Return MyBase.Key
        End Get
    End Property

    ''' <summary>
    ''' Concatenates, in order: an operator prefix (omitted for Equal and Nil), the low key with
    ''' ShiftLow, the high key with ShiftHigh, the hierarchy key, then Term and Factor. For example,
    ''' Between, low "K1" shift 0, high "K2" shift 1, no hierarchy, Term 0 and Factor 1 give
    ''' "&lt;Between code&gt;#K1(0)#K2(1)01".
    ''' </summary>
    Private Function CalculateKey() As String
        Dim lFromName As String
        Dim lToName As String
        Dim lHieName As String
        Dim lConst As String
        Dim lTypeName As String
        lFromName = ""
        lToName = ""
        lHieName = ""
        lConst = ""
        lTypeName = ""
        If ([Operator] <> QDeOpt.Equal) And ([Operator] <> QDeOpt.Nil) Then
            lTypeName = QDgEnum.ToAbap([Operator]) & "#"
        End If
        If mLow IsNot Nothing Then
            lFromName = mLow.Key & "(" & ShiftLow & ")"
        End If
        If mHigh IsNot Nothing Then
            lToName = "#" & mHigh.Key & "(" & ShiftHigh & ")"
        End If
        With Hierarchy
            If .IsHierarchy Then
                lHieName = "#" & Hierarchy.Key
            End If
        End With
        ' Term and Factor are appended without a separator, so their digits run together at the
        ' end of the key.
        MyBase.Key = lTypeName + lFromName + lToName + lHieName + Term.ToString + Factor.ToString
        Return MyBase.Key
    End Function

    ''' <subst iv="#Detail#">Checks low value for keyfigure or restricted / calculated keyfigure</subst>
    Public ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' Any of the three keyfigure kinds counts. ContextMenu uses this to withhold the Range
            ' menu entry.
            Return _
                (TypeOf mLow Is QDbKeyFigure) OrElse _
                (TypeOf mLow Is QDbRestrictedKeyfigure) OrElse _
                (TypeOf mLow Is QDbCalculatedKeyfigure)
        End Get
    End Property

    ''' <subst iv="#Detail#">Check which icon should be used for the range according to sign, operator etc.</subst>
    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Nil is the result for every sign and operator combination that the branches below do
            ' not list.
            Dim lIconId As Integer = QDgConstants.IconId.Nil
            'Variable Flag
            Dim lVariable As Boolean = LowIsVariable OrElse HighIsVariable
            'Hierarchy activ
            Dim lHierarchy As Boolean = Hierarchy.IsHierarchy
            '--------------------------------------------------------------
            '|   |             |                        |              |
            '| H | S           | O                      |    Icon      |
            '|   |             |                        |              |
            '--------------------------------------------------------------
            '| x | I           |                        | Hierarchy    |
            '|   | I           |                        |              |
            '| x | E           |                        | not          |
            '|   | E           |                        | hierarchy    |
            '|   | I/E         | <> EQ                  | key          |
            '--------------------------------------------------------------
            Select Case True
                ' A range counts as variable if either end is a variable. The first four groups
                ' then split on hierarchy and variable together, and plain values fall to Case
                ' Else.
                Case lHierarchy, lVariable
                    If lHierarchy AndAlso lVariable Then
                        If Sign = QDeSign.Include Then
                            Select Case [Operator]
                                Case QDeOpt.Equal
                                    lIconId = QDgConstants.IconId.VariableHierarchy
                            End Select
                        ElseIf Sign = QDeSign.Exclude Then
                            Select Case [Operator]
                                Case QDeOpt.Equal
                                    lIconId = QDgConstants.IconId.VariableNotHierarchy
                            End Select
                        End If
                    ElseIf lHierarchy AndAlso Not lVariable Then
                        If Sign = QDeSign.Include Then
                            Select Case [Operator]
                                Case QDeOpt.Equal, QDeOpt.Between
                                    lIconId = QDgConstants.IconId.ValueHierarchy
                            End Select
                        ElseIf Sign = QDeSign.Exclude Then
                            Select Case [Operator]
                                Case QDeOpt.Equal
                                    lIconId = QDgConstants.IconId.ValueNotHierarchy
                            End Select
                        End If
                    ElseIf lVariable AndAlso Not lHierarchy Then
                        If Sign = QDeSign.Include Then
                            Select Case [Operator]
                                Case QDeOpt.Equal
                                    lIconId = QDgConstants.IconId.VariableEqual
                                Case QDeOpt.Greater
                                    lIconId = QDgConstants.IconId.VariableGreater
                                Case QDeOpt.GreaterEqual
                                    lIconId = QDgConstants.IconId.VariableGreaterEqual
                                Case QDeOpt.Less
                                    lIconId = QDgConstants.IconId.VariableLess
                                Case QDeOpt.LessEqual
                                    lIconId = QDgConstants.IconId.VariableLessEqual
                                Case QDeOpt.Between
                                    lIconId = QDgConstants.IconId.VariableInterval
                            End Select
                        ElseIf Sign = QDeSign.Exclude Then
                            Select Case [Operator]
                                Case QDeOpt.Equal
                                    lIconId = QDgConstants.IconId.VariableNotEqual
                                Case QDeOpt.Between
                                    lIconId = QDgConstants.IconId.VariableNotInterval
                            End Select
                        End If
                    End If
                Case Else
                    ' Plain values have the widest choice. Pattern appears only for an included
                    ' range, and an excluded range is shown only for Equal and Between. For
                    ' example, Exclude with Greater yields Nil.
                    If Sign = QDeSign.Include Then
                        Select Case [Operator]
                            Case QDeOpt.Equal
                                lIconId = QDgConstants.IconId.ValueEqual
                            Case QDeOpt.Greater
                                lIconId = QDgConstants.IconId.ValueGreater
                            Case QDeOpt.GreaterEqual
                                lIconId = QDgConstants.IconId.ValueGreaterEqual
                            Case QDeOpt.Less
                                lIconId = QDgConstants.IconId.ValueLess
                            Case QDeOpt.LessEqual
                                lIconId = QDgConstants.IconId.ValueLessEqual
                            Case QDeOpt.Between
                                lIconId = QDgConstants.IconId.ValueInterval
                            Case QDeOpt.Pattern
                                lIconId = QDgConstants.IconId.Pattern
                        End Select
                    ElseIf Sign = QDeSign.Exclude Then
                        Select Case [Operator]
                            Case QDeOpt.Equal
                                lIconId = QDgConstants.IconId.ValueNotEqual
                            Case QDeOpt.Between
                                lIconId = QDgConstants.IconId.ValueNotInterval
                        End Select
                    End If
            End Select
            Return lIconId
        End Get
    End Property

    ''' <subst iv="#Detail#">Check presentation of range (display, changeable etc.)</subst>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) _
            As QDeToDisplayResult
        ToDisplayHeader = QDeToDisplayResult.Display
        Dim lAreaType As QDeAreaType = iDisplayContext.AreaType
        ' The base result replaces the default assigned above, and the view fields set below
        ' override what the base wrote.
        ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)
        'access control
        cView.ReadOnly = (Selection.AccessAchieved < QDeAccessAllowed.ChangeAllowed)
        If mLow IsNot Nothing Then
            If TypeOf mLow Is QDbVariable Then
                ' A variable low end the user may not display gets a placeholder text and
                ' NoDetails, and its Name is left as the base set it.
                If CType(mLow, QDbVariable).AccessAllowed >= QDeAccessAllowed.DisplayAllowed Then
                    ' Offsets are included, so shifted values appear as, for example, "A+2".
                    cView.Text = Text(True)
                    cView.Name = Name(True)
                    If QDgConstants.InstanceDebug Then 'Marker for test
                        cView.Text &= "-" & cView.Key
                    End If
                Else
                    cView.Text = QDgGlobal.TextPool("ZWD", "(Display not allowed)")
                    ToDisplayHeader = QDeToDisplayResult.NoDetails
                End If
            Else
                cView.Text = Text(True)
                cView.Name = Name(True)
                If QDgConstants.InstanceDebug Then 'Marker for test
                    cView.Text &= "-" & cView.Key
                End If
            End If
        End If
    End Function

    ''' <subst iv="#Detail#">Check presentation of range (display, changeable etc.)</subst>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) _
            As QDeToDisplayResult
        ToDisplayDetail = QDeToDisplayResult.Display
        Dim lAreaType As QDeAreaType = iDisplayContext.AreaType
        ' The detail view adds nothing to the base behaviour.
        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
    End Function

    ''' <subst iv="#Detail#">Check which context menu the range should have depending on its selected type 
    '''(e.g. only keyfigure for keyfigure selection)</subst>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        'No Copy, since copy works with select and not only selected items
        If QDgGlobal.AreaChecks.AreaIsWithValues(iCommandContext.AreaType) Then
            ' Menu flags are combined with Or, so entries the caller already set are kept. The
            ' clipboard entry appears only in areas that show values.
            cPopupMenu = cPopupMenu Or (QDePopupMenu.Clipboard)
            If Not IsKeyfigure Then
                cPopupMenu = cPopupMenu Or (QDePopupMenu.Range)
            End If
        End If
        'No Paste here
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <subst iv="#Detail#">Checks whether a command is allowed for the given context</subst>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, _
                             ByRef cResult As QDeCommandAllowed)
        ' Each branch reports through ToCommandAllowed. Commands not listed leave cResult as the
        ' caller passed it.
        Dim lArea As QDbArea = Nothing
        Select Case iCommand.Name
            Case "ConstantSelection"
                ToCommandAllowed(False, cResult)
            Case "Cut"
                If Selection IsNot Nothing Then
                    ' Cut, Copy, Paste and RemoveModelObject need access strictly above
                    ' DisplayAllowed. A detached range allows them.
                    ToCommandAllowed(Selection.AccessAchieved > QDeAccessAllowed.DisplayAllowed, cResult)
                Else
                    ToCommandAllowed(True, cResult)
                End If
            Case "Copy"
                If Selection IsNot Nothing Then
                    ToCommandAllowed(Selection.AccessAchieved > QDeAccessAllowed.DisplayAllowed, cResult)
                Else
                    ToCommandAllowed(True, cResult)
                End If
            Case "Paste"
                If Selection IsNot Nothing Then
                    ToCommandAllowed(Selection.AccessAchieved > QDeAccessAllowed.DisplayAllowed, cResult)
                Else
                    ToCommandAllowed(True, cResult)
                End If
            Case "RemoveModelObject"
                If Selection IsNot Nothing Then
                    ToCommandAllowed(Selection.AccessAchieved > QDeAccessAllowed.DisplayAllowed, cResult)
                Else
                    ToCommandAllowed(True, cResult)
                End If
            Case "SelectValues"
                ' SelectValues is judged only in the filter state, filter space and selection
                ' detail areas. Elsewhere cResult is left untouched.
                If iCommandContext.AreaType = QDeAreaType.FilterState OrElse _
                       iCommandContext.AreaType = QDeAreaType.FilterSpace OrElse _
                       iCommandContext.AreaType = QDeAreaType.SelectionDetail Then
                    If Selection IsNot Nothing Then
                        ToCommandAllowed(Selection.AccessAchieved > QDeAccessAllowed.DisplayAllowed, cResult)
                    Else
                        ToCommandAllowed(True, cResult)
                    End If
                End If
            Case "EditText"
                ToCommandAllowed(False, cResult)
            Case "SaveAsElement"
                ' Saving is decided by the area, through the AskArea block below.
                ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)
            Case "SaveElement"
                ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)
        End Select
        ' Any AskArea result, whether set here or passed in by the caller, is resolved by the
        ' selection's parent area for the current area type. A missing selection or area turns it
        ' into Nil.
        If cResult = QDeCommandAllowed.AskArea Then
            If Selection IsNot Nothing Then
                lArea = Selection.ParentArea(iCommandContext.AreaType)
                If lArea IsNot Nothing Then
                    lArea.CommandAllowed(iCommand, iCommandContext, cResult)
                Else
                    cResult = QDeCommandAllowed.Nil
                End If
            Else
                cResult = QDeCommandAllowed.Nil
            End If
        End If

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <subst iv="#Detail#">Checks how paste is allowed (due to selectiontype, kind of paste information, existing range etc.)</subst>
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim lSelectionLine As QDbSelectionLine = SelectionLine
        PasteAllowed = QDeRelativePositions.Nil
        Dim qTest As Boolean = True
        ' Only sources that are value types or ranges qualify. Comparing with qTest, which is
        ' True, is the same as testing each flag directly.
        If qTest = cPasteInfo.SourceIsValueType OrElse qTest = cPasteInfo.SourceIsRange Then
            If lSelectionLine IsNot Nothing Then
                ' The selection line decides whether the source fits. Any non-Nil answer is
                ' widened to AboveAndBelow, because a range can take a pasted item on either side.
                PasteAllowed = lSelectionLine.PasteAllowed(cPasteInfo)
                If PasteAllowed <> QDeRelativePositions.Nil Then
                    PasteAllowed = QDeRelativePositions.AboveAndBelow
                End If
            End If
        End If
    End Function

    ''' <subst iv="#Detail#">Paste range to location according to the given undo buffer (possibly references store 
    '''before paste)</subst>
    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, _
                        ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim lIndex As Integer
        Dim lSelection As QDbSelection = Selection
        If lSelection IsNot Nothing Then
            ' Without the Above flag the insertion point moves past this range. For example, a
            ' range at index 2 pasted Below inserts at 3, and Above inserts at 2.
            lIndex = Ranges.IndexOf(Me)
            If Not (iRelativePosition And QDeRelativePositions.Above) = QDeRelativePositions.Above Then
                lIndex += 1
            End If
            ' The selection performs the insertion on this line's characteristic. When no
            ' selection is found, Paste keeps its default of False.
            Paste = lSelection.Paste(SelectionLine.Characteristic, lIndex, iPasteInfo, eUndoBuffer)
        End If
    End Function
#End Region

#Region "Debug"
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Dim lFrom As String = ""
            Dim lTo As String = ""
            ' An end that supports IQDDebugSupport describes itself; any other non-empty end is
            ' shown as text and name in brackets. The result reads "RNG: low - high", and the high
            ' part is omitted when there is no high end.
            If TypeOf mLow Is IQDDebugSupport Then
                lFrom = CType(mLow, IQDDebugSupport)._Debug
            ElseIf mLow IsNot Nothing Then
                lFrom = String.Format("{0} [{1}]", mLow.Text.Value, mLow.Name)
            End If
            If TypeOf mHigh Is IQDDebugSupport Then
                lTo = " - " & CType(mHigh, IQDDebugSupport)._Debug
            ElseIf mHigh IsNot Nothing Then
                lTo = String.Format(" - {0} [{1}]", mHigh.Text.Value, mHigh.Name)
            End If
            Return "RNG: " & lFrom & lTo
        End Get
    End Property
#End Region

#Region "Other"
    Public Sub ElementsGet(ByVal cElements As QDcElement, _
                    Optional ByVal iType As Type = Nothing)
        ' Low and high are added only when they pass the type filter iType. The hierarchy then
        ' adds its own elements to the same collection.
        If QDgGlobal.TypeChecks.IsType(Low, iType, True) Then
            cElements.Add(Low, True)
        End If
        If QDgGlobal.TypeChecks.IsType(High, iType, True) Then
            cElements.Add(High, True)
        End If
        Hierarchy.ElementsGet(cElements, iType)
    End Sub

#End Region
End Class
