' Models a query variable as an element whose settings live in property objects, reads those
' settings from a server variable record in FromTable, and writes them back through the ToTable
' overloads. The shared lookups find a variable by name or uid. They search the global element
' pool first, fall back to loading from the server, and register the result in the pool. Both
' Parse overloads use the name lookup for &NAME& tokens in text. Load fetches every variable of a
' characteristic from the server and keeps those of the wanted type. The Check methods validate
' settings, with IsError running most of them in a fixed order, and the undo/redo overrides carry
' the ExistPersonalizationVariable flag alongside the base-class state.
Imports System.Text.RegularExpressions

Imports SAP.Connector

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.selector.api


''' <summary>
''' IQDValueType is met by DisplayCharacteristic, IQDCallLate by CallLateAllowed, and ISelVariable
''' by the members of the ISelVariable region.
''' </summary>
Friend Class QDbVariable : Inherits QDbDrilldown : Implements IQDValueType, IQDCallLate, ISelVariable
    ''' <summary>
    ''' Filled from DYNCHANGE in FromTable and written back as an ABAP boolean in ToTable.
    ''' </summary>
    Public DynamicChange As Boolean
    ''' <summary>
    ''' FromTable fills these only for variable type "4", but ToTable always writes both (WHFAC,
    ''' MEFAC), so other types send whatever value the fields hold, zero by default.
    ''' </summary>
    Public CurrencyFactor, UnitFactor As Integer

#Region "Static members"



    ''' <summary>
    ''' Looks in the element pool first, then loads from the server by name. A found variable is
    ''' added to the pool before the type filter runs, so a type mismatch still registers it but
    ''' returns Nothing. An iType of "0" disables the filter.
    ''' </summary>
    Public Shared Function GetVariableFromName(ByVal iName As String, Optional ByVal iType As String = "0") As QDbVariable

        Dim vVariable As QDbVariable = Nothing
        ' Ampersands are stripped from both ends only, so "&ZV1&" and "ZV1" find the same
        ' variable, while "&A&B&" becomes "A&B".
        Dim vName As String = iName.Trim("&"c)

        For Each vElement As QDbElement In QDgGlobal.Elements.ToArray
            If TypeOf (vElement) Is QDbVariable AndAlso vElement.Name.Value = vName Then
                vVariable = vElement
                Exit For
            End If
        Next

        If vVariable Is Nothing Then
            ' Loads by name with an empty uid; the result can be another element type or Nothing,
            ' hence the type check below.
            Dim vElement As QDbElement = QDbElement.Load(QDeElementType.Variable, vName, "", "")
            If TypeOf (vElement) Is QDbVariable Then
                vVariable = vElement
            End If
        End If

        If Not vVariable Is Nothing Then
            QDgGlobal.Elements.Add(vVariable, True)
            ' Example: iType "4" with a loaded variable of type "1" gives Nothing, while the same
            ' call with iType "0" returns the variable.
            If vVariable.VariableType.ValueResolved <> iType AndAlso iType <> "0" Then
                vVariable = Nothing
            End If
        End If

        Return vVariable

    End Function 'GetVariableFromName


    ''' <summary>
    ''' Same pool-then-server pattern as GetVariableFromName, but keyed by uid, and the loaded
    ''' element is assigned straight to a QDbVariable.
    ''' </summary>
    Public Shared Function GetVariableFromUid(ByVal iUid As String, Optional ByVal iType As String = "0") As QDbVariable

        ' The pool indexer is keyed by uid; an element of another type is ignored and a server
        ' load is tried instead.
        Dim vElement As QDbElement = QDgGlobal.Elements(iUid)
        Dim vVariable As QDbVariable = Nothing

        If TypeOf (vElement) Is QDbVariable Then
            vVariable = vElement
        End If

        If vVariable Is Nothing Then
            vVariable = QDbElement.Load(QDeElementType.Variable, "", iUid, "")
        End If

        If Not vVariable Is Nothing Then
            QDgGlobal.Elements.Add(vVariable, True)
            If vVariable.VariableType.ValueResolved <> iType AndAlso iType <> "0" Then
                vVariable = Nothing
            End If
        End If

        Return vVariable

    End Function 'GetVariableFromUid


    ''' <summary>
    ''' Matches an ampersand, 1 to 30 characters from uppercase A-Z, digits, underscore or slash,
    ''' and a closing ampersand. The match is case-sensitive, so "&amp;ZV_1&amp;" matches and
    ''' "&amp;zv1&amp;" does not.
    ''' </summary>
    Private Shared msVariableRegEx As New System.Text.RegularExpressions.Regex("&[/_A-Z0-9]{1,30}&")

    ''' <summary>
    ''' One shared collection reused by the collection-returning Parse, which clears it on every
    ''' call, so a result held by a caller is emptied and refilled by the next call.
    ''' </summary>
    Private Shared msParsedVariables As QDcVariable

    ''' <summary>
    ''' A blank variable with placeholder text, created once by the shared constructor and handed
    ''' out by EmptyInstance.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbVariable

    Shared Sub New()

        ' Building Empty runs the parameterless constructor, so it carries the same defaults as
        ' any new variable from Init.
        Empty = New QDbVariable
        Empty.Text.Value = QDgGlobal.TextPool("ZZV", "<New variable>")

    End Sub

#End Region

#Region "Overridables/MustOverride from QDbElement"


    ''' <summary>
    ''' Returns a generic empty element. Used for comparisons to DefaultComparisons.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function EmptyInstance() As QDbElement
        ' Returns the single shared instance, not a fresh one, so callers must not modify it.
        Return Empty
    End Function 'EmptyInstance


    Public Overrides ReadOnly Property LowHighFlag() As QDeLowHighFlag
        Get
            Return QDeLowHighFlag.Variable
        End Get
    End Property 'LowHighFlag

#End Region

#Region "Private data"

    ''' <summary>
    ''' Field initializers run in declaration order, and several property objects take earlier ones
    ''' as constructor arguments. For example, mProcessingType must stay above mParameterSelection
    ''' and mDimensionSign, and mReplaceObject needs the five fields passed to it declared first.
    ''' </summary>
    Private mVariableType As New QDpVariableType(Me)
    Private mProcessingType As New QDpProcessingType(Me)
    Private mParameterSelection As New QDpParameterSelection(Me, mProcessingType)
    Private mVarInput As New QDpBoolean(Me, "VarInput")
    Private mEntryType As New QDpEntryType(Me)
    Private mOffsetStart As New QDpInteger(Me, "OffsetStart")
    Private mOffsetLength As New QDpInteger(Me, "OffsetLength")
    Private mTextLength As New QDpInteger(Me, "TextLength")
    Private mDimensionSign As New QDpDimensionSign(Me, mProcessingType)
    Private mCurrencyKey As New QDpNamedObject(Me, "CurrencyKey")
    Private mUnitKey As New QDpNamedObject(Me, "UnitKey")
    Private mEvaluateAsBoolean As New QDpBoolean(Me, "EvaluateAsBoolean")
    Private mPersonalizeFrom As New QDpString(Me, "PersonalizeFrom")
    Private mIsContextFree As New QDpBoolean(Me, "IsContextFree")
    Private mCharacteristicReference As New QDpCharacteristicReference(Me)
    Private mReplaceSourceText As New QDpText(Me, "ReplaceSourceText")
    Private mReplaceWith As New QDpReplaceWith(Me)
    Private mReplaceSourceAttribute As New QDpReplaceAttribute(Me, "ReplaceSourceAttribute", mReplaceWith, mCharacteristicReference)
    ''' <summary>
    ''' Receives processing type, source text, replace-with, source attribute, parameter selection
    ''' and input flag, all of which must already be constructed at this point.
    ''' </summary>
    Private mReplaceObject As New QDpReplaceObject(Me, mProcessingType, mReplaceSourceText, mReplaceWith, mReplaceSourceAttribute, mParameterSelection, mVarInput)
    Private mReplaceInterval As New QDpReplaceInterval(Me)
    Private mStandardValueText As New QDpText(Me, "StandardValueText")
    Private mUseStartView As New QDpBoolean(Me, "UseStartView")
    ''' <summary>
    ''' Set only by the constructor taking a characteristic; CheckReferenceCharacteristic relies on
    ''' it for new variables of types "1", "2" and "5".
    ''' </summary>
    Private mOriginalCharacteristic As QDbCharacteristic = Nothing
    ''' <summary>
    ''' Receives ATTRINM in FromTable, but ToTable writes ATTRINM from ReplaceSourceAttribute
    ''' instead of this field.
    ''' </summary>
    Friend AttribureName As String = ""
    ''' <summary>
    ''' QueryCompId, QueryInfoCube, QueryGenUniId, ReferenceAction and ReferenceUID are copied
    ''' verbatim from the server record and written back unchanged; the replacement checks test
    ''' QueryCompId and ReferenceUID for emptiness.
    ''' </summary>
    Friend QueryCompId As String = ""
    Friend QueryInfoCube As String = ""
    Friend QueryGenUniId As String = ""
    Friend ReferenceAction As String = ""
    Friend ReferenceUID As String = ""
    ''' <summary>
    ''' Starts True and is only changed through the property or by Undo restoring it from the undo
    ''' buffer.
    ''' </summary>
    Private mExistPersonalizationVariable As Boolean = True

