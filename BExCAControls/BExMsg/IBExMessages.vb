Option Explicit On
Option Strict On

Namespace BExMsg

	''' <summary>
	''' This interface defines a collection holding instances of type <see cref="dramevel.bi.et.common.BExMsg.IBExMessage">IBExMessage</see> . 
	''' The interface is implemented by <see cref="dramevel.bi.et.common.BExMsg.BExMessageList"/>.
	''' It is a base class of the message stack of the <see cref="dramevel.bi.et.common.BExCommons.MessageManager"/>
	''' </summary>
	Public Interface IBExMessages
		Inherits System.Collections.IEnumerable

		''' <summary>
		''' This function returns the highst messagetype (level) of all messages.
		''' </summary>
		''' <returns>highst messagetype (level) of all messages</returns>
		Function MaxMessageType() As BExMessageType

		ReadOnly Property Count() As Integer

	End Interface


End Namespace
