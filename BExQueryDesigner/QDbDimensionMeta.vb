' Models a dimension as a named object that owns a collection of characteristics and decides from
' them whether and how it is displayed. Both constructors run Init, so the dimension icon and the
' reloaded flag are always set. The header is shown only when at least one characteristic is
' visible, and the detail first asks the base class and then the characteristic collection. Debug
' output and variable gathering both walk the same collection.
Option Strict On
Option Explicit On

Friend Class QDbDimensionMeta
    Inherits QDbNamedObject

    Private mCharacteristics As New QDcCharacteristic("QDbDimensionMeta")

    ''' <summary>
    ''' Shared by both constructors so the icon and reloaded flag are set whichever overload is
    ''' used.
    ''' </summary>
    Private Sub Init()
        MyBase.pIconId = QDgConstants.IconId.Dimension
        MyBase.IsReloaded = True
    End Sub
    Public Sub New(ByVal iName As String)
        MyBase.New(iName, "")
        Init()
    End Sub
    Public Sub New(ByVal iName As String, ByVal iText As String)
        MyBase.New(iName, iText)
        Init()
    End Sub

    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get
            Return mCharacteristics
        End Get
    End Property

    ''' <summary>
    ''' Collapse is marked allowed first, and the same cResult is then handed to the base
    ''' implementation.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "Collapse"
                QDgGlobal.ToCommandAllowed(True, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
    ''' <summary>
    ''' Starts at Suppress and asks the base only for the first non-hidden characteristic it finds.
    ''' An empty collection, or one where all characteristics are hidden (for example three hidden
    ''' ones), keeps the result at Suppress.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim ret As QDeToDisplayResult = QDeToDisplayResult.Suppress
        Dim c As QDbCharacteristic = Nothing

        If (mCharacteristics.Count > 0) Then
            For Each c In mCharacteristics
                If Not c.IsHidden Then
                    ret = MyBase.ToDisplayHeader(cView, iDisplayContext)
                    Exit For
                End If
            Next
        End If
        Return ret
    End Function
    ''' <summary>
    ''' The base must answer Display before the characteristics are consulted. With no
    ''' characteristics the base Display stands, and otherwise the collection's ToDisplay result
    ''' replaces it.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim ret As QDeToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)

        If (ret = QDeToDisplayResult.Display) Then
            If (mCharacteristics.Count > 0) Then
                ret = mCharacteristics.ToDisplay(cView, iDisplayContext)
            End If
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Writes one DIM line, then each characteristic's own protocol one indent level deeper.
    ''' </summary>
    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        Dim c As QDbCharacteristic
        cProtocol.IsHierarchy = True
        cProtocol.WriteLine("DIM: " & Name.Value & "  [" & Text.ValueResolved() & "]")
        cProtocol.Indent()
        For Each c In mCharacteristics
            c.DebugProtocol(cProtocol)
        Next
        cProtocol.Unindent()
    End Sub
    ''' <summary>
    ''' Appends the variables of every characteristic into the caller's collection, passing True to
    ''' AddRange on each call.
    ''' </summary>
    Public Sub GetElementsDeep(ByVal cElements As QDcElement)
        Dim c As QDbCharacteristic
        For Each c In Me.Characteristics
            cElements.AddRange(CType(c.Variables, QDcElement), True)
        Next
    End Sub
End Class
