' Wraps an XML element that describes a library web item and exposes its attributes (name, text,
' type, islocked) as properties; each instance property has a shared twin that works on any
' element passed in, without a wrapper. Constructors either adopt the caller's element as it is
' or, through ImportNode, reparse a copy into a new BExXMLDoc, and then stamp the technical name
' into both name and webitem. Localized texts live in two tables, mHeadTexts and mItemTexts. They
' are filled from template texts by CopyTexts or from R3 tables by SetTextFromR3Table, and
' GetTextIntoR3Table writes them back out. IsNew, IsModified and ChartBlob are held only in
' fields, while IsLocked and Renderer prefer the node's attributes and fall back to fields when no
' node is set.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.common.appl
Imports System.Xml
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.wad.WADServices


Imports System.Xml.XPath
Imports dramevel.bi.et.wad.WADServices.WADsBIXDoc
Imports dramevel.bi.et.wad.WADServices.WADFileStaff
Imports dramevel.bi.et.wad.wadconst.ns
Imports dramevel.bi.et.wad.WADServices.WADSizeHandler
Imports dramevel.bi.et.wad.wadconst.BINamespaceManager
Imports dramevel.bi.et.wad.WADLLServices
Imports dramevel.bi.et.common.BExXMLServices.BExXMLShared
Imports dramevel.bi.et.Communication
Public Class WebLibItem

#Region "member variables"

	''' <summary>
	''' Backing field for pNode; every attribute-based instance property dereferences it, so most
	''' members need a node set before use.
	''' </summary>
	Protected opNode As XmlElement

	Protected oTechName As String
	Protected oText As String
	Protected oIsNew As Boolean
	Protected oIsLocked As Boolean
	Protected oIsModified As Boolean
	Protected oRenderer As String
	Protected oChartBlob As IChartBlobInfo3x
#End Region

	Public Sub New()
		' nothing
	End Sub

	''' <summary>
	''' Adopts the element itself, not a copy, so later attribute writes change the caller's
	''' document.
	''' </summary>
	Public Sub New(ByVal iXMLEl As XmlElement)
		pNode = iXMLEl
	End Sub

	''' <summary>
	''' CopyTexts reads the caller's element before it is adopted unchanged, unlike the overload
	''' below, which imports a copy.
	''' </summary>
	Public Sub New(ByVal ipNode As XmlElement _
		  , ByVal iTechname As String _
		  , Optional ByVal iTemplateTexts As WADTmplLocalTexts.LOCALTEXTDataTable = Nothing)
		CopyTexts(ipNode, iTemplateTexts)
		pNode = ipNode
		If pNode Is Nothing Then
			Log.Debug.Fail("NIY, ", "")
			Exit Sub
		End If
		pNode.SetAttribute("name", iTechname)
		pNode.SetAttribute("webitem", iTechname)
	End Sub
	''' <summary>
	''' The node is reparsed into a new document by ImportNode, which also marks it islibitem, so
	''' the caller's element stays unchanged.
	''' </summary>
	Public Sub New(ByVal iTechname As String _
	 , ByVal ipNode As XmlElement _
	 , Optional ByVal iTemplateTexts As WADTmplLocalTexts.LOCALTEXTDataTable = Nothing)
		CopyTexts(ipNode, iTemplateTexts)
		ImportNode(ipNode)
		If pNode Is Nothing Then
			Log.Debug.Fail("NIY, ", "")
			Exit Sub
		End If
		pNode.SetAttribute("name", iTechname)
		pNode.SetAttribute("webitem", iTechname)
	End Sub

	''' <summary>
	''' Builds a fresh item-text table: for each bi:text with a non-empty localkey, every template
	''' row whose KEY matches is added, so a key present in two languages adds two rows. If either
	''' argument is Nothing, mItemTexts is left untouched. Exceptions are traced and swallowed,
	''' which can leave a partly filled table.
	''' </summary>
	Private Sub CopyTexts(ByVal ipNode As XmlElement, ByVal iTemplateTexts As WADTmplLocalTexts.LOCALTEXTDataTable)
		If ipNode Is Nothing Then Exit Sub
		If iTemplateTexts Is Nothing Then Exit Sub
		Try

			' The path starts with .//, so it matches only the bi:text elements in ipNode's
			' own subtree.
			Dim textNodes As XmlNodeList = ipNode.SelectNodes(".//bi:text", xmlnsmgr)
			mItemTexts = WADStatics.New_TMPLTEXTTABLE
			Dim textNode As XmlNode
			Dim lKey As String
			Dim lLang As String
			Dim lText As String
			Dim row As WADTmplLocalTexts.LOCALTEXTRow
			Dim addedRow As WADTmplLocalTexts.LOCALTEXTRow
			For Each textNode In textNodes
				If textNode.Attributes().GetNamedItem("localkey") IsNot Nothing AndAlso textNode.Attributes().GetNamedItem("localkey").Value <> String.Empty Then
					' we get a text node with a localkey
					For Each row In iTemplateTexts.Rows
						If row.KEY = textNode.Attributes().GetNamedItem("localkey").Value Then
							lKey = row.KEY
							lText = row._TEXT
							lLang = row.LANG()
							' The fourth column joins key and text, e.g. key "K1" with text
							' "Hello" gives "K1:Hello".
							addedRow = ItemTexts.AddLOCALTEXTRow(lKey, lLang, lText, lKey & ":" & lText)
						End If
					Next
				End If
			Next

		Catch ex As Exception
			Log.Trace.Exception(ex, Nothing)
		End Try
	End Sub

