' Keeps an undo/redo history of serialized steps, with one chain per registered primary object.
' RegisterPrimary gives an object its chain ID, MakeNewSnapshot wraps a new snapshot in event args
' so handlers can attach view contexts, and SaveStep appends that snapshot to the object's chain
' and to the global step list. Each chain tracks a NextPosition cursor, and moving it hands the
' stored snapshot back to the primary object through a restore event. Call RegisterPrimary before
' any SaveStep so the object has a distinct chain ID.
Option Explicit On
Option Strict On
Imports dramevel.bi.et.common.appl.Log

Friend Class UDViewContexts
    Inherits CollectionBase

    Public Sub Add(ByVal iObj As UDViewContext)
        Me.InnerList.Add(iObj)
    End Sub

    ''' <summary>
    ''' Linear search that returns the data of the first entry with the same Type object and an
    ''' equal instance ID string. It returns Nothing when nothing matches, so a stored Nothing looks
    ''' the same as a missing entry.
    ''' </summary>
    Friend Function GetItemData(ByVal iType As System.Type, ByVal iInstanceID As String) As Object
        Dim lObj As UDViewContext
        Dim lIdx As Integer

        For lIdx = 0 To Me.InnerList.Count - 1
            lObj = CType(Me.InnerList.Item(lIdx), UDViewContext)
            If lObj.TheType Is iType And lObj.InstanceObjectID = iInstanceID Then
                Return lObj.Data
            End If
        Next

        Return Nothing

    End Function

End Class

Friend Class UDViewContext
    Public TheType As System.Type
    Public InstanceObjectID As String
    Public Data As Object

    Public Sub New(ByVal iType As System.Type, ByVal iInstanceID As String, ByVal iData As Object)
        Me.TheType = iType
        Me.InstanceObjectID = iInstanceID
        Me.Data = iData
    End Sub


End Class

Friend Class UDStepListPositionRecord
    Inherits Hashtable
End Class

Public Class UDStepInformation
    Public ObjectName As String
    Public OperationTypeID As Integer
    Public OperationText As String
    Public Parameters() As String
    ''' <summary>
    ''' Index this step received inside its chain, set by UDChain.Add.
    ''' </summary>
    Friend UserPosition As Integer

    Friend Sub New(ByVal iOperationTypeID As Integer, _
                   ByVal iOperationText As String, _
                   Optional ByVal iParameters As Object() = Nothing)

        Dim lFillInPos As Integer

        Me.OperationTypeID = iOperationTypeID
        Me.OperationText = iOperationText

        ' Parameters is never left Nothing; with no arguments it becomes an empty array.
        If iParameters Is Nothing Then
            ReDim Me.Parameters(-1)
        Else
            ReDim Me.Parameters(iParameters.Length - 1)
        End If

        If iParameters IsNot Nothing Then
            Dim lParam As Object
            For Each lParam In iParameters
                ' Each argument is stored as its ToString text, so a Nothing element raises a
                ' NullReferenceException here.
                Me.Parameters.SetValue(lParam.ToString, lFillInPos)
                lFillInPos += 1
            Next
        End If

    End Sub

End Class


