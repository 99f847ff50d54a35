' Models a query variable as a drilldown element whose settings live in typed property objects
' created as fields, some of which take earlier ones as constructor arguments. Variables are found
' by name or uid in the global element cache, and QDbElement.Load is the fallback when the cache
' has no match; the two Parse methods find &NAME& tokens in text and resolve them the same way.
' FromTable fills the properties and public fields from an RSZ_X_VAR record, and the RSZ_X_VAR
' ToTable writes the same fields back, with VersionToSave deciding the save version. Display,
' context menu and command hooks adapt the base behaviour, and IsError runs three of the Check
' functions in order.
Option Strict On

Imports System.Text.RegularExpressions

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports SAP.Connector

#Region "QDbVariable"

''' <summary>
''' Besides the query-designer element behaviour it implements IQDValueType and ISelVariable,
''' mapping its own property values onto the selector interface's enums in the ISelVariable region.
''' </summary>
Friend Class QDbVariable
    Inherits QDbDrilldown
    Implements IQDValueType, dramevel.bi.et.selector.api.ISelVariable

#Region "Non-Db"

#Region "Regular Expressions"

    ''' <summary>
    ''' Matches a token of 1 to 30 upper-case letters, digits or underscores between two ampersands.
    ''' The pattern is case-sensitive, so "&amp;Zyear&amp;" is not found. In "Sum &amp;ZV1&amp; x"
    ''' the match has Index 4 and Length 5.
    ''' </summary>
    Private Shared ReadOnly msVariableRegEx As New Regex("&[_A-Z0-9]{1,30}&")

#End Region ' Regular Expressions

#Region "GetVariable"

    ''' <summary>
    ''' Strips every leading and trailing '&amp;' from the name, then does a linear search of
    ''' QDgGlobal.Elements for a variable with exactly that name, and calls QDbElement.Load only if
    ''' nothing matched. iType "0" means any type. Any other iType rejects a found variable whose
    ''' resolved VariableType differs, returning Nothing even though the variable exists. Example:
    ''' "&amp;ZV1&amp;" with iType "4" looks up "ZV1" and returns it only if its type resolves to
    ''' "4".
    ''' </summary>
    Public Shared Function GetVariableFromName(ByVal iName As String, Optional ByVal iType As String = "0") As QDbVariable
        Dim lElement As QDbElement
        Dim lName As String
        Dim lVariable As QDbVariable = Nothing

        lName = iName.Trim("&"c)

        For Each lElement In QDgGlobal.Elements
            If TypeOf lElement Is QDbVariable AndAlso lElement.Name.Value = lName Then
                lVariable = CType(lElement, QDbVariable)
                Exit For
            End If
        Next

        If lVariable Is Nothing Then
            lVariable = CType(QDbElement.Load(QDeElementType.Variable, lName, "", ""), QDbVariable)
        End If

        If lVariable Is Nothing = False AndAlso lVariable.VariableType.ValueResolved() <> iType AndAlso iType <> "0" Then
            lVariable = Nothing
        End If

        Return lVariable
    End Function

    ''' <summary>
    ''' Same lookup as GetVariableFromName, but it goes directly to the cache entry for iUid instead
    ''' of scanning. A cached element of another type is treated as absent, so Load is then tried by
    ''' uid.
    ''' </summary>
    Public Shared Function GetVariableFromUid(ByVal iUid As String, Optional ByVal iType As String = "0") As QDbVariable
        Dim lElement As QDbElement = QDgGlobal.Elements.Item(iUid)
        Dim lVariable As QDbVariable = Nothing

        If TypeOf lElement Is QDbVariable Then
            lVariable = CType(lElement, QDbVariable)
        End If

        If lVariable Is Nothing Then
            lVariable = CType(QDbElement.Load(QDeElementType.Variable, "", iUid, ""), QDbVariable)
        End If

        If lVariable Is Nothing = False AndAlso lVariable.VariableType.ValueResolved() <> iType AndAlso iType <> "0" Then
            lVariable = Nothing
        End If

        Return lVariable
    End Function

#End Region ' GetVariable

#Region "Empty"

    ''' <summary>
    ''' Shared placeholder instance returned by EmptyInstance. The shared field initializer runs
    ''' before the body of the shared constructor, so Empty already exists when its text is set
    ''' below.
    ''' </summary>
    Public Shared ReadOnly Empty As New QDbVariable

    ''' <summary>
    ''' Building Empty runs the normal instance constructor and therefore Init, so the placeholder
    ''' carries the same defaults as any new variable. Only its text differs, taken from the text
    ''' pool with a fallback caption.
    ''' </summary>
    Shared Sub New()
        CType(Empty, QDbSelection).Text.Value = QDgGlobal.TextPool("ZZV", "<New variable>")
    End Sub

    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

#End Region ' Empty

#Region "LowHighFlag"

    ' Parent: QDbSelectionLine.LowHighFlag
    Public Overrides ReadOnly Property LowHighFlag() As QDeLowHighFlag
        Get
            ' A variable always counts as a Variable entry in a selection line, whatever its type
            ' or content.
            Return QDeLowHighFlag.Variable
        End Get
    End Property

#End Region ' LowHighFlag