#Region "Properties"

	''' <summary>
	''' Shared accessors take the element explicitly so callers can read or write raw XML without
	''' building a wrapper.
	''' </summary>
	Public Shared Property TechName(ByVal iLibItem As XmlElement) As String
		Get
			Return iLibItem.GetAttribute("name")
		End Get
		Set(ByVal Value As String)
			iLibItem.SetAttribute("name", Value)
		End Set
	End Property

	Public Sub ImportNode(ByVal ixmlel As XmlElement)

		Dim loDoc As New BExXMLDoc()
		loDoc.LoadXml(ixmlel.OuterXml)
		pNode = loDoc.DocumentElement
		pNode.SetAttribute("islibitem", "true")
	End Sub

	''' <summary>
	''' Replaces iTarget's children with those of iSrc, copies the text attribute only when iSrc has
	''' one (otherwise the target keeps its old text) and marks the target islibitem.
	''' </summary>
	Public Shared Sub copyData(ByVal iTarget As XmlElement, ByVal iSrc As XmlElement)
		Log.Debug.Assert(iTarget.GetAttribute("name") = iSrc.GetAttribute("name") _
																, "No information provided", "")
		' Without this check, removeAllChildren would empty the source before the copy and leave
		' the target empty too.
		If iTarget Is iSrc Then Exit Sub
		removeAllChildren(iTarget)
		WADsBIXDoc.CopyChildren(iTarget, iSrc)
		If iSrc.GetAttribute("text") <> String.Empty Then
			iTarget.SetAttribute("text", iSrc.GetAttribute("text"))
		Else
			Log.Trace.Fail("Web Item without Description?", "")
		End If

		iTarget.SetAttribute("islibitem", "true")
		Log.Debug.Assert(WebLibItemFactory.PurgeNonReusableItemParameters(iTarget) = 0 _
		  , "Remaining Non-Reusable Web Item Parameters", "")

	End Sub
	'*** This is the LibItem-XML element
	Public Property pNode() As XmlElement
		Get
			pNode = opNode
		End Get
		Set(ByVal Value As XmlElement)
			opNode = Value
		End Set
	End Property

	Public Property TechName() As String
		Get
			TechName = pNode.GetAttribute("name")
		End Get
		Set(ByVal Value As String)
			' The attribute is written only when the name actually changes.
			If pNode.GetAttribute("name") <> Value Then
				pNode.SetAttribute("name", Value)
				Log.Debug.Fail("NIY: RENAMEING TRIGGER!", "")
			End If
		End Set
	End Property

	Public ReadOnly Property Type() As String
		Get
			Type = pNode.GetAttribute("type")
		End Get
	End Property

	Public Property Text() As String
		Get
			' Falls back to the name in brackets, e.g. name "BUTTON_1" with no text gives
			' "[BUTTON_1]".
			Text = pNode.GetAttribute("text")
			If Text <> String.Empty Then Exit Property
			Return "[" & pNode.GetAttribute("name") & "]"
		End Get
		Set(ByVal Value As String)
			pNode.SetAttribute("text", Value)
		End Set
	End Property

	Public Shared Property Text(ByVal iWebLibItem As XmlElement) As String
		Get
			Text = iWebLibItem.GetAttribute("text")
			If Text <> String.Empty Then Exit Property
			' Unlike the instance property, the fallback here is "No text: BUTTON_1" for the same
			' element.
			Return "No text: " & iWebLibItem.GetAttribute("name")
		End Get
		Set(ByVal Value As String)
			iWebLibItem.SetAttribute("text", Value)
		End Set

	End Property

	Public ReadOnly Property IsRenderer() As Boolean
		' WebLibitem is no renderer
		Get
			Return False
		End Get
	End Property

	Public Shared ReadOnly Property IsRenderer(ByVal iLibItem As XmlElement) As Boolean
		Get
			Return False
		End Get
	End Property

	Public ReadOnly Property WebTemplate() As IWebTemplate
		Get
			Return WebTemplateFactory.FindTemplateByOwnerDocument(pNode)

		End Get
	End Property

	'*** checked ***
	Public Property IsNew() As Boolean
		Get
			' The instance flag lives only in the field and is independent of the isnew attribute
			' read by the shared accessor.
			Return oIsNew
		End Get
		Set(ByVal Value As Boolean)
			oIsNew = Value
		End Set
	End Property

	Public Shared Property IsNew(ByVal iLI As XmlElement) As Boolean
		Get
			Try
				' A missing attribute yields an empty string, Boolean.Parse throws, and the catch
				' returns False; "true" and "True" both parse.
				IsNew = Boolean.Parse(iLI.GetAttribute("isnew"))
			Catch
				Return False
			End Try
		End Get
		Set(ByVal Value As Boolean)
			iLI.SetAttribute("isnew", Value.ToString)
		End Set
	End Property

	Public Property IsLocked() As Boolean
		Get
			If pNode IsNot Nothing Then
				' Whenever a node is present the attribute decides and the field is ignored; only
				' "X" counts as locked here.
				Return pNode.GetAttribute("islocked") = "X"
			End If
			Return oIsLocked
		End Get
		Set(ByVal Value As Boolean)
			Log.Debug.Assert(pNode IsNot Nothing, "No information provided", "")

			' Locked is stored as "X" or empty. The shared IsLocked accessors write
			' "True"/"False" instead; the shared getter also reads "X" as locked.
			pNode.SetAttribute("islocked", CStr(IIf(Value, "X", String.Empty)))
			oIsLocked = Value
		End Set
	End Property

	Public Shared Property IsLocked(ByVal iLI As XmlElement) As Boolean
		Get
			Try
				If iLI.GetAttribute("islocked") = "X" Then Return True
				Return Boolean.Parse(iLI.GetAttribute("islocked"))
			Catch
				Return False
			End Try
		End Get
		Set(ByVal Value As Boolean)
			iLI.SetAttribute("islocked", Value.ToString)
		End Set
	End Property

	Public Property IsModified() As Boolean
		Get
			' Like IsNew, this flag is kept only in the field and does not touch the ismodified
			' attribute.
			Return oIsModified
		End Get
		Set(ByVal Value As Boolean)
			oIsModified = Value
		End Set
	End Property

	Public Shared Property IsModified(ByVal iLI As XmlElement) As Boolean
		Get
			Try
				Return Boolean.Parse(iLI.GetAttribute("ismodified"))
			Catch
				Return False
			End Try
		End Get
		Set(ByVal Value As Boolean)
			iLI.SetAttribute("ismodified", Value.ToString)
		End Set
	End Property

	Public Property Renderer() As String
		Get
			' Renderer maps to the same type attribute that Type reads; the field is returned only
			' when no node is set.
			If pNode IsNot Nothing Then Return pNode.GetAttribute("type")
			Return oRenderer
		End Get
		Set(ByVal Value As String)
			oRenderer = Value
			If pNode IsNot Nothing Then pNode.SetAttribute("type", Value)
		End Set
	End Property

	'*** checked ***
	Public Property ChartBlob() As IChartBlobInfo3x
		Get
			Return oChartBlob
		End Get
		Set(ByVal Value As IChartBlobInfo3x)
			oChartBlob = Value
		End Set
	End Property

	Public ReadOnly Property RendType() As String
		' WebLibitem is no renderer
		Get
			' Every item reports the fixed renderer type "01", regardless of its node.
			Return "01"
		End Get
	End Property
	Public Shared ReadOnly Property RendType(ByVal iLibItem As XmlElement) As String
		Get
			Return "01"
		End Get
	End Property

	Public ReadOnly Property RendDescr() As String
		Get
			Dim lResult As String = "Todo: WebLIbItem: Get Renderer Description"
			Return lResult
		End Get
	End Property

