' Describes an InfoObject of the key figure kind and its fields: decimal places, scaling factor,
' aggregation and key figure type. Instances come only from the shared Create method, which
' returns the registered object for a name or registers a new one. FromTable then fills the fields
' from a metadata row. Display, context menu and command checks add key-figure rules first and
' then pass the adjusted values to the base class. CallLateAllowed compares a requested
' aggregation with the General aggregation that FromTable loaded, so it gives a meaningful answer
' only after FromTable has run.
#Region " Imports "

Option Strict On 	' No implicit type conversion allowed anymore (must be requested by e.g CInt() explicitly).
Option Explicit On 	' All variables must be declared.
Option Infer Off	' No type inference allowed.

Imports dramevel.bi.et.Communication.RZX0

Imports dramevel.bi.et.QueryDesigner.QDmMetaBase

#End Region

Friend Class QDbKeyFigure
    Inherits QDbInfoObject
    Implements IQDPropertiesKeyfigure
    Implements IQDValueType
    Implements IQDKeyfigure
    Implements IQDCallLate

    ''' <summary>
    ''' Both property objects are built with this instance as their owner, in field initializers, so
    ''' they exist before the constructor body runs.
    ''' </summary>
    Private mDecimalPlaces As New QDpDecimalPlaces(Me)
    Private mScalingFactor As New QDpScalingFactor(Me)

