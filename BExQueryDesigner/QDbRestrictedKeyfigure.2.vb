' Models a restricted keyfigure in the query designer: a selection that acts as a keyfigure value
' type. The shared constructor builds an Empty template once, and that template supplies default
' property values and the fallback parent for property lookups. Instances come from Create, which
' reuses the element already found in the global element collection under a uid or builds a new
' one. Load filters the elements read from an info provider. The overrides adjust display, command
' permissions, context menus and paste positions, then hand off to the base selection behaviour.
Option Explicit On

Imports System
Imports System.ComponentModel

Friend Class QDbRestrictedKeyfigure
    Inherits QDbSelection
    Implements IQDValueType, _
               IQDKeyfigure


    ''' <summary>
    ''' Runs once before the type is first used and fills the shared Empty template with the
    ''' defaults a new restricted keyfigure shows, such as the text taken from the text pool.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbRestrictedKeyfigure
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("246", "New restricted keyfigure")
        Empty.SignInversion.Value = False
        Empty.ScalingFactor.Value = ""
        Empty.DecimalPlaces.Value = ""
        Empty.TargetCurrency.Value = QDbValue.Empty
        Empty.ConversionTypeCurrency.Value = QDbValue.Empty
        Empty.FormulaCollision.Value = "3"
        Empty.Hidden.Value = QDeHidden.Show
        Empty.Highlight.Value = False
    End Sub


    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function


    ''' <summary>
    ''' Asks the base loader for the info provider's restricted keyfigure elements. It keeps only
    ''' objects that really are QDbRestrictedKeyfigure, so any other class the loader returns for
    ''' that element type is dropped.
    ''' </summary>
    Public Shared Function Load(iInfoProvider As QDbInfoProvider) As QDcElement

        Dim cElement As QDbElement
        Dim aElementList As QDcElement

        Const aFctName As String = "QDbRestrictedKeyfigure::Load"
        Dim cResultList As New QDcElement(aFctName)

        aElementList = QDbElement.Load(iInfoProvider, QDeElementType.RestrictedKeyfigure)
        For Each cElement In aElementList
            If TypeOf (cElement) Is QDbRestrictedKeyfigure Then
                cResultList.Add(cElement, False)
            End If
        Next

        Return cResultList

    End Function

    ''' <summary>
    ''' Both constructors call this, so every instance gets the same subtype, icon, required tables
    ''' and reusable flag whether or not a uid is given.
    ''' </summary>
    Private Sub Init()
        pElementSubType = QDeElementType.RestrictedKeyfigure
        pIconId = QDgConstants.IconId.RestrictedKeyfigure

        pRequiredTables = CType(449, Communication.IRZX0.QueryTableName)

        Reusable = True
    End Sub

    Public Sub New()
        MyBase.New()

        Init()

    End Sub


    Public Sub New(iUid As String)
        MyBase.New(iUid)

        Init()

    End Sub


    ''' <summary>
    ''' Looks up the uid in the global element collection first, so an element already held there is
    ''' returned instead of a second object. An unknown uid yields a new instance. A uid held by an
    ''' element of another class raises QDxElementException, which carries that uid and names the
    ''' element's text, uid, actual type and requested type.
    ''' </summary>
    Friend Shared Shadows Function Create(iUid As String) As QDbRestrictedKeyfigure

        Dim aElement As QDbElement
        Dim aMsg As QDxElementException

        aElement = QDgGlobal.Elements.Item(iUid)
        If aElement Is Nothing Then
            aElement = New QDbRestrictedKeyfigure(iUid)
        ElseIf Not (TypeOf (aElement) Is QDbRestrictedKeyfigure) Then
            Dim ErrMsg As String = "Element {0} ({1}) is of type {2}, requested type is {3}."

            aMsg = New QDxElementException(String.Format(ErrMsg, aElement.Text.Value, aElement.Uid, _
                                           aElement.GetType.Name(), "QDbRestrictedKeyfigure"))
            aMsg.Uid = aElement.Uid
            Throw aMsg
        End If

        Return aElement

    End Function


    ''' <summary>
    ''' Supplies the object name and the save command texts for restricted keyfigures; every other
    ''' description type falls through to the base selection.
    ''' </summary>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim aResult As String

            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    aResult = QDgGlobal.TextPool("163", "Restricted keyfigure")

                Case QDeDescriptionType.SaveCommandText
                    aResult = QDgGlobal.TextPool("ZVV", "Save restricted keyfigure")

                Case QDeDescriptionType.SaveAsCommandText
                    aResult = QDgGlobal.TextPool("ZVE", "Save restricted keyfigure as...")

                Case Else
                    aResult = MyBase.Description(iDescriptionType)

            End Select

            Return aResult

        End Get
    End Property


    Public Overrides Function ToDisplayHeader(cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' Clears the view's dependency list only in the selection detail area, before the base
        ' builds the header.
        If iDisplayContext.AreaType = QDeAreaType.SelectionDetail Then
            cView.Deps.Clear()
        End If

        Return MyBase.ToDisplayHeader(cView, iDisplayContext)

    End Function


#Region "ToDisplayDetail"

    ''' <summary>
    ''' Only the selection detail area reaches the base detail output; every other area returns
    ''' Display without calling the base.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim aResult As QDeToDisplayResult = QDeToDisplayResult.Display

        Select Case iDisplayContext.AreaType
            Case QDeAreaType.SelectionDetail
                aResult = MyBase.ToDisplayDetail(cView, iDisplayContext)

            Case Else
                ' nothing to do

        End Select

        Return aResult

    End Function


#End Region ' ToDisplayDetail


    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Sets the element-specific permission first and then always passes the same cResult to the
    ''' base. For example, EditElement is allowed in any area and Cut is always refused.
    ''' RemoveModelObject is refused only in selection detail, and NewRestricted is allowed only in
    ''' info provider areas.
    ''' </summary>
    Public Overrides Sub CommandAllowed(iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) AndAlso iCommand.Name = "NewRestricted" Then
            ToCommandAllowed(True, cResult)

        ElseIf iCommand.Name = "EditElement" Then
            ToCommandAllowed(True, cResult)

        ElseIf iCommand.Name = "Cut" Then
            ToCommandAllowed(False, cResult)

        ElseIf iCommand.Name = "RemoveModelObject" AndAlso _
                iCommandContext.AreaType = QDeAreaType.SelectionDetail Then

            ToCommandAllowed(False, cResult)

        End If

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub  ' CommandAllowed


    ''' <summary>
    ''' Entries are ORed into cPopupMenu, so flags already set by the caller survive. Info provider
    ''' areas add new, edit and save entries, and formula operand areas add insert token.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                     ByRef cPopupMenu As QDePopupMenu)


        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then

            cPopupMenu = cPopupMenu Or _
                         QDePopupMenu.RestrictedNew Or _
                         QDePopupMenu.EditElement Or _
                         QDePopupMenu.SaveElement

        End If

        Select Case iCommandContext.AreaType
            Case QDeAreaType.FormulaOperands
                cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken

            Case Else
                ' nothing to do

        End Select

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub  ' ContextMenu


    ''' <summary>
    ''' Offers above-and-below positions only when a source is available and does not already
    ''' contain this element. Value-type sources are accepted; any other source is accepted only if
    ''' it is neither drilldown nor structure. Otherwise aResult keeps its default value.
    ''' </summary>
    Public Overrides Function PasteAllowed(cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        Dim aResult As QDeRelativePositions
        Dim aChar As QDbCharacteristic = Nothing

        If Not cPasteInfo.SourceContains(Me) AndAlso cPasteInfo.SourceAvailable Then
            If cPasteInfo.SourceIsValueType OrElse Not (cPasteInfo.SourceIsDrilldown OrElse cPasteInfo.SourceIsStructure) Then
                aResult = QDeRelativePositions.AboveAndBelow

                If cPasteInfo.SourceIsValueType Then
                    aChar = DirectCast(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                    ' Example: a value-type source whose display characteristic uses CellUnique
                    ' selection and which comes from two source views ends with Nil, so the paste
                    ' is refused.
                    If aChar.SelectionMode = QDeSelectionMode.CellUnique AndAlso cPasteInfo.SourceViews.Count > 1 Then
                        aResult = QDeRelativePositions.Nil

                    End If
                End If

            End If

        End If

        Return aResult

    End Function


#Region "IQDValueType"


#Region "Characteristic"

    ''' <summary>
    ''' Both this property and DisplayCharacteristic return the shared keyfigure meta
    ''' characteristic, whatever the view.
    ''' </summary>
    Public ReadOnly Property Characteristic As QDbCharacteristic Implements IQDValueType.Characteristic
        Get
            Return QDmMetaBase.MetaKeyfigure
        End Get
    End Property


    Public Function DisplayCharacteristic(iView As IQDView) As QDbCharacteristic Implements IQDValueType.DisplayCharacteristic
        '
        ' From inheritance
        '
        Return QDmMetaBase.MetaKeyfigure

    End Function


#End Region ' Characteristic


#End Region ' IQDValueType


    ''' <summary>
    ''' Property lookups go to the underlying keyfigure. When there is none, a selection space hands
    ''' over its first selection line, and any other case falls back to the shared Empty template,
    ''' so its constructor defaults apply.
    ''' </summary>
    Public Overrides Function PropertyParent(iProperty As QDpPropertyBase) As Object

        Dim aKeyfigure = Keyfigure

        If aKeyfigure Is Nothing Then
            If IsSelectionSpace Then
                Return SelectionLinesSpace(0)
            Else
                aKeyfigure = Empty
            End If
        End If

        Return aKeyfigure

    End Function


    ''' <summary>
    ''' Delegates to the underlying keyfigure when it implements IQDKeyfigure; when no keyfigure is
    ''' set, or it does not implement the interface, the result is Nil.
    ''' </summary>
    Public ReadOnly Property KeyFigureType() As QDeKeyFigureType Implements IQDKeyfigure.KeyFigureType
        Get
            Dim aKeyfigure = TryCast(Keyfigure, IQDKeyfigure)
            Return If(aKeyfigure IsNot Nothing, aKeyfigure.KeyFigureType, QDeKeyFigureType.Nil)
        End Get
    End Property


End Class  ' QDbRestrictedKeyfigure
