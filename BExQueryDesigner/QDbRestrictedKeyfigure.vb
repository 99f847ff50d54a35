' Models a restricted keyfigure in the query designer: a selection that always reports itself as a
' keyfigure and is always reusable. A shared Empty template holds default property values, and is
' returned by EmptyInstance and used as the fallback property parent. Create looks up the global
' element registry by uid and either reuses a matching instance or builds a new one; both
' constructors run Init for the default attributes. Command, context-menu and paste rules set this
' type's own answers and then pass the result on to the base class, except paste, which is decided
' here. For a new element that has a parent query, saving first waits for a server authorization
' check.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.Communication

Imports SAP.Connector
Imports System.ComponentModel

Imports dramevel.bi.et.QueryDesigner.QDgGlobal
Imports dramevel.bi.et.QueryDesigner.QDgConstants

'************************************************************************
' Restricted Keyfigure
'************************************************************************
Friend Class QDbRestrictedKeyfigure
    Inherits QDbSelection
    Implements IQDValueType, IQDKeyfigure, IQDCallLate
    ''' <summary>
    ''' Filled once by the shared constructor, so every caller of EmptyInstance or PropertyParent
    ''' sees the same defaults on the same object.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbRestrictedKeyfigure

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
        Empty.Hidden.Value = ""
        Empty.Highlight.Value = False
    End Sub

    ''' <summary>
    ''' Returns the shared template rather than a new object, so changes made through this reference
    ''' affect every user of Empty.
    ''' </summary>
    Public Overrides Function EmptyInstance() As QDbElement
        Return QDbRestrictedKeyfigure.Empty
    End Function

#Region "    Element Management"

    ' Load all objects of this type and insert them into destination collection 
    Public Shared Shadows Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
        Dim lMethodName As String = "QDbRestrictedKeyfigure::Load"
        Dim lResult As New QDcElement(lMethodName)

        ' The base loader is asked for restricted keyfigures, and the TypeOf test keeps only
        ' instances of this exact class (or subclasses) in the returned collection.
        Dim lElements As QDcElement = QDbElement.Load(iInfoProvider, QDeElementType.RestrictedKeyfigure)
        For Each lElement As QDbElement In lElements
            If TypeOf lElement Is QDbRestrictedKeyfigure Then
                lResult.Add(lElement, False)
            End If
        Next
        Return lResult
    End Function

    ' Default attributes
    Private Sub Init()
        pElementSubType = QDeElementType.RestrictedKeyfigure
        pIconId = QDgConstants.IconId.RestrictedKeyfigure
        pRequiredTables = QueryTableName.RKF
        ' This goes through the overridden setter, which always stores True; because the value is
        ' True, nothing is added to the error bag.
        Reusable = True
        Created = QDsChangeData.Create()
        ' LastChanged starts equal to Created, so a freshly initialized element shows no later
        ' change.
        LastChanged = Created
        pParseTextForVariables = True

    End Sub

    Public Sub New()
        MyBase.New()
        Init()
    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Init()
    End Sub

    ' Create Element AND enter it in Global.Elements
    Friend Shared Function Create(ByVal iUid As String) As QDbRestrictedKeyfigure
        Dim lResult As QDbRestrictedKeyfigure
        ' A uid that is not registered gives a new instance; a registered uid of this type gives
        ' back the existing object instead of a duplicate.
        Dim lElement = QDgGlobal.Elements(iUid)
        If lElement Is Nothing Then
            lResult = New QDbRestrictedKeyfigure(iUid)
        Else
            If TypeOf lElement Is QDbRestrictedKeyfigure Then
                lResult = CType(lElement, QDbRestrictedKeyfigure)
            Else
                ' A uid already held by a different element class is an error, and the uid is
                ' attached to the exception so the caller can identify the conflicting element.
                Dim ex As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                            lElement.Text.Value, lElement.Uid, lElement.GetType.Name, "QDbRestrictedKeyfigure"))
                ex.Uid = lElement.Uid
                Throw ex
            End If
        End If
        Return lResult
    End Function

#End Region

#Region "    Description"

    ' Hard coded name used as description
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the object name and the two save command texts are overridden; every other
            ' description type comes from the base class.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("163", "Restricted keyfigure")
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("ZVV", "Save restricted keyfigure")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("ZVE", "Save restricted keyfigure as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

#End Region

#Region "    Display"

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Return MyBase.ToDisplayHeader(cView, iDisplayContext)
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' The base detail display runs only in the SelectionDetail area; in every other area the
        ' result is Display without calling the base.
        Dim lResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Select Case iDisplayContext.AreaType
            Case QDeAreaType.SelectionDetail
                lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End Select
        Return lResult
    End Function

#End Region

#Region "IQDIBElement Implementation"

    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return True
        End Get
    End Property

#Region "       Command Management"

    ' Return if command is allowed for iCommandContext 
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' Sets this type's answer for four specific commands first; the base call below still
        ' receives cResult by reference and can change it further.
        If AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) AndAlso _
           iCommand.Name = "NewRestricted" Then
            ToCommandAllowed(True, cResult)

        ElseIf iCommand.Name = "EditElement" Then
            ToCommandAllowed(True, cResult)
        ElseIf iCommand.Name = "Cut" Then
            ToCommandAllowed(False, cResult)
        ElseIf iCommand.Name = "RemoveModelObject" AndAlso _
               iCommandContext.AreaType = QDeAreaType.SelectionDetail Then
            ToCommandAllowed(False, cResult)

        End If

        ' The base class is called for every command, including the ones decided above.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub


    Public Overloads Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        If AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
            ' Flags are ORed in, so flags already in cPopupMenu are kept, and the base class adds
            ' its own afterwards.
            cPopupMenu = cPopupMenu Or QDePopupMenu.RestrictedNew Or _
              QDePopupMenu.EditElement Or QDePopupMenu.SaveElement
        End If

        Select Case iCommandContext.AreaType
            Case QDeAreaType.FormulaOperands
                cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken
        End Select

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

#End Region

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim lDisplayCharacteristic As QDbCharacteristic = Nothing
        ' AndAlso binds tighter than OrElse, so the source must not contain this element, must be
        ' available, and must either be a value type or be neither a drilldown nor a structure.
        If Not cPasteInfo.SourceContains(Me) AndAlso _
           cPasteInfo.SourceAvailable AndAlso _
           (cPasteInfo.SourceIsValueType OrElse _
            Not cPasteInfo.SourceIsDrilldown AndAlso _
            Not cPasteInfo.SourceIsStructure) Then
            Dim lResult As QDeRelativePositions = QDeRelativePositions.AboveAndBelow
            If cPasteInfo.SourceIsValueType Then
                lDisplayCharacteristic = CType(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                ' A value-type source whose display characteristic is CellUnique and that spans
                ' several views cannot be pasted: with two source views the result is Nil, with
                ' one view it stays AboveAndBelow.
                If lDisplayCharacteristic.SelectionMode = QDeSelectionMode.CellUnique AndAlso _
                   cPasteInfo.SourceViews.Count > 1 Then
                    lResult = QDeRelativePositions.Nil
                End If
            End If
            Return lResult
        Else
            ' Nothing in a function returning an enum gives that enum's default value.
            Return Nothing
        End If
    End Function
#End Region

#Region "IQDValueType Implementation"

    <Browsable(False)> _
    Public ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            ' Both this property and DisplayCharacteristic return the meta keyfigure
            ' characteristic, whatever view is passed.
            Return QDmMetaBase.MetaKeyfigure
        End Get
    End Property

    Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic Implements IQDValueType.DisplayCharacteristic
        Return QDmMetaBase.MetaKeyfigure
    End Function

#End Region

#Region "    Property Parent"

    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        ' Property edits go to the underlying keyfigure when there is one; otherwise they go to
        ' the first selection line in selection-space mode, or to the Empty template.
        Dim lResult As IQDPropertiesKeyfigure = Keyfigure
        If lResult Is Nothing Then
            If IsSelectionSpace Then
                Return SelectionLinesSpace(0)
            Else
                lResult = Empty
            End If
        End If
        Return lResult
    End Function

#End Region

#Region " IQDKeyfigure "

    Private mInKeyFigureType As Boolean

    Public ReadOnly Property KeyFigureType() As QDeKeyFigureType Implements IQDKeyfigure.KeyFigureType
        Get
            Const cMethodName As String = "QDbKeyfigure.KeyFigureType"
            Dim lResult As QDeKeyFigureType = QDeKeyFigureType.Nil
            ' The flag stops re-entry: if reading the keyfigure's type leads back to this
            ' property, the inner call returns Nil instead of recursing.
            If Not mInKeyFigureType Then
                mInKeyFigureType = True
                If TypeOf Keyfigure Is IQDKeyfigure Then
                    lResult = CType(Keyfigure, IQDKeyfigure).KeyFigureType
                End If
                mInKeyFigureType = False
            End If
            Return lResult
        End Get
    End Property

#End Region

#Region "  Save with higher version"

    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim lResult As Integer = MyBase.VersionToSave
            ' Any InputMode other than the default or "N", or any non-default ConversionTypeUnit,
            ' raises the save version to at least 100. For example, a base version of 90 becomes
            ' 100, while 101 stays 101.
            If Not InputMode.IsDefault AndAlso InputMode.Value <> "N" Then
                lResult = Math.Max(lResult, 100)
            End If
            If Not ConversionTypeUnit.IsDefault Then
                lResult = Math.Max(lResult, 100)
            End If
            Return lResult
        End Get
    End Property

    Public Overrides ReadOnly Property VersionMax() As Integer
        Get
            ' Upper bound for the version this element may be saved with.
            Return 102
        End Get
    End Property

#End Region

#Region " Reusable "

    Public Overrides Property Reusable() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' The stored value is always True; a False that arrives while initializing is recorded
            ' in the error bag under "AddToRKF", and a False at any other time is ignored.
            MyBase.Reusable = True
            If Not Value AndAlso Initializing Then
                ErrorBag.Add("AddToRKF", Me)
            End If
        End Set
    End Property

    Protected Overrides Function SavePreProcess() As Boolean
        Dim lResult As Boolean = True

        ' Check if save of new restricted KF is allowed 
        If IsNew() Then
            Dim lServerException As RfcException = Nothing
            Dim lNewAuthty As Integer = 0
            ' The check runs only when a parent query exists; without one, lResult stays True and
            ' the save goes ahead.
            Dim lQuery As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)
            If Not lQuery Is Nothing Then
                Try
                    CommunicationFactory.RZX0.rszxComponentAuthtyCheck( _
                        lQuery.InfoProvider.Name.Value, Name.Value, "", "", QDgEnum.ToAbap(ElementType), _
                        "01", lNewAuthty)

                Catch ex As RfcException
                    lServerException = ex
                    ' The caught exception is kept so that the error code and the exception are
                    ' passed together to GetServerError, whose result becomes the return value.
                    lNewAuthty = CommunicationFactory.CRfcError.RfcErrorCall ' If an exception occurs we do not allow the save
                End Try

                ' Process Return Code
                lResult = QDbMessageManager.GetServerError(lNewAuthty, lServerException, 1, "")
            End If
        End If

        Return lResult
    End Function


#End Region


    ' Can this element be set to reusable/unknown to the model 
    Protected Overrides ReadOnly Property ReusableAllowed() As Boolean
        Get
            Return True
        End Get
    End Property

    Private Function CallLateAllowed(ByVal iAggregation As QDeAggregationType) As Boolean Implements IQDCallLate.CallLateAllowed
        ' Call-late is refused for every aggregation type.
        Return False
    End Function

End Class
