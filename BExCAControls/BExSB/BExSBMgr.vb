' Keeps a busy counter per application prefix, raises a shared event when a prefix turns busy or
' idle, sets the active form's cursor, and sends status bar messages to every registered status
' bar. StartBusy, StopBusy and ResetBusy update the counts in msBusy and copy the old count into
' msLastBusy so the change to zero can be detected; then they call UpdateBusy. The status bar
' setters may change the busy state first, then build a BExSBMsg and pass it to SetSBMessage,
' which walks mStatusBars. Status bars join and leave that list through RegisterSB and
' UnRegisterSB.
Option Explicit On 

Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Collections.Generic

Namespace BExSB
Public Class BExSBMgr

#Region "Types for Sending"
    Public Enum BExSBDestination
        AllVisible = 0
        All = &H4
        Top = 1
        Main = 2
    End Enum
#End Region

#Region "Statusbar handling (BusyState)"

#Region "Busystate"
    Public Delegate Sub BusyStateChangedEventHandler(ByVal eBusyStateEventArgs As BExSBBusyStateEventArgs)
    Public Shared Event BusyStateChanged As BusyStateChangedEventHandler
    Public Class BExSBBusyStateEventArgs
        Public NewBusy As Boolean
        Public AppPrefix As String
        Public Function IsMe(ByVal iAppPrefix As String) As Boolean
            Return AppPrefix = iAppPrefix
        End Function
        Public Sub New(ByVal iNewBusy As Boolean, ByVal iAPPPrefix As String)
            AppPrefix = iAPPPrefix
            NewBusy = iNewBusy
        End Sub
    End Class

    '-----------------------------------------------------------
    ' Busy-state-handling via BEx-Statubar
    '-----------------------------------------------------------
    Public Enum EnumBusyMode
        Counted = 0
        Binary = 1
    End Enum
    ''' <summary>
    ''' In Counted mode each StartBusy needs a matching StopBusy; in Binary mode one StopBusy clears
    ''' the count. Example: with a count of 3, StopBusy leaves 2 in Counted mode and 0 in Binary
    ''' mode.
    ''' </summary>
    Public Shared BusyMode As EnumBusyMode = EnumBusyMode.Counted '...Then falls Binary: Aufrufe von beiden Modulen...

    ' Wird hier nochmal gemacht, um auch Stack-Fehler oder ähnliches zu berücksichtigen
    Private Shared msBusy As New Hashtable
    ''' <summary>
    ''' Holds each prefix's count from before the last stop or reset, so the idle event fires only
    ''' when the count goes from above zero to zero.
    ''' </summary>
    Private Shared msLastBusy As New Hashtable ' Spiegel, um Events auszulösen, zum Feststellen, ob LastBusy schon 0 war...
    ''' <summary>
    ''' Entries are WeakReferences, so a status bar in this list can still be garbage collected even
    ''' if it is never unregistered.
    ''' </summary>
    Protected Shared mStatusBars As New ArrayList

    ''' <summary>
    ''' An unknown prefix reads as not busy; it is traced, and no key is created.
    ''' </summary>
    Public Shared ReadOnly Property Busy(Optional ByVal iAppPrefix As String = "MAIN") As Boolean
        Get
            If Not msBusy.ContainsKey(iAppPrefix) Then
                BExTrace.WriteLine("Polling Unknown Busy Key " & iAppPrefix)
                Return False
            End If

            Return (CInt(msBusy.Item(iAppPrefix)) > 0)
        End Get
    End Property

    Public Shared Sub StartBusy(Optional ByVal iAppPrefix As String = "MAIN")
        AssureBusyPrefixExists(iAppPrefix)

        ' The event fires only on the change from 0 to 1, so nested starts raise it once. Example:
        ' two StartBusy calls give counts 1 and 2, with one event.
        msBusy.Item(iAppPrefix) = CInt(msBusy.Item(iAppPrefix)) + 1
        If CInt(msBusy.Item(iAppPrefix)) = 1 Then
            RaiseEvent BusyStateChanged(New BExSBBusyStateEventArgs(True, iAppPrefix))
        End If

        UpdateBusy(CInt(msBusy.Item(iAppPrefix)) > 0)
        BExTrace.WriteLine("Busy: Start " & iAppPrefix & ":" & CInt(msBusy.Item(iAppPrefix)).ToString)
    End Sub
    Private Shared Sub AssureBusyPrefixExists(ByVal iAppPrefix As String)
        If msBusy.ContainsKey(iAppPrefix) = False Then
            BExTrace.WriteLine("$ Adding ApplicationPrefix" & iAppPrefix)
            msBusy.Add(iAppPrefix, 0)
            msLastBusy.Add(iAppPrefix, 0)
        End If
    End Sub
    Public Shared Sub StopBusy(Optional ByVal iAppPrefix As String = "MAIN")
        AssureBusyPrefixExists(iAppPrefix)

        msLastBusy.Item(iAppPrefix) = msBusy.Item(iAppPrefix)
        ' Counts of 0 or 1 drop straight to 0, so extra stops never make the count negative.
        ' Example: 1 goes to 0 and the idle event fires; 0 stays 0 and no event fires.
        If BusyMode = EnumBusyMode.Binary OrElse CInt(msBusy.Item(iAppPrefix)) < 2 Then
            msBusy.Item(iAppPrefix) = 0
        Else
            msBusy.Item(iAppPrefix) = CInt(msBusy.Item(iAppPrefix)) - 1
        End If
        If CInt(msLastBusy.Item(iAppPrefix)) > 0 AndAlso CInt(msBusy.Item(iAppPrefix)) = 0 Then
            RaiseEvent BusyStateChanged(New BExSBBusyStateEventArgs(False, iAppPrefix))
        End If

        UpdateBusy(CInt(msBusy.Item(iAppPrefix)) > 0)
        BExTrace.WriteLine("Busy: Stop " & iAppPrefix & ":" & CInt(msBusy.Item(iAppPrefix)).ToString)
    End Sub
    ''' <summary>
    ''' There is no AssureBusyPrefixExists here. For an unknown prefix the Hashtable indexer returns
    ''' Nothing, CInt turns that into 0, and the setters add the key to both tables, so no event is
    ''' raised.
    ''' </summary>
    Public Shared Sub ResetBusy(Optional ByVal iAPPPrefix As String = "MAIN")
        msLastBusy.Item(iAPPPrefix) = msBusy.Item(iAPPPrefix)
        BExTrace.WriteLine("Busy: Reset " & iAPPPrefix)
        msBusy.Item(iAPPPrefix) = 0

        If CInt(msLastBusy.Item(iAPPPrefix)) > 0 AndAlso CInt(msBusy.Item(iAPPPrefix)) = 0 Then
            RaiseEvent BusyStateChanged(New BExSBBusyStateEventArgs(False, iAPPPrefix))
        End If
        UpdateBusy(CInt(msBusy.Item(iAPPPrefix)) > 0)
    End Sub
    Private Shared Sub UpdateBusy(ByVal iBusy As Boolean)
        ' Only the active form's cursor changes, and it follows the prefix just updated, not any
        ' other prefix that may still be busy.
        If Form.ActiveForm Is Nothing Then Return


        If iBusy Then
            If Form.ActiveForm IsNot Nothing Then Form.ActiveForm.Cursor = Cursors.WaitCursor
        Else
            If Form.ActiveForm IsNot Nothing Then Form.ActiveForm.Cursor = Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' True adds one busy level and shows a wait message. False clears every nesting level through
    ''' ResetBusy, then shows a dark message, or an information message if text is given. The return
    ''' value is True after a start and False after a reset.
    ''' </summary>
    Public Shared Function SetBusyStateWAD(ByVal iAppPrefix As String, ByVal iState As Boolean, Optional ByVal iText As String = "") As Boolean
        If iState Then
            StartBusy(iAppPrefix)
            SetStatusBarWAD(BExSBMsg.EnumBEXSBState.eWait, iText, BExSBMsg.EnumBEXSBFocusBehaviour.Default_FocusOnECA)
        Else
            ResetBusy(iAppPrefix)
            If iText Is Nothing OrElse iText.Length = 0 Then
                SetStatusBarWAD(BExSBMsg.EnumBEXSBState.eDark, "", BExSBMsg.EnumBEXSBFocusBehaviour.Default_FocusOnECA)
            Else
                SetStatusBarWAD(BExSBMsg.EnumBEXSBState.eInformation, iText, BExSBMsg.EnumBEXSBFocusBehaviour.Default_FocusOnECA)
            End If
        End If

        Return (CInt(msBusy.Item(iAppPrefix)) > 0)
    End Function
