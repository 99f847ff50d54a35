' Holds two kinds of query-designer model objects: attribute metadata on a characteristic, and a
' cell placed at the crossing of two structure members. For an attribute, Create finds or builds
' the object on its characteristic, and FromTable fills its type codes, text-existence flags and
' value presentation from an RSZ_X_ATTRIBUTES row. A cell wraps a QDbElement and keeps two
' coordinate members. The coordinate setters keep that element's where-used links and redisplay
' subscriptions in step with the coordinates. Those coordinates decide the cell type, its default
' text, the row/column shown in the OLAP view and the member UIDs written to and read from the
' RSZ_X_CEL row.
Imports dramevel.bi.et.common.appl

Friend Class QDbAttributeMeta
    Inherits QDbValue
    '--------------------------------------------------------------------------------
    '- Attributes
    Protected pAttributeType As String
    Protected pKeyfigureType As String
    Protected pBaseInfoObject As QDbCharacteristic

    ''' <summary>
    ''' Field initializers run in declaration order after MyBase.New, so mValuePresentation already
    ''' exists when the text presentation below is built with it. Moving this line after the next
    ''' one would hand Nothing to QDpValuePresentationText.
    ''' </summary>
    Protected mValuePresentation As New QDpValuePresentation(Me)
    Protected mValuePresentationText As New QDpValuePresentationText(Me, mValuePresentation)

    Protected pInternalAbapType As QDeInternalAbapType
    Protected pInfoObjectType As QDeInfoObjectType
    Protected pLongTextExist As Boolean
    Protected pMidTextExist As Boolean
    Protected pShortTextExist As Boolean
    '--------------------------------------------------------------------------------
    '- Constructors
    Private Sub Init(ByVal iCharacteristic As QDbCharacteristic)
        ' The icon is set first, then the object registers itself on its characteristic through
        ' AttributeAdd. Both constructors call Init, so every attribute built this way is attached
        ' to the characteristic it was created for.
        pIconId = QDgConstants.IconId.Attribute
        iCharacteristic.AttributeAdd(Me)
    End Sub
    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, ByVal iName As String)
        MyBase.New(iCharacteristic, iName)
        Init(iCharacteristic)
    End Sub
    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, ByVal iName As String, _
        ByVal iText As String)
        MyBase.New(iCharacteristic, iName, iText)
        Init(iCharacteristic)
    End Sub
    Public Shared Function Create(ByVal iCharacteristicName As String, _
        ByVal iAttributeName As String, Optional ByVal iAttributeText As String = "") As QDbAttributeMeta
        Dim lCharacteristic As QDbCharacteristic
        ' Attributes are looked up per characteristic by name. An existing attribute is returned
        ' instead of a second one being built, and only a non-empty iAttributeText overwrites its
        ' text.
        lCharacteristic = QDbCharacteristic.Create(iCharacteristicName)
        If Not lCharacteristic.Attributes.Contains(iAttributeName) Then
            Create = New QDbAttributeMeta(lCharacteristic, iAttributeName)
        Else
            Create = lCharacteristic.Attributes(iAttributeName)
        End If
        If Not (iAttributeText = "") Then
            Create.Text.Value = iAttributeText
        End If
    End Function
    '--------------------------------------------------------------------------------
    Public ReadOnly Property InfoObjectType() As QDeInfoObjectType
        Get
            ' Before FromTable has run, or when the row's IOBJTP maps to Nil, the object reports
            ' itself as an Attribute rather than Nil.
            If pInfoObjectType = QDeInfoObjectType.Nil Then
                Return QDeInfoObjectType.Attribute
            End If
            Return pInfoObjectType
        End Get
    End Property
    '--------------------------------------------------------------------------------
    '- MetaData
    Public ReadOnly Property LongTextExist() As Boolean
        Get
            Return pLongTextExist
        End Get
    End Property
    Public ReadOnly Property MediumTextExist() As Boolean
        Get
            Return pMidTextExist
        End Get
    End Property
    Public ReadOnly Property ShortTextExist() As Boolean
        Get
            Return pShortTextExist
        End Get
    End Property
    '--------------------------------------------------------------------------------
    '- Presentation
    Public ReadOnly Property ValuePresentation() As QDpValuePresentation
        Get
            Return mValuePresentation
        End Get
    End Property
    Public ReadOnly Property ValuePresentationText() As QDpValuePresentationText
        Get
            ' Fills in a default on read, only while the text presentation still holds its
            ' default. The choice prefers long over medium over short text: with the long and
            ' medium flags both set, the value becomes "2". With no flag set, it stays at its
            ' default.
            If mValuePresentationText.IsDefault Then
                If LongTextExist = True Then
                    mValuePresentationText.Value = "2"
                ElseIf MediumTextExist = True Then
                    mValuePresentationText.Value = "1"
                ElseIf ShortTextExist = True Then
                    mValuePresentationText.Value = "0"
                End If
            End If
            Return mValuePresentationText
        End Get
    End Property
    '--------------------------------------------------------------------------------
    '- Data type
    Private Const gcDataQuantity As String = "QUAN"
    Private Const gcDataAmount As String = "CURR"
    Private Const gcDataDate As String = "DATS"
    Private Const gcDataTime As String = "TIMS"
    Private Const gcDataNumber As String = "DEC"
    Private Const gcDataInteger As String = "INT4"
    Private Const gcDataNumchar As String = "NUMC"
    Private Const gcKYFQuantity As String = "QUA"
    Private Const gcKYFAmount As String = "AMO"
    Private Const gcKYFDate As String = "DAT"
    Private Const gcKYFTime As String = "TIM"
    Private Const gcKYFNumber As String = "NUM"
    Private Const gcKYFInteger As String = "INT"

    Private mDATATP As String = ""
    Private mKYFTP As String = ""
    ''' <summary>
    ''' Compares the raw DATATP and KYFTP codes saved by FromTable. Until FromTable has run, both
    ''' codes are empty and the result is False.
    ''' </summary>
    Public ReadOnly Property IsNumeric() As Boolean
        Get
            ' Select Case True runs the first case whose condition is True. The matching cases
            ' have empty bodies, so any match drops out of the Select and reaches Return True. For
            ' example, a DATATP of "CURR" matches the amount case and yields True, and a KYFTP of
            ' "INT" does the same whatever DATATP holds. Only Case Else returns False. NUMC is
            ' checked for DATATP alone and has no KYFTP counterpart.
            Select Case True
                Case mDATATP = gcDataQuantity
                Case mKYFTP = gcKYFQuantity
                Case mDATATP = gcDataAmount
                Case mKYFTP = gcKYFAmount
                Case mDATATP = gcDataDate
                Case mKYFTP = gcKYFDate
                Case mDATATP = gcDataTime
                Case mKYFTP = gcKYFTime
                Case mDATATP = gcDataNumber
                Case mKYFTP = gcKYFNumber
                Case mDATATP = gcDataInteger
                Case mKYFTP = gcKYFInteger
                Case mDATATP = gcDataNumchar
            Case Else
                Return False
            End Select
            Return True
        End Get
    End Property
    '--------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------
    '- Data Import/Export
    Friend Sub FromTable(ByVal isAttribute As Communication.RZX0.RSZ_X_ATTRIBUTES)
        ' Copies one attribute row into this object. The presentation code CHAPRSNT goes to both
        ' presentation properties, and the raw DATATP and KYFTP are also kept as strings for
        ' IsNumeric.
        Name = isAttribute.ATTRINM
        Text.Value = isAttribute.TXTLG
        pAttributeType = isAttribute.ATTRITP
        pKeyfigureType = isAttribute.KYFTP
        ' CType raises an InvalidCastException if the global info object registered under CHABASNM
        ' is not a QDbCharacteristic.
        pBaseInfoObject = CType(QDgGlobal.InfoObjects.Item(isAttribute.CHABASNM), QDbCharacteristic)
        mValuePresentation.AbapValue = isAttribute.CHAPRSNT
        mValuePresentationText.AbapValue = isAttribute.CHAPRSNT
        pInternalAbapType = QDgEnum.ToInternalAbapType(isAttribute.DATATP)
        pInfoObjectType = QDgEnum.ToInfoObjectType(isAttribute.IOBJTP)
        ' The three text flags feed ValuePresentationText's choice of a default presentation.
        pLongTextExist = QDgEnum.ToBoolean(isAttribute.TXTLGFL)
        pMidTextExist = QDgEnum.ToBoolean(isAttribute.TXTMDFL)
        pShortTextExist = QDgEnum.ToBoolean(isAttribute.TXTSHFL)

        mDATATP = isAttribute.DATATP
        mKYFTP = isAttribute.KYFTP
    End Sub
    '--------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------
    '- TroubleShooting
    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        cProtocol.WriteLine("ATR: Name {0}, Text {1}", Name, Text.Value)
    End Sub
    '--------------------------------------------------------------------------------
    '- Commands
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the object-name description is specific to attributes: it is read from the text
            ' pool with "Attribute" as fallback text. Every other description type goes to the
            ' base class.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("177", "Attribute")
            End Select
            Return MyBase.Description(iDescriptionType)
        End Get
    End Property
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
        ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' Cut is refused and Copy allowed here. The base class is then consulted for every
        ' command, these two included, so it sees the values already set in cResult.
        Select Case iCommand.Name
            Case "Cut"
                QDgGlobal.ToCommandAllowed(False, cResult)
            Case "Copy"
                QDgGlobal.ToCommandAllowed(True, cResult)
            Case Else
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
End Class
Partial Friend Class QDbCell
    Implements IQDCell
    ''' <summary>
    ''' The wrapped element that the cell's where-used entries, errors and messages are recorded on.
    ''' It must be set before either coordinate is assigned, because the coordinate setters call
    ''' into it.
    ''' </summary>
    Private mCell As QDbElement
    ''' <summary>
    ''' The two structure members that locate the cell. The cell counts as external unless both are
    ''' set.
    ''' </summary>
    Private mCoordinate1 As IQDStructureMember
    Private mCoordinate2 As IQDStructureMember
    Private mText As QDpText
    '--------------------------------------------------------------------------------
    '- EventHandling
    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
    '--------------------------------------------------------------------------------
    '- Constructor
    Public Sub New(ByVal iCell As QDbElement)
        MyBase.New()
        '--------------------------------------------------------------------------------
        '- Properties
        mText = New QDpText("Text")
        mCell = iCell
    End Sub
    '--------------------------------------------------------------------------------
    '- EventHanding
    Private Sub RedisplayNecessaryHandler(ByVal iSender As System.Object, ByVal iE As dramevel.bi.et.QueryDesigner.QDaChangeDetailEventArgs)
        ' Only text changes on a coordinate are passed on, because the cell's default text is
        ' built from the coordinates' texts.
        If iE.TextChanged Then
            mCell.OnRedisplayNecessary(iE)
        End If
    End Sub
    Public Property Cell() As QDbElement
        Get
            Return mCell
        End Get
        Set(ByVal Value As QDbElement)
            ' Replacing the element does not move where-used entries or handlers already
            ' registered on the previous element by the coordinate setters.
            mCell = Value
        End Set
    End Property
    ''' <summary>
    ''' Walks up the parent chain from the candidate and stops at Nothing, at this cell or at the
    ''' first QDbQuery, then returns whichever it stopped on.
    ''' </summary>
    Public Function ParentComponent(ByVal iParentCandidate As QDbElement) As QDbElement
        Dim lParent As QDbElement = iParentCandidate
        Do While lParent IsNot Nothing AndAlso lParent IsNot Me AndAlso Not TypeOf lParent Is QDbQuery
            lParent = lParent.ParentComponent()
        Loop
        Return lParent
    End Function
    Friend ReadOnly Property TextDefault() As String
        Get
            ' Without both coordinates, the text is the numbered help-cell label, using the cell's
            ' 1-based position in its parent area. The cell at index 2 gets number 3; with no
            ' parent area the number is 0.
            If mCoordinate1 Is Nothing OrElse mCoordinate2 Is Nothing Then
                Dim lArea As QDbArea = mCell.ParentArea(QDeAreaType.Nil)
                Dim lNumber As Integer

                If Not (lArea Is Nothing) Then
                    lNumber = lArea.Using.IndexOf(mCell) + 1
                Else
                    lNumber = 0
                End If
                Return (QDgGlobal.TextPool("ZWI", "Helpcell &1", lNumber.ToString))
            Else
                ' Coordinate2's text comes first. A second coordinate "Revenue" and a first
                ' coordinate "Actual" give "Revenue/Actual".
                Return String.Concat(mCoordinate2.Text, "/", mCoordinate1.Text)
            End If
        End Get
    End Property
    Public Function VersionGet(ByVal iCell As QDbElement) As Integer
        Return 0
    End Function
    Public ReadOnly Property IsInitial() As Boolean
        Get
            Return False
        End Get
    End Property