Friend Class UDSnapShot
    Inherits UDStepInformation

    Friend Compacted As Boolean

    ' Steps are assigned to  objects, which control restore
    Friend PrimaryObject As IUDPrimaryObject
    ''' <summary>
    ''' Created in the constructor, so AddContext and GetMyContext can rely on it not being Nothing.
    ''' </summary>
    Private ViewContexts As UDViewContexts


    'plus context, selection, visibility
    Friend Sub New(ByVal iPrimObj As IUDPrimaryObject, _
                    ByVal iOperationTypeID As Integer, _
                    ByVal iOperationCaption As String, _
                    Optional ByVal iParameters As Object() = Nothing)

        MyBase.New(iOperationTypeID, iOperationCaption, iParameters)

        Me.PrimaryObject = iPrimObj

        Me.ViewContexts = New UDViewContexts

    End Sub

    Friend Sub AddContext(ByVal iContext As UDViewContext)

        Me.ViewContexts.Add(iContext)

    End Sub

    Friend Function GetMyContext(ByVal iType As System.Type, ByVal iObjInstanceID As String) As Object

        Return Me.ViewContexts.GetItemData(iType, iObjInstanceID)

    End Function

End Class

Public Class UDGlobalStep
    ''' <summary>
    ''' Copy of every chain's NextPosition, keyed by ChainID, taken when the step was saved.
    ''' </summary>
    Friend StepListPositions As UDStepListPositionRecord
    Public Information As UDStepInformation

    Friend Sub New(ByVal iSnapShot As UDStepInformation, ByVal iStepListPositions As UDStepListPositionRecord)
        Me.Information = iSnapShot
        Me.StepListPositions = iStepListPositions

    End Sub

End Class

Public Class UDArrayListGlobalStep
    Inherits ArrayList

End Class

Public Class UDCollectionChain
    Inherits Hashtable

    ''' <summary>
    ''' Builds a new table rather than a live view, for example chains 1 and 2 at positions 3 and 1
    ''' give {1: 3, 2: 1}.
    ''' </summary>
    Friend Function GetPositionRecordList() As UDStepListPositionRecord
        Dim lNewRec As New UDStepListPositionRecord
        Dim lEntr As DictionaryEntry
        For Each lEntr In Me
            lNewRec.Add(CType(lEntr.Value, UDChain).ChainID, CType(lEntr.Value, UDChain).NextPosition)
        Next

        Return lNewRec
    End Function
End Class

Public Class UDDeSerializeStepEventArgs

    Friend Snapshot As UDSnapShot
    Public PrimaryObject As IUDPrimaryObject

    Friend Sub New(ByVal iSnapshot As UDSnapShot, ByVal iPrimaryObject As IUDPrimaryObject)
        Me.Snapshot = iSnapshot
        Me.PrimaryObject = iPrimaryObject
    End Sub

    Public Function GetMyContext(ByVal iInstance As Object) As Object
        ' Looks up by the instance's runtime type and hash code text, the same key AddContext
        ' below uses, so the context can be read back only for an instance with the same type and
        ' hash code.
        Return Me.Snapshot.GetMyContext(iInstance.GetType, iInstance.GetHashCode.ToString)
    End Function

End Class

Public Class UDSerializeStepEventArgs
    Friend Snapshot As UDSnapShot
    Friend PrimaryObject As IUDPrimaryObject


    Friend Sub New(ByVal iPrimaryObject As IUDPrimaryObject, ByVal iSnapshot As UDSnapShot)
        Me.PrimaryObject = iPrimaryObject
        Me.Snapshot = iSnapshot

    End Sub

    Public Sub AddContext(ByVal iInstance As Object, ByVal iContext As Object)
        ' Stores the context under the instance's runtime type and GetHashCode text, the key
        ' GetMyContext later matches.
        Me.Snapshot.AddContext(New UDViewContext(iInstance.GetType, iInstance.GetHashCode.ToString, iContext))

    End Sub

End Class