#End Region

#Region "Public properties"

    ''' <summary>
    ''' The property objects are exposed without setters; callers change settings through their
    ''' Value or AbapValue members.
    ''' </summary>
    Public ReadOnly Property VariableType() As QDpVariableType
        Get
            Return mVariableType
        End Get
    End Property

    Public ReadOnly Property ProcessingType() As QDpProcessingType
        Get
            Return mProcessingType
        End Get
    End Property


    Public ReadOnly Property ParameterSelection() As QDpParameterSelection
        Get
            Return mParameterSelection
        End Get
    End Property


    Public ReadOnly Property VarInput() As QDpBoolean
        Get
            Return mVarInput
        End Get
    End Property


    Public ReadOnly Property EntryType() As QDpEntryType
        Get
            Return mEntryType
        End Get
    End Property

    Public ReadOnly Property ReplaceInterval() As QDpReplaceInterval
        Get
            Return mReplaceInterval
        End Get
    End Property


    Public ReadOnly Property OffsetStart() As QDpInteger
        Get
            Return mOffsetStart
        End Get
    End Property


    Public ReadOnly Property OffsetLength() As QDpInteger
        Get
            Return mOffsetLength
        End Get
    End Property

    Public ReadOnly Property TextLength() As QDpInteger
        Get
            Return mTextLength
        End Get
    End Property

    Public ReadOnly Property DimensionSign() As QDpDimensionSign
        Get
            Return mDimensionSign
        End Get
    End Property


    Public ReadOnly Property CurrencyKey() As QDpNamedObject
        Get
            Return mCurrencyKey
        End Get
    End Property


    Public ReadOnly Property UnitKey() As QDpNamedObject
        Get
            Return mUnitKey
        End Get
    End Property

    Public ReadOnly Property EvaluateAsBoolean() As QDpBoolean
        Get
            Return mEvaluateAsBoolean
        End Get
    End Property

    Public ReadOnly Property PersonalizeFrom() As QDpString
        Get
            Return mPersonalizeFrom
        End Get
    End Property

    Public ReadOnly Property IsContextFree() As QDpBoolean
        Get
            Return mIsContextFree
        End Get
    End Property

    ''' <summary>
    ''' Always False, whatever IsContextFree currently holds.
    ''' </summary>
    Public ReadOnly Property IsContextFreeDefault() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CharacteristicReference() As QDpCharacteristicReference
        Get
            Return mCharacteristicReference
        End Get
    End Property

    Public ReadOnly Property ReplaceObject() As QDpReplaceObject
        Get
            Return mReplaceObject
        End Get
    End Property


    Public ReadOnly Property ReplaceSourceText() As QDpText

        Get
            Return mReplaceSourceText
        End Get

    End Property 'ReplaceSourceText


    Public ReadOnly Property ReplaceWith() As QDpReplaceWith

        Get
            Return mReplaceWith
        End Get

    End Property 'ReplaceWith

    Public ReadOnly Property ReplaceSourceAttribute() As QDpReplaceAttribute

        Get
            Return mReplaceSourceAttribute
        End Get

    End Property 'ReplaceSourceAttribute


    Public ReadOnly Property StandardValueText() As QDpText

        Get
            Return mStandardValueText
        End Get

    End Property 'StandardValueText

    Public ReadOnly Property UseStartView() As QDpBoolean
        Get
            Return mUseStartView
        End Get
    End Property

    ''' <summary>
    ''' Nothing unless the variable was built from a characteristic.
    ''' </summary>
    Public ReadOnly Property OriginalCharacteristic() As QDbCharacteristic
        Get
            Return mOriginalCharacteristic
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property Name() As QDpName
        Get
            Return pName
        End Get

    End Property 'Name

    ''' <summary>
    ''' 102 is also the highest value VersionToSave can return.
    ''' </summary>
    Public Overrides ReadOnly Property VersionMax() As Integer
        Get
            Return 102
        End Get

    End Property


#End Region


    'Optimization
    Public Property ExistPersonalizationVariable() As Boolean
        Get
            Return mExistPersonalizationVariable
        End Get
        Set(ByVal Value As Boolean)
            mExistPersonalizationVariable = Value
        End Set
    End Property

#Region "Public methods"
    Public Overrides ReadOnly Property VersionToSave() As Integer

        Get

            ' Starts at 11 and only ever rises, because each condition uses Math.Max.
            Dim vReturn As Integer = 11

            ' Any of these raises the version to 100: a name longer than 8 characters,
            ' context-free set, more than one range on the first space selection line, replace
            ' object "V", or start view set.
            If Name.Value.Length > 8 Then
                vReturn = Math.Max(vReturn, 100)
            End If

            If IsContextFree.Value Then vReturn = Math.Max(vReturn, 100)

            If SelectionLinesSpace.Count > 0 Then
                If SelectionLinesSpace(0).Ranges.Count > 1 Then vReturn = Math.Max(vReturn, 100)
            End If

            If ReplaceObject.Value = "V" Then vReturn = Math.Max(vReturn, 100)

            If UseStartView.Value Then vReturn = Math.Max(vReturn, 100)

            ' Example: a 10-character name with replace object "V" and ReplaceWith "4" goes 11 to
            ' 100 to 102.
            If ReplaceObject.Value = "V" AndAlso ReplaceWith.Value = "4" Then vReturn = Math.Max(vReturn, 102)


            Return vReturn

        End Get

    End Property

    Public Overrides Property Reusable() As Boolean
        Get
            ' Always reports True, even though the setter still passes values to the base class.
            Return True
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Reusable = Value
        End Set
    End Property


    ''' <summary>
    ''' Makes the base Characteristic reachable privately; ToTable uses it as the IOBJNM fallback,
    ''' and ISelVariable, Load and ToDisplayDetail read it too.
    ''' </summary>
    Private ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            Return MyBase.Characteristic
        End Get

    End Property

    ''' <summary>
    ''' Walks two levels up the view tree and returns the grandparent's model object; it returns
    ''' Nothing when the view or either ancestor is missing.
    ''' </summary>
    Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic Implements IQDValueType.DisplayCharacteristic

        Dim vResult As QDbCharacteristic = Nothing

        Dim vNode As QDbViewNode = iView

        If Not vNode Is Nothing Then
            vNode = vNode.Parent
            If Not vNode Is Nothing Then
                vNode = vNode.Parent
                If Not vNode Is Nothing Then
                    vResult = vNode.ModelObject
                End If
            End If
        End If

        Return vResult
    End Function

    Public Overloads Overrides ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
        Get
            ' Prefixes the parent characteristic's id with an underscore, so a parent id "C1" and
            ' a base id "V9" give "C1_V9".
            Dim vResult As String = MyBase.ViewPoolId(iDisplayContext)
            If Not iDisplayContext.ParentCharacteristic Is Nothing Then
                vResult = iDisplayContext.ParentCharacteristic.ViewPoolId(iDisplayContext) & "_" & vResult
            End If
            Return vResult
        End Get
    End Property

    Public Overrides ReadOnly Property IconId() As Integer

        Get
            Return QDgConstants.IconId.VariableShared
        End Get

    End Property 'IconId


    ''' <summary>
    ''' In the Variable area the node always reports expanded. Every other area shares one base
    ''' state stored under the Nil area, and the setter writes to that state whatever area is
    ''' passed.
    ''' </summary>
    Public Overrides Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean

        Get
            If iAreaType = QDeAreaType.Variable Then
                Return True
            End If
            Return MyBase.Expanded(QDeAreaType.Nil)
        End Get

        Set(ByVal Value As Boolean)
            MyBase.Expanded(QDeAreaType.Nil) = Value
        End Set

    End Property 'Expanded


    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String

        Get

            ' Only the object name and the two save command texts are variable-specific; every
            ' other description type comes from the base.
            Select Case iDescriptionType

                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("161", "Variable")

                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("ZVS", "Save variable")

                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("ZVD", "Save variable as...")

                Case Else
                    Return MyBase.Description(iDescriptionType)

            End Select

        End Get

    End Property 'Description


    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

        ' Adds the variable and save-element menus to whatever flags the caller already set, and
        ' base is called last so it can add more.
        cPopupMenu = cPopupMenu Or (QDePopupMenu.Variable Or QDePopupMenu.SaveElement)

        Select Case iCommandContext.AreaType

            Case QDeAreaType.FormulaOperands 'It is clear that variables can be inserted
                ' Token insertion is offered only when the variable sits in the formula operands
                ' area.
                cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken

        End Select

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub 'ContextMenu


    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        ' Marks NewVariable and EditElement as allowed before base runs, so the base
        ' implementation still sees and may adjust cResult.
        Select Case iCommand.Name

            Case "NewVariable"
                ToCommandAllowed(True, cResult)

            Case "EditElement"
                ToCommandAllowed(True, cResult)

        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub 'CommandAllowed


    ''' <summary>
    ''' If the display contexts areaType and the variable type match then do display 
    ''' </summary>
    ''' <param name="cView"></param>
    ''' <param name="iDisplayContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' When no branch below sets vDisplay, base is never called and the default value of
        ' QDeToDisplayResult is returned.
        Dim vDisplay As Boolean
        Dim vAreaType As QDeAreaType = iDisplayContext.AreaType
        Dim vResult As QDeToDisplayResult

        'Most common variable types is below:
        'if Variable is characteristic value variable or the area type is a
        '   QueryVariable or PropertySelector then react only for characteristic value
        'if Variable is a formula variable or the area type is a QueryVariable or PropertySelector
        '   then react only for formula variable (there are checks for this in the method)
        'if variable is text then react for all (do nothing).
        'All other cases will be ignored.

        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iDisplayContext) AndAlso VariableType.ValueResolved = "1" = True Then
            'Handled in Characteristic
            vDisplay = True
        ElseIf vAreaType = QDeAreaType.FormulaOperands AndAlso VariableType.ValueResolved = "4" = True Then
            'Handled in Formula
            vDisplay = True
        ElseIf vAreaType = QDeAreaType.PropertySelector = True Then
            'Always do
            vDisplay = True
        ElseIf (vAreaType = QDeAreaType.QueryVariable) = True Then
            'Always do
            vDisplay = True
        ElseIf (vAreaType = QDeAreaType.DebugView) = True Then
            'Always do
            vDisplay = True
        ElseIf (vAreaType = QDeAreaType.Variable) = True Then
            'Always do
            vDisplay = True
        ElseIf (vAreaType = QDeAreaType.WhereUsedInfo) = True Then
            vDisplay = True
        End If

        If vDisplay = True Then
            ' The base header is only built when the variable should be shown in this area.
            vResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
            If vAreaType = QDeAreaType.Variable Then
                'Always expand
                cView.Expanded = True
                ' After forcing the node open, the using list is flagged for redisplay.
                iDisplayContext.RedisplayDetails.UsingChanged = True
            End If
        End If

        Return vResult

    End Function 'ToDisplayHeader


    ''' <summary>
    ''' Determine if display should continue depending on the context
    ''' </summary>
    ''' <param name="cView"></param>
    ''' <param name="iDisplayContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Defaults to Display, which is what every area other than DebugView and Variable returns
        ' without adding detail nodes.
        Dim vResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim vDisplay As Boolean
        Dim vAreaType As QDeAreaType = iDisplayContext.AreaType

        Select Case vAreaType

            Case QDeAreaType.DebugView

                ' Only the debug view delegates to the base detail display.
                vDisplay = True

            Case QDeAreaType.Variable

                'We only need to display the values if initially have values.
                'If a variable do not have values entered, we are selecting replacement path for a variable.
                'For all other cases then always display the selection lines.
                vDisplay = False
                ' Uses the selection line keyed by this variable's characteristic; the ranges
                ' display their own nodes and supply the result.
                Dim vRanges As QDcRange = SelectionLinesSpace.Item(Characteristic).Ranges
                vResult = vRanges.ToDisplay(cView, iDisplayContext)
                ' With no ranges, a read-only information node keeps the detail area from
                ' appearing blank.
                If vRanges.Count = 0 Then
                    With cView.Add(QDgGlobal.TextPool("ZWA", "No values selected"), QDgConstants.IconId.MessageInformation, False, False, False, iDisplayContext, Me, True, "NoValues", -1)
                        .ReadOnly = True
                    End With
                End If

        End Select

        If vDisplay Then
            vResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If

        Return vResult

    End Function 'ToDisplayDetail

