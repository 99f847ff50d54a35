' The shared constructor loads an XML file that sits beside the BExApi.tlb location and converts
' each "item" element into a BExCWMetaItem. Items marked "CMD" get parameters with their allowed
' values. Items marked "CGR" get children, which are resolved by name from it_child references to
' other item elements. pItemsByNames indexes converted items by name for GetItemByCommandName, and
' groups with no parent or themselves as parent are collected as top-level groups. LoadXml clears
' both of those before converting again, so it can be called to reload.
#Region "Imports"
Imports System.Xml

Imports Microsoft.VisualBasic

#End Region

Public Class BExCWMetaDataHelper

#Region "Member"

	Private Shared pItems As BExCWMetaItems
	Private Shared pXmlItems As XmlNodeList

	Private Shared pItemsByNames As New Hashtable
	Private Shared pTopItemGroups As New BExCWMetaItems("dummy")

#End Region

	Shared Sub New()
		LoadXml()
	End Sub

	Public Shared Sub LoadXml()
		Dim lXmlDocument As New XmlDocument
		lXmlDocument.XmlResolver = Nothing
		Dim lURI As String
		' The path is built by swapping the file name inside BExConnect.Location, so
		' "...\BExApi.tlb" becomes "...\Planning_Analyzer.xml".
		lURI = BExConnect.Location.Replace("BExApi.tlb", "Planning_Analyzer.xml")
		lXmlDocument.Load(lURI)
		pItemsByNames.Clear()
		pTopItemGroups = New BExCWMetaItems("dummy")
		' Must be assigned before ConvertToItems, because FindItemByName scans pXmlItems when
		' resolving child references.
		pXmlItems = lXmlDocument.GetElementsByTagName("item")
		pItems = ConvertToItems(pXmlItems)
	End Sub

	''' <summary>
	''' Returns Nothing for a Nothing node list. A name already in pItemsByNames is not added again,
	''' and this includes children registered while an earlier group was converted. As a result,
	''' each name appears at most once in the returned list.
	''' </summary>
	Private Shared Function ConvertToItems(ByVal iXmlItems As XmlNodeList) As BExCWMetaItems
		Dim lResult As BExCWMetaItems
		Dim lXmlNode As XmlNode
		Dim lItem As BExCWMetaItem
		If Not iXmlItems Is Nothing Then
			lResult = New BExCWMetaItems("Dummy")
			For Each lXmlNode In iXmlItems
				lItem = ConvertToItem(lXmlNode)
				If Not lItem Is Nothing Then
					If Not pItemsByNames.Contains(lItem.Name) Then
						lResult.Add(lItem)
						pItemsByNames.Add(lItem.Name, lItem)
					End If
				End If
			Next
		End If
		Return lResult
	End Function

	Private Shared Function ConvertChildrenToItems(ByVal iXmlItems As XmlNodeList) As BExCWMetaItems
		Dim lResult As BExCWMetaItems
		Dim lXmlNode, lXmlChild As XmlNode
		Dim lString As String
		Dim lItem As BExCWMetaItem
		If Not iXmlItems Is Nothing Then
			lResult = New BExCWMetaItems("dummy")
			For Each lXmlChild In iXmlItems
				' Only it_child elements count. Each one names another item element, which is
				' found anywhere in the document and converted into a fresh object.
				If Not lXmlChild.Name Is Nothing AndAlso lXmlChild.Name = "it_child" Then
					lString = lXmlChild.Attributes("it_nm").Value
					lXmlNode = FindItemByName(lString)
					If Not lXmlNode Is Nothing Then
						lItem = ConvertToItem(lXmlNode)
						If Not lItem Is Nothing Then
							lResult.Add(lItem)
							' The index keeps the first object registered for a name. Later
							' conversions of that name still go into this child list but do not
							' replace the indexed one.
							If Not pItemsByNames.Contains(lItem.Name) Then
								pItemsByNames.Add(lItem.Name, lItem)
							End If
						End If
					End If
				End If
			Next
		End If
		Return lResult
	End Function

	Private Shared Function ConvertToValues(ByVal iXmlItems As XmlNodeList) As BExCWParamValues
		Dim lResult As BExCWParamValues
		Dim lXmlNode As XmlNode
		Dim lItem As BExCWParamValue
		If Not iXmlItems Is Nothing Then
			lResult = New BExCWParamValues("dummy")
			For Each lXmlNode In iXmlItems
				' Each par_val element becomes one BExCWParamValue named by its val attribute.
				If Not lXmlNode.Name Is Nothing AndAlso lXmlNode.Name = "par_val" Then
					lItem = New BExCWParamValue
					lItem.Name = lXmlNode.Attributes("val").Value
					lResult.Add(lItem)
				End If
			Next
		End If
		Return lResult
	End Function

	Private Shared Function ConvertToItem(ByVal iXmlItem As XmlNode) As BExCWMetaItem
		Dim lResult As BExCWMetaItem
		' Nodes without it_nm produce Nothing, and the callers skip those. For the others,
		' it_desc, it_help and it_gr are read without a presence check.
		If Not iXmlItem Is Nothing AndAlso Not iXmlItem.Attributes("it_nm") Is Nothing Then
			lResult = New BExCWMetaItem
			lResult.Name = iXmlItem.Attributes("it_nm").Value
			lResult.Description = iXmlItem.Attributes("it_desc").Value
			lResult.HelpText = iXmlItem.Attributes("it_help").Value
			lResult.ParentName = iXmlItem.Attributes("it_gr").Value
			' Item stays the category when it_cat is missing or is neither "CGR" nor "CMD".
			lResult.ItemCategory = CWTItemCategory.Item
			If Not iXmlItem.Attributes("it_cat") Is Nothing Then
				If iXmlItem.Attributes("it_cat").Value = "CGR" Then
					lResult.ItemCategory = CWTItemCategory.ItemGroup
					lResult.Children = ConvertChildrenToItems(CType(iXmlItem.Item("it_children"), XmlNode).ChildNodes)
					lResult.HasChildren = True
					' Example: an item named "A" whose it_gr is "" or "A" goes into the top-level
					' group list.
					If lResult.ParentName = "" Or lResult.ParentName = lResult.Name Then
						pTopItemGroups.Add(lResult)
					End If
				ElseIf iXmlItem.Attributes("it_cat").Value = "CMD" Then
					lResult.ItemCategory = CWTItemCategory.Item
					' A "CMD" item reads its parameters from the children of its it_pars element.
					lResult.Parameters = ConvertToParams(CType(iXmlItem.Item("it_pars"), XmlNode).ChildNodes)
				End If
			End If
		End If
		Return lResult
	End Function

	Private Shared Function ConvertToParams(ByVal iXmlItems As XmlNodeList) As BExCWItemParams
		Dim lResult As BExCWItemParams
		Dim lXmlNode As XmlNode
		Dim lItem As BExCWItemParam
		If Not iXmlItems Is Nothing Then
			lResult = New BExCWItemParams("dummy")
			For Each lXmlNode In iXmlItems
				If Not lXmlNode.Name Is Nothing AndAlso lXmlNode.Name = "it_par" Then
					lItem = New BExCWItemParam
					lItem.Name = lXmlNode.Attributes("pa_nm").Value
					lItem.ParamCategory = ConvertToParamType(lXmlNode.Attributes("pa_type").Value)
					lItem.Description = lXmlNode.Attributes("pa_desc").Value
					lItem.HelpText = lXmlNode.Attributes("pa_help").Value
					' dep_pa_nm is optional, and ParentName is left unset when it is missing.
					If Not lXmlNode.Attributes("dep_pa_nm") Is Nothing Then
						lItem.ParentName = lXmlNode.Attributes("dep_pa_nm").Value
					End If
					lItem.Values = ConvertToValues(lXmlNode.ChildNodes)
					lResult.Add(lItem)
				End If
			Next
		End If
		Return lResult
	End Function

	Private Shared Function FindItemByName(ByVal iName As String) As XmlNode
		Dim lXmlNode As XmlNode
		' Linear search, so the first item element with a matching it_nm wins.
		For Each lXmlNode In pXmlItems
			If Not lXmlNode.Attributes("it_nm") Is Nothing AndAlso lXmlNode.Attributes("it_nm").Value = iName Then
				Return lXmlNode
			End If
		Next
		Return Nothing
	End Function

	Private Shared Function ConvertToParamType(ByVal iString As String) As CWTParamCategory
		' Any unlisted code, including an empty one, maps to SingleValue.
		Select Case iString
		Case "DP"
			Return CWTParamCategory.DataProvider
		Case "CK"
			Return CWTParamCategory.DimensionAndKeyFigureList
		Case "CH"
			Return CWTParamCategory.DimensionList
		Case "KE"
			Return CWTParamCategory.KeyFigureList
		Case "CV"
			Return CWTParamCategory.CharacteristicValues
		Case "KV"
			Return CWTParamCategory.KeyFigureValues
		Case Else
			Return CWTParamCategory.SingleValue
		End Select
	End Function

	Public Shared Function GetTopLevelItemGroups() As BExCWMetaItems
		Return pTopItemGroups
	End Function

	Public Shared Function GetChildrenForItem(ByVal iItem As BExCWMetaItem) As BExCWMetaItems
		Return iItem.Children
	End Function

	''' <summary>
	''' Looks up any converted item by its it_nm, groups included, and returns Nothing when the name
	''' is unknown.
	''' </summary>
	Public Shared Function GetItemByCommandName(ByVal iName As String) As BExCWMetaItem
		If pItemsByNames.Contains(iName) Then
			Return CType(pItemsByNames.Item(iName), BExCWMetaItem)
		Else
			Return Nothing
		End If
	End Function
End Class