Public Class UDController

    Private mChainCollection As New UDCollectionChain
    Friend GlobalStepList As New UDArrayListGlobalStep


    ''' <summary>
    ''' Shared by all controllers; the first RegisterPrimary call hands out 1, the next 2, and so
    ''' on.
    ''' </summary>
    Private Shared msLastIssuedChainID As Integer = 1 ' reserve 0 for invalid

    Friend Event ChainSwitched(ByVal Sender As Object, ByVal nxtChain As UDChain)
    Public Event DeSerializeStep(ByVal Sender As Object, ByVal Args As UDDeSerializeStepEventArgs)


    ''' <summary>
    ''' Starts at 0, which no chain receives, so the first SaveStep always raises ChainSwitched.
    ''' </summary>
    Friend fCurrentChainID As Integer


    ' equivalent to a snapshot constructor, used by IUDPrimaryObject to set context
    Friend Shared Function MakeNewSnapshot2(ByVal iPrimObject As IUDPrimaryObject, _
                                            ByVal iOperationID As Integer, _
                                            ByVal iOperationText As String, _
                                            Optional ByVal iParameters As Object() = Nothing) As UDSnapShot

        Return New UDSnapShot(iPrimObject, iOperationID, iOperationText, iParameters)

    End Function

    ' equivalent to a snapshot constructor, used by IUDPrimaryObject to set context
    Public Shared Function MakeNewSnapshot(ByVal iPrimObject As IUDPrimaryObject, _
                                            ByVal iOperationID As Integer, _
                                            ByVal iOperationText As String, _
                                            Optional ByVal iParameters As Object() = Nothing) As UDSerializeStepEventArgs

        ' The returned args carry the new snapshot; handlers fill it through AddContext before it
        ' is passed to SaveStep.
        Return New UDSerializeStepEventArgs(iPrimObject, New UDSnapShot(iPrimObject, iOperationID, iOperationText, iParameters))


    End Function


    ' use once after constructing the WADStatement object
    Public Shared Sub RegisterPrimary(ByVal iObj As IUDPrimaryObject)
        ' Assigns the current counter value and then advances it, so each call gets a new ID.
        iObj.ChainID = UDController.msLastIssuedChainID
        UDController.msLastIssuedChainID += 1

    End Sub


    Public Sub ChainActivated(ByVal iPrimaryObject As IUDPrimaryObject)
        Try
            ' Hashtable lookup by the object's chain ID; an ID with no saved step yet yields
            ' Nothing, and that value is what the event carries.
            Dim lChainToActivate As UDChain = CType(mChainCollection.Item(iPrimaryObject.ChainID), UDChain)
            RaiseEvent ChainSwitched(Me, lChainToActivate)
        Catch ex As System.IndexOutOfRangeException
            'ignore, may be encountered with WADStatement doing a Deactivate on initialization 
        End Try
    End Sub

    ' Called after a Serialize.
    Public Sub SaveStep(ByVal iSerEventArgs As UDSerializeStepEventArgs)
        ' the first step creates the chain
        Dim lChain As UDChain
        Try
            ' A chain ID that is not yet a key returns Nothing from the Hashtable, so the Nothing
            ' check below is what creates the chain on an object's first saved step.
            lChain = CType(mChainCollection.Item(iSerEventArgs.PrimaryObject.ChainID), UDChain)
        Catch ex As System.IndexOutOfRangeException
            lChain = New UDChain(Me, iSerEventArgs.PrimaryObject.ChainID)
            mChainCollection.Add(iSerEventArgs.PrimaryObject.ChainID, lChain)
        End Try

        If lChain Is Nothing Then               ' feature or bug ?
            lChain = New UDChain(Me, iSerEventArgs.PrimaryObject.ChainID)
            mChainCollection.Add(iSerEventArgs.PrimaryObject.ChainID, lChain)
        End If

        ' now add this buddy to the chain, and to the global step list.
        lChain.Add(iSerEventArgs.Snapshot)
        ' Runs after lChain.Add, so the recorded positions already include the new step.
        Me.GlobalStepList.Add(New UDGlobalStep(iSerEventArgs.Snapshot, Me.mChainCollection.GetPositionRecordList))

        ' ChainSwitched is raised only when the saving object differs from the last one that
        ' saved.
        If fCurrentChainID <> lChain.ChainID Then
            fCurrentChainID = lChain.ChainID
            RaiseEvent ChainSwitched(Me, lChain)
        End If

    End Sub

    Friend Sub RaiseEventDeSerializeStep(ByVal iArgs As UDDeSerializeStepEventArgs)
        RaiseEvent DeSerializeStep(Me, iArgs)
    End Sub

End Class

Friend Class UDChain
    Inherits ArrayList

    Private mController As UDController

    Friend ChainID As Integer   ' nur für Logging, Vergleichen

    Public Event ChainChanged(ByVal Sender As Object)


    ''' <summary>
    ''' Index just past the active step; the active step sits at NextPosition - 1.
    ''' </summary>
    Friend NextPosition As Integer

    Friend Sub New(ByVal iController As UDController, ByVal iChainID As Integer)
        Me.mController = iController
        Me.ChainID = iChainID
        Me.NextPosition = 0

    End Sub

    ' make current snapshot active (do it)
    Public Function Redo(Optional ByVal iGlobal As Boolean = False) As UDSnapShot

        ' Trace.Assert reports but does not stop; with NextPosition equal to Count the Item call
        ' below then throws.
        Trace.Assert(Me.NextPosition < Me.Count, "Attempt Redo w.o. Object on ChainID=" & Me.ChainID.ToString & " NextPosition" & Me.NextPosition.ToString & " Count=" & Me.Count.ToString)

        Dim lStep As UDSnapShot = CType(Me.Item(Me.NextPosition), UDSnapShot)
        ' With iGlobal True the position does not move, and the step is only returned.
        Me.GotoPositionGlobal(Me.NextPosition, iGlobal)
        Return lStep

    End Function

    ' make previous step active (undo this step)
    Public Sub Undo(Optional ByVal iGlobal As Boolean = False)
        Trace.Assert(Me.NextPosition > 1, "Attempt Redo w.o. Object on ChainID=" & Me.ChainID.ToString & " NextPosition" & Me.NextPosition.ToString & " Count=" & Me.Count.ToString)
        ' With NextPosition 3 the active step is index 2, so it goes to index 1 and NextPosition
        ' becomes 2. The assert keeps the target at 0 or above.
        Me.GotoPositionGlobal(Me.NextPosition - 2, iGlobal)
    End Sub

    ' Goes to position of existing step, do not use to add steps, use SaveStep for that

    Public Sub GotoPositionGlobal(ByVal iPos As Integer, Optional ByVal iGlobal As Boolean = False)
        ' Global moves do nothing here; local moves raise ChainChanged a second time after
        ' GotoPosition has raised it.
        If Not iGlobal Then

            GotoPosition(iPos)
            RaiseEvent ChainChanged(Me)
        End If

    End Sub

    Public Sub GotoPosition(ByVal iPos As Integer)
        Dim lStep As UDSnapShot = CType(MyBase.Item(iPos), UDSnapShot)
        Dim lPrimObj As IUDPrimaryObject
        ' Set before the restore event, so handlers already see the new position.
        Me.NextPosition = iPos + 1

        lPrimObj = lStep.PrimaryObject
        ' The primary object raises its restore event with args wrapping the snapshot, giving
        ' handlers GetMyContext access to the saved view contexts.
        lPrimObj.RaiseEventRestoreStep(New UDDeSerializeStepEventArgs(lStep, lPrimObj))

        RaiseEvent ChainChanged(Me)


    End Sub

    ''' <summary>
    ''' Shadows ArrayList.Add, so calls made through an ArrayList reference skip the truncation and
    ''' the cursor update.
    ''' </summary>
    Friend Shadows Sub Add(ByVal iSnapShot As UDSnapShot)

        If Me.NextPosition < MyBase.Count Then
            ' Saving after undos drops the redo tail, for example Count 4 and NextPosition 2
            ' removes indexes 2 and 3, the new step lands at 2, and NextPosition becomes 3.
            MyBase.RemoveRange(Me.NextPosition, MyBase.Count - Me.NextPosition)
        End If

        iSnapShot.UserPosition = Me.NextPosition
        MyBase.Add(iSnapShot)
        Me.NextPosition = MyBase.Count
        RaiseEvent ChainChanged(Me)

    End Sub

End Class
