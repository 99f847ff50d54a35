#If _GK_ Then
Partial  Class QDbPriority
#Else
Friend Partial Class QDbPriority
#End If
Implements IQDDisposable
Implements IQDCollectionEntry
Implements IComparable
Private mQuery As QDbQuery

#Region "*** Properties ***"

#Region "*** Collection entry ***"
Private WithEvents mElement As QDbElement

#End Region

#Region "*** Properties: changes ***"

Private mPropOld(12) As Integer
Private mPropNew(12) As DateTime
Private mChanged(12) As Boolean

Private Shared mPropMax(12) As Integer

Private Shared mPropMin(12) As Integer
#End Region

#End Region

#Region "*** Events ***"

#Region "*** Event handlers ***"
Protected Sub RemoveEventHandlers()
    KeyChangedEvent = Nothing
    IsDisposingEvent = Nothing
End Sub
#End Region

#Region "*** Collection entry ***"
Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged

Protected Overridable Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
    RaiseEvent KeyChanged(Me, iEventArgs)
End Sub

Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

Protected Overridable Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
    RaiseEvent IsDisposing(Me, iEventArgs)
End Sub

#End Region

#End Region

#Region "*** Methods ***"

#Region "*** Access ***"
Public Sub New(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement)
    MyBase.New()
    mQuery = iQuery
    mElement = iElement
End Sub

Public Sub New(ByVal iQuery As QDbQuery, ByVal iProperty As IQDPropertyPrio)
    MyBase.New()
    mQuery = iQuery
    mElement = iProperty.Element
End Sub

Default Public ReadOnly Property PropChanged(ByVal iProperty As Integer) As Boolean
    Get
        Return mChanged(iProperty)
    End Get
End Property

Public Sub PropChange(ByVal iPrio As Integer)
    mPropMax(iPrio) += 1
    Me.mPropOld(iPrio) = mPropMax(iPrio)
    mChanged(iPrio) = True
End Sub
Public Sub PropChange(ByVal iProperty As IQDPropertyPrio)
    mPropMax(iProperty.PrioIndex) += 1
    Me.mPropOld(iProperty.PrioIndex) = mPropMax(iProperty.PrioIndex)
    mChanged(iProperty.PrioIndex) = True
End Sub
Public ReadOnly Property Element() As QDbElement
    Get
        Return mElement
    End Get
End Property
Public ReadOnly Property Query() As QDbQuery
    Get
        Return mQuery
    End Get
End Property
#End Region

#Region "*** Collection entry ***"
Private Property Key() As String Implements IQDCollectionEntry.Key
    Get
        Return mElement.Uid
    End Get
    Set(ByVal Value As String)
        ' can t be changed
    End Set
End Property

Public Sub Dispose() Implements System.IDisposable.Dispose
    OnIsDisposing(QDaDisposeEventArgs.Empty)
End Sub

Private Sub mElement_KeyChanged(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaKeyChangedEventArgs) Handles mElement.KeyChanged
    OnKeyChanged(iEventArgs)
End Sub

#End Region

#Region "*** Transfer ***"

Friend Sub FromTable(ByVal isEltPrio As Communication.RZX0.RSZ_X_ELTPRIO, ByVal iElements As QDcElement)
    Dim lIndex As Integer
    Dim lValue As Integer

    For lIndex = 0 To 9
        lValue = QDgEnum.ToInteger(CType(isEltPrio, Global.SAP.Connector.SAPStructure)(lIndex + 2).ToString())
        mPropOld(lIndex) = lValue
        If lValue > mPropMax(lIndex) Then
            mPropMax(lIndex) = lValue
        End If
        If lValue < mPropMin(lIndex) Or mPropMin(lIndex) = 0 Then
            mPropMin(lIndex) = lValue
        End If
    Next
End Sub

Friend Sub FromTable(ByVal isEltPrio2 As Communication.RZX0.RSZ_X_ELTPRIO_2, ByVal iElements As QDcElement)
    Dim lIndex As Integer
    Dim lField As Integer = 0
    Dim lValue As Integer

    For lIndex = 10 To 12
        lValue = QDgEnum.ToInteger(CType(isEltPrio2, Global.SAP.Connector.SAPStructure)(lField + 2).ToString())
        mPropOld(lIndex) = lValue
        If lValue > mPropMax(lIndex) Then
            mPropMax(lIndex) = lValue
        End If
        If lValue < mPropMin(lIndex) Or mPropMin(lIndex) = 0 Then
            mPropMin(lIndex) = lValue
        End If
        lField += 1
    Next
End Sub

Friend Function ToTable(ByVal isEltPrio As Communication.RZX0.RSZ_X_ELTPRIO, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Dim lIndex As Integer

    isEltPrio.ELTUID = mElement.UidGet(iToTableInfo)
    For lIndex = 0 To 9
        CType(isEltPrio, Global.SAP.Connector.SAPStructure)(lIndex + 2) = QDgEnum.ToAbap(mPropOld(lIndex))
    Next
    Return True
End Function

Friend Function ToTable(ByVal isEltPrio2 As Communication.RZX0.RSZ_X_ELTPRIO_2, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Dim lIndex As Integer
    Dim lField As Integer = 0

    isEltPrio2.ELTUID = mElement.UidGet(iToTableInfo)
    For lIndex = 10 To 12
        CType(isEltPrio2, Global.SAP.Connector.SAPStructure)(lField + 2) = QDgEnum.ToAbap(mPropOld(lIndex))
        lField += 1
    Next
    Return True
End Function

Public Shared Sub ResetCounters()
    Array.Clear(mPropMax, 0, mPropMax.Length)
    Array.Clear(mPropMin, 0, mPropMin.Length)
End Sub

#End Region

#Region "*** Auxiliary methods and functions ***"
Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
    Const cGreaterThan As Integer = 1
    Dim lResult As Integer
    Dim lTargetUid As String
    Dim lPrio As QDbPriority = Nothing
    Dim lEltPrio As Communication.RZX0.RSZ_X_ELTPRIO = Nothing
    Dim lEltPrio2 As Communication.RZX0.RSZ_X_ELTPRIO_2 = Nothing

    lResult = cGreaterThan
    lTargetUid = Nothing
    If TypeOf obj Is QDbPriority Then
        lPrio = obj
        lTargetUid = lPrio.mElement.Uid
    ElseIf TypeOf obj Is Communication.RZX0.RSZ_X_ELTPRIO Then
        lEltPrio = obj
        lTargetUid = lEltPrio.ELTUID
    ElseIf TypeOf obj Is Communication.RZX0.RSZ_X_ELTPRIO_2 Then
        lEltPrio2 = obj
        lTargetUid = lEltPrio2.ELTUID
    End If
    If mElement.Uid = lTargetUid Then
        lResult = 0   ' Equal
    End If
    Return lResult
End Function

''' <summary>
'''  Exchange of elements
''' </summary>
Public Sub ExchangeElement(ByVal iTargetElement As QDbElement)
    If iTargetElement IsNot Nothing Then
        OnKeyChanged(New QDaKeyChangedEventArgs(Element.Key, iTargetElement.Key))
        mElement = iTargetElement
    End If
End Sub

#End Region

#End Region

End Class