#End Region

#Region "ISelVariable"

    Private ReadOnly Property ISelVariable_LongText() As String Implements ISelVariable.LongText
        Get
            Return Text.Value
        End Get
    End Property

    Private ReadOnly Property ISelVariable_ParameterSelection() As dramevel.bi.et.selector.api.SELTParameterSelection Implements dramevel.bi.et.selector.api.ISelVariable.ParameterSelection
        Get
            Dim vResult As SELTParameterSelection

            ' "P", "M" and "I" map to their own selector values; anything else, such as "S", "T"
            ' or "Q", maps to S.
            Select Case ParameterSelection.ValueResolved
                Case "P"
                    vResult = SELTParameterSelection.P
                Case "M"
                    vResult = SELTParameterSelection.M
                Case "I"
                    vResult = SELTParameterSelection.I
                Case Else
                    vResult = SELTParameterSelection.S
            End Select

            Return vResult

        End Get
    End Property

    Private ReadOnly Property ISelVariable_TechName() As String Implements ISelVariable.TechName
        Get
            Return Name.Value
        End Get
    End Property

    Private ReadOnly Property ISelVariable_Uid() As String Implements ISelVariable.Uid
        Get
            Return Me.Uid()
        End Get
    End Property

    Private ReadOnly Property ISelVariable_VariableType() As dramevel.bi.et.selector.api.SELTVariableType Implements dramevel.bi.et.selector.api.ISelVariable.VariableType
        Get
            ' Val turns the type code into a number, so "1" becomes 1 and a non-numeric code such
            ' as "T" becomes 0, before conversion to the selector enum.
            Return QDgEnum.ToSELTVariableType(CType(Val(VariableType.ValueResolved), dramevel.bi.et.selector.api.QDeVariableType))
        End Get
    End Property

    Private ReadOnly Property ISelVariable_IsContextFree() As Boolean Implements ISelVariable.IsContextFree
        Get
            Return IsContextFree.ValueResolved
        End Get
    End Property

    Private ReadOnly Property ISelVariable_IsDate() As Boolean Implements ISelVariable.IsDate
        Get
            ' Not binds more loosely than =, so this returns the inner condition itself: True only
            ' for type "1" whose base characteristic is the date meta object. AndAlso keeps
            ' Characteristic from being read for other types.
            Return Not (VariableType.Value = "1" AndAlso Characteristic.BaseCharacteristic Is QDmMetaBase.MetaDate) = False
        End Get
    End Property

    Private ReadOnly Property ISelVariable_IsVersion() As Boolean Implements ISelVariable.IsVersion
        Get
            ' Same form as ISelVariable_IsDate, but testing for the hierarchy version meta object.
            Return Not (VariableType.Value = "1" AndAlso Characteristic.BaseCharacteristic Is QDmMetaBase.MetaHierarchyVersion) = False
        End Get
    End Property

    Public ReadOnly Property DisplayText() As String Implements dramevel.bi.et.selector.api.ISelVariable.DisplayText
        Get
            Return Text.ValueResolved()
        End Get
    End Property

