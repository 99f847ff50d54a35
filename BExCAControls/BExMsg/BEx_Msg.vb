' Wraps server and client messages in BExMessage and collects them in BExMessages. Each server
' constructor copies the type letter, message class, number, four variables and short text from
' one row, and marks the message so its long text is fetched from BExTextPool the first time
' LongText is read. BExMessages builds one message per row of a server table, in row order, then
' calls PostProcessServerMessages so a failed call always leaves at least one error message.
' Callers then ask the collection for its most severe type or filter it in place.
Option Strict On

Imports System.Windows.Forms
Imports dramevel.bi.et.Communication
Imports Syncfusion.Windows.Forms.Tools

Namespace BExMsg
'-----------------------------------------------------------------------------
Public Class BExMessage
	Implements IBExMessage

#Region " Declaration "

	Protected mContextID As Integer
	Protected mType As BExMessageType
	Protected mDomainID As String 'Message ID
	Protected mNumber As String
	Protected mVar1 As String
	Protected mVar2 As String
	Protected mVar3 As String
	Protected mVar4 As String
	Protected mText As String
	Protected mLongText As String
	''' <summary>
	''' True only for messages built from server rows (and for the reflective constructor once all
	''' its reads succeed); the public constructors set it False, so their LongText is just what was
	''' passed in.
	''' </summary>
	Protected mReadLongTextOnDemand As Boolean
#End Region

#Region "IBExMessage"
	Public ReadOnly Property Type() As BExMessageType Implements IBExMessage.Type
		Get
			Return mType
		End Get
	End Property

	'Short Text of the message. Should be displayed in Message List.
	Public ReadOnly Property Text() As String Implements IBExMessage.Text
		Get
			Return mText
		End Get
	End Property

	'Long text of the message. Should be displayed on Request
	Public ReadOnly Property LongText() As String Implements IBExMessage.LongText
		Get
			' VB treats Nothing as equal to "", so an unset long text falls through to the lookup.
			' The fetched text is cached in mLongText; if the lookup returns empty, it runs again
			' on the next read. Client-built messages without a long text return Nothing or empty.
			If mLongText <> "" Then
				Return mLongText
			Else
				If mReadLongTextOnDemand Then
					mLongText = BExTextPool.BWMessageLongText(DomainID, Number, Text, _
															mVar1, mVar2, mVar3, mVar4)
				End If
			End If
			Return mLongText
		End Get
	End Property

	Public ReadOnly Property Number() As String Implements IBExMessage.Number
		Get
			Return mNumber
		End Get
	End Property

	'ID of the ABAP Nametab containing this message ('bw' / 'bd')
	Public ReadOnly Property DomainID() As String Implements IBExMessage.DomainID
		Get
			Return mDomainID
		End Get
	End Property

	''' <summary>
	''' Client-built message: no context ID, domain or number are set here, so callers use
	''' SetContextID, SetNumber and SetDomainID when they need them.
	''' </summary>
	Public Sub New(ByVal piType As BExMessageType, ByVal piText As String)
		mType = piType
		mText = piText
		mReadLongTextOnDemand = False
	End Sub
	Public Sub New(ByVal piType As BExMessageType, ByVal piText As String, ByVal piLongText As String)
		mType = piType
		mText = piText
		mLongText = piLongText
		mReadLongTextOnDemand = False
	End Sub

	Public ReadOnly Property ContextID() As Integer
		Get
			Return mContextID
		End Get
	End Property

	Public Sub SetContextID(ByVal piID As Integer)
		mContextID = piID
	End Sub

	Public Sub SetNumber(ByVal piNumber As String)
		mNumber = piNumber
	End Sub
	Public Sub SetDomainID(ByVal piID As String)
		mDomainID = piID
	End Sub

#End Region

#Region "Constructors"

	''' <summary>
	''' Each server constructor copies one row field by field; the MSGTY letter goes through
	''' ConvertFromServerLiteral, so an unknown letter becomes Information.
	''' </summary>
	Friend Sub New(ByVal piServerMsg As RSBOLAP_BICS.BICS_PROV_MESSAGE)
		With piServerMsg
			mContextID = .CONTEXT_ID
			mType = ConvertFromServerLiteral(.MSGTY)
			mDomainID = .MSGID
			mNumber = .MSGNO
			mVar1 = .MSGV1
			mVar2 = .MSGV2
			mVar3 = .MSGV3
			mVar4 = .MSGV4
			mText = .TEXT
			mReadLongTextOnDemand = True
		End With
	End Sub

	Friend Sub New(ByVal piServerMsg As RSBOLAP_BICS_CONSUMER.BICS_PROV_MESSAGE)
		With piServerMsg
			mContextID = .CONTEXT_ID
			mType = ConvertFromServerLiteral(.MSGTY)
			mDomainID = .MSGID
			mNumber = .MSGNO
			mVar1 = .MSGV1
			mVar2 = .MSGV2
			mVar3 = .MSGV3
			mVar4 = .MSGV4
			mText = .TEXT
			mReadLongTextOnDemand = True
		End With
	End Sub

	Friend Sub New(ByVal piServerMsg As RSOBJS_RFC_INTERFACE.BICS_PROV_MESSAGE)
		With piServerMsg
			mContextID = .CONTEXT_ID
			mType = ConvertFromServerLiteral(.MSGTY)
			mDomainID = .MSGID
			mNumber = .MSGNO
			mVar1 = .MSGV1
			mVar2 = .MSGV2
			mVar3 = .MSGV3
			mVar4 = .MSGV4
			mText = .TEXT
			mReadLongTextOnDemand = True
		End With
	End Sub

	Friend Sub New(ByVal piServerMsg As RSR_XLS_RFC.BICS_PROV_MESSAGE)
		With piServerMsg
			mContextID = .Context_Id
			mType = ConvertFromServerLiteral(.Msgty)
			mDomainID = .Msgid
			mNumber = .Msgno
			mVar1 = .Msgv1
			mVar2 = .Msgv2
			mVar3 = .Msgv3
			mVar4 = .Msgv4
			mText = .Text
			mReadLongTextOnDemand = True
		End With
	End Sub

	Friend Sub New(ByVal piServerMsg As RSWAD.BICS_PROV_MESSAGE)
		With piServerMsg
			mContextID = .CONTEXT_ID
			mType = ConvertFromServerLiteral(.MSGTY)
			mDomainID = .MSGID
			mNumber = .MSGNO
			mVar1 = .MSGV1
			mVar2 = .MSGV2
			mVar3 = .MSGV3
			mVar4 = .MSGV4
			mText = .TEXT
			mReadLongTextOnDemand = True
		End With
	End Sub

	''' <summary>
	''' ZEILE is parsed as the context ID; if it is empty or not a number the exception is swallowed
	''' and mContextID stays 0. This row type names the message class ARBGB and the number TXTNR.
	''' </summary>
	Friend Sub New(ByVal piServerMsg As RZX0.RRX_MESG)
		With piServerMsg
			Try
				mContextID = Integer.Parse(.ZEILE)
			Catch e As Exception
			End Try
			mType = ConvertFromServerLiteral(.MSGTY)
			mDomainID = .ARBGB
			mNumber = .TXTNR
			mVar1 = .MSGV1
			mVar2 = .MSGV2
			mVar3 = .MSGV3
			mVar4 = .MSGV4
			mText = .TEXT
			mReadLongTextOnDemand = True
		End With
	End Sub

	' Constructor for BEx Analyzer 2004
	Friend Sub New(ByVal piServerMsg As RS_BEX_REPORT.BICS_PROV_MESSAGE)
		With piServerMsg
			mContextID = .CONTEXT_ID
			mType = ConvertFromServerLiteral(.MSGTY)
			mDomainID = .MSGID
			mNumber = .MSGNO
			mVar1 = .MSGV1
			mVar2 = .MSGV2
			mVar3 = .MSGV3
			mVar4 = .MSGV4
			mText = .TEXT
			mReadLongTextOnDemand = True
		End With
	End Sub

	''' <summary>
	''' Reads each field by property name through reflection. A missing property or a Nothing value
	''' throws inside the Try and the exception is swallowed, so all fields after the failing one
	''' stay unset, including mType and the long-text flag. Unlike ConvertFromServerLiteral, an
	''' unrecognised MSGTY letter leaves mType unset instead of mapping it to Information.
	''' </summary>
	Friend Sub New(ByVal iObject As Object)
		Dim typ As Type = iObject.GetType
		Try
			mContextID = Integer.Parse(typ.GetProperty("CONTEXT_ID").GetValue(iObject, Nothing).ToString)
			mNumber = typ.GetProperty("MSGNO").GetValue(iObject, Nothing).ToString
			mDomainID = typ.GetProperty("MSGID").GetValue(iObject, Nothing).ToString
			mVar1 = typ.GetProperty("MSGV1").GetValue(iObject, Nothing).ToString
			mVar2 = typ.GetProperty("MSGV2").GetValue(iObject, Nothing).ToString
			mVar3 = typ.GetProperty("MSGV3").GetValue(iObject, Nothing).ToString
			mVar4 = typ.GetProperty("MSGV4").GetValue(iObject, Nothing).ToString
			mText = typ.GetProperty("TEXT").GetValue(iObject, Nothing).ToString

			Dim messageType As String = (typ.GetProperty("MSGTY").GetValue(iObject, Nothing)).ToString
			If (messageType = "X") Then mType = BExMessageType.XMessage
			If (messageType = "A") Then mType = BExMessageType.Abort
			If (messageType = "E") Then mType = BExMessageType.Error
			If (messageType = "W") Then mType = BExMessageType.Warning
			If (messageType = "I") Then mType = BExMessageType.Information
			If (messageType = "S") Then mType = BExMessageType.Success
			If (messageType = "M") Then mType = BExMessageType.SystemMessage

			mReadLongTextOnDemand = True

		Catch e As Exception

		End Try
	End Sub

	''' <summary>
	''' Private so a message cannot be created from outside the class without a type and text.
	''' </summary>
	Private Sub New()
	End Sub
#End Region

	' helper
	Private Function ConvertFromServerLiteral(ByVal piString As String) As BExMessageType
		' Matches the letter exactly and case-sensitively; lowercase letters, blanks and Nothing
		' all fall to Information.
		Select Case piString
			Case "X" : Return BExMessageType.XMessage
			Case "A" : Return BExMessageType.Abort
			Case "E" : Return BExMessageType.Error
			Case "W" : Return BExMessageType.Warning
			Case "I" : Return BExMessageType.Information
			Case "S" : Return BExMessageType.Success
			Case "M" : Return BExMessageType.SystemMessage
			Case Else : Return BExMessageType.Information
		End Select
	End Function

End Class
'-----------------------------------------------------------------------------
Public Class BExMessages
	Implements IBExMessages

	''' <summary>
	''' Set to a new ArrayList by every constructor; filtering replaces its contents rather than the
	''' list itself.
	''' </summary>
	Protected pList As IList

	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		Return pList.GetEnumerator
	End Function
	''' <summary>
	''' Zero-based; an index outside 0..Count-1 throws from the underlying list.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal iIndex As Integer) As IBExMessage
		Get
			Return CType(pList.Item(iIndex), IBExMessage)
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IBExMessages.Count
		Get
			Return pList.Count
		End Get
	End Property

	''' <summary>
	''' An empty collection reports Success. Otherwise it starts from item 0's type and walks items
	''' 1..Count-1 (index lC-1), replacing the maximum only when a type IsGreater, so on ties the
	''' earlier type stays. Example with three items: start at item 0, compare item 1 when lC=2,
	''' then item 2 when lC=3.
	''' </summary>
	Public Function MaxMessageType() As BExMessageType Implements IBExMessages.MaxMessageType
		If Count = 0 Then
			Return BExMessageType.Success
		End If

		Dim lMaxType As BExMessageType = Me.Item(0).Type
		For lC As Integer = 2 To Count
			Dim lThisType As BExMessageType = Me.Item(lC - 1).Type
			If lThisType.IsGreater(lMaxType) Then
				lMaxType = lThisType
			End If
		Next lC
		Return lMaxType
	End Function

	Public Sub New()
		pList = New ArrayList
	End Sub

	Public Sub New(ByVal piServerMsgs As RSBOLAP_BICS.BICS_PROV_MESSAGETable, _
					   ByVal pcResultOK As Boolean)

		pList = New ArrayList
		' A missing or empty table still goes through PostProcessServerMessages, so a failed
		' call without messages gets the generic error.
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		' One BExMessage per row, kept in the server's order.
		For Each lServerMsg As RSBOLAP_BICS.BICS_PROV_MESSAGE In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub
	Public Sub New(ByVal piServerMsgs As RSBOLAP_BICS_CONSUMER.BICS_PROV_MESSAGETable, _
						ByVal pcResultOK As Boolean)

		pList = New ArrayList
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		For Each lServerMsg As RSBOLAP_BICS_CONSUMER.BICS_PROV_MESSAGE In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub
	Public Sub New(ByVal piServerMsgs As RSOBJS_RFC_INTERFACE.BICS_PROV_T_MESSAGE, _
					   ByVal pcResultOK As Boolean)

		pList = New ArrayList
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		For Each lServerMsg As RSOBJS_RFC_INTERFACE.BICS_PROV_MESSAGE In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub

	Public Sub New(ByVal piServerMsgs As RSR_XLS_RFC.BICS_PROV_T_MESSAGE, _
					   ByVal pcResultOK As Boolean)

		pList = New ArrayList
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		For Each lServerMsg As RSR_XLS_RFC.BICS_PROV_MESSAGE In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub
	Public Sub New(ByVal piServerMsgs As RSWAD.BICS_PROV_T_MESSAGE, _
					  ByVal pcResultOK As Boolean)

		pList = New ArrayList
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		For Each lServerMsg As RSWAD.BICS_PROV_MESSAGE In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub
	Public Sub New(ByVal piServerMsgs As RZX0.RRX_MESGTable, _
						  ByVal pcResultOK As Boolean)

		pList = New ArrayList
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		For Each lServerMsg As RZX0.RRX_MESG In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub
	' Constructor for BEx Analyzer 2004
	Public Sub New(ByVal piServerMsgs As RS_BEX_REPORT.BICS_PROV_T_MESSAGE, _
				   ByVal pcResultOK As Boolean)

		pList = New ArrayList
		If piServerMsgs Is Nothing OrElse piServerMsgs.Count = 0 Then
			Me.PostProcessServerMessages(pcResultOK)
			Return
		End If
		For Each lServerMsg As RS_BEX_REPORT.BICS_PROV_MESSAGE In piServerMsgs
			Me.Append(New BExMessage(lServerMsg))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub

	''' <summary>
	''' Rows of any type are read by property name through BExMessage(Object); an empty sequence
	''' adds nothing and still reaches PostProcessServerMessages.
	''' </summary>
	Public Sub New(ByVal iTable As System.Collections.IEnumerable, _
					   ByVal pcResultOK As Boolean)

		pList = New ArrayList
		For Each iObject As Object In iTable
			Me.Append(New BExMessage(iObject))
		Next
		Me.PostProcessServerMessages(pcResultOK)
	End Sub

	Public Sub Append(ByVal piMessages As IBExMessages)
		If piMessages Is Nothing Then Return
		If piMessages.Count = 0 Then Return
		' The loop variable is typed BExMessage, so every element of piMessages must be a
		' BExMessage; any other IBExMessage implementation throws InvalidCastException.
		For Each lMessage As BExMessage In piMessages
			Me.Append(lMessage)
		Next
	End Sub

	''' <summary>
	''' Nothing is ignored; the same message may be added more than once.
	''' </summary>
	Public Sub Append(ByVal iMessage As IBExMessage)
		If iMessage Is Nothing Then Return
		pList.Add(iMessage)
	End Sub

	Public Sub Clear()
		pList.Clear()
	End Sub

	''' <summary>
	''' Returns Nothing for an empty collection rather than throwing.
	''' </summary>
	Public Function LastMessage() As IBExMessage
		If Count = 0 Then Return Nothing
		Return Item(Count - 1)
	End Function

	Public Sub DeleteOptionalMessages()
		If Count = 0 Then Return

		Dim lNewList As New ArrayList
		' Survivors are gathered in a separate list because an ArrayList cannot be changed while
		' it is being enumerated; then pList is cleared and refilled, keeping the original order
		' and the same list object.
		For Each lMessage As IBExMessage In pList
			If lMessage.Type.DisplayIsOptional = False Then
				lNewList.Add(lMessage)
			End If
		Next
		pList.Clear()
		For Each lMessage As IBExMessage In lNewList
			pList.Add(lMessage)
		Next
	End Sub

	Public Sub DeleteMessagesOfType(ByVal piType As BExMessageType)
		If Count = 0 Then Return

		Dim lNewList As New ArrayList
		For Each lMessage As IBExMessage In pList
			' Parsed as (Type Is piType) = False, so this keeps every message whose type is not
			' the very same BExMessageType instance as piType; the comparison is by reference.
			If lMessage.Type Is piType = False Then
				lNewList.Add(lMessage)
			End If
		Next
		pList.Clear()
		For Each lMessage As IBExMessage In lNewList
			pList.Add(lMessage)
		Next
	End Sub

	Protected Sub PostProcessServerMessages(ByVal pcResultOK As Boolean)
		'hanlde empty message built by client if pcResult indicate "fail"
		If pcResultOK = False Then
			If Count = 0 Then
				' The text is looked up in BExTextPool by text group and key, with the English
				' wording passed as a third argument.
				Dim lMessageText As String = BExTextPool.BWTextReport("RSOBJS_DIALOGTEXTS", "118", "An Error occurred in the Server. No Detailed Messages Available")
				Me.Append(New BExMessage(BExMessageType.Error, lMessageText))
			End If
		End If
	End Sub


End Class
'-----------------------------------------------------------------------------
End Namespace
