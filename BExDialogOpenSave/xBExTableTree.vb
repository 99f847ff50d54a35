' Builds a tree whose nodes keep a plain caption and a technical name, shown either as the caption
' alone or as "techname (caption)". AddEx stores both values on each node, SwitchTechName rewrites
' keyed nodes' text from them, and mTechMode is the flag both consult.
Imports System.Windows.Forms
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExTree

Public Class xBExTableTree
	Inherits NBExTableTree
#Region "Methods"
	Public Function AddEx(ByVal iRoot As IBExTreeNode, _
						  ByVal iAddType As BExTree.BExTreeConst.TreeAddType, _
						  ByVal iItemOpenKey As String, _
						  ByVal iObj As Object, _
						  ByVal iImgNr As Integer, _
						  ByVal iSelectedImgNr As Integer, _
						  ByVal iNodeType As BExTree.BExTreeConst.TreeNodeType, _
						  ByVal iTechname As String) As IBExTreeNode
		BExTrace.WriteLine("Add Tree node " & iItemOpenKey & " Text=" & iObj.ToString)
		Dim imgNr As Integer = BExImageServices.SAPImageListIndex(iImgNr, -1)
		Dim selImgNr As Integer = BExImageServices.SAPImageListIndex(iSelectedImgNr, -1)
		Dim node As IBExTreeNode = NodesAddEx(iRoot, iAddType, iItemOpenKey, iObj, imgNr, selImgNr, iNodeType)
		' These stored items are what SwitchTechName later rebuilds the display text from.
		node.Items("Text").Text = iObj.ToString
		node.Items("Techname").Text = iTechname
		' Outside technology mode the node keeps whatever text NodesAddEx gave it.
		If mTechMode Then
			node.Text = GetText(iTechname, iObj.ToString)
		End If
		Return node
	End Function

	Public Function NodesI(ByVal iIndex As Integer) As IBExTreeNode
		Return CType(oAllNodes.Item(iIndex), IBExTreeNode)
	End Function

	Public Function NodesK(ByVal iKey As String) As IBExTreeNode
		Return CType(oAllNodesByKey.Item(iKey), IBExTreeNode)
	End Function
#End Region

#Region "Technology Mode"
	Public Sub New()
		MyBase.New()
		mTechMode = False
	End Sub

	Public mTechMode As Boolean
	Public Function GetText(ByVal iTechname As String, ByVal iText As String) As String
		If mTechMode Then
			' For example, techname "T1" and text "Sales" give "T1 (Sales)".
			Return iTechname & " (" & iText & ")"
		End If
		Return iText
	End Function

	Public Sub SwitchTechName(ByVal iFlag As Boolean)
		mTechMode = iFlag
		' Suspending layout lets many nodes be retitled with one layout pass at the end.
		SuspendLayout()
		Dim node As NBExTreeNode
		If iFlag Then
			For Each node In oAllNodesByKey.Values
				' Same format as GetText, built from each node's stored items.
				node.Text = node.Items("Techname").Text & " (" & node.Items("Text").Text & ")"
			Next
		Else
			For Each node In oAllNodesByKey.Values
				node.Text = node.Items("Text").Text
			Next
		End If
		ResumeLayout()
	End Sub
#End Region
End Class