#End Region

#Region "Friend methods"

    ''' <summary>
    ''' Applies the defaults every new variable starts with; FromTable later overwrites most of them
    ''' with server values.
    ''' </summary>
    Private Sub Init()

        pElementType = QDeElementType.Variable
        pElementSubType = QDeElementType.Variable
        ' The InfoObjectCatalogue flag set here is removed again by FromTable when the variable's
        ' characteristic cannot be created.
        pRequiredTables = QueryTableName.Variable Or QueryTableName.InfoObjectCatalogue Or CType(128, QueryTableName)
        pIconId = QDgConstants.IconId.VariableShared

        ProcessingType.Value = "5"
        ParameterSelection.Value = "P"
        EntryType.Value = "0"
        VarInput.Value = True
        Reusable = True
        Created = QDsChangeData.Create
        ' A fresh variable has identical creation and last-change data.
        LastChanged = Created
        ReplaceInterval.Value = "1"

    End Sub

    Public Sub New()
        ' Every constructor calls Init after the base constructor, so the defaults override
        ' anything the base set for these properties.
        Init()
    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Init()
    End Sub

    Public Sub New(ByVal iCharacteristic As QDbCharacteristic)
        ' Ties the variable to the characteristic in the filter space area and keeps the
        ' characteristic for later reference checks.
        MyBase.New(iCharacteristic, QDeAreaType.FilterSpace)
        mOriginalCharacteristic = iCharacteristic
        Init()

    End Sub 'New


    ''' <summary>
    ''' Reuses the pool element with this uid, or builds a new variable without adding it to the
    ''' pool. It throws when the uid belongs to an element of another type.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbVariable 'Used when copying elements

        Dim vElement As QDbElement = QDgGlobal.Elements(iUid)
        If vElement Is Nothing Then
            vElement = New QDbVariable(iUid)
        ElseIf Not TypeOf (vElement) Is QDbVariable Then
            Dim vException As New QDxElementException( _
                        String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                        vElement.Text.Value, _
                        vElement.Uid, vElement.GetType.Name, "QDbVariable"))
            ' The uid is carried on the exception so a handler can identify the conflicting
            ' element.
            vException.Uid = vElement.Uid
            Throw vException
        End If

        Return CType(vElement, QDbVariable)

    End Function 'Create


    ''' <summary>
    ''' Asks the server for the variables of one characteristic and type, then filters the returned
    ''' elements. It returns an empty collection on a server error.
    ''' </summary>
    Friend Shared Function Load(ByVal iCharacteristic As QDbCharacteristic, ByVal iVariableType As String) As QDcVariable

        Dim vIsNew As Boolean
        Dim vSelectionLines As System.Collections.Hashtable = Nothing
        Dim vVariables As New QDcVariable("QDbVariable::Load")

        'Special cases for the different variables types (all of them but not Characteristic and CalDay need to
        'remove the characteristic name).
        Dim vCharacteristicName As String = iCharacteristic.Name.Value

        Dim vVariableType As String = iVariableType
        ' Formula and text meta characteristics clear the name and force type "4" or "3". The
        ' variable meta characteristic clears the name but keeps the caller's type. Date and
        ' calendar day keep the name and use type "T".
        If iCharacteristic Is QDmMetaBase.MetaFormula Then
            vCharacteristicName = Nothing
            vVariableType = "4"
        ElseIf iCharacteristic Is QDmMetaBase.MetaText Then
            vCharacteristicName = Nothing
            vVariableType = "3"
        ElseIf iCharacteristic Is QDmMetaBase.MetaVariable Then
            vCharacteristicName = Nothing
        ElseIf iCharacteristic Is QDmMetaBase.MetaDate OrElse iCharacteristic Is QDmMetaBase.MetaCalendarDay Then
            vVariableType = "T"
        End If

        QDgDebug.WriteTime("FunctionModule ComponentGet")
        Dim vException As RfcException = Nothing
        Dim vServerReturnCode As Integer
        Dim vVarctn_cha As String = Nothing
        Try
            ' Any RfcException is caught into vException and the return code set to the call-error
            ' value, so GetServerError below reports it the same way as a server-side error.
            CommunicationFactory.RZX0.rszxComponentGet(Nothing, Nothing, Nothing, True, QDgEnum.ToAbap(QDeElementType.Variable), Nothing, vCharacteristicName, vVariableType, vVarctn_cha, vIsNew, vSelectionLines, vServerReturnCode, "")
        Catch vException
            vServerReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
        End Try

        ' GetServerError returns True when there is no error; only then are the selection lines
        ' turned into elements.
        If QDbMessageManager.GetServerError(vServerReturnCode, vException, QueryTableName.Variable, "") Then

            QDgDebug.WriteTime()
            Dim vElements As QDcElement = QDbElement.CreateElements(vSelectionLines, Nothing)

            Dim vVariable As QDbVariable

            ' Inconsistent elements and non-variables are skipped; the first branch that matches
            ' decides, and a variable matching none is dropped.
            For Each vElement As QDbElement In vElements
                If vElement.IsInconsistent = False AndAlso TypeOf (vElement) Is QDbVariable Then

                    vVariable = vElement

                    If vVariableType = "4" AndAlso vVariable.VariableType.ValueResolved = "4" Then
                        'Formula
                        vVariables.Add(vVariable, False)
                    ElseIf vVariableType = "3" AndAlso vVariable.VariableType.ValueResolved = "3" Then
                        'Text
                        vVariables.Add(vVariable, False)
                    ElseIf iCharacteristic Is QDmMetaBase.MetaVariable AndAlso _
                            vVariable.VariableType.ValueResolved = iVariableType Then
                        'generic variables e.g. all variables of type hierarchy node
                        vVariables.Add(vVariable, False)
                    ElseIf vVariableType = "T" AndAlso _
                            (vVariable.Characteristic Is QDmMetaBase.MetaDate OrElse _
                            vVariable.Characteristic Is QDmMetaBase.MetaCalendarDay) Then
                        vVariables.Add(vVariable, False)
                    ElseIf vVariable.Characteristic.Name.Value = vCharacteristicName AndAlso _
                            vVariable.VariableType.ValueResolved = vVariableType Then
                        'Normal variables
                        vVariables.Add(vVariable, False)
                    End If

                End If
            Next

            ' The temporary element collection is disposed after filtering; the variables copied
            ' into vVariables are what the caller receives.
            vElements.Dispose()

        End If


        Return vVariables

    End Function 'Load

#Region "ToTable/FromTable"


    Protected Overrides Sub FromTable(ByVal isVar As Communication.RZX0.RSZ_X_VAR, ByVal iElements As QDcElement)

        ' Base fields are read first, then the variable-specific columns.
        MyBase.FromTable(isVar, iElements)

        VariableType.AbapValue = isVar.VARTYP
        ProcessingType.AbapValue = isVar.VPROCTP

        ' Tries the info object pool, then creation. If both fail, InfoObjectCatalogue is dropped
        ' from the required tables and CharacteristicReference keeps its current value.
        Dim vCharacteristic As QDbCharacteristic = QDgGlobal.InfoObjects(isVar.IOBJNM)
        If vCharacteristic Is Nothing Then
            vCharacteristic = QDbCharacteristic.Create(isVar.IOBJNM)
            If vCharacteristic Is Nothing Then
                pRequiredTables = pRequiredTables And (Not QueryTableName.InfoObjectCatalogue)
            End If
        End If
        If Not vCharacteristic Is Nothing Then
            mCharacteristicReference.Value = Nothing
            mCharacteristicReference.Value = vCharacteristic.Name.Value
        End If

        'Variables only have one selection line.
        'Ranges for this line can have differnt charactersitics.
        Dim vSelectionLine As QDbSelectionLine = CreateSelectionLine(QDeFilterType.Space, vCharacteristic)

        VarInput.AbapValue = isVar.VARINPUT
        EntryType.AbapValue = isVar.ENTRYTP
        ReplaceInterval.AbapValue = isVar.FLAGLH

        ' The replace object is derived only for processing type "1". VPARSEL "Q" gives "Q" with
        ' COMPID as source. Reference action "01" with a uid gives "V" with the referenced
        ' variable's name, which may trigger a server load. Anything else gives "I".
        If ProcessingType.Value = "1" Then
            If isVar.VPARSEL = "Q" Then
                ReplaceObject.AbapValue = "Q"
                ReplaceSourceText.AbapValue = isVar.COMPID
            ElseIf isVar.REFERENCE_ACTION = "01" AndAlso isVar.REFERENCE_UID <> "" Then
                ReplaceObject.AbapValue = "V"
                Dim vOriginVariable As QDbVariable = GetVariableFromUid(isVar.REFERENCE_UID)
                If Not vOriginVariable Is Nothing Then
                    ReplaceSourceText.AbapValue = vOriginVariable.Name.Value
                End If
            Else
                ReplaceObject.AbapValue = "I"
            End If
        End If
        ReplaceWith.AbapValue = isVar.FLAGR
        ReplaceSourceAttribute.AbapValue = isVar.ATTRINM
        AttribureName = isVar.ATTRINM
        QueryCompId = isVar.COMPID
        QueryGenUniId = isVar.QUERYNM
        QueryInfoCube = isVar.INFOCUBE
        ReferenceAction = isVar.REFERENCE_ACTION

        ReferenceUID = isVar.REFERENCE_UID

        ' ParameterSelection takes the raw VPARSEL, so for the "Q" case above it also holds "Q".
        ParameterSelection.AbapValue = isVar.VPARSEL
        OffsetStart.AbapValue = isVar.FOFFSET
        OffsetLength.AbapValue = isVar.FLENGTH
        TextLength.AbapValue = isVar.TLENGTH
        ' Dimension sign, currency, unit and their factors are read only for type "4" variables.
        If VariableType.Value = "4" Then

            'Special handling for formula variables
            DimensionSign.AbapValue = isVar.MWKZ
            CurrencyKey.Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isVar.WAERS, QDmMetaBase.MetaCurrency)
            UnitKey.Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isVar.MEEHT, QDmMetaBase.MetaUnit)
            CurrencyFactor = QDgEnum.ToInteger(isVar.WHFAC)
            UnitFactor = QDgEnum.ToInteger(isVar.MEFAC)

        End If

        IsContextFree.AbapValue = isVar.CONTEXT_FREE
        EvaluateAsBoolean.AbapValue = isVar.AS_BOOLEAN
        PersonalizeFrom.AbapValue = isVar.PERSON
        DynamicChange = QDgEnum.ToBoolean(isVar.DYNCHANGE)

        'For version < 100 LOW is filled instead of SIGN, OPT, LowHigh

        If VersionLoaded < 100 Then

            ' Only when LOW is filled and no ranges were built is the selection line filled from
            ' the old-style columns.
            If isVar.LOW <> "" AndAlso vSelectionLine.Ranges.Count = 0 Then
                'If range is defined, the selection lines are read from the ranges.Low values otherwise
                'an old selection line is created by using LOW fields.
                vSelectionLine.FromTable(isVar, iElements)
            End If

        End If

        ' LOW doubles as the standard value text for types "3" and "4", and for type "1" with
        ' parameter selection "T"; ToTable applies the same rule when writing.
        Select Case mVariableType.Value
            Case "3", "4"
                mStandardValueText.AbapValue = isVar.LOW
            Case "1"
                If ParameterSelection.Value = "T" Then
                    mStandardValueText.AbapValue = isVar.LOW
                End If
        End Select

        UseStartView.AbapValue = isVar.USE_STARTVIEW

    End Sub 'FromTable


    Protected Overrides Function SavePreProcess() As Boolean

        ' Only a new variable inside a query gets the authority check; otherwise, and when there
        ' is no parent query, saving may proceed.
        Dim vResult As Boolean = True
        'check autorization for create a variable
        If IsNew Then
            Dim vException As RfcException = Nothing
            Dim vServerReturnCode As Integer
            Dim vQuery As QDbQuery = Parent(QDeElementType.Query)

            If Not vQuery Is Nothing Then

                Try
                    ' Checks against the query's info provider and this variable's name with
                    ' action "01"; a thrown RfcException is converted to the call-error code.
                    CommunicationFactory.RZX0.rszxComponentAuthtyCheck(vQuery.InfoProvider.Name.Value, Name.Value, "", "", QDgEnum.ToAbap(ElementType), "01", vServerReturnCode)
                Catch vException
                    vServerReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
                End Try
                If Not QDbMessageManager.GetServerError(vServerReturnCode, vException, QueryTableName.Variable, "") Then
                    'set ready to save false
                    vResult = False
                End If

            End If

        End If

        Return vResult

    End Function 'SavePreProcess


    Protected Overrides Function ToTable(ByVal isSelect As Communication.RZX0.RSZ_X_SELECT, ByVal iToTableInfo As QDbCopyInfo, ByVal iSelectionLine As QDbSelectionLine) As Boolean

        ' Only types "1", "2" and "5" write selection rows; other types report False and write
        ' nothing.
        Select Case VariableType.Value
            Case "1", "2", "5"
                Return MyBase.ToTable(isSelect, iToTableInfo, iSelectionLine)
            Case Else
                Return False
        End Select

    End Function 'ToTable


    Protected Overrides Function ToTable(ByVal itRange As Communication.RZX0.RSZ_X_RANGETable, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' The same type filter as the selection overload, applied to the range table.
        Select Case VariableType.Value
            Case "1", "2", "5"
                Return MyBase.ToTable(itRange, iToTableInfo)
            Case Else
                Return False
        End Select

    End Function 'ToTable


    Protected Overrides Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' After the base fills the property row, these six columns are always blanked for
        ' variables.
        MyBase.ToTable(isEltProp, iToTableInfo)

        isEltProp.HS_OBJ = ""
        isEltProp.HS_DIR = ""
        isEltProp.HS_TYP = ""
        isEltProp.S_OBJ = ""
        isEltProp.S_DIR = ""
        isEltProp.S_TYP = ""

        Return True

    End Function 'ToTable


    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        Dim vReturn As Boolean = MyBase.ToTable(iSource, isEltXRef, iToTableInfo)

        ' For a query source, LAYTP is QueryVariable when the query's Using list contains this
        ' variable, otherwise Variable. Any non-query source gets Nil.
        If TypeOf (iSource) Is QDbQuery Then
            'still need to check elements using assigned to properties.
            If iSource.Using.Contains(Me) Then
                isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.QueryVariable)
            Else
                'now only use, properties use is for later!!!!
                isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Variable)
            End If
        Else
            isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Nil)
        End If

        Return vReturn

    End Function


    Protected Overrides Function ToTable(ByVal itSelect As Communication.RZX0.RSZ_X_SELECTTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' Outside the beta capability the function ends without Return, so it yields the Boolean
        ' default False and writes nothing.
        If QDgCapabilities.IsApolloBeta Then
            Return MyBase.ToTable(itSelect, iToTableInfo)
        End If

    End Function 'ToTable


    Protected Overrides Function ToTable(ByVal isVar As Communication.RZX0.RSZ_X_VAR, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' Stays True unless the selection line's own ToTable reports False.
        Dim vReturn As Boolean = True

        isVar.VNAM = Name.AbapValue
        isVar.TSTPNM = LastChanged.Name
        isVar.PERSON = PersonalizeFrom.AbapValue
        isVar.VARTYP = VariableType.AbapValue
        isVar.VPROCTP = ProcessingType.AbapValue
        isVar.VPARSEL = ParameterSelection.AbapValue
        ' Falls back to the actual characteristic's name when no reference characteristic is set.
        isVar.IOBJNM = CharacteristicReference.Value
        If isVar.IOBJNM = "" Then
            isVar.IOBJNM = Characteristic.Name.Value
        End If

        ' For processing type "1", VARINPUT is written as ABAP false whatever VarInput holds.
        If ProcessingType.Value = "1" Then
            'Always handled as Input enabled
            isVar.VARINPUT = QDgEnum.ToAbap(False)
        Else
            isVar.VARINPUT = VarInput.AbapValue
        End If
        isVar.ENTRYTP = EntryType.AbapValue
        isVar.FLAGLH = ReplaceInterval.AbapValue
        isVar.FLAGR = ReplaceWith.Value
        isVar.FOFFSET = OffsetStart.AbapValue(4)
        isVar.FLENGTH = OffsetLength.AbapValue(4)
        isVar.TLENGTH = TextLength.AbapValue(4)
        isVar.MWKZ = DimensionSign.AbapValue
        isVar.CONTEXT_FREE = IsContextFree.AbapValue
        ' Currency and unit keys are converted through the copy info, while the factors are
        ' written with a width argument of 10.
        isVar.WAERS = QDgGlobal.GetValue(CurrencyKey.Value, iToTableInfo)
        isVar.MEEHT = QDgGlobal.GetValue(UnitKey.Value, iToTableInfo)
        isVar.WHFAC = QDgEnum.ToAbap(CurrencyFactor, 10)
        isVar.MEFAC = QDgEnum.ToAbap(UnitFactor, 10)
        isVar.ATTRINM = ReplaceSourceAttribute.Value
        isVar.COMPID = QueryCompId
        isVar.QUERYNM = QueryGenUniId
        isVar.INFOCUBE = QueryInfoCube

        isVar.REFERENCE_ACTION = ReferenceAction
        isVar.REFERENCE_UID = ReferenceUID

        isVar.DYNCHANGE = QDgEnum.ToAbap(DynamicChange)

        isVar.AS_BOOLEAN = EvaluateAsBoolean.AbapValue

        ' Only the first space selection line is written; with none, the seven selection columns
        ' are emptied.
        Dim vSelectionLines As QDcSelectionLine = SelectionLinesSpace
        If vSelectionLines.Count > 0 Then
            Dim vSelectionLine As QDbSelectionLine = vSelectionLines(0)
            vReturn = vSelectionLine.ToTable(isVar, iToTableInfo)
        Else
            isVar.SIGN = ""
            isVar.OPT = ""
            isVar.LOW = ""
            isVar.HIGH = ""
            isVar.HIENM = ""
            isVar.VERSION = ""
            isVar.DATETO = ""
        End If

        ' Runs after the selection line, so for types "3" and "4", and for type "1" with "T", LOW
        ' holds the standard value text instead of the line's value.
        Select Case VariableType.Value
            Case "3", "4"
                isVar.LOW = mStandardValueText.Value
            Case "1"
                If ParameterSelection.Value = "T" Then
                    isVar.LOW = mStandardValueText.Value
                End If
        End Select

        isVar.USE_STARTVIEW = QDgEnum.ToAbap(UseStartView.Value)

        Return vReturn

    End Function 'ToTable


    Protected Overrides Function ToTable(ByVal isCompIc As Communication.RZX0.RSZ_X_COMPIC, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' Variables never write a COMPIC row.
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Find a variable in a given text at a given position
    ''' </summary>
    ''' <param name="iString">Text. For example a formula text</param>
    ''' <param name="iPosition">The position where the variable is. For example cursor position</param>
    ''' <param name="eVariable">The found variable object or null/nothing</param>
    ''' <param name="eStart">Start of variable in text</param>
    ''' <param name="eLength">Length of variable name in text</param>
    ''' <returns>True/False, true is a variable is found</returns>
    ''' <remarks>If the iPosition matches a start or end of variable then the eVariable is returned.</remarks>
    Public Shared Function Parse(ByVal iString As String, ByVal iPosition As Integer, ByRef eVariable As QDbVariable, _
    ByRef eStart As Integer, ByRef eLength As Integer) As Boolean

        ' Each match covers positions Index up to Index+Length-1. In "A+&V1&", position 2 through
        ' 5 hit "&V1&", but position 6 does not. When no match contains the position, the ByRef
        ' outputs keep the caller's values and the result reflects the eVariable passed in.
        Dim vMatches As MatchCollection = msVariableRegEx.Matches(iString)

        For Each vMatch As Match In vMatches

            If vMatch.Index <= iPosition AndAlso vMatch.Index + vMatch.Length > iPosition Then
                ' Looks the name up with no type filter, so any variable type is found and
                ' registered in the pool.
                eVariable = QDbVariable.GetVariableFromName(vMatch.Value)
                eStart = vMatch.Index
                eLength = vMatch.Length
                Exit For
            End If

        Next

        Return Not eVariable Is Nothing

    End Function 'Parse

    ''' <summary>
    ''' Find all variable in a given text
    ''' </summary>
    ''' <param name="iString">Text. For example a formula text</param>
    ''' <returns>A collection of variable objects, never null/nothing</returns>
    ''' <remarks>Parse does not validate the parameter selection, processing type...</remarks>
    Public Shared Function Parse(ByVal iString As String, Optional ByVal iVariableType As String = "0") As QDcVariable

        ' Each token is resolved with the given type filter; unknown names and type mismatches are
        ' skipped.
        Dim vMatches As MatchCollection = msVariableRegEx.Matches(iString)
        Dim vVariable As QDbVariable

        ' The shared collection is created on first use and reused afterwards.
        If msParsedVariables Is Nothing Then
            msParsedVariables = New QDcVariable(QDgGlobal.DisplayClassAndMethod & "- parsed text variables")
        End If
        msParsedVariables.Clear()

        For Each vMatch As Match In vMatches

            vVariable = GetVariableFromName(vMatch.Value, iVariableType)
            If Not vVariable Is Nothing Then
                ' Adds each resolved variable to the shared collection; the same object is what
                ' every caller gets back.
                msParsedVariables.Add(vVariable, True)
            End If

        Next

        Return msParsedVariables

    End Function 'Parse


    ''' <summary>
    ''' Checks the variable for incorrect selection
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckParameterSelection() As Boolean
        ' Stays False when there is no space selection line or the parameter selection is none of
        ' the codes handled below.
        Dim vReturn As Boolean

        'Check number of selection line. count must be equal or less then one
        'options, you can not pick anything but EQ but variables must all be changed when query is executed if not exists in views.
        'exeption between ap and ap only
        Dim vRange As QDbRange = Nothing
        Dim vNumberOfRanges As Integer
        Dim vSelectionLines As QDcRange = Nothing

        If SelectionLinesSpace.Count > 0 Then
            vSelectionLines = SelectionLinesSpace.Item(0).Ranges
            vNumberOfRanges = vSelectionLines.Count
            Select Case ParameterSelection.ValueResolved()
                ' A single range is accepted only as a hierarchy node or a value without High. For
                ' example, one range 1 to 5 that is not a hierarchy fails, and two ranges always
                ' fail.
                Case "P" 'Single multiple ap Ep P 
                    If vNumberOfRanges > 0 Then
                        vRange = vSelectionLines(0)
                        vReturn = vNumberOfRanges = 1 AndAlso _
                            (vRange.Hierarchy.IsHierarchy OrElse vRange.High Is Nothing)
                    Else
                        vReturn = True
                    End If
                Case "M" 'multiple
                    vReturn = True
                    ' Every range must be a single value or a hierarchy node; the first interval
                    ' ends the check as False.
                    For Each vRange In vSelectionLines
                        If vRange.High Is Nothing Then
                            'OK
                        ElseIf vRange.Hierarchy.IsHierarchy Then
                            'OK
                        Else
                            vReturn = False
                            Exit For
                        End If
                    Next
                Case "I" 'Single ap Ep
                    vReturn = vNumberOfRanges <= 1
                Case "S" 'Single
                    vReturn = True
                ' "Q" and "T" accept only an empty selection line.
                Case "Q"
                    vReturn = vNumberOfRanges = 0
                Case "T"
                    vReturn = vNumberOfRanges = 0
            End Select
        End If

        Return vReturn

    End Function 'CheckParameterSelection


    ''' <summary>
    ''' Checks the variable for incorrect selection
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckReplacementPath() As Boolean
        Dim vReturn As Boolean = True

        ' Only processing type "1" is restricted; all other processing types pass.
        If ProcessingType.Value = "1" Then
            'Allow every thing for no input eanbled variables, values will be controlled in processes
            If VariableType.Value = "1" AndAlso ReplaceObject.Value = "Q" Then
                'The only that must be checked is the queryproperty
                vReturn = Not (QueryCompId = "")
            End If

            ' Checked after the "Q" rule, so for replace object "V" only a non-empty ReferenceUID
            ' decides.
            If ReplaceObject.Value = "V" Then
                vReturn = Not (ReferenceUID = "")
            End If

        End If

        Return vReturn

    End Function 'CheckReplacementPath

    ''' <summary>
    ''' Looks up the referenced variable only in the element pool, never on the server. cSourceName
    ''' is set as soon as the reference is found, even when a later rule fails.
    ''' </summary>
    Public Function CheckReplacementByVariable(ByRef cSourceName As String) As Boolean

        Dim vElement As QDbElement
        Dim vResult As Boolean = True
        vElement = Nothing
        Dim vVariable As QDbVariable = Nothing

        If ProcessingType.Value = "1" Then
            If ReplaceObject.Value = "V" Then
                vElement = QDgGlobal.Elements(ReferenceUID)
                If vElement Is Nothing OrElse Not TypeOf (vElement) Is QDbVariable Then
                    vResult = False
                Else
                    vVariable = vElement
                    cSourceName = vVariable.Name.Value
                    ' The referenced variable must be of type "1" or "4", input enabled, and use
                    ' parameter selection "P" or "I".
                    If vVariable.VariableType.Value <> "1" AndAlso vVariable.VariableType.Value <> "4" Then
                        vResult = False
                    ElseIf Not vVariable.VarInput.Value Then 'Test manual input enablement
                        vResult = False
                    ElseIf vVariable.ParameterSelection.Value <> "P" AndAlso vVariable.ParameterSelection.Value <> "I" Then
                        vResult = False
                    End If
                End If
            End If
        End If

        Return vResult

    End Function 'CheckReplacementByVariable


    ''' <summary>
    ''' Checks the variable for incorrect selection
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckReferenceCharacteristic() As Boolean

        'check type against characteristic 
        Dim vReturn As Boolean = True
        Dim cVarCharacteristic As QDmCharacteristic = QDmMetaBase.MetaCharacteristic
        ' An empty or unknown reference characteristic fails the check for every type.
        Dim vCharacteristic As QDbCharacteristic = QDgGlobal.InfoObjects(CharacteristicReference.ValueResolved)

        If vCharacteristic Is Nothing Then
            vReturn = False
        Else
            Select Case VariableType.Value 'must be the right formula
                Case "1"
                    ' A new variable must reference its original characteristic or that
                    ' characteristic's base. An existing one may reference any characteristic that
                    ' is neither formula nor text. OriginalCharacteristic is read here, so new
                    ' variables are expected to come from the characteristic constructor.
                    If IsNew Then
                        vReturn = (vCharacteristic.Name.Value = OriginalCharacteristic.Name.Value OrElse vCharacteristic.Name.Value = OriginalCharacteristic.BaseCharacteristic.Name.Value)
                    Else
                        vReturn = Not (TypeOf (vCharacteristic) Is QDmFormula OrElse TypeOf (vCharacteristic) Is QDmText)
                    End If
                Case "4"
                    ' Formula variables need a formula characteristic for processing "5", "3" and
                    ' "4", and a non-formula one for "1"; processing "6" and any other code pass.
                    Select Case ProcessingType.Value

                        Case "5"
                            vReturn = TypeOf (vCharacteristic) Is QDmFormula

                        Case "1"
                            'Characteristic could be text... allways allow text
                            vReturn = Not TypeOf (vCharacteristic) Is QDmFormula

                        Case "3"
                            vReturn = TypeOf (vCharacteristic) Is QDmFormula

                        Case "4"
                            vReturn = TypeOf (vCharacteristic) Is QDmFormula

                        Case "6"

                    End Select
                Case "3" 'must be text
                    ' Text variables follow the same pattern with text characteristics in place of
                    ' formula ones.
                    Select Case ProcessingType.Value
                        Case "5"
                            vReturn = TypeOf (vCharacteristic) Is QDmText

                        Case "1"
                            vReturn = Not TypeOf (vCharacteristic) Is QDmText

                        Case "3"
                            vReturn = TypeOf (vCharacteristic) Is QDmText

                        Case "4"
                            vReturn = TypeOf (vCharacteristic) Is QDmText

                        Case "6"

                    End Select
                Case "5"
                    If IsNew Then
                        vReturn = (vCharacteristic.Name.Value = OriginalCharacteristic.Name.Value OrElse vCharacteristic.Name.Value = OriginalCharacteristic.BaseCharacteristic.Name.Value)
                    Else
                        vReturn = Not (TypeOf (vCharacteristic) Is QDmFormula OrElse TypeOf (vCharacteristic) Is QDmText)
                    End If
                Case "2"
                    If IsNew Then
                        vReturn = (vCharacteristic.Name.Value = OriginalCharacteristic.Name.Value OrElse vCharacteristic.Name.Value = OriginalCharacteristic.BaseCharacteristic.Name.Value)
                    Else
                        vReturn = Not (TypeOf (vCharacteristic) Is QDmFormula OrElse TypeOf (vCharacteristic) Is QDmText)
                    End If
            End Select
        End If

        Return vReturn

    End Function 'CheckReferenceCharacteristic


    ''' <summary>
    ''' Checks the variable for incorrect selection
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckAttributeValue() As Boolean

        'check type against characteristic 
        Dim vReturn As Boolean = True
        Dim cReplaceAttributeMetaName As QDmReplaceAttribute = QDmMetaBase.MetaReplaceAttribute
        Dim vCharacteristic As QDbCharacteristic = Nothing
        Dim vSourceVariable As QDbVariable = Nothing

        ' Only processing type "1" with ReplaceWith "4" or "6" is checked, and only when the
        ' source characteristic is already deserialized; every other case passes.
        If ProcessingType.Value = "1" Then
            ' "I" and "Q" take the characteristic from the reference, while "V" takes it from the
            ' source variable named in ReplaceSourceText, which may be loaded from the server.
            If ReplaceObject.Value = "I" OrElse ReplaceObject.Value = "Q" Then
                vCharacteristic = QDgGlobal.InfoObjects(CharacteristicReference.Value)
            ElseIf ReplaceObject.Value = "V" AndAlso ReplaceSourceText.Value <> "" Then
                vSourceVariable = GetVariableFromName(ReplaceSourceText.Value)
                If Not vSourceVariable Is Nothing Then
                    vCharacteristic = vSourceVariable.Characteristic
                End If
            End If
            If Not vCharacteristic Is Nothing Then
                If ReplaceWith.Value = "4" OrElse ReplaceWith.Value = "6" Then
                    'Test attribute value
                    If vCharacteristic.IsDeSerialized Then
                        ' Uses the one shared meta object, so each call replaces its
                        ' characteristic and reloads its values before the membership test.
                        cReplaceAttributeMetaName.Characteristic = vCharacteristic
                        cReplaceAttributeMetaName.GetValues(False)
                        'Note: after user has been changing variables attribute values are gone!!
                        'Stop execution if Variable value is not available 
                        vReturn = cReplaceAttributeMetaName.Values.Contains(ReplaceSourceAttribute.Value)
                    End If
                End If
            End If
        End If

        Return vReturn

    End Function 'CheckAttributeValue

    ''' <summary>
    ''' Tests if the input field have values allowed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckInputFieldLength() As Boolean
        Dim vReturn As Boolean = True

        ' Only text variables are checked. TextLength must parse as an integer and, when input is
        ' enabled, lie from 1 to 60, so 0 and 61 both fail.
        If VariableType.Value = "3" Then
            vReturn = QDpInteger.IsInteger(TextLength.AbapValue)
            If vReturn AndAlso VarInput.Value Then 'Test manual input enablement
                vReturn = (TextLength.Value > 0 AndAlso TextLength.Value <= 60)
            End If
        End If

        Return vReturn

    End Function 'CheckInputFieldLength

    ''' <summary>
    ''' Checks a variable object for illigal values. Use CheckElement to check all combination of errors for different types.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsError() As Boolean
        Get
            Dim vReturn As Boolean = False

            ' Runs the checks in this order and stops at the first failure; CheckAttributeValue
            ' and CheckCharacteristicRestrictions are not part of it.
            vReturn = Not CheckParameterSelection()

            If Not vReturn Then vReturn = Not CheckReplacementPath()

            If Not vReturn Then vReturn = Not CheckReferenceCharacteristic()

            'don't check attribute value for editor
            If Not vReturn Then vReturn = Not CheckInputFieldLength()

            If Not vReturn Then vReturn = Not CheckOffsetStart() 'errors occured while positon is beyond max offset for the variable in Query Designer

            If Not vReturn Then vReturn = Not CheckOffsetLength()

            If Not vReturn Then vReturn = Not CheckDefaultValueText()

            Return vReturn
        End Get
    End Property


    Public Function CheckOffsetStart() As Boolean

        Dim vResult As Boolean = True

        ' For text variables the offset passes when left at its default or when it parses as an
        ' integer.
        If VariableType.Value = "3" Then
            vResult = OffsetStart.IsDefault OrElse QDpInteger.IsInteger(OffsetStart.AbapValue)
        End If

        Return vResult

    End Function

    Public Function CheckOffsetLength() As Boolean
        Dim vResult As Boolean = True

        ' Same rule as CheckOffsetStart, applied to the offset length.
        If VariableType.Value = "3" Then
            vResult = OffsetLength.IsDefault OrElse QDpInteger.IsInteger(OffsetLength.AbapValue)
        End If
        Return vResult

    End Function

    Public Function CheckDefaultValueText() As Boolean
        Dim vResult As Boolean = True

        ' Only for text variables with a valid length and a non-empty standard text. For example,
        ' TextLength 10 with an 11-character text fails.
        If VariableType.Value = "3" AndAlso CheckInputFieldLength() AndAlso Not StandardValueText.Value Is Nothing AndAlso _
            StandardValueText.Value <> "" Then
            vResult = TextLength.Value >= StandardValueText.Value.Length
        End If

        Return vResult

    End Function

    ''' <summary>
    ''' Checks the variable for incorrect selection
    ''' </summary>
    ''' <param name="iDrilldown">Returns the object that depends on a missing characteristic.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckCharacteristicRestrictions(ByRef iDrilldown As QDbDrilldown) As Boolean

        Dim vResult As Boolean = True
        Dim vElement As QDbElement = Nothing
        Dim vDrilldown As QDbDrilldown = Nothing
        Dim vCharacteristic As QDbCharacteristic = Nothing
        Dim vCharacteristicUsedInRestriction As New ArrayList
        Dim vSelectionLine As QDbSelectionLine = Nothing
        Dim vRange As QDbRange = Nothing

        ' Only types "1" and "2" are checked, across every drilldown that uses this variable, in
        ' both space and state selection lines.
        If VariableType.Value = "1" OrElse VariableType.Value = "2" Then

            For Each vElement In WhereUsed
                If TypeOf (vElement) Is QDbDrilldown Then
                    vDrilldown = vElement

                    For Each vSelectionLine In vDrilldown.SelectionLinesSpace
                        ' One list is shared across all drilldowns and lines, so every range whose
                        ' Low is this variable must have the same characteristic as the first one
                        ' met.
                        vResult = CheckCharacteristicRestrictions(vSelectionLine, vCharacteristicUsedInRestriction)

                        If Not vResult Then Exit For
                    Next
                    If Not vResult Then Exit For
                    For Each vSelectionLine In vDrilldown.SelectionLinesState
                        vResult = CheckCharacteristicRestrictions(vSelectionLine, vCharacteristicUsedInRestriction)
                        If Not vResult Then Exit For
                    Next
                    If Not vResult Then Exit For
                End If
            Next
        End If

        ' iDrilldown is set only on failure, to the drilldown being scanned; on success it keeps
        ' the caller's value.
        If Not vResult Then
            iDrilldown = vDrilldown
        End If

        Return vResult

    End Function 'CheckCharacteristicRestrictions

    ''' <summary>
    ''' Only to be used from one of the overload of this method itself. And the overoad with a drilldown.
    ''' </summary>
    ''' <param name="iSelectionLine"></param>
    ''' <param name="iCharacteristics"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckCharacteristicRestrictions(ByVal iSelectionLine As QDbSelectionLine, _
            ByVal iCharacteristics As ArrayList) As Boolean

        Dim vResult As Boolean = True
        Dim vRange As QDbRange = Nothing

        ' Ranges not pointing to this variable are skipped. The first matching range records its
        ' characteristic, and any later one with a different characteristic stops the scan with
        ' False.
        For Each vRange In iSelectionLine.Ranges
            If Not vRange.Low Is Me Then

            ElseIf iCharacteristics.Count = 0 Then
                iCharacteristics.Add(vRange.Characteristic)
            ElseIf Not iCharacteristics.Contains(vRange.Characteristic) Then
                vResult = False
                Exit For
            End If

        Next

        Return vResult

    End Function 'CheckCharacteristicRestrictions


    'Optimization
    Public Function CheckPersonalizationVariableExists() As Boolean
        ' Returns the stored flag without any server check.
        Return ExistPersonalizationVariable
    End Function