#Region "CTor"
    ''' <summary>
    ''' The constructor is private, so callers must use Create, which keeps one registered object
    ''' per name. Assigning _Name goes through the base setter, which raises KeyChanged only when
    ''' the name differs.
    ''' </summary>
    Private Sub New(ByVal iName As String)
        _Name = iName
        pIconId = QDgConstants.IconId.KeyfigureActive
    End Sub

    ' Created by InfoObjectName and Add to Repository, if not exist!
    Public Overloads Shared Function Create(ByVal iInfoObjectName As String) As QDbKeyFigure

        ' An empty name, or one of spaces only, is rejected before the registry is searched.
        If iInfoObjectName.Trim = "" Then
            Throw New QDxInfoObjectException("No InfoObjectName (KeyFigure)")
        End If

        Dim xResult As QDbInfoObject

        ' Looks the name up in the global InfoObject registry, so a later Create with the same
        ' name finds the object registered here.
        xResult = QDgGlobal.InfoObjects(iInfoObjectName)

        If xResult Is Nothing Then
            xResult = New QDbKeyFigure(iInfoObjectName)
            'Register new Keyfigure in NameTable
            QDgGlobal.InfoObjects.Add(xResult, False)
        Else
            ' The name is already registered under a different InfoObject type. The exception
            ' states the actual type and carries the name, so the caller can report it.
            If Not TypeOf xResult Is QDbKeyFigure Then
                Dim xException As New QDxInfoObjectException( _
                    String.Format("InfoObject {0} is of type {1}, requested type is ""Key figure"" InfoObject!", _
                    iInfoObjectName, _
                    xResult.InfoObjectType.ToString))
                xException.InfoObjectName = iInfoObjectName
                Throw xException
            End If
        End If

        Return CType(xResult, QDbKeyFigure)

    End Function

#End Region

#Region "Properties in IQDNamedObject that to be overwritten"

    Public Overrides ReadOnly Property LowHighFlag() As QDeLowHighFlag
        Get
            Return QDeLowHighFlag.Value
        End Get
    End Property

    Public Overrides ReadOnly Property InfoObjectType() As QDeInfoObjectType
        Get
            ' An unset (Nil) type reads as KeyFigure, so an object that FromTable has not yet
            ' filled still reports the right kind.
            If pInfoObjectType = QDeInfoObjectType.Nil Then
                Return QDeInfoObjectType.KeyFigure
            Else
                Return pInfoObjectType
            End If
        End Get
    End Property
    Friend Overrides Sub FromTable(ByVal isInfoObject As RSZ_X_COBPRO, _
                                   ByVal itCompound As RSZ_X_IOBJ_CMPTable)
        ' The base class reads the common fields first. This method then adds only the key-figure
        ' attributes.
        MyBase.FromTable(isInfoObject, itCompound)

        'Key figure attributes
        If isInfoObject.KYFDECIM = "" Then
            Me.DecimalPlaces.AbapValue = isInfoObject.DECIMALS
        Else
            Me.DecimalPlaces.AbapValue = isInfoObject.KYFDECIM
        End If
        Me.ScalingFactor.AbapValue = isInfoObject.KYFPRSNT

        ' These aggregation values are what CallLateAllowed later compares against.
        Me.Aggregation.General = QDgEnum.ToAggregationType(isInfoObject.AGGRGEN)
        Me.Aggregation.Exception = QDgEnum.ToAggregationType(isInfoObject.AGGREXC)
        Me.Aggregation.InfoObjectName = isInfoObject.AGGRCHA
        mKeyFigureType = QDgEnum.ToKeyFigureType(isInfoObject.KYFTP)

    End Sub

#End Region

#Region "Properties in IQDDisplayable that to be overwritten"

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As dramevel.bi.et.QueryDesigner.QDeDescriptionType) As String
        Get
            ' Only the ObjectName text is key-figure specific. The base TaskBar descriptions call
            ' Description(ObjectName) back through this override, so they also show the text-pool
            ' entry "165".
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("165", "Keyfigure")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

        ' Clipboard entries are added in every area. InsertToken is added only when the key figure
        ' sits among formula operands. The flags are ORed, so entries set by the caller are kept.
        cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard

        Select Case iCommandContext.AreaType
            Case QDeAreaType.FormulaOperands
                cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken
        End Select

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        ' In the formula editor, Cut, Copy, Paste, Delete and ViewProperties are allowed directly,
        ' and any other command is left to the area (AskArea). The base call below runs in every
        ' area, after these values are set.
        If iCommandContext.AreaType = QDeAreaType.FormulaEdit Then
            Select Case iCommand.Name
                Case "Cut"
                    QDgGlobal.ToCommandAllowed(True, cResult)
                Case "Copy"
                    QDgGlobal.ToCommandAllowed(True, cResult)
                Case "Paste"
                    QDgGlobal.ToCommandAllowed(True, cResult)
                Case "Delete"
                    QDgGlobal.ToCommandAllowed(True, cResult)
                Case "ViewProperties"
                    QDgGlobal.ToCommandAllowed(True, cResult)
                Case Else
                    QDgGlobal.ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)
            End Select
        End If

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub

#End Region

#Region " Debugging "

    ''' <summary>
    ''' Writes a header line at hierarchy level, then indented detail lines. IsDetail and the indent
    ''' are restored at the end, so later protocol output keeps its level.
    ''' </summary>
    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        cProtocol.IsHierarchy = True
        cProtocol.WriteLine("KYF: " & Me.Name.Value & "  [" & Me.Text.ValueResolved & "]")
        cProtocol.Indent()
        cProtocol.IsDetail = True
        cProtocol.WriteLine("Decimals = " & Me.DecimalPlaces.Value.ToString)
        cProtocol.WriteLine("ScalingFactor = " & Me.ScalingFactor.Value.ToString)
        Me.Aggregation.DebugProtocol(cProtocol)
        cProtocol.WriteLine("KeyFigureType = " & Me.KeyFigureType.ToString)
        cProtocol.IsDetail = False
        cProtocol.Unindent()
    End Sub

#End Region

#Region " Methods "

#End Region

#Region " Properties "

    Public ReadOnly Property ScalingFactor() As QDpScalingFactor Implements IQDPropertiesKeyfigure.ScalingFactor
        Get
            Return mScalingFactor
        End Get
    End Property

    Public ReadOnly Property DecimalPlaces() As QDpDecimalPlaces Implements IQDPropertiesKeyfigure.DecimalPlaces
        Get
            Return mDecimalPlaces
        End Get
    End Property

    ''' <summary>
    ''' Always returns the shared key-figure meta characteristic, not a per-object value.
    ''' DisplayCharacteristic does the same for any view.
    ''' </summary>
    Public ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            Return QDmMetaBase.MetaKeyfigure
        End Get
    End Property

    Private ReadOnly Property IQDElement_IsKeyfigure() As Boolean Implements IQDElement.IsKeyfigure
        Get
            Return True
        End Get
    End Property

    Public Function DisplayCharacteristic(ByVal iView As IQDView) As QDbCharacteristic Implements IQDValueType.DisplayCharacteristic
        Return QDmMetaBase.MetaKeyfigure
    End Function

    Private mKeyFigureType As QDeKeyFigureType
    ''' <summary>
    ''' Stays at the enum default until FromTable sets it from the KYFTP column.
    ''' </summary>
    Public ReadOnly Property KeyFigureType() As QDeKeyFigureType Implements IQDKeyfigure.KeyFigureType
        Get
            Return mKeyFigureType
        End Get
    End Property

    Friend Aggregation As QDsAggregation ' Only for advanced protocolling at changes !!! (otherwise use "DefaultAggregation" in QDpAggregation)

#End Region

#Region "Interface IQDCallLate"

    ''' <summary>
    ''' A request for no aggregation counts as Summation. For example, with General = Summation, a
    ''' None request becomes Summation and the result is True. Any other request is True only when
    ''' it equals General. iAggregation is ByVal, so the remapping does not reach the caller.
    ''' </summary>
    Private Function IQDCallLate_CallLateAllowed(ByVal iAggregation As QDeAggregationType) As Boolean Implements IQDCallLate.CallLateAllowed
        Dim xResult As Boolean = False
        Select Case iAggregation
            Case QDeAggregationType.None
                iAggregation = QDeAggregationType.Summation
        End Select
        xResult = (iAggregation = Me.Aggregation.General)
        Return xResult
    End Function

#End Region

End Class