#Region "Properties"

    ''' <summary>
    ''' Field initializers run top to bottom before each constructor body. mProcessingType must stay
    ''' above mParameterSelection, mDimensionSign and mReplaceObject, which receive it as a
    ''' constructor argument; otherwise they would be handed Nothing.
    ''' </summary>
    Private mVariableType As New QDpVariableType(Me)
    Public ReadOnly Property VariableType() As QDpVariableType
        Get
            Return Me.mVariableType
        End Get
    End Property

    Private mProcessingType As New QDpProcessingType(Me)
    Public ReadOnly Property ProcessingType() As QDpProcessingType
        Get
            Return Me.mProcessingType
        End Get
    End Property

    Private mParameterSelection As New QDpParameterSelection(Me, mProcessingType)
    Public ReadOnly Property ParameterSelection() As QDpParameterSelection
        Get
            Return Me.mParameterSelection
        End Get
    End Property

    Private mVarInput As New QDpBoolean(Me, "VarInput")
    Public ReadOnly Property VarInput() As QDpBoolean
        Get
            Return Me.mVarInput
        End Get
    End Property

    ''' <summary>
    ''' Constant default that the property framework can compare VarInput against. Init sets
    ''' VarInput to the same value.
    ''' </summary>
    Public ReadOnly Property VarInputDefault() As Boolean
        Get
            Return True
        End Get
    End Property

    Private mEntryType As New QDpEntryType(Me)
    Public ReadOnly Property EntryType() As QDpEntryType
        Get
            Return Me.mEntryType
        End Get
    End Property

    ''' <summary>
    ''' Returns mReplaceInterval, which is declared further down. That is fine because all field
    ''' initializers have run before any caller can reach this property.
    ''' </summary>
    Public ReadOnly Property ReplaceInterval() As QDpReplaceInterval
        Get
            Return Me.mReplaceInterval
        End Get
    End Property

    Private mOffsetStart As New QDpInteger(Me, "OffsetStart")
    Public ReadOnly Property OffsetStart() As QDpInteger
        Get
            Return Me.mOffsetStart
        End Get
    End Property

    Private mOffsetLength As New QDpInteger(Me, "OffsetLength")
    Public ReadOnly Property OffsetLength() As QDpInteger
        Get
            Return Me.mOffsetLength
        End Get
    End Property

    Private mTextLength As New QDpInteger(Me, "TextLength")
    Public ReadOnly Property TextLength() As QDpInteger
        Get
            Return Me.mTextLength
        End Get
    End Property

    ''' <summary>
    ''' Receives mProcessingType, so it must stay declared after it.
    ''' </summary>
    Private mDimensionSign As New QDpDimensionSign(Me, mProcessingType)
    Public ReadOnly Property DimensionSign() As QDpDimensionSign
        Get
            Return Me.mDimensionSign
        End Get
    End Property

    Private mCurrencyKey As New QDpNamedObject(Me, "CurrencyKey")
    Public ReadOnly Property CurrencyKey() As QDpNamedObject
        Get
            Return Me.mCurrencyKey
        End Get
    End Property

    Private mUnitKey As New QDpNamedObject(Me, "UnitKey")
    Public ReadOnly Property UnitKey() As QDpNamedObject
        Get
            Return Me.mUnitKey
        End Get
    End Property

    ''' <summary>
    ''' The member name keeps its spelling as it stands. The persisted property key is
    ''' "EvaluateAsBoolean", and it is read and written through AS_BOOLEAN.
    ''' </summary>
    Private mEveluateAsBoolean As New QDpBoolean(Me, "EvaluateAsBoolean")
    Public ReadOnly Property EveluateAsBoolean() As QDpBoolean
        Get
            Return Me.mEveluateAsBoolean
        End Get
    End Property

    Private mPersonalizeFrom As New QDpString(Me, "PersonalizeFrom")
    Public ReadOnly Property PersonalizeFrom() As QDpString
        Get
            Return Me.mPersonalizeFrom
        End Get
    End Property

    Private mIsContextFree As New QDpBoolean(Me, "IsContextFree")
    Public ReadOnly Property IsContextFree() As QDpBoolean
        Get
            Return Me.mIsContextFree
        End Get
    End Property

    ''' <summary>
    ''' Constant default for IsContextFree. A context-free variable forces the save version to at
    ''' least 100 in VersionToSave.
    ''' </summary>
    Public ReadOnly Property IsContextFreeDefault() As Boolean
        Get
            Return False
        End Get
    End Property

    Private mCharacteristicReference As New QDpCharacteristicReference(Me)
    Public ReadOnly Property CharacteristicReference() As QDpCharacteristicReference
        Get
            Return Me.mCharacteristicReference
        End Get
    End Property

    Public ReadOnly Property ReplaceObject() As QDpReplaceObject
        Get
            Return Me.mReplaceObject
        End Get
    End Property

    Private mReplaceSourceText As New QDpText(Me, "ReplaceSourceText")
    Public ReadOnly Property ReplaceSourceText() As QDpText
        Get
            Return Me.mReplaceSourceText
        End Get
    End Property

    Private mReplaceWith As New QDpReplaceWith(Me)
    Public ReadOnly Property ReplaceWith() As QDpReplaceWith
        Get
            Return Me.mReplaceWith
        End Get
    End Property

    ''' <summary>
    ''' Depends on mReplaceWith and mCharacteristicReference, both initialized above. Keep this line
    ''' after them.
    ''' </summary>
    Private mReplaceSourceAttribute As New QDpReplaceAttribute(Me, "ReplaceSourceAttribute", mReplaceWith, mCharacteristicReference)
    Public ReadOnly Property ReplaceSourceAttribute() As QDpReplaceAttribute
        Get
            Return Me.mReplaceSourceAttribute
        End Get
    End Property

    ''' <summary>
    ''' Takes six other property objects, so it must stay below all of them. mReplaceInterval has no
    ''' dependencies and could be declared anywhere among the fields.
    ''' </summary>
    Private mReplaceObject As New QDpReplaceObject(Me, mProcessingType, mReplaceSourceText, mReplaceWith, mReplaceSourceAttribute, mParameterSelection, mVarInput)
    Private mReplaceInterval As New QDpReplaceInterval(Me)

    Private mStandardValueText As New QDpText(Me, "StandardValueText")
    Public ReadOnly Property StandardValueText() As QDpText
        Get
            Return Me.mStandardValueText
        End Get
    End Property

    Private mUseStartView As New QDpBoolean(Me, "UseStartView")
    Public ReadOnly Property UseStartView() As QDpBoolean
        Get
            Return Me.mUseStartView
        End Get
    End Property

#End Region ' Properties

#Region "Members"

    ''' <summary>
    ''' Set only by the constructor that takes a characteristic. CheckReferenceCharacteristic reads
    ''' it for new variables of types "1", "2" and "5".
    ''' </summary>
    Private mOriginalCharacteristic As QDbCharacteristic = Nothing
    Public ReadOnly Property OriginalCharacteristic() As QDbCharacteristic
        Get
            Return mOriginalCharacteristic
        End Get
    End Property

    ''' <summary>
    ''' Raw copies of record fields, filled in FromTable. Apart from AttribureName, ToTable writes
    ''' them back unchanged. ATTRINM is written from ReplaceSourceAttribute instead of
    ''' AttribureName.
    ''' </summary>
    Public AttribureName As String = ""
    Public QueryCompId As String = ""
    Public QueryInfoCube As String = ""
    Public QueryGenUniId As String = ""
    Public ReferenceAction As String = ""
    Public ReferenceUID As String = ""

    ''' <summary>
    ''' Kept as integers in memory. They are converted from WHFAC/MEFAC on load and back through
    ''' QDgEnum.ToAbap on save.
    ''' </summary>
    Public CurrencyFactor As Integer
    Public UnitFactor As Integer
    Public DynamicChange As Boolean

#End Region '

#Region "Variable name"

    Public Overloads Overrides ReadOnly Property Name() As QDpName
        Get
            Return pName
        End Get
    End Property

#End Region ' Variable name

#Region "VersionToSave"

    ''' <summary>
    ''' Starts from the base version and raises it to at least 100 for each feature that needs the
    ''' newer format. Math.Max keeps a higher base value: a base of 50 with a 10-character name
    ''' gives 100, while a base of 120 stays 120. FromTable checks VersionLoaded &lt; 100 for the
    ''' matching old layout.
    ''' </summary>
    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim lVersionToSave As Integer = MyBase.VersionToSave
            If Me.Name.Value.Length > 8 Then
                lVersionToSave = Math.Max(lVersionToSave, 100)
            End If
            If Me.IsContextFree.Value Then
                lVersionToSave = Math.Max(lVersionToSave, 100)
            End If
            ' Only the first space selection line is inspected. Two or more ranges in it need the
            ' newer format.
            If Me.SelectionLinesSpace.Count > 0 Then
                If Me.SelectionLinesSpace(0).Ranges.Count > 1 Then
                    lVersionToSave = Math.Max(lVersionToSave, 100)
                End If
            End If
            If Me.ReplaceObject.Value = "V" Then
                lVersionToSave = Math.Max(lVersionToSave, 100)
            End If
            If Me.UseStartView.Value Then
                lVersionToSave = Math.Max(lVersionToSave, 100)
            End If
            Return lVersionToSave
        End Get
    End Property

#End Region ' VersionToSave

#Region "Characteristic"

    Private ReadOnly Property IQDValueType_Characteristic() As QDbCharacteristic Implements IQDValueType.Characteristic
        Get
            Return MyBase.Characteristic
        End Get
    End Property

    ''' <summary>
    ''' Walks two levels up the view tree from iView and returns the model object of the grandparent
    ''' node as a characteristic. If either the parent or the grandparent is missing, it returns
    ''' Nothing. CType throws if iView is not a QDbViewNode or if the grandparent's model object is
    ''' not a QDbCharacteristic.
    ''' </summary>
    Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic
        Dim lCharacteristic = CType(iView, QDbViewNode).Parent

        If (lCharacteristic Is Nothing) Then Return Nothing

        With CType(lCharacteristic, QDbViewNode)
            lCharacteristic = CType(.Parent, QDbViewNode)
        End With

        If (lCharacteristic Is Nothing) Then Return Nothing

        Return CType(CType(lCharacteristic, QDbViewNode).ModelObject, QDbCharacteristic)
    End Function

#End Region ' Characteristic

#Region "ViewPoolId"

    ''' <summary>
    ''' Inside a characteristic the id is prefixed with that characteristic's own pool id and "_". A
    ''' base id "X" under a parent whose id is "P" becomes "P_X", so the same variable gets a
    ''' separate view entry under each characteristic.
    ''' </summary>
    Public Overrides Default ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
        Get
            Dim lResult As String = MyBase.ViewPoolId(iDisplayContext)

            If iDisplayContext.ParentCharacteristic Is Nothing = False Then
                lResult = iDisplayContext.ParentCharacteristic.ViewPoolId(iDisplayContext) + "_" + lResult
            End If

            Return lResult
        End Get
    End Property

