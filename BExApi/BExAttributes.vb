' Keeps the attributes of one dimension in a Hashtable keyed by attribute name. CreateFromDeSer
' fills it from deserialized records, keeping only those whose IOBJNM equals the dimension's
' InfoObject. Serialize writes the stored attributes back into an array. Enumeration, Item and
' Count all read the same dictionary, and enumeration yields BExAttribute values in hashtable
' order rather than load order.
Imports System.Runtime.InteropServices
Imports System.Collections

   ''' <summary>
   '''  Attributes of a Dimension
   ''' </summary>
<ComClass(BExAttributes.ClassId, BExAttributes.InterfaceId, BExAttributes.EventsId)> _
Public Class BExAttributes
#Region "ClassInterface"
	Implements System.Collections.IEnumerable

	Public Const ClassId As String = "C198A772-885D-48EC-830E-69F636C653EF"
	Public Const InterfaceId As String = "72690A17-C613-4068-8D35-EBE294CAEF91"
	Public Const EventsId As String = "471E9F42-0424-4BFC-93EF-E3CFCCB3A3CF"
#End Region


#Region "Variables"
	''' <summary>
	''' Maps ATTRINM to its BExAttribute; it is filled only by CreateFromDeSer.
	''' </summary>
	Private pDic As IDictionary
	Private pDimension As BExDimension
#End Region

#Region "Constructor"
	Friend Sub New(ByVal iDimension As BExDimension)
		MyBase.New()
		pDimension = iDimension

		pDic = New Hashtable

	End Sub

	Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		Return pDic.Values.GetEnumerator
	End Function
#End Region

#Region "Properties"

	''' <summary>
	'''     Dimension of attribute
	''' </summary>
	''' <value>BExDimension </value>
	Public ReadOnly Property Dimension() As BExDimension
		Get
			Return pDimension
		End Get
	End Property


	''' <summary>
	'''     item count of attributes
	''' </summary>
	''' <value>cardinal number</value>
	Public ReadOnly Property Count() As Integer
		Get
			Return pDic.Count
		End Get
	End Property


	''' <summary>
	'''     returns a attribute by its name
	''' </summary>
	''' <value>attribute name</value>
	Public ReadOnly Property Item(ByVal iName As String) As BExAttribute
		Get
			' A Hashtable returns Nothing for an unknown key, so an unknown name yields Nothing
			' rather than an exception.
			Return DirectCast(pDic.Item(iName), BExAttribute)
		End Get
	End Property

#End Region


	Friend Sub CreateFromDeSer(ByVal iAttributes() As BExDeSer_Atr)
		Dim pAttribute As BExAttribute
		For Each pDeSerAttribute As BExDeSer_Atr In iAttributes
			' Records belonging to other info objects are skipped, so one shared record array can
			' be passed to every dimension.
			If pDeSerAttribute.IOBJNM = pDimension.InfoObject Then
				pAttribute = New BExAttribute(Me)
				pAttribute.CreateFromDeSer(pDeSerAttribute)
				' Hashtable.Add throws on a duplicate key, so two records with the same ATTRINM
				' for this dimension stop the load.
				pDic.Add(pDeSerAttribute.ATTRINM, pAttribute)
			End If
		Next
	End Sub

	Friend Function Serialize() As BExDeSer_Atr()
		Dim i As Integer
		Dim pAtr As BExAttribute
		Dim pReturn() As BExDeSer_Atr
		i = 0
		' The array is sized to Count, so each enumerated value fills exactly one slot; element
		' order follows the hashtable, not the input array.
		pReturn = CType(Array.CreateInstance(GetType(BExDeSer_Atr), Me.Count), BExDeSer_Atr())

		For Each pAtr In Me
			pReturn(i) = pAtr.Serialize
			i = i + 1
		Next

		Serialize = pReturn
	End Function

End Class