#Region "Properties"
    Public Property Coordinate1() As IQDStructureMember Implements IQDCell.Coordinate1
        Get
            Return mCoordinate1
        End Get
        Set(ByVal Value As IQDStructureMember)
            ' The old member is unhooked before the new one is stored, so the where-used list and
            ' the RedisplayNecessary subscription always match the current coordinate. Assigning
            ' Nothing only unhooks, and assigning the same member again removes and then re-adds
            ' it.
            If Not mCoordinate1 Is Nothing Then
                mCell.WhereUsedRemove(mCoordinate1)
                RemoveHandler mCoordinate1.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            End If
            mCoordinate1 = Value
            If Not mCoordinate1 Is Nothing Then
                mCell.WhereUsedAdd(mCoordinate1)
                AddHandler mCoordinate1.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            End If
        End Set
    End Property
    Public Property Coordinate2() As IQDStructureMember Implements IQDCell.Coordinate2
        Get
            Return mCoordinate2
        End Get
        Set(ByVal Value As IQDStructureMember)
            If Not mCoordinate2 Is Nothing Then
                mCell.WhereUsedRemove(mCoordinate2)
                RemoveHandler mCoordinate2.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            End If
            mCoordinate2 = Value
            If Not mCoordinate2 Is Nothing Then
                mCell.WhereUsedAdd(mCoordinate2)
                AddHandler mCoordinate2.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            End If
        End Set
    End Property
    Public ReadOnly Property CellType() As QDeCellType Implements IQDCell.CellType
        Get
            ' A missing coordinate makes the cell external before Hidden is looked at. Of two
            ' placed cells, one with any Hidden value is Deleted and the rest are Redefine.
            If (mCoordinate1 Is Nothing) OrElse (mCoordinate2 Is Nothing) Then
                Return QDeCellType.External
            ElseIf mCell.Hidden.Value <> "" Then
                Return QDeCellType.Deleted
            Else
                Return QDeCellType.Redefine
            End If
        End Get
    End Property
    Public Property AreaType() As QDeAreaType
        Get
            ' The getter always reports CellNormal whatever was assigned, because assignments go
            ' to the wrapped element's own AreaType.
            Return QDeAreaType.CellNormal
        End Get
        Set(ByVal Value As QDeAreaType)
            mCell.AreaType = Value
        End Set
    End Property