#End Region ' ViewPoolId

#Region "IconId"

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            Return QDgConstants.IconId.VariableShared
        End Get
    End Property

#End Region ' IconId

#Region "Expanded"

    ''' <summary>
    ''' iAreaType is ignored, and a single state is stored under QDeAreaType.Nil. Expanding the
    ''' variable in one area therefore expands it in every area.
    ''' </summary>
    Public Overrides Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            Return MyBase.Expanded(QDeAreaType.Nil)
        End Get
        Set(ByVal value As Boolean)
            MyBase.Expanded(QDeAreaType.Nil) = value
        End Set
    End Property

#End Region ' Expanded

#Region "Description"

    ''' <summary>
    ''' Supplies variable-specific captions from the text pool, with an English fallback if the key
    ''' is missing. Every other description type falls through to the base.
    ''' </summary>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName : Return QDgGlobal.TextPool("161", "Variable")
                Case QDeDescriptionType.SaveCommandText : Return QDgGlobal.TextPool("ZVS", "Save variable")
                Case QDeDescriptionType.SaveAsCommandText : Return QDgGlobal.TextPool("ZVD", "Save variable as...")
                Case Else : Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

#End Region ' Description

#Region "ContextMenu"

    ''' <summary>
    ''' The flags are ORed into cPopupMenu, which is ByRef, so entries already requested by the
    ''' caller are kept. The base call runs last and sees the variable flags.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.Variable Or QDePopupMenu.SaveElement
        Select Case iCommandContext.AreaType
            Case QDeAreaType.FormulaOperands : cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken
        End Select

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

#End Region ' ContextMenu

#Region "CommandAllowed"

    ''' <summary>
    ''' Marks NewVariable and EditElement as allowed through ToCommandAllowed. The base call runs
    ''' afterwards for every command, including these two, and receives the updated cResult.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "NewVariable" : ToCommandAllowed(True, cResult)
            Case "EditElement" : ToCommandAllowed(True, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

#End Region ' CommandAllowed

#Region "ToDisplayHeader"

    ''' <summary>
    ''' Decides whether the header is shown in the current area. Type "1" variables appear under an
    ''' info provider and type "4" variables among formula operands; the other listed areas show
    ''' every variable. If none of the cases match, the base is not called and the default (zero)
    ''' QDeToDisplayResult value is returned.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As Communication.IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lDisplay As Boolean
        Dim lToDisplayResult As QDeToDisplayResult
        Dim lAreaType As QDeAreaType = iDisplayContext.AreaType

        If ((QDgGlobal.AreaChecks.AreaIsInfoProvider(iDisplayContext)) AndAlso (VariableType.ValueResolved() = "1")) Then
            lDisplay = True
        ElseIf ((lAreaType = QDeAreaType.FormulaOperands) AndAlso (VariableType.ValueResolved() = "4")) Then
            lDisplay = True
        ElseIf ((True = (lAreaType = QDeAreaType.PropertySelector))) Then
            lDisplay = True
        ElseIf ((True = (lAreaType = QDeAreaType.QueryVariable))) Then
            lDisplay = True
        ElseIf ((True = (lAreaType = QDeAreaType.DebugView))) Then
            lDisplay = True
        ElseIf ((True = (lAreaType = QDeAreaType.Variable))) Then
            lDisplay = True
        End If

        If lDisplay Then
            lToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
            ' In the dedicated Variable area the node starts expanded, so its ranges, added by
            ' ToDisplayDetail, are visible at once.
            If ((lAreaType = QDeAreaType.Variable)) Then
                cView.Expanded = True
            End If
        End If

        Return lToDisplayResult
    End Function

#End Region ' ToDisplayHeader

#Region "ToDisplayDetail"

    ''' <summary>
    ''' Only two areas produce detail. DebugView delegates to the base. The Variable area shows the
    ''' ranges of the space selection line for the variable's characteristic and never calls the
    ''' base. Every other area returns Display without adding anything.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As Communication.IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lDisplay As Boolean
        Dim lToDisplayResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim lAreaType As QDeAreaType = iDisplayContext.AreaType

        Select Case lAreaType
            Case QDeAreaType.DebugView : lDisplay = True
            Case QDeAreaType.Variable
                lDisplay = False
                Dim lRanges As QDcRange = Me.SelectionLinesSpace(Me.Characteristic).Ranges
                lToDisplayResult = lRanges.ToDisplay(cView, iDisplayContext)
                ' An empty range list still gets a read-only information node, so the expanded
                ' variable never shows as a bare header.
                If lRanges.Count = 0 Then
                    Dim lView As IQDView = cView.Add(QDgGlobal.TextPool("ZWA", "No values selected"), QDgConstants.IconId.MessageInformation, False, False, False, iDisplayContext, Me, True, "NoValues", -1)
                    lView.ReadOnly = True
                End If
        End Select

        If lDisplay Then lToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)

        Return lToDisplayResult
    End Function

#End Region ' ToDisplayDetail

#Region "ISelVariable"

#Region "LongText"

    Private ReadOnly Property LongText() As String Implements dramevel.bi.et.selector.api.ISelVariable.LongText
        Get
            Return Me.Text.Value
        End Get
    End Property

#End Region ' LongText

#Region "ParameterSelection"

    ''' <summary>
    ''' Maps the single-letter parameter selection onto the selector enum: "P" single value, "M"
    ''' multiple, "I" interval. Every other value, including "S", "Q", "T" and blank, becomes
    ''' selection options.
    ''' </summary>
    Private ReadOnly Property ISelVariable_ParameterSelection() As dramevel.bi.et.selector.api.SELTParameterSelection Implements dramevel.bi.et.selector.api.ISelVariable.ParameterSelection
        Get
            Select Case Me.ParameterSelection.ValueResolved()
                Case "P" : Return dramevel.bi.et.selector.api.SELTParameterSelection.SelTParameterSingleValue
                Case "M" : Return dramevel.bi.et.selector.api.SELTParameterSelection.SelTParameterMultiple
                Case "I" : Return dramevel.bi.et.selector.api.SELTParameterSelection.SelTParameterInterval
                Case Else : Return dramevel.bi.et.selector.api.SELTParameterSelection.SelTParameterSelOptions
            End Select
        End Get
    End Property

#End Region ' ParameterSelection

#Region "TechName"

    Private ReadOnly Property TechName() As String Implements dramevel.bi.et.selector.api.ISelVariable.TechName
        Get
            Return Me.Name.Value
        End Get
    End Property

#End Region ' TechName

#Region "Uid"

    Private ReadOnly Property ISelVariable_Uid() As String Implements dramevel.bi.et.selector.api.ISelVariable.Uid
        Get
            Return Me.Uid
        End Get
    End Property

#End Region ' Uid

#Region "Type"

    Private ReadOnly Property ISelVariable_VariableType() As dramevel.bi.et.selector.api.SELTVariableType Implements dramevel.bi.et.selector.api.ISelVariable.VariableType
        Get
            ' Val reads the leading numeric part of the type code and yields 0 for blank or
            ' non-numeric text. The number is cast to QDeVariableType before QDgEnum converts it,
            ' so "4" becomes enum value 4.
            Return QDgEnum.ToSELTVariableType(CType(Val(Me.VariableType.ValueResolved()), dramevel.bi.et.selector.api.QDeVariableType))
        End Get
    End Property

#End Region ' Type

#Region "IsContextFree"

    Private ReadOnly Property ISelVariable_IsContextFree() As Boolean Implements dramevel.bi.et.selector.api.ISelVariable.IsContextFree
        Get
            Return Me.IsContextFree.ValueResolved()
        End Get
    End Property

#End Region ' IsContextFree

#Region "IsDate"

    Private ReadOnly Property IsDate() As Boolean Implements dramevel.bi.et.selector.api.ISelVariable.IsDate
        Get
            ' Uses the stored Value, not ValueResolved, so a type inherited through resolution
            ' does not count. Only a type "1" variable whose characteristic has the date meta
            ' object as its base characteristic reports True.
            If (Not (Me.VariableType.Value = "1")) OrElse (Not (CType(Me.Characteristic, QDbCharacteristic).BaseCharacteristic Is QDmMetaBase.MetaDate)) Then Return False
            Return True
        End Get
    End Property

#End Region ' IsDate

#Region "IsVersion"

    Private ReadOnly Property IsVersion() As Boolean Implements dramevel.bi.et.selector.api.ISelVariable.IsVersion
        Get
            ' Same test as IsDate, against the hierarchy-version meta object.
            If (Not (Me.VariableType.Value = "1")) OrElse (Not (CType(Me.Characteristic, QDbCharacteristic).BaseCharacteristic Is QDmMetaBase.MetaHierarchyVersion)) Then Return False
            Return True
        End Get
    End Property

#End Region ' IsVersion

#End Region '

#Region "DisplayText"
    Public ReadOnly Property DisplayText() As String
        Get
            Return QDgGlobal.GetDisplayText(Name.Value, Text.ValueResolved(), QDeTechnicalNamePresentation.Nil)
        End Get
    End Property
#End Region 'DisplayText
#End Region 'non-db

#Region "Db"

    ''' <summary>
    ''' Common setup shared by all three constructors. It runs after the field initializers, so the
    ''' property objects exist. A later FromTable call overwrites these defaults with stored values.
    ''' </summary>
    Private Sub Init()
        pElementType = QDeElementType.Variable
        pElementSubType = QDeElementType.Variable
        ' The required-tables flags are given as a combined number. FromTable clears the 4096 bit
        ' when the characteristic cannot be created.
        pRequiredTables = CType(4161, IRZX0.QueryTableName)
        pIconId = QDgConstants.IconId.VariableShared

        ' Defaults for a new variable: processing type "5" (manual input, per the labels in
        ' CheckReferenceCharacteristic), single-value parameter selection "P", entry type "0" and
        ' input enabled.
        ProcessingType.Value = "5"
        ParameterSelection.Value = "P"
        EntryType.Value = "0"
        VarInput.Value = True

        Me.Reusable = True
    End Sub

#Region "New"
    Public Sub New()
        MyBase.New()
        Init()
    End Sub
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Init()
    End Sub
    ''' <summary>
    ''' Builds the variable on the given characteristic in the filter space and remembers that
    ''' characteristic for the IsNew checks in CheckReferenceCharacteristic.
    ''' </summary>
    Public Sub New(ByVal iCharacteristic As QDbCharacteristic)
        MyBase.New(iCharacteristic, QDeAreaType.FilterSpace)
        mOriginalCharacteristic = iCharacteristic
        Init()
    End Sub

#End Region ' New

#Region "Create"

    ''' <summary>
    ''' Returns the cached element for iUid when it is already a variable, and constructs a new one
    ''' when the uid is unknown. A uid held by another element type raises QDxElementException
    ''' carrying that uid, instead of returning a wrong type.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbVariable
        Dim lVariable As QDbElement = QDgGlobal.Elements.Item(iUid)

        If lVariable Is Nothing Then
            lVariable = New QDbVariable(iUid)
        ElseIf Not TypeOf lVariable Is QDbVariable Then
            Dim lElementException As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", lVariable.Text.Value, lVariable.Uid, lVariable.GetType().Name, "QDbVariable"))
            lElementException.Uid = lVariable.Uid
            Throw lElementException
        End If

        Return CType(lVariable, QDbVariable)
    End Function

#End Region ' Create

#Region "Load"

    ''' <summary>
    ''' Loads all variables of some characteristic.  
    ''' </summary>
    ''' <param name="iCharacteristic">Characteristic to be loaded. If empty, all variables for iVariableType are loaded. 
    ''' If iCharacteristic is formula, only formula variables. 
    ''' If iCharacteristic is text, only text variables.
    ''' Otherwise variables for the given characteristic.</param>
    ''' <param name="iVariableType">variableType or empty if any</param>
    ''' <returns>new collection of variables</returns>
    Friend Shared Function Load(ByVal iCharacteristic As QDbCharacteristic, ByVal iVariableType As String) As QDcVariable
        Dim lToBeRead As Boolean
        Dim lObjectList As Hashtable = Nothing
        Dim lElement As QDbElement
        Dim lElements As QDcElement
        Dim lCharacteristicName As String
        Dim lVariableType As String
        Dim lResult As QDcVariable
        Dim lMessageId As Integer
        Dim lComponentGetException As RfcException = Nothing

        ' The server filter is narrowed from iCharacteristic, and the same filter is applied again
        ' below to the returned elements. iCharacteristic must not be Nothing, because its name is
        ' read before the meta checks.
        lResult = New QDcVariable("QDbVariable::Load")
        lCharacteristicName = iCharacteristic.Name.Value
        lVariableType = iVariableType

        ' Pseudo-characteristics select by type instead of name. Formula forces type "4" and text
        ' forces type "3", whatever iVariableType was. The variable meta object keeps
        ' iVariableType but drops the name, so all variables of that type are requested.
        If iCharacteristic Is QDmMetaBase.MetaFormula Then
            lCharacteristicName = Nothing
            lVariableType = "4"
        ElseIf iCharacteristic Is QDmMetaBase.MetaText Then
            lCharacteristicName = Nothing
            lVariableType = "3"
        ElseIf iCharacteristic Is QDmMetaBase.MetaVariable Then
            lCharacteristicName = Nothing
        End If

        QDgDebug.WriteTime("FunctionModule ComponentGet")

        ' An RfcException is not propagated. It is kept together with message id 20000 and handed
        ' to GetServerError, which decides whether the code goes on.
        Try
            Communication.CommunicationFactory.RZX0.rszxComponentGet(Nothing, Nothing, Nothing, True, QDgEnum.ToAbap(QDeElementType.Variable), Nothing, lCharacteristicName, lVariableType, Nothing, lToBeRead, lObjectList, lMessageId)
        Catch e As RfcException
            lComponentGetException = e
            lMessageId = 20000
        End Try

        ' Elements are created from lObjectList only when GetServerError returns True. Otherwise
        ' the empty result collection is returned.
        If QDbMessageManager.GetServerError(lMessageId, lComponentGetException, 1, "") Then
            QDgDebug.WriteTime()
            lElements = QDbElement.CreateElements(lObjectList)
            For Each lElement In lElements
                ' Inconsistent elements and elements of other types are skipped. The four branches
                ' repeat the server filter on the client: formula and text variables by type, the
                ' variable meta object by the optional requested type, and ordinary
                ' characteristics by name plus the optional type.
                If lElement.IsInconsistent = False AndAlso TypeOf lElement Is QDbVariable Then
                    Dim lVariable As QDbVariable = CType(lElement, QDbVariable)

                    If lVariableType = "4" AndAlso lVariable.VariableType.ValueResolved = "4" Then
                        ' use it
                        lResult.Add(lVariable, False)
                    ElseIf lVariableType = "3" AndAlso lVariable.VariableType.ValueResolved = "3" Then
                        ' use it
                        lResult.Add(lVariable, False)
                    ElseIf (iCharacteristic Is QDmMetaBase.MetaVariable) AndAlso (iVariableType = "" OrElse lVariable.VariableType.ValueResolved = iVariableType) Then
                        ' use it
                        lResult.Add(lVariable, False)
                    ElseIf lVariable.Characteristic.Name.Value = lCharacteristicName AndAlso (lVariableType = "" OrElse lVariable.VariableType.ValueResolved = lVariableType) Then
                        ' use it
                        lResult.Add(lVariable, False)
                    End If
                End If
            Next
            ' Disposes only the temporary element collection. The accepted variables have already
            ' been added to lResult.
            lElements.Dispose()
        End If

        Return lResult
    End Function

#End Region ' Load

#Region "Load"

    ''' <summary>
    ''' Restores the variable from its record after the base has read the common fields.
    ''' VariableType and ProcessingType are read first because the checks below, and the
    ''' ReplaceObject property object, depend on them.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isVar As RZX0.RSZ_X_VAR, ByVal iElements As QDcElement)
        MyBase.FromTable(isVar, iElements)

        VariableType.AbapValue = isVar.VARTYP
        ProcessingType.AbapValue = isVar.VPROCTP

        ' Characteristic
        Dim lCharacteristic = CType(QDgGlobal.InfoObjects.Item(isVar.IOBJNM), QDbCharacteristic)

        ' The characteristic is looked up in the info-object cache and created by name if it is
        ' not there. If it is still missing, the 4096 bit is cleared from pRequiredTables and
        ' CharacteristicReference keeps its previous value.
        If lCharacteristic Is Nothing Then
            lCharacteristic = QDbCharacteristic.Create(isVar.IOBJNM)
            If lCharacteristic Is Nothing Then
                pRequiredTables = pRequiredTables And Not CType(4096, IRZX0.QueryTableName)
            End If
        End If
        If lCharacteristic Is Nothing = False Then
            Me.mCharacteristicReference.Value = lCharacteristic.Name.Value
        End If

        'Recreate sellines.
        ' loads spaces
        Dim lSelectionLine = CreateSelectionLine(QDeFilterType.Space, lCharacteristic)

        VarInput.AbapValue = isVar.VARINPUT
        EntryType.AbapValue = isVar.ENTRYTP
        ReplaceInterval.AbapValue = isVar.FLAGLH

        ' ReplaceObject needs ProcessingType
        If ProcessingType.Value = "1" Then ' replacement path
            ' ToTable does not save the VReplObjv value for reference variables:
            ' In prior versions (622 to 6201, ToTable did not support saving reference variables properly.
            ' It will always say that the value will be replaced with a query variable.
            ' This means that if the value read from the underlying database is Q, it is correct.
            ' However, if the underlying database says V (SplitSwitch) but the actual variable replaces a variable, 
            ' SplitSwitch would flag an error and refuse to save the query. 

            ' To solve this problem (whatever the version of BEx QD), 
            ' model corrects the value of REPLACE_OBJECT to:
            If isVar.VPARSEL = "Q" Then
                ' a query reference variable is always a query variable
                ReplaceObject.AbapValue = "Q"

                ' For a query reference the source text is the query's COMPID.
                ReplaceSourceText.AbapValue = isVar.COMPID
            ElseIf isVar.REFERENCE_ACTION = "01" AndAlso isVar.REFERENCE_UID <> "" Then
                ' a variable is replaced by variable
                ReplaceObject.AbapValue = "V"
                ' Resolving the referenced variable can load it from storage during this load. If
                ' it cannot be found, ReplaceSourceText stays unchanged, and CheckReplacementPath
                ' reports the reference as missing.
                Dim lVariable As QDbVariable = GetVariableFromUid(isVar.REFERENCE_UID)
                If lVariable Is Nothing = False Then
                    ReplaceSourceText.AbapValue = lVariable.Name.Value
                End If
            Else
                ReplaceObject.AbapValue = "I"
            End If
        End If

        ' The replacement settings and the raw copies of the reference fields are read in one
        ' block. ToTable writes these same record fields back.
        ReplaceWith.AbapValue = isVar.FLAGR
        ReplaceSourceAttribute.AbapValue = isVar.ATTRINM

        AttribureName = isVar.ATTRINM
        QueryCompId = isVar.COMPID
        QueryGenUniId = isVar.QUERYNM
        QueryInfoCube = isVar.INFOCUBE
        ReferenceAction = isVar.REFERENCE_ACTION
        ReferenceUID = isVar.REFERENCE_UID

        ParameterSelection.AbapValue = isVar.VPARSEL

        OffsetStart.AbapValue = isVar.FOFFSET
        OffsetLength.AbapValue = isVar.FLENGTH
        TextLength.AbapValue = isVar.TLENGTH
        DimensionSign.AbapValue = isVar.MWKZ
        IsContextFree.AbapValue = isVar.CONTEXT_FREE

        ' translations ABAP value to Range of 1 or 2 Value, must be stored here. 
        CurrencyKey.Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isVar.WAERS, QDmMetaBase.MetaCurrency)
        ' Currency and unit keys are wrapped as single values typed by the currency and unit meta
        ' objects. ToTable turns them back into plain text with QDgGlobal.GetValue.
        UnitKey.Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isVar.MEEHT, QDmMetaBase.MetaUnit)

        ' reconversion ABAP value to binary value.
        CurrencyFactor = QDgEnum.ToInteger(isVar.WHFAC)
        UnitFactor = QDgEnum.ToInteger(isVar.MEFAC)

        EveluateAsBoolean.AbapValue = isVar.AS_BOOLEAN
        PersonalizeFrom.AbapValue = isVar.PERSON

        ' DYNCHANGE is stored as a plain Boolean field rather than a property object and is
        ' converted back with QDgEnum.ToAbap on save.
        DynamicChange = QDgEnum.ToBoolean(isVar.DYNCHANGE)

        ' in version prior to 100, 
        ' variable has only one sel option for all fields
        If VersionLoaded < 100 AndAlso isVar.LOW <> "" AndAlso lSelectionLine.Ranges.Count = 0 Then
            ' Only then is the selection line filled from the variable record itself, so a line
            ' already loaded from its own ranges is never overwritten.
            lSelectionLine.FromTable(isVar, iElements)
        End If

        ' Read after the legacy selection-line step, so for types "3" and "4" LOW is kept both as
        ' this text and, for old versions, in the selection line.
        If mVariableType.Value = "3" OrElse mVariableType.Value = "4" Then
            ' StandardValueText is only valid for formula or text variable
            ' it is a copy of the LOW of the unique/mandatory sel options
            ' for other variable, it is stored in sel options
            mStandardValueText.AbapValue = isVar.LOW
        End If

        UseStartView.AbapValue = isVar.USE_STARTVIEW

    End Sub

#End Region ' Load


#Region "Save"

    ''' <summary>
    ''' Overrides the base pre-save step with one that does no work and returns True.
    ''' </summary>
    Protected Overrides Function SavePreProcess() As Boolean
        Return True
    End Function

#Region "ToTable"

    ''' <summary>
    ''' Selection rows are written only for types "1" and "2". For other types the function ends
    ''' without an explicit Return and yields False, the default Boolean value.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isSelect As RZX0.RSZ_X_SELECT, ByVal iToTableInfo As QDbToTableInfo, ByVal iSelectionLine As QDbSelectionLine) As Boolean
        If VariableType.Value = "1" OrElse VariableType.Value = "2" Then Return MyBase.ToTable(isSelect, iToTableInfo, iSelectionLine)
    End Function

    ''' <summary>
    ''' Same type gate as the select overload: ranges are written only for types "1" and "2",
    ''' otherwise the result is False.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itRange As RSZ_X_RANGETable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        If VariableType.Value = "1" OrElse VariableType.Value = "2" Then Return MyBase.ToTable(itRange, iToTableInfo)
    End Function

    ''' <summary>
    ''' Lets the base fill the property row, then blanks the six HS_/S_ fields, so none of the
    ''' values the base wrote there are saved for a variable.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        MyBase.ToTable(isEltProp, iToTableInfo)

        ' IMHO middleware and workspace only duplicate this information
        isEltProp.HS_OBJ = ""
        isEltProp.HS_DIR = ""
        isEltProp.HS_TYP = ""
        isEltProp.S_OBJ = ""
        isEltProp.S_DIR = ""
        isEltProp.S_TYP = ""

        Return True
    End Function

    ''' <summary>
    ''' The base writes the cross-reference first, and its result is returned unchanged. Only LAYTP
    ''' is then adjusted.
    ''' </summary>
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim lOk As Boolean

        lOk = MyBase.ToTable(iSource, isEltXRef, iToTableInfo)

        ' When the owner is a query, the row is tagged with the Variable area code, so the element
        ' is stored as a variable regardless of the area it came from.
        If TypeOf iSource Is QDbQuery Then
            ' when the variable is saved as a part of the query, we must save it as a variable,
            ' otherwise it is a characteristic selection.
            ' IMHO, Middleware is required to save a query without variables of type 4 (formulas).
            ' So we must save all variables as variables.
            isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Variable)
        End If

        Return lOk
    End Function

    ''' <summary>
    ''' Writes selection rows only when QDgCapabilities.IsApolloBeta() is True. Otherwise it returns
    ''' False without writing.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itSelect As RZX0.RSZ_X_SELECTTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' Beta version of BW3.5 does not accept isSelect values for variables
        If QDgCapabilities.IsApolloBeta() Then Return MyBase.ToTable(itSelect, iToTableInfo)
        ' MaxSelect and therefore SelectTable is deactivated for BetaSO with Apollo
    End Function

    ''' <summary>
    ''' Writes the variable record, the counterpart of FromTable. Section 1 copies properties and
    ''' raw fields, and the second section fills the sel-option columns. The return value comes only
    ''' from the selection line's own ToTable, or True when there is none.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isVar As RZX0.RSZ_X_VAR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim lOk As Boolean = True

#Region "Section 1: Variable properties"

        isVar.VNAM = Name.AbapValue

        isVar.TSTPNM = LastChanged.Name                             ' User

        isVar.PERSON = PersonalizeFrom.AbapValue

        isVar.VARTYP = VariableType.AbapValue           ' type Q in all cases

        isVar.VPROCTP = ProcessingType.AbapValue
        isVar.VPARSEL = ParameterSelection.AbapValue

        ' An empty reference falls back to the characteristic name, so IOBJNM is always set.
        isVar.IOBJNM = CharacteristicReference.Value
        If isVar.IOBJNM = "" Then
            isVar.IOBJNM = Characteristic.Name.Value
        End If

        isVar.VARINPUT = VarInput.AbapValue
        isVar.ENTRYTP = EntryType.AbapValue

        ' LOW_HIGH_FLAG : The LO/HI/IN option of the dimension or attribute is to be copied to all fields.
        ' The correct value is R
        isVar.FLAGLH = ReplaceInterval.AbapValue
        isVar.FLAGR = ReplaceWith.Value

        isVar.FOFFSET = OffsetStart(4)
        isVar.FLENGTH = OffsetLength(4)
        isVar.TLENGTH = TextLength(4)
        isVar.MWKZ = DimensionSign.AbapValue                        '  " 2 or 3

        ' ContextFree 
        isVar.CONTEXT_FREE = IsContextFree.AbapValue

        ' implicit conversion of values to ABAP values.
        isVar.WAERS = QDgGlobal.GetValue(CurrencyKey.Value, iToTableInfo)
        isVar.MEEHT = QDgGlobal.GetValue(UnitKey.Value, iToTableInfo)

        ' implicit conversion of binary values to ABAP values
        isVar.WHFAC = QDgEnum.ToAbap(CurrencyFactor, 10)
        isVar.MEFAC = QDgEnum.ToAbap(UnitFactor, 10)

        isVar.ATTRINM = ReplaceSourceAttribute.Value
        isVar.COMPID = QueryCompId
        isVar.QUERYNM = QueryGenUniId
        isVar.INFOCUBE = QueryInfoCube
        isVar.REFERENCE_ACTION = ReferenceAction
        isVar.REFERENCE_UID = ReferenceUID

        isVar.DYNCHANGE = QDgEnum.ToAbap(DynamicChange)

        isVar.AS_BOOLEAN = EveluateAsBoolean.AbapValue

#End Region

#Region "Save ParmerSelection"

        Dim lSelectionLine As QDbSelectionLine
        With SelectionLinesSpace
            ' Only the first space selection line is saved into the variable record. Without one,
            ' all sel-option columns are blanked so that values from an earlier record do not
            ' remain.
            If .Count > 0 Then
                lSelectionLine = .Item(0)
                lOk = lSelectionLine.ToTable(isVar, iToTableInfo)
            Else
                isVar.SIGN = ""
                isVar.OPT = ""
                isVar.LOW = ""
                isVar.HIGH = ""
                isVar.HIENM = ""
                isVar.VERSION = ""
                isVar.DATETO = ""
            End If
        End With

        ' This must come after the selection-line write: for types "3" and "4" it overwrites the
        ' LOW that the line just wrote.
        If mVariableType.Value = "3" OrElse mVariableType.Value = "4" Then
            ' StandardValueText is only valid for formula or text variable
            ' it is a copy of the LOW of the unique/mandatory sel options
            ' for other variable, it is stored in sel options

            isVar.LOW = mStandardValueText.Value
        End If

        isVar.USE_STARTVIEW = QDgEnum.ToAbap(UseStartView.Value)

#End Region ' Save ParameterSelection

        Return lOk
    End Function

    Protected Overrides Function ToTable(ByVal isCompIc As RZX0.RSZ_X_COMPIC, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    End Function

#End Region ' ToTable

#End Region ' Save

#Region "Parse"
    ''' <summary>
    ''' Finds the token that covers the character at iPosition, with the start inclusive and the end
    ''' exclusive. In "A &amp;V1&amp; B" positions 2 to 5 hit "&amp;V1&amp;". The outputs are
    ''' assigned only when a covering token exists, and the result is computed from eVariable as it
    ''' stands, including a value passed in. A covering token whose name does not resolve still sets
    ''' eStart and eLength.
    ''' </summary>
    Public Shared Function Parse(ByVal iString As String, ByVal iPosition As Integer, ByRef eVariable As QDbVariable, ByRef eStart As Integer, ByRef eLength As Integer) As Boolean
        Dim lVariables As MatchCollection = msVariableRegEx.Matches(iString)
        Dim lMatch As Match

        For Each lMatch In lVariables
            If lMatch.Index <= iPosition AndAlso (lMatch.Index + lMatch.Length) > iPosition Then
                eVariable = GetVariableFromName(lMatch.Value)
                eStart = lMatch.Index
                eLength = lMatch.Length
                Exit For
            End If
        Next

        Return (eVariable Is Nothing = False)
    End Function

    ''' <summary>
    ''' Shared result list for the second Parse overload. It is created on the first call and
    ''' cleared at the start of every later call.
    ''' </summary>
    Private Shared pParsed As QDcVariable

    ''' <summary>
    ''' Resolves every token in the text, optionally filtered by type. Tokens that do not resolve,
    ''' or resolve to another type, are skipped. Every call returns the same shared instance and
    ''' empties it first, so a collection kept from an earlier call changes on the next call.
    ''' </summary>
    Public Shared Function Parse(ByVal iString As String, Optional ByVal iVariableType As String = "0") As QDcVariable
        Dim lVariables As MatchCollection = msVariableRegEx.Matches(iString)
        Dim lMatch As Match

        If pParsed Is Nothing Then pParsed = New QDcVariable(QDgGlobal.DisplayClassAndMethod() + "- parsed text variables")
        pParsed.Clear()

        For Each lMatch In lVariables
            Dim lVariable As QDbVariable = QDbVariable.GetVariableFromName(lMatch.Value, iVariableType)
            If lVariable Is Nothing = False Then
                pParsed.Add(lVariable, True)
            End If
        Next

        Return pParsed
    End Function

#End Region ' Parse

#Region "ItemCheck"
    ''' <summary>
    ''' the parameter selection X in P, M, S, I, blank 
    ''' the value of, if existing P can be: one line blank, high null, M not complex, ....
    ''' </summary>
    Public Function CheckParameterSelection() As Boolean
        ' Checks the first space selection line's ranges against the parameter selection code. A
        ' range with a High value is an interval. Codes not listed in the Select Case leave the
        ' function result at False.
        Dim lParameter As QDbRange = Nothing
        ' Without a first space selection line, the check runs as if no ranges were selected.
        Dim lRanges As QDcRange = Nothing
        If Me.SelectionLinesSpace.Count > 0 Then lRanges = Me.SelectionLinesSpace.Item(0).Ranges
        Dim lRangeCount As Integer = If(lRanges Is Nothing, 0, lRanges.Count)

        Select Case Me.ParameterSelection.ValueResolved()
            Case "P"
                ' Single value: no range, or exactly one range without High. One range with High
                ' set, or two ranges, fails.
                CheckParameterSelection = lRangeCount = 0 OrElse (lRangeCount = 1 AndAlso lRanges(0).High Is Nothing)
            ' Multiple single values: any number of ranges is allowed, but none may carry a High
            ' value.
            Case "M"
                CheckParameterSelection = True
                If lRanges Is Nothing = False Then
                    For Each lParameter In lRanges
                        If lParameter.High Is Nothing = False Then CheckParameterSelection = False : Exit For
                    Next
                End If
            ' Interval: at most one range, with or without High.
            Case "I"
                CheckParameterSelection = lRangeCount <= 1

            Case "S"
                CheckParameterSelection = True
            ' "Q" and "T" accept no stored ranges at all.
            Case "Q"
                CheckParameterSelection = lRangeCount = 0
            Case "T"
                CheckParameterSelection = lRangeCount = 0
        End Select

    End Function

    ''' <summary>
    ''' the replacement value by query variable or variable must be existing
    ''' </summary>
    Public Function CheckReplacementPath() As Boolean
        Dim lOk As Boolean = True

        ' Applies only to replacement-path variables; every other processing type passes. A type
        ' "1" query replacement needs a query component id.
        If Me.ProcessingType.Value = "1" Then   ' replacement path
            If Me.VariableType.Value = "1" AndAlso Me.ReplaceObject.Value = "Q" Then
                lOk = Me.QueryCompId <> ""
            End If
            ' A variable replacement needs reference action "01" and a ReferenceUID that
            ' GetVariableFromUid can resolve, through the cache or by loading. ReplaceObject
            ' cannot be "Q" and "V" at once, so this never overrides the query result.
            If Me.ReplaceObject.Value = "V" Then
                lOk = (Me.ReferenceAction = "01") ' variable replacement
                If lOk Then
                    lOk = GetVariableFromUid(Me.ReferenceUID) Is Nothing = False
                End If
            End If
        End If
        Return lOk
    End Function

    ''' <summary>
    ''' The attribute must be a reference characteristic For a reference 
    ''' variable of a dimension For a Text variable don't accept non text 
    ''' characteristic For a formula variable don't accept non formula 
    ''' characteristic For the replacement path of the variable the reference 
    ''' must be a characteristic for a dimension variable 
    ''' </summary>
    Public Function CheckReferenceCharacteristic() As Boolean
        ' Fails at once if CharacteristicReference does not name a cached info object. Otherwise
        ' the rule depends on the variable type; types without a case pass.
        Dim lOk As Boolean = True
        Dim lCharacteristicList As QDmCharacteristic = QDmMetaBase.MetaCharacteristic
        Dim lCharacteristic As QDbCharacteristic = CType(QDgGlobal.InfoObjects.Item(Me.CharacteristicReference.Value), QDbCharacteristic)
        If lCharacteristic Is Nothing Then
            lOk = False
        Else
            ' Types "1", "5" and "2" share one rule. A new variable may reference only its
            ' original characteristic or that characteristic's base characteristic, which requires
            ' the constructor that sets OriginalCharacteristic. A saved variable may reference any
            ' name in MetaCharacteristic.ValuesNonTechnical.
            Select Case VariableType.Value
                Case "1"
                    If IsNew Then
                        ' Characteristics by basechar of original char 
                        lOk = lCharacteristic.Name.Value = OriginalCharacteristic.Name.Value OrElse _
                            lCharacteristic.Name.Value = OriginalCharacteristic.BaseCharacteristic.Name.Value
                    Else
                        lOk = lCharacteristicList.ValuesNonTechnical.Contains(lCharacteristic.Name.Value)
                    End If
                ' Formula variables need the formula meta object for manual input and both exit
                ' types, and anything else for the replacement path. Vendor exit ("6") and
                ' unlisted processing types keep True.
                Case "4"
                    Select Case ProcessingType.Value
                        Case "5" 'Manual input
                            lOk = TypeOf lCharacteristic Is QDmFormula
                        Case "1" 'Replacement path
                            lOk = Not TypeOf lCharacteristic Is QDmFormula
                        Case "3" 'Exit processing
                            lOk = TypeOf lCharacteristic Is QDmFormula
                        Case "4" 'Customer exit
                            lOk = TypeOf lCharacteristic Is QDmFormula
                        Case "6" 'Vendor exit
                    End Select
                ' Same scheme as formula variables, with the text meta object.
                Case "3"
                    Select Case ProcessingType.Value
                        Case "5" 'Manual input
                            lOk = TypeOf lCharacteristic Is QDmText
                        Case "1" 'Replacement path
                            lOk = Not TypeOf lCharacteristic Is QDmText
                        Case "3" 'Exit processing
                            lOk = TypeOf lCharacteristic Is QDmText
                        Case "4" 'Customer exit
                            lOk = TypeOf lCharacteristic Is QDmText
                        Case "6" 'Vendor exit
                    End Select

                Case "5"
                    If IsNew Then
                        ' Characteristics by basechar of original char 
                        lOk = lCharacteristic.Name.Value = OriginalCharacteristic.Name.Value OrElse _
                            lCharacteristic.Name.Value = OriginalCharacteristic.BaseCharacteristic.Name.Value
                    Else
                        lOk = lCharacteristicList.ValuesNonTechnical.Contains(lCharacteristic.Name.Value)
                    End If
                Case "2"
                    If IsNew Then
                        ' Characteristics by basechar of original char 
                        lOk = lCharacteristic.Name.Value = OriginalCharacteristic.Name.Value OrElse _
                            lCharacteristic.Name.Value = OriginalCharacteristic.BaseCharacteristic.Name.Value
                    Else
                        lOk = lCharacteristicList.ValuesNonTechnical.Contains(lCharacteristic.Name.Value)
                    End If
            End Select
        End If
        Return lOk
    End Function

    ''' <summary>
    ''' Attribute replacement with attributes reference is not transfered to 
    ''' Middleware while attempting for save the query To the server.
    ''' </summary>
    Public Function CheckAttributeValue() As Boolean
        ' Not part of IsError. It applies only to replacement-path variables, and fails if the
        ' referenced characteristic is not cached.
        Dim lOk As Boolean = True
        Dim lReplaceAttribute As QDmReplaceAttribute = QDmMetaBase.MetaReplaceAttribute
        Dim lCharacteristic As QDbCharacteristic = Nothing
        If Me.ProcessingType.Value = "1" Then
            lCharacteristic = CType(QDgGlobal.InfoObjects.Item(CharacteristicReference.Value), QDbCharacteristic)
            If lCharacteristic Is Nothing Then
                lOk = False
            ElseIf Me.ReplaceWith.Value = "4" OrElse Me.ReplaceWith.Value = "5" Then
                ' The attribute list is checked only for a deserialized characteristic. Otherwise
                ' the result stays True.
                If lCharacteristic.IsDeSerialized Then
                    ' Points the shared MetaReplaceAttribute object at this characteristic before
                    ' loading its values, so this changes its state for other users of that
                    ' object.
                    lReplaceAttribute.Characteristic = lCharacteristic
                    lReplaceAttribute.GetValues(False)
                    lOk = lReplaceAttribute.Values.Contains(Me.ReplaceSourceAttribute.Value)
                End If
            End If
        End If
        Return lOk
    End Function

    ''' <summary>
    ''' The variable contains error
    ''' </summary>
    ''' <remarks>
    ''' this variable take into account :
    ''' 1.	ParameterSelection
    ''' 2.	ReplacementPath
    ''' 3.	ReferenceCharacteristic
    ''' </remarks>
    Public ReadOnly Property IsError() As Boolean
        Get
            ' The checks run in the order of the remarks and stop at the first failure.
            ' CheckAttributeValue is not included.
            Dim lErrorFlag As Boolean = False
            lErrorFlag = Not CheckParameterSelection()
            If lErrorFlag = False Then lErrorFlag = Not CheckReplacementPath()
            If lErrorFlag = False Then lErrorFlag = Not CheckReferenceCharacteristic()
            Return lErrorFlag
        End Get
    End Property
#End Region ' Item Check

#End Region ' Db

End Class ' QDbVariable

#End Region ' QDbVariable