#End Region

#Region "Public Functions"

	' ### only libitem relevant parts
	Public Function AddOverwriteParam(ByVal iName As String, ByVal iValueKey As String, Optional ByVal iText As String = Nothing) As Boolean
		' Writes into opNode directly, so a node must already be set.
		CreateOverwriteParam(opNode, iName, iValueKey, iText)

	End Function

	'*** checked ***
	Public Function ToBeSaved() As Boolean
		' Or evaluates both flags; the item needs saving if it is new, modified, or both.
		ToBeSaved = Me.IsNew Or Me.IsModified
	End Function

	'*** checked ***
	Public Function TechText() As String
		Dim rtn As String
		rtn = Text
		' E.g. Text "Query" and TechName "Q1" give "Query [Q1]"; with no text attribute the result
		' is "[Q1] [Q1]".
		If Len(TechName) > 0 Then rtn = rtn & " [" & TechName & "]"
		Return rtn
	End Function

	'*** checked ***
	Public Sub RemoveNonLibItemValuesXXX()

		' These paths start with .//, so the params are removed only from pNode's own
		' subtree.
		RemoveXPathNodes(pNode, ".//bi:param[@name='ITEM_REF']")
		RemoveXPathNodes(pNode, ".//bi:param[@name='TARGET_DATA_PROVIDER_REF']")
		RemoveXPathNodes(pNode, ".//bi:param[@name='TARGET_DATA_PROVIDER_REF_LIST']")
		RemoveXPathNodes(pNode, ".//bi:param[@name='DISPLAY_DATA_PROVIDER_REF']")

	End Sub

	'*** checked ***
	Public Function GetParamNode(ByVal iName As String) As XmlElement
		Message.MsgBox("NIY", MsgBoxStyle.OkOnly, Nothing)
	End Function

	'*** checked ***
	Public Function GetAttribDeep(ByVal iName As String) As XmlElement
		Message.MsgBox("NIY", MsgBoxStyle.OkOnly, Nothing)

	End Function

	'*** checked ***
	Public Sub SetTextFromR3Table(ByVal itHeadTxt As RZX2.RSDT_X_HEADTXTTable, ByVal itItemTexts As RZX2.RSZW_X_TEMPLATETEXTTable)
		' Rebuilds both text tables from scratch, skipping rows keyed "???"; a Nothing argument
		' leaves an empty table rather than keeping the previous texts.
		Dim i As Integer
		Dim lText As String
		Dim lCode As String
		Dim lLang As String
		Dim row As WADTmplLocalTexts.LOCALTEXTRow
		Dim row2 As WADTmplLocalTexts.LOCALTEXTRow
		'  set template language text
		If itHeadTxt IsNot Nothing Then

			mHeadTexts = WADStatics.New_TMPLTEXTTABLE
			' BeginLoadData and EndLoadData bracket the bulk add, and AcceptChanges then marks
			' every loaded row unchanged.
			HeadTexts.BeginLoadData()
			HeadTexts.Clear()
			For i = 0 To itHeadTxt.Count - 1
				If itHeadTxt(i).OBJID <> "???" Then
					lCode = itHeadTxt(i).OBJID
					lText = itHeadTxt(i).TXTLG
					lLang = itHeadTxt(i).LANGU
					row = HeadTexts.AddLOCALTEXTRow(lCode, lLang, lText, lCode & ":" & lText)
				End If
			Next
			HeadTexts.EndLoadData()
			HeadTexts.AcceptChanges()
		Else
			mHeadTexts = WADStatics.New_TMPLTEXTTABLE
		End If


		'  set templateitem language text
		If itItemTexts IsNot Nothing Then

			mItemTexts = WADStatics.New_TMPLTEXTTABLE
			ItemTexts.BeginLoadData()
			ItemTexts.Clear()
			For i = 0 To itItemTexts.Count - 1
				If itItemTexts(i).TEXT_KEY <> "???" Then
					lCode = itItemTexts(i).TEXT_KEY
					lText = itItemTexts(i).TEXT
					lLang = itItemTexts(i).LANGU
					row2 = ItemTexts.AddLOCALTEXTRow(lCode, lLang, lText, lCode & ":" & lText)
				End If
			Next
			ItemTexts.EndLoadData()
			ItemTexts.AcceptChanges()
		Else
			mItemTexts = WADStatics.New_TMPLTEXTTABLE
		End If
	End Sub

	'*** checked ***

	Public Sub GetTextIntoR3Table(ByRef ctHeadTxt As RZX2.RSDT_X_HEADTXTTable, ByRef ctItemTexts As RZX2.RSZW_X_TEMPLATETEXTTable)
		If ctHeadTxt Is Nothing Then ctHeadTxt = New RZX2.RSDT_X_HEADTXTTable
		' Head texts are converted wholesale, whatever mHeadTexts holds; item texts are copied row
		' by row below.
		ctHeadTxt.FromADODataTable(mHeadTexts)

		If ctItemTexts Is Nothing Then ctItemTexts = New RZX2.RSZW_X_TEMPLATETEXTTable
		ctItemTexts.Clear()

		If ItemTexts IsNot Nothing Then
			Dim row As WADTmplLocalTexts.LOCALTEXTRow
			Dim newRow As RZX2.RSZW_X_TEMPLATETEXT
			For Each row In ItemTexts.Rows
				If row.KEY <> "???" Then
					newRow = DirectCast(ctItemTexts.CreateNewRow(), RZX2.RSZW_X_TEMPLATETEXT)
					' A row without a language gets the connection's BW language, and that value
					' is also written back into the ItemTexts row, so this export changes the
					' local table.
					If row.IsLANGNull OrElse row.LANG = String.Empty Then
						newRow.LANGU = CommunicationFactory.SAPConnection.BWLanguage
						row.LANG = newRow.LANGU
					Else
						newRow.LANGU = row.LANG
					End If
					newRow.TEXT_KEY = row.KEY
					newRow.TEXT = row._TEXT
					' Every exported row gets order number "000" and an empty template id; rows
					' keyed "???" are skipped.
					newRow.TEXT_ORDNUMC = "000"
					newRow.TMPLID = ""
					ctItemTexts.Add(newRow)
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Filled by SetTextFromR3Table; Nothing until that runs.
	''' </summary>
	Private mHeadTexts As WADTmplLocalTexts.LOCALTEXTDataTable

	''' <summary>
	''' Filled by CopyTexts or SetTextFromR3Table; Nothing until one of them runs.
	''' </summary>
	Private mItemTexts As WADTmplLocalTexts.LOCALTEXTDataTable

	Public ReadOnly Property HeadTexts() As WADTmplLocalTexts.LOCALTEXTDataTable
		Get
			Return mHeadTexts
		End Get
	End Property

	Public ReadOnly Property ItemTexts() As WADTmplLocalTexts.LOCALTEXTDataTable
		Get
			Return mItemTexts
		End Get
	End Property

#End Region

End Class