#Region " Undo / Redo "

    Public Overrides Sub ToUndo(ByRef cUndoBuffer As QDbUndoRedoBuffer, _
        Optional ByVal iCommandContext As QDbCommandContext = Nothing)

        ' Base state is captured first, then the flag is added or overwritten under its own key.
        Call MyBase.ToUndo(cUndoBuffer, iCommandContext)

        'Optimization
        If cUndoBuffer.SerializedContent.ContainsKey("ExistPersonalizationVariable") = False Then
            cUndoBuffer.SerializedContent.Add("ExistPersonalizationVariable", mExistPersonalizationVariable)
        Else
            cUndoBuffer.SerializedContent("ExistPersonalizationVariable") = mExistPersonalizationVariable
        End If
    End Sub 'ToUndo

    Public Overrides Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, _
        ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean

        ' The current flag goes into the redo buffer before the undo value replaces it. Reversing
        ' these steps would store the restored value for redo.
        Dim vReturn As Boolean = MyBase.Undo(cUndoBuffer, cRedoBuffer)

        'Optimization
        If cRedoBuffer.SerializedContent.ContainsKey("ExistPersonalizationVariable") = False Then
            cRedoBuffer.SerializedContent.Add("ExistPersonalizationVariable", mExistPersonalizationVariable)
        Else
            cRedoBuffer.SerializedContent("ExistPersonalizationVariable") = mExistPersonalizationVariable
        End If

        mExistPersonalizationVariable = CType(cUndoBuffer.SerializedContent("ExistPersonalizationVariable"), Boolean)

        Return vReturn

    End Function 'Undo

