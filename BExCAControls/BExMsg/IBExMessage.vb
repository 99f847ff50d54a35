Option Explicit On
Option Strict On

Namespace BExMsg

	''' <summary>
	''' This class defines the message interface
	''' The interface is implemented by 
	''' <list type=". ">
	''' <item><see cref="dramevel.bi.et.common.BExMsg.BExMessage"/></item>
	''' <item><see cref="dramevel.bi.et.common.BExMsg.MessageProxy"/></item>
	''' </list>
	''' </summary>
	Public Interface IBExMessage

		''' <summary>
		''' Returns the type of the message.
		''' </summary>
		ReadOnly Property Type() As BExMessageType

		''' <summary>
		''' Returns the short text of the message
		''' </summary>
		ReadOnly Property Text() As String

		''' <summary>
		''' Returns the long text of the message
		''' </summary>
		ReadOnly Property LongText() As String

		''' <summary>
		''' Number of the message
		''' </summary>
		ReadOnly Property Number() As String

		''' <summary>
		''' Returns the domain id of the message
		''' </summary>
		ReadOnly Property DomainID() As String

	End Interface


End Namespace