#End Region
    '--------------------------------------------------------------------------------
    '- WhereUsed & SwitchDependent
    Public Function GetSwitchDependencies() As QDcElement Implements IQDCell.GetSwitchDependencies
        ' Builds a fresh collection and fills it through the overload below.
        Dim lElements As New QDcElement("QDbElement::GetSwitchDependencies")
        GetSwitchDependencies(lElements)
        Return lElements
    End Function
    Public Sub GetSwitchDependencies(ByVal cElements As QDcElement)
        Dim lElement As QDbElement
        ' Of all elements that use the wrapped cell, only formulas are collected as switch
        ' dependencies.
        For Each lElement In mCell.WhereUsed
            If TypeOf lElement Is QDbFormula Then
                cElements.Add(lElement, True)
            End If
        Next
    End Sub
    '--------------------------------------------------------------------------------
    '- Repair
    Public Sub FromTable(ByVal isCel As Communication.RZX0.RSZ_X_CEL, ByVal iElements As QDcElement) Implements IQDCell.FromTable
        ' Each member UID is looked up first in the elements passed in for this load. Only if that
        ' gives Nothing is the global element table tried.
        Coordinate1 = CType(iElements.Item(isCel.MEMUID1), IQDStructureMember)
        Coordinate2 = CType(iElements.Item(isCel.MEMUID2), IQDStructureMember)
        If Coordinate1 Is Nothing Then
            Coordinate1 = CType(QDgGlobal.Elements.Item(isCel.MEMUID1), IQDStructureMember)
        End If
        If Coordinate2 Is Nothing Then
            Coordinate2 = CType(QDgGlobal.Elements.Item(isCel.MEMUID2), IQDStructureMember)
        End If
        ' A cell with exactly one resolvable coordinate cannot be placed. Both coordinates are
        ' cleared through the setters, which also unhooks the one that resolved, and a
        ' MoveToExternal entry is recorded for RepairFinish. When neither resolves, the cell
        ' simply stays external without that entry.
        If (Coordinate1 Is Nothing) Xor (Coordinate2 Is Nothing) Then 'not both coords is inital
            Coordinate1 = Nothing
            Coordinate2 = Nothing
            mCell.ErrorBag.Add("MoveToExternal", Nothing)
        End If
    End Sub
    Public Sub RepairFinish()
        ' Acts only on repaired cells that carry the MoveToExternal entry from FromTable. Because
        ' the entry is removed here, calling this again does not add the messages a second time.
        If mCell.IsRepaired Then
            If mCell.ErrorBag.Contains("MoveToExternal") Then 'cell moved to external due to repairing reasons
                mCell.ErrorBag.Remove("MoveToExternal")
                Dim lQuery As QDbQuery = CType(mCell.Parent(QDeElementType.Query), QDbQuery)
                If Not (lQuery Is Nothing) Then
                    ' Message 980 is added to the query only if it has no messages yet, after edit
                    ' access has been requested. The cell's own warning 986 is added whenever the
                    ' entry was found.
                    If Not lQuery.HasMessages Then
                        lQuery.RequestAccessLevel(QDeAccess.Edit)
                        lQuery.MessageList.Add(lQuery, QDeAreaType.Nil, QDeMessageType.Information, _
                            980, lQuery.Description(QDeDescriptionType.ObjectName), _
                            lQuery.Description(QDeDescriptionType.Text), "", "")
                    End If
                End If
                mCell.MessageList.Add(mCell, QDeAreaType.CellExternal, QDeMessageType.Warning, _
                    986, mCell.Description(QDeDescriptionType.ObjectName), "<Replace>", "", "")
            End If
        End If
    End Sub