#End Region

    Protected Overrides Function ElementsToSave() As QDcElement

        ' Adds elements that must be saved together with this variable to the base list.
        Dim vReturn As QDcElement = MyBase.ElementsToSave()
        Dim vElement As QDbElement = Nothing

        ' For processing type "1" with replace object "V", the referenced variable is saved along
        ' with this one when it is in the pool.
        If ProcessingType.Value = "1" AndAlso ReplaceObject.Value = "V" Then
            vElement = QDgGlobal.Elements(ReferenceUID)
            If TypeOf (vElement) Is QDbVariable Then
                vReturn.Add(vElement, True)
            End If
        End If

        ' The first pool variable whose name equals PersonalizeFrom is saved along with this one.
        If Not PersonalizeFrom.Value = "" Then
            'find the variable
            For Each vElement In QDgGlobal.Elements
                If TypeOf (vElement) Is QDbVariable Then
                    If vElement.Name.Value = PersonalizeFrom.Value Then
                        vReturn.Add(vElement, True)
                        Exit For
                    End If
                End If
            Next
        End If

        Return vReturn

    End Function

#End Region

    Protected Overrides ReadOnly Property ReusableAllowed() As Boolean
        Get
            ' Variables always permit reuse.
            Return True
        End Get
    End Property

    Private Function CallLateAllowed(ByVal iAggregation As QDeAggregationType) As Boolean Implements IQDCallLate.CallLateAllowed

        ' Allowed for every aggregation type.
        Return True

    End Function 'CallLateAllowed

End Class 'QDbVariable
