' Keeps a process-wide registry of reusable web library items in a shared Hashtable keyed by
' technical name, and announces opening, updating and deleting through shared events. Items parsed
' from XML strings pass through AssureRegisteredAndAligned, which either registers the new object
' or pushes its content into the already registered one. Callers must therefore keep the returned
' instance. NewWebLibItemFromItemTag builds an item from a template tag and strips non-reusable
' content recursively. getMergedPreviousNode combines an item type's default metadata tree with a
' registered library item of the same type, and the listing functions walk keys in sorted order.
Imports System.Xml

Imports dramevel.bi.et.wad.wadconst

Imports dramevel.bi.et.wad.wadconst.wadcMetadata
Imports dramevel.bi.et.wad.WADServices.wadsMDItemMetaDataParameter
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.wad.wadservices
Imports dramevel.bi.et.communication


Public Class WebLibItemFactory



	''' <summary>
	''' Maps TechName to WebLibItem and is shared by all instances, including DefInstance.
	''' </summary>
	Private Shared sAllLibItems As System.Collections.Hashtable = New System.Collections.Hashtable


	Public Shared Event UpdateLibItem(ByVal iWebLibItem As WebLibItem)
	Public Shared Event AfterLibItemOpen(ByVal iWebLibItem As WebLibItem)
	Public Shared Event BeforeLibItemClose(ByVal iWebLibItem As WebLibItem)
	Public Shared Event AfterLibItemClose(ByVal iWebLibItemTechname As String)
	Public Shared Event AfterLibItemDelete(ByVal iWebLibItemTechname As String)
	Public Shared Event BeforeLibItemDelete(ByVal iWebLibItem As WebLibItem)
	Public Shared Event EventItemTagUpdated(ByVal IWebItemTag As XmlElement)
	Public Shared Function RaiseEventItemTagUpdated(ByVal IWebItemTag As XmlElement) As Boolean
		RaiseEvent EventItemTagUpdated(IWebItemTag)
	End Function
	Public Shared Function isValidWebLibItemType(ByVal iWebLibItem As XmlElement) As Boolean
		' Only these two type values are rejected. Any other element is valid, including one
		' without a type attribute, because GetAttribute then returns an empty string.
		If iWebLibItem.GetAttribute("type") = "CL_RSR_WWW_ITEM_MAPLAYER" _
		   Or iWebLibItem.GetAttribute("type") = "CL_RSR_WWW_TEMPLATE_PROPERTIES" Then
			Return False
		End If
		Return True
	End Function


	''' <summary>
	''' Returns Nothing for an unknown name. The lookup uses the Hashtable's default key comparison,
	''' which is case-sensitive for strings.
	''' </summary>
	Public Shared Function FindWebLibItemByTechName(ByVal iLibItemTechName As String) As WebLibItem
		'Checks, if a web library item with iLibItemtechname is in the factory
		'if Yes - returns this web library item
		'else - return Nothing

		If Not sAllLibItems.ContainsKey(iLibItemTechName) Then
			Return Nothing
		Else
			Return CType(sAllLibItems.Item(iLibItemTechName), WebLibItem)
		End If
	End Function

	Public Shared Function getMergedPreviousNode(ByVal litemel As System.Xml.XmlElement) As System.Xml.XmlElement
		If litemel Is Nothing Then
			Return Nothing
		End If

		Dim itmtype As String
		If (litemel.HasAttribute("type")) Then
			itmtype = litemel.GetAttribute("type")
		End If

		' itmtype stays Nothing when the element has no type attribute.
		Dim i_md As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(itmtype)

		Dim dtree As System.Xml.XmlElement
		'first check: Is the calling element an XML lib item?
		dtree = i_md.getDefaultTree
		Dim lasttree As System.Xml.XmlElement = dtree

		' The presence of the attribute is enough; its value is not read, and the default tree is
		' returned unmerged.
		If (litemel.HasAttribute("islibitem")) Then
			Return lasttree
		End If


		If (litemel.HasAttribute("webitem")) Then
			'ok starting from here there is no XML anymore but its pre-XML server world
			Dim curlibitmname As String = litemel.GetAttribute("webitem")
			Dim pretree As WebLibItem = WebLibItemFactory.FindWebLibItemByTechName(curlibitmname)
			' A referenced name that is not registered falls back to the default tree for the
			' type.
			If pretree Is Nothing Then Return lasttree

			Dim ptype As String
			Try
				' If reading the type throws, the exception is logged and ptype stays Nothing,
				' which VB string comparison treats as an empty string below.
				ptype = pretree.pNode.GetAttribute("type")
			Catch ex As Exception
				Log.Debug.Exception("Corrupted lib item? ", ex)
			End Try

			' The referenced item is merged only when its type matches; otherwise the default tree
			' is returned.
			If ptype <> itmtype Then Return lasttree

			Dim xmlTree As BExXMLDoc = New BExXMLDoc(pretree.pNode)
			lasttree = xmlTree.DocumentElement
			' The tree built from the registered item's node is overlaid using the type's default
			' tree, and the result becomes the return value.
			wadsparameteroverride.OverlayParameterSet(lasttree, dtree)
		End If

		Return lasttree
	End Function

	Private Shared sDefault As WebLibItemFactory
	Public Shared ReadOnly Property DefInstance() As WebLibItemFactory
		Get
			' Created on first access and reused afterwards; the shared wrappers below forward to
			' this instance's private methods.
			If sDefault Is Nothing Then
				sDefault = New WebLibItemFactory
			End If
			Return sDefault
		End Get
	End Property

	Public Shared Function AssureRegisteredAndAligned(ByVal iItem As WebLibItem) As WebLibItem
		If iItem Is Nothing Then
			Return Nothing
		End If
		' analyze iItem.TechName and look for id in the collection, update content or insert this as reusable item

		Dim xitem As WebLibItem
		xitem = FindWebLibItemByTechName(iItem.TechName)
		' A first registration adds the item, raises AfterLibItemOpen and returns the same object.
		' A repeated TechName instead calls copyData with the registered node first and the
		' incoming node second, raises UpdateLibItem and returns the registered instance, so
		' object identity per name stays stable.
		If xitem Is Nothing Then
			' new reusable item:
			sAllLibItems.Add(iItem.TechName, iItem)
			RaiseEvent AfterLibItemOpen(iItem)
			Return iItem
		Else
			WebLibItem.copyData(xitem.pNode, iItem.pNode)
			RaiseEvent UpdateLibItem(xitem)
			Return xitem
		End If
	End Function

	Public Shared Function AddLibItemsFromTables(ByVal iItemTable As RZX2.RSZW_ITEMTable, ByVal iItemAttr As RZX2.RSZW_ITEMATTRTable, ByVal iItemBlobInfo As RZX2.RSZW_BLOBINFOTable, ByVal iItemBlobData As RZX2.RSZW_BLOBDATATable) As WebLibItem
		Return DefInstance.iAddLibItemsFromTables(iItemTable, iItemAttr, iItemBlobInfo, iItemBlobData)

	End Function
	Private Function iAddLibItemsFromTables(ByVal iItemTable As RZX2.RSZW_ITEMTable, ByVal iItemAttr As RZX2.RSZW_ITEMATTRTable, ByVal iItemBlobInfo As RZX2.RSZW_BLOBINFOTable, ByVal iItemBlobData As RZX2.RSZW_BLOBDATATable) As WebLibItem

		Dim t_item As RZX2.RSZW_ITEM
		Dim oWebItem As WebLibItem
		Dim ihtmlitem As Object


		' A single WebLibItem is reused across rows: the first row creates it, and later rows
		' clear its node with RemoveAll before the name and text are overwritten.
		For Each t_item In iItemTable
			If (oWebItem Is Nothing) Then
				oWebItem = New WebLibItem
				Log.Debug.Fail("this wont work! need xml", "")
				With oWebItem
					.IsModified = True
					.IsNew = False
				End With
			Else
				oWebItem.pNode.RemoveAll()
			End If
			oWebItem.TechName = t_item.ITEMID
			oWebItem.Text = t_item.TEXT

			' Registered items that report themselves locked are skipped for this row.
			If (FindWebLibItemByTechName(oWebItem.TechName) Is Nothing OrElse Not (FindWebLibItemByTechName(oWebItem.TechName).IsLocked())) Then
				If Not (ihtmlitem Is Nothing) Then
					Log.Debug.Fail("NIY", "")
				Else
					BExTrace.WriteLineADMIN("$UNKNOWN RENDERER DURING TEMPLATE LOAD: " & oWebItem.TechName & " - ", t_item.REN_NAME)
					Log.Debug.Assert(ihtmlitem IsNot Nothing, "Renderer : " & t_item.REN_NAME & " not found", "")
				End If
			End If
		Next
	End Function

	Public Shared Function NewLibItemFromString(ByVal iOldWebItem As WebLibItem, ByVal iItemRow As RZX2.RSDT_X_BITMHEAD, ByVal i_item_string As String) As WebLibItem
		Return DefInstance.iNewLibItemFromString(iOldWebItem, iItemRow, i_item_string)
	End Function

	Private Function iNewLibItemFromString(ByVal iOldWebItem As WebLibItem, ByVal iItemRow As RZX2.RSDT_X_BITMHEAD, ByVal i_item_string As String) As WebLibItem
		Dim newitemDoc As BExXMLDoc = New BExXMLDoc

		Try
			' Parse failure logs the OBJID and the raw string, then returns Nothing without
			' touching the registry.
			newitemDoc.LoadXml(i_item_string)
		Catch ex As Exception
			Log.Debug.Exception("Library item " & iItemRow.OBJID & " is corrupted:" & i_item_string, ex)
			Return Nothing
		End Try
		Dim newitem As New WebLibItem(newitemDoc.DocumentElement, iItemRow.OBJID, Nothing)

		' The result may be a different, already registered instance than the one just built.
		newitem = AssureRegisteredAndAligned(newitem)

		Return newitem
	End Function


	Public Shared Function NewWebLibItemFromItemTag(ByVal iItemTag As System.Xml.XmlElement, ByVal iTechName As String, ByVal iText As String) As WebLibItem
		Dim retItem As WebLibItem
		' The current template's texts are passed when a template is open, and Nothing otherwise.
		If WebTemplateFactory.CurTemplate IsNot Nothing Then
			retItem = New WebLibItem(iTechName, iItemTag, WebTemplateFactory.CurTemplate.TemplateTexts)
		Else
			retItem = New WebLibItem(iTechName, iItemTag, Nothing)
		End If

		retItem.Text = iText

		' Non-reusable content is stripped before the item is flagged as new and modified.
		WebLibItemFactory.PurgeNonReusableItemParameters(retItem.pNode)
		'initial state must bee changed -  We import a new item.
		retItem.IsModified = True

		retItem.IsNew = True

		Return retItem
	End Function

	''' <summary>
	''' Returns how many nodes were removed, summed over nested params. Params in the bisp namespace
	''' go when unknown to the metadata or flagged RWIPurge "X". Data_provider, item and command
	''' elements in that namespace always go. Elements in known non-HTML namespaces stay, and any
	''' other element goes; text and other non-element nodes are untouched. Example: two params, one
	''' unknown, plus an item element give a count of 2 before recursion.
	''' </summary>
	Friend Shared Function PurgeNonReusableItemParameters(ByVal iNode As XmlElement) As Integer

		'------------------------------------------------------------------------------------------
		' Purge all non reusable parameters, data_providers and items.
		'------------------------------------------------------------------------------------------
		Dim delList As New ArrayList
		Dim nodeItem As XmlNode

		Dim PurgeItemPosition As Integer = 0
		' Removals are collected first because changing ChildNodes while enumerating it would
		' disturb the loop.
		For Each nodeItem In iNode.ChildNodes
			'Loop through parameters
			If (nodeItem.NodeType = XmlNodeType.Element) Then

				If (nodeItem.LocalName() = "param") AndAlso (nodeItem.NamespaceURI() = "http://xml.sap.com/2005/01/bi/wad/bisp") Then
					Dim pName As String
					Dim param As ParamEntry

					pName = CType(nodeItem, XmlElement).GetAttribute("name")
					'get parameter definition
					param = WADcMetadata.getParameter(pName)
					If param Is Nothing OrElse param.RWIPurge = "X" Then
						delList.Add(nodeItem)
					End If
				ElseIf ((nodeItem.LocalName = "data_provider") OrElse _
					(nodeItem.LocalName = "item") OrElse _
					(nodeItem.LocalName = "command")) AndAlso _
					(nodeItem.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp") Then
					'Loop through Data_providers
					delList.Add(nodeItem)

				ElseIf BINamespaceManager.isKnownNonHTMLNamespace(nodeItem.NamespaceURI) Then
					'do not touch/look into other foreign (non "http://www.w3.org/*) name spaces
				Else
					If nodeItem.NodeType <> XmlNodeType.Attribute Then
						delList.Add(nodeItem)
					End If

				End If
			End If
		Next


		'Do remove nodes
		Dim node As XmlNode
		For Each node In delList
			iNode.RemoveChild(node)
			PurgeItemPosition += 1
		Next

		'Look for child items
		For Each nodeItem In iNode.ChildNodes
			'Loop through child items
			If (nodeItem.NodeType = XmlNodeType.Element) AndAlso (nodeItem.LocalName() = "param") AndAlso (nodeItem.NamespaceURI() = "http://xml.sap.com/2005/01/bi/wad/bisp") Then
				' Only params that survived the first pass are descended into, and their removal
				' counts are added.
				PurgeItemPosition += PurgeNonReusableItemParameters(nodeItem)
			End If
		Next

		Return PurgeItemPosition

	End Function


	''' <summary>
	''' Returns True when a param flagged RWIPurge "X" exists at any depth. A param that is
	''' unflagged or unknown is removed only if nothing below it is kept. Example: unflagged A
	''' containing flagged B keeps both, because the recursion into A returns True. Non-param
	''' children are never removed.
	''' </summary>
	Public Shared Function RemoveParamteresButKeepRWIPurgedParameters(ByVal iNode As XmlElement) As Boolean

		'------------------------------------------------------------------------------------------
		' Remove all  non RWI purge parameters, RWI purge parameters must be untouched
		'------------------------------------------------------------------------------------------
		Dim delList As New ArrayList
		Dim nodeItem As XmlNode
		Dim RWIPurgeKeep As Boolean = False
		For Each nodeItem In iNode.ChildNodes
			'Loop through parameters
			If (nodeItem.NodeType = XmlNodeType.Element) AndAlso (nodeItem.LocalName() = "param") AndAlso (nodeItem.NamespaceURI() = "http://xml.sap.com/2005/01/bi/wad/bisp") _
				AndAlso (nodeItem.LocalName() = "param") AndAlso (nodeItem.NamespaceURI() = "http://xml.sap.com/2005/01/bi/wad/bisp") Then


				Dim pName As String
				Dim param As ParamEntry

				pName = CType(nodeItem, XmlElement).GetAttribute("name")
				'get parameter definition
				param = WADcMetadata.getParameter(pName)
				If param IsNot Nothing AndAlso param.RWIPurge = "X" Then
					'purge paramter flag is ste --> do nto touch!
					RWIPurgeKeep = True
					'Do nothing !! Leave the parameter untouched!
				Else
					'purge paramter flag is not ste --> remove or look further into it!
					Dim childKeep As Boolean = WebLibItemFactory.RemoveParamteresButKeepRWIPurgedParameters(nodeItem)
					If Not childKeep Then
						delList.Add(nodeItem)
					End If
					RWIPurgeKeep = RWIPurgeKeep Or childKeep
				End If
			End If
		Next

		'Do remove nodes
		Dim delnode As XmlNode
		For Each delnode In delList
			iNode.RemoveChild(delnode)
		Next

		Return RWIPurgeKeep
	End Function

	Public Shared Function GetReusableWebItem(ByVal iTechnicalName As String) As WebLibItem
		' Compares each stored item's current TechName rather than the key, and returns the first
		' match in sorted key order.
		If sAllLibItems Is Nothing OrElse sAllLibItems.Count = 0 Then
			Return Nothing
		End If

		Dim lDictItems As New ArrayList(sAllLibItems.Keys)

		lDictItems.Sort()
		Dim LibKey As String
		For Each LibKey In lDictItems
			If CType(sAllLibItems(LibKey), WebLibItem).TechName = iTechnicalName Then
				GetReusableWebItem = sAllLibItems(LibKey)
				Exit Function
			End If
		Next

		Return Nothing

	End Function

	Public Shared Function getAllLibItems() As IList
		If sAllLibItems Is Nothing OrElse sAllLibItems.Count = 0 Then
			Return New ArrayList
		End If
		' Returns a new list ordered by key; an empty registry yields an empty list, never
		' Nothing.
		Dim templists As New ArrayList(sAllLibItems.Count)
		Dim lDictItems As New ArrayList(sAllLibItems.Keys)

		lDictItems.Sort()
		Dim LibKey As String
		For Each LibKey In lDictItems
			templists.Add(sAllLibItems(LibKey))
		Next
		Return templists
	End Function


	Public Shared Sub RemoveWebLibItem(ByVal iWebLibItem As WebLibItem)
		'Remove web library item from the sAllLibItems hashtable
		If sAllLibItems.ContainsKey(iWebLibItem.TechName) Then
			RaiseEvent BeforeLibItemDelete(iWebLibItem)
			sAllLibItems.Remove(iWebLibItem.TechName)
			RaiseEvent AfterLibItemDelete(iWebLibItem.TechName)
		Else
			Log.Debug.Fail("Attempt to remove not present item !? ", "")
		End If
	End Sub

End Class