#Region "Data-Exchange with Table"
    Public Function ToTable(ByVal isEltDir As Communication.RZX0.RSZ_X_ELTDIR, _
        ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable
        ' In the element directory row, the only thing marked is that the element is a cell.
        isEltDir.ISCELL = QDgEnum.ToAbap(True)
        Return True
    End Function
    Public Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, _
        ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' For a query or sheet source, the cross-reference is written as an optional normal-cell
        ' layout. For any other source it gets the Nil layout and is not optional. A position is
        ' written for every source except a formula.
        If TypeOf iSource Is QDbQuery OrElse TypeOf iSource Is QDbSheet Then
            isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.CellNormal)
            isEltXRef.OPTIONAL = QDgEnum.ToAbap(True)
        Else
            isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Nil)
            isEltXRef.OPTIONAL = QDgEnum.ToAbap(False)
        End If

        If Not TypeOf iSource Is QDbFormula Then
            isEltXRef.POSN = QDgEnum.ToAbap(0, 10)
        End If
        Return True
    End Function
    Public Function ToTable(ByVal isCel As Communication.RZX0.RSZ_X_CEL, _
        ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDCell.ToTable
        Dim lSheet As QDbSheet = Nothing
        ' External cells write fixed constant UIDs for both members instead of member UIDs.
        If mCoordinate1 Is Nothing OrElse mCoordinate2 Is Nothing Then
            isCel.MEMUID1 = "0000000000000000000000000"
            isCel.MEMUID2 = "0000000000000000000000000"
        Else
            lSheet = CType(mCoordinate1.ParentStructure.Parent(QDeElementType.Sheet), QDbSheet)
            Log.Trace.Assert(Not (lSheet Is Nothing), QDgGlobal.DisplayClassAndMethod() & "no sheet found for structure")

            ' The member of the sheet's first structure always goes to MEMUID1, whichever
            ' coordinate property holds it. Swapping Coordinate1 and Coordinate2 therefore does
            ' not change the stored row.
            If mCoordinate1.ParentStructure Is lSheet.FirstStructure Then
                isCel.MEMUID1 = mCoordinate1.UidGet(iToTableInfo)
                isCel.MEMUID2 = mCoordinate2.UidGet(iToTableInfo)
            Else
                isCel.MEMUID2 = mCoordinate1.UidGet(iToTableInfo)
                isCel.MEMUID1 = mCoordinate2.UidGet(iToTableInfo)
            End If
        End If
        ' The cell type is recomputed from the current coordinates and Hidden value at save time.
        isCel.CELLTP = QDgEnum.ToAbap(CellType)
        Return True
    End Function
#End Region
    '--------------------------------------------------------------------------------
    '- Delete
    Public Overridable Function DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement) As Boolean
        Dim lHandled As Boolean = False
        ' Only flat deletes, with or without root, put the wrapped cell into the delete list and
        ' report the request as handled. Other modes return False and leave the list unchanged.
        If iDeleteInfo.DeleteType = QDeMode.Flat OrElse iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
            cDeleteList.Add(mCell, True)
            lHandled = True
        End If
        Return lHandled
    End Function
    Public Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
        Dim lElement As QDbElement
        Dim lFormula As QDbFormula = Nothing
        Dim lLine As QDbFormulaLine = Nothing
        Dim lNecessary As Boolean = False

        ' A non-delete request in the report area ignores both coordinates outright.
        If iDeleteInfo.AreaType = QDeAreaType.Report AndAlso Not iDeleteInfo.IsDelete Then
            ' DirectCast raises an InvalidCastException if a coordinate member is not a
            ' QDbElement.
            lElement = DirectCast(Coordinate1, QDbElement)
            If lElement IsNot Nothing Then
                cIgnoreList.Add(lElement, True)
            End If
            lElement = DirectCast(Coordinate2, QDbElement)
            If lElement IsNot Nothing Then
                cIgnoreList.Add(lElement, True)
            End If
        Else
            ' In all other cases, a coordinate is ignored unless it is a formula with a line that
            ' uses this cell as either operand.
            lElement = DirectCast(Coordinate1, QDbElement)
            If lElement IsNot Nothing Then
                If TypeOf lElement Is QDbFormula Then
                    lFormula = CType(lElement, QDbFormula)
                    For Each lLine In lFormula.FormulaLines
                        If lLine.Operand1 Is Cell OrElse lLine.Operand2 Is Cell Then
                            lNecessary = True
                        End If
                    Next 'lLine
                End If
                If Not lNecessary Then
                    cIgnoreList.Add(lElement, True)
                End If
            End If

            ' The flag is reset so the result for the first coordinate does not carry over to the
            ' second.
            lNecessary = False
            lElement = DirectCast(Coordinate2, QDbElement)
            If lElement IsNot Nothing Then
                If TypeOf lElement Is QDbFormula Then
                    lFormula = CType(lElement, QDbFormula)
                    For Each lLine In lFormula.FormulaLines
                        If lLine.Operand1 Is Cell OrElse lLine.Operand2 Is Cell Then
                            lNecessary = True
                        End If
                    Next 'lLine
                End If
                If Not lNecessary Then
                    cIgnoreList.Add(lElement, True)
                End If
            End If
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

    End Sub
    '--------------------------------------------------------------------------------
    '- OlapView
    Public Function ToDisplayDetail(ByVal cView As IQDView, _
        ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayableBase.ToDisplayDetail
        Dim lViewCell As QDbViewCell
        ' Only cell display areas get a row/column position. Every call returns Display
        ' regardless.
        If QDgGlobal.AreaChecks.AreaIsCell(iDisplayContext) Then
            lViewCell = CType(cView, QDbViewCell)
            ' External cells are placed in row 0 of the external area, in the column given by
            ' their 1-based position there. If there is no such area, the view cell is left
            ' untouched.
            If CellType = QDeCellType.External Then
                If Not mCell Is Nothing Then
                    'search all areas and look for area with name external
                    'if area found then get index of cell
                    Dim lArea As QDbArea = mCell.ParentArea(QDeAreaType.CellExternal)
                    If Not lArea Is Nothing Then
                        lViewCell.RowModel = 0
                        lViewCell.ColumnModel = lArea.UsingIndexOf(mCell) + 1
                    End If
                End If
            Else
                Dim lCoordinate1 As QDbStructure


                Dim lCalculateIndexCoordinate1 As Integer = 0

                Dim lCalculateIndexCoordinate2 As Integer = 0
                If Coordinate1 Is Nothing Then
                    'no reference cell
                    lCoordinate1 = Nothing
                Else
                    lCoordinate1 = Coordinate1.ParentStructure
                    If Not lCoordinate1 Is Nothing Then
                        ' The position of each coordinate inside its own parent structure becomes
                        ' the zero-based index used below.
                        lCalculateIndexCoordinate1 = lCoordinate1.UsingIndexOf(CType(Coordinate1, QDbElement))
                    End If
                End If

                Dim lCoordinate2 As QDbStructure
                If Coordinate2 Is Nothing Then
                    'no reference cell
                    lCoordinate2 = Nothing
                Else
                    lCoordinate2 = Coordinate2.ParentStructure
                    If Not lCoordinate2 Is Nothing Then
                        lCalculateIndexCoordinate2 = lCoordinate2.UsingIndexOf(CType(Coordinate2, QDbElement))
                    End If
                End If

                If Not (lCoordinate1 Is Nothing) Then
                    'has columnstructure exactly the same instance as the relevant strucutere
                    If lCoordinate1 Is iDisplayContext.ColumnStructure Then
                        ' columnstructure includes the relevant characteristics
                        lViewCell.RowModel = lCalculateIndexCoordinate2 + 1
                        lViewCell.ColumnModel = lCalculateIndexCoordinate1 + 1
                    Else
                        ' row includes the relevant characteristics
                        lViewCell.RowModel = lCalculateIndexCoordinate1 + 1
                        lViewCell.ColumnModel = lCalculateIndexCoordinate2 + 1
                    End If
                End If
            End If
        End If
        Return QDeToDisplayResult.Display
    End Function
    '--------------------------------------------------------------------------------
    '- Commands
    Public Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
        ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed) Implements IQDDisplayableBase.CommandAllowed
        Select Case iCommand.Name
            Case "EditText"
                QDgGlobal.ToCommandAllowed(False, cResult)
            Case "EditElement"
                QDgGlobal.ToCommandAllowed(True, cResult)
            Case "Cut"
                ' More than one view in the context means the OLAP view, where Cut is refused. In
                ' the navigator, Cut is allowed only in a cell area.
                If iCommandContext.ViewsCount > 1 Then
                    'olapview
                    QDgGlobal.ToCommandAllowed(False, cResult)
                Else
                    'Navigator entry
                    QDgGlobal.ToCommandAllowed(QDgGlobal.AreaChecks.AreaIsCell(iCommandContext.AreaType), cResult)
                End If
            Case "Copy"

                ' Copy from the OLAP view is allowed only in formula edit or operand areas. The
                ' navigator also allows it in the normal cell area.
                If iCommandContext.ViewsCount > 1 Then
                    'olapview
                    QDgGlobal.ToCommandAllowed((iCommandContext.AreaType = QDeAreaType.FormulaEdit Or iCommandContext.AreaType = QDeAreaType.FormulaOperands), cResult)
                Else
                    'Navigator entry
                    QDgGlobal.ToCommandAllowed((iCommandContext.AreaType = QDeAreaType.FormulaEdit Or iCommandContext.AreaType = QDeAreaType.FormulaOperands Or iCommandContext.AreaType = QDeAreaType.CellNormal), cResult)
                End If
            Case "Paste"
                ' Paste leaves the choice of area to the caller through AskArea. Commands not
                ' listed here leave cResult as it was passed in.
                QDgGlobal.ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)
            Case "RemoveModelObject"
                QDgGlobal.ToCommandAllowed(True, cResult)
            Case Else
        End Select
    End Sub
    Public Overridable Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu) Implements IQDDisplayableBase.ContextMenu
        ' Flags are added to the caller's menu with Or, so entries already set are kept.
        ' InsertToken is added only in formula edit or operand areas.
        cPopupMenu = cPopupMenu Or QDePopupMenu.EditElement
        If iCommandContext.AreaType = QDeAreaType.FormulaEdit Or _
            iCommandContext.AreaType = QDeAreaType.FormulaOperands Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.InsertToken
        End If
    End Sub
    Public Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
        ' A cell may be multi-selected only together with other cells. The area type is not taken
        ' into account.
        Return TypeOf iIQDDisplayable Is IQDCell
    End Function
    Public Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' Pasting needs an available source that does not contain this cell itself. The source
        ' must also be a value type, or be neither a drilldown nor a structure. In every other
        ' case the function value keeps its default.
        If (cPasteInfo.SourceContains(mCell) = False AndAlso _
            cPasteInfo.SourceAvailable = True) Then
            If cPasteInfo.SourceIsValueType() = True OrElse _
                (cPasteInfo.SourceIsDrilldown() = False AndAlso cPasteInfo.SourceIsStructure() = False) Then
                PasteAllowed = QDeRelativePositions.AboveAndBelow
                If (PasteAllowed <> QDeRelativePositions.Nil) Then
                    PasteAllowed = QDeRelativePositions.AboveAndBelow
                End If
            End If
        End If
    End Function
    '--------------------------------------------------------------------------------
    '- TroubleShooting
    Public ReadOnly Property _Debug() As String
        Get
            ' Mirrors the external rule of CellType, so a cell with one coordinate prints as
            ' external.
            If mCoordinate1 Is Nothing OrElse mCoordinate2 Is Nothing Then
                Return String.Format("- at (External)")
            Else
                Return String.Format("- at ({0},{1})", mCoordinate1._Debug, mCoordinate2._Debug)
            End If
        End Get
    End Property
    '--------------------------------------------------------------------------------
    '- Model Functions
    Public Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        Select Case True
            ' Text properties report the wrapped element as their parent, and every other property
            ' reports Nothing.
            Case TypeOf iProperty Is QDpText : Return mCell
        End Select
        Return Nothing
    End Function
    Private Property IQDCollectionEntryKKey() As String Implements IQDCollectionEntry.Key
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Function ModelParent(ByVal iCell As QDbElement) As QDbElement
        ' The model parent is the query that owns the given element, not this cell's own element.
        Return iCell.Parent(QDeElementType.Query)
    End Function
    '--------------------------------------------------------------------------------
    '- Presentation
    ''' <summary>
    ''' for VersionAccess
    ''' </summary>
    Public Default ReadOnly Property VersionToSave(ByVal iCell As QDbElement) As Integer
        Get
            ' Starts at 0, which is the result when none of the checks below applies.
            Dim lReturn As Integer = Nothing

            ' Any explicit input mode other than "N" raises the version to at least 100, as does
            ' an explicit unit conversion type.
            If Not iCell.InputMode.IsDefault Then
                If Not iCell.InputMode.Value = "N" Then
                    lReturn = Math.Max(lReturn, 100)
                End If
            End If

            If Not iCell.ConversionTypeUnit.IsDefault Then
                lReturn = Math.Max(lReturn, 100)
            End If

            If Not iCell.Disaggregation.IsDefault Then
                lReturn = Math.Max(102, 100)
            End If

            Return lReturn
        End Get
    End Property
End Class
