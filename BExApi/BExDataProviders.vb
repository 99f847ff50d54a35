' Holds the application's data providers in a hashtable keyed by name and exposes them to COM as
' an enumerable collection. It handles the application's ProcessCmd event, where SET_DATA_PROVIDER
' creates and stores a provider and REMOVE_DATA_PROVIDER deletes one by name. Serialize and
' CreateFromDeSer turn the whole set into BExDeSer_DataProvider records and back. The
' parameterless Remove deletes every provider and then drops the dictionary, so it has to be the
' last call on the collection.
Option Strict On
Option Explicit On

<ComClass(BExDataProviders.ClassId, BExDataProviders.InterfaceId, BExDataProviders.EventsId)> _
Public Class BExDataProviders
	Implements IEnumerable
#Region "GUID's"
	''' -----------------------------------------------------------------------------------------------
	''' <summary>GUID constant BExDataProviders class definition</summary>
	''' <remarks>For more details please check the comments of every guid defined here.</remarks>
	''' -----------------------------------------------------------------------------------------------
	Public Const ClassId As String = "981D9C09-19A7-48C9-8C9D-AB47459527B7"

	''' -----------------------------------------------------------------------------------------------
	''' <summary>GUID constant of the public _BExDataProviders interface definition</summary>
	''' <remarks>For more details please check the comments of every guid defined here.</remarks>
	''' -----------------------------------------------------------------------------------------------
	Public Const InterfaceId As String = "B03B1C5C-EA8A-4031-AA87-A0ADF9226DAC"

	''' -----------------------------------------------------------------------------------------------
	''' <summary>GUID constant BExDataProviders Events</summary>
	''' <remarks>For more details please check the comments of every guid defined here.</remarks>
	''' -----------------------------------------------------------------------------------------------
	Public Const EventsId As String = "0562328F-FAF1-4657-B3CC-E1936D4AC220"
#End Region

	''' <summary>
	''' WithEvents lets the Handles clause on ProcessCmd subscribe to this application's events.
	''' </summary>
	Private WithEvents pApp As BExApplication
	''' <summary>
	''' A Hashtable returns Nothing for a missing key and throws ArgumentException when Add is given
	''' a key that already exists.
	''' </summary>
	Private pDic As IDictionary = New Hashtable

#Region "Properties"
	''' <summary>
	''' An unknown name yields Nothing rather than an exception, because Hashtable returns Nothing
	''' for missing keys.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal iName As String) As BExDataProvider
		Get
			Return CType(pDic.Item(iName), BExDataProvider)
		End Get
	End Property

	Public ReadOnly Property Count() As Integer
		Get
			Return pDic.Count
		End Get
	End Property

#End Region

	Friend Sub New(ByVal iApplication As BExApplication)
		pApp = iApplication
	End Sub

	Private Sub DeleteDP(ByVal iDataProvider As BExDataProvider)
		pDic.Remove(iDataProvider.Name)
	End Sub

	Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
		Return pDic.Values.GetEnumerator
	End Function

	Friend Sub ProcessCmd(ByVal iParameter As BExParameter) Handles pApp.ProcessCmd
		' Only the first CMD value is inspected; commands other than the two listed are ignored.
		Select Case iParameter("CMD", 0)
			Case "SET_DATA_PROVIDER"
				SetDataProvider(iParameter)
			Case "REMOVE_DATA_PROVIDER"
				Remove(iParameter("DATA_PROVIDER", 0))
		End Select
	End Sub

	''' <summary>
	''' The provider is found through the application's DataProviders property. Only when that
	''' lookup returns something is the provider deleted and its key removed from this collection;
	''' otherwise nothing happens.
	''' </summary>
	Public Sub Remove(ByVal iDataProviderName As String)
		Dim lDP As BExDataProvider = pApp.DataProviders(iDataProviderName)
		If Not lDP Is Nothing Then
			lDP.Delete()
			pDic.Remove(iDataProviderName)
		End If
	End Sub

	''' <summary>
	''' Every provider is deleted while the values are enumerated. pDic is then set to Nothing, so
	''' any later Count, Item, enumeration or Add throws NullReferenceException.
	''' </summary>
	Friend Sub Remove()
		For Each lDP As BExDataProvider In Me
			lDP.Delete()
		Next
		pDic = Nothing
	End Sub

	Private Sub SetDataProvider(ByVal iParameter As BExParameter)
		Dim lDP As BExDataProvider
		' When both INFOCUBE and QUERY are empty, the short constructor is used. If either one is
		' set, both values are passed on, even if one of them is empty.
		If iParameter.Item("INFOCUBE", 0) = "" And iParameter.Item("QUERY", 0) = "" Then
			lDP = New BExDataProvider(pApp, iParameter)
		Else
			lDP = New BExDataProvider(pApp, iParameter, iParameter.Item("INFOCUBE", 0), iParameter.Item("QUERY", 0))
		End If
		' A second SET_DATA_PROVIDER with a name that already exists throws here, because
		' Hashtable.Add rejects duplicate keys.
		pDic.Add(iParameter("DATA_PROVIDER", 0), lDP)
	End Sub

	Friend Function Serialize() As BExDeSer_DataProvider()
		' The array's upper bound is Count - 1. With three providers it has indices 0 to 2; with
		' none, the bound is -1 and the array is empty.
		Dim lReturn(Count - 1) As BExDeSer_DataProvider
		Dim ind As Integer
		' The order follows hashtable enumeration, not the order in which providers were added.
		For Each lDP As BExDataProvider In Me
			lReturn(ind) = lDP.Serialize()
			ind = ind + 1
		Next
		Return lReturn
	End Function

	Friend Sub CreateFromDeSer(ByVal iDataProviders As BExDeSer_DataProvider())
		For Each lDataProvider As BExDeSer_DataProvider In iDataProviders
			' Each provider is keyed by the NAME stored in its record, so duplicate names in the
			' input throw on Add.
			pDic.Add(lDataProvider.NAME, New BExDataProvider(lDataProvider, pApp))
		Next
	End Sub

End Class