#End Region
#Region "SB-Message"

    Public Overloads Shared Sub SetSBMessage(ByVal iBExSBmsg As BExSBMsg)
        ' Dead references stay in the list and are skipped. Target is checked again because the
        ' object can be collected after IsAlive returns.
        For Each lSBwr As WeakReference In mStatusBars
            If lSBwr.IsAlive Then
                Dim lSB As BExStatusBar = CType(lSBwr.Target, BExStatusBar)
                If lSB IsNot Nothing Then SetSB(iBExSBmsg, lSB)
            End If
        Next

    End Sub
    Private Overloads Shared Sub SetSB(ByVal iBEXsbMsg As BExSBMsg, ByVal iSB As BExStatusBar)
        iSB.SetStatusBarMessage(iBEXsbMsg)
    End Sub
    Public Overloads Shared Sub SetStatusBar(ByVal iState As BExSBMsg.EnumBEXSBState, Optional ByVal iText As String = "")
        SetSBMessage(New BExSBMsg(iState, iText))
    End Sub
    Public Overloads Shared Sub SetStatusBarChangingBusyState(ByVal iState As BExSBMsg.EnumBEXSBState, Optional ByVal iText As String = "", Optional ByVal iAppKey As String = "MAIN")
        ' Masking with eTypeMask compares only the message type. Cancel, error and success each
        ' remove one busy level, wait adds one, and other types leave the busy state alone.
        If (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = BExSBMsg.EnumBEXSBState.eCancel Or (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = BExSBMsg.EnumBEXSBState.eError Or (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = BExSBMsg.EnumBEXSBState.eSuccess Then
            StopBusy(iAppKey)
        ElseIf (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = (BExSBMsg.EnumBEXSBState.eWait) Then
            StartBusy(iAppKey)
        End If
        SetSBMessage(New BExSBMsg(iState, iText))
    End Sub
    Public Overloads Shared Sub SetStatusBarWAD(ByVal iState As BExSBMsg.EnumBEXSBState, Optional ByVal iText As String = "", Optional ByVal iFocusBehaviour As BExSBMsg.EnumBEXSBFocusBehaviour = BExSBMsg.EnumBEXSBFocusBehaviour.Default_FocusOnECA)
        ' For a final state, the "WAD" prefix is reset fully. That call sends its own dark message
        ' through this method, and the requested message goes out after it, so the requested one
        ' reaches the bars last.
        If (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = BExSBMsg.EnumBEXSBState.eCancel Or (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = BExSBMsg.EnumBEXSBState.eError Or (iState And BExSBMsg.EnumBEXSBState.eTypeMask) = BExSBMsg.EnumBEXSBState.eSuccess Then
            SetBusyStateWAD("WAD", False)
        End If
        SetSBMessage(New BExSBMsg(iState, iText, iFocusBehaviour))
    End Sub
#End Region

#Region "Serve Focus on SB"
    ''' <summary>
    ''' Only visible, live status bars get focus on their message panel.
    ''' </summary>
    Public Shared Sub SetFocusOnSB()
        For Each lSBwr As WeakReference In mStatusBars
            If lSBwr.IsAlive Then
                Dim lSB As BExStatusBar = CType(lSBwr.Target, BExStatusBar)
                If lSB IsNot Nothing AndAlso lSB.Visible Then
                    lSB.SetFocusOnMsgPanel()
                End If
            End If
        Next
    End Sub
#End Region

#Region "Handle Registration"


    Friend Shared Sub RegisterSB(ByVal iSB As BExStatusBar)
        ' There is no duplicate check, so a status bar registered twice gets every message twice.
        mStatusBars.Add(New WeakReference(iSB))
    End Sub
    Friend Shared Sub UnRegisterSB(ByVal iSB As BExStatusBar)
        ' Only the first matching entry is removed. The loop exits right after the removal,
        ' because going on with For Each over a changed ArrayList would throw.
        For Each r As WeakReference In mStatusBars
            If r.Target Is iSB Then
                mStatusBars.Remove(r)
                r.Target = Nothing
                Exit For
            End If
        Next
    End Sub
#End Region


#End Region

End Class
End Namespace
