' Shows a dialog listing the objects that still use a given object, grouped in a tree with one
' folder per referencing object type. The caller sets UseList (an object exposing Rows) and
' SetObjectInfo, then calls Init. Init clears the tree, turns each row into a child node under its
' type folder, and expands every node. On Load the captions and column headings are filled from
' the text pool. Clicking a node with children deselects it, so SelectedObjID and SelectedObjText
' give the last leaf clicked, which stays readable after OK hides the dialog.
Option Strict Off
Option Explicit On

Imports dramevel.bi.et.Communication

Namespace CACommonGuiServices
	Friend Class frmUseList
		Inherits System.Windows.Forms.Form
        Private Shared m_vb6FormDefInstance As frmUseList
        Private Shared m_InitializingDefInstance As Boolean
        Public OKCode As Short
        Private mGlobalData As BExGlobal
        Private mUseList As Object
        Private gObjType As String
        Private gObjText As String
        Private gObjNameID As String
        Private mSelectedNode As BExTree.IBExTreeNode
        Private Const gcMagicIconNr As Integer = 0
        Public Sub New()
            MyBase.New()
            ' Only the first instance can become the default one: the one built through
            ' DefInstance, or one whose type declares the entry point.
            If m_vb6FormDefInstance Is Nothing Then
                If m_InitializingDefInstance Then
                    m_vb6FormDefInstance = Me
                Else
                    ' EntryPoint is Nothing when the executing assembly is a library, so the
                    ' property access throws; the error is swallowed and no default instance is
                    ' recorded.
                    Try
                        If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                            m_vb6FormDefInstance = Me
                        End If
                    Catch
                    End Try
                End If
            End If
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Runs after InitializeComponent because ocxTree must exist. Load later looks up the
            ' headings by the keys "Text" and "NameID", so these names must stay in step.
            InitTree()
        End Sub
        Public Shared Property DefInstance() As frmUseList
            Get
                ' A closed and disposed default form is replaced by a new one instead of being
                ' handed back.
                If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                    m_InitializingDefInstance = True
                    m_vb6FormDefInstance = New frmUseList()
                    m_InitializingDefInstance = False
                End If
                DefInstance = m_vb6FormDefInstance
            End Get
            Set(ByVal Value As frmUseList)
                m_vb6FormDefInstance = Value
            End Set
        End Property
        Public WriteOnly Property GlobalData() As BExGlobal
            Set(ByVal value As BExGlobal)
                mGlobalData = value
            End Set
        End Property
        Public WriteOnly Property UseList() As Object
            Set(ByVal Value As Object)
                mUseList = Value
            End Set
        End Property
        Public Sub InitTree()
            With ocxTree.Headers
                .AddColumns("Level", "Image", "Text", "NameID")
            End With
        End Sub
        Public ReadOnly Property SelectedObjID() As String
            Get
                If (Not mSelectedNode Is Nothing) Then
                    ' The "NameID" cell is filled by InsertRowAsNode. When no leaf has been
                    ' picked, the property returns Nothing.
                    SelectedObjID = mSelectedNode.Items("NameID").Text
                End If
            End Get
        End Property
        Public ReadOnly Property SelectedObjText() As String
            Get
                If (Not mSelectedNode Is Nothing) Then
                    SelectedObjText = mSelectedNode.Text
                End If
            End Get
        End Property
        Public Sub SetObjectInfo(ByVal iType As String, ByVal iText As String, ByVal iNameID As String)
            gObjType = iType
            gObjText = iText
            gObjNameID = iNameID
        End Sub
        Public Sub Init()
            Dim lNode As BExTree.IBExTreeNode
            ' With no list set, Init leaves the tree as it was rather than clearing it.
            If mUseList Is Nothing Then
                Exit Sub
            End If
            ocxTree.ClearButHeader()
            Dim lRow As Object
            For Each lRow In mUseList.Rows
                InsertRowAsNode(lRow)
            Next lRow
            ' Expanding happens only after all rows are inserted, so folders created late in the
            ' loop are opened too.
            For Each lNode In ocxTree.Nodes
                lNode.Expanded = True
            Next lNode
        End Sub
        ''' <summary>
        ''' The type string doubles as the folder's node key, so rows of the same type share one
        ''' folder. For rows typed HT, QU, HT, the tree gets two folders and the second HT row
        ''' reuses the first. The folder takes the icon of the first row of its type.
        ''' </summary>
        Private Function GetRoot(ByVal iObjType As String, ByVal iIconID As Integer) As Object
            Dim lRoot As BExTree.IBExTreeNode
            If ocxTree.IsKey(iObjType) Then
                lRoot = ocxTree.GetNodeByKey(iObjType)
            End If
            If (lRoot Is Nothing) Then
                lRoot = ocxTree.NodesAddEx2(Nothing, BExTree.BExTreeConst.TreeAddType.TreeAddLast, iObjType, ObjTypeToText(iObjType, False), iIconID, iIconID, BExTree.BExTreeConst.TreeNodeType.TreeFolder)
                lRoot.IsFolder = True
            End If
            GetRoot = lRoot
        End Function
        ''' <summary>
        ''' The counter is never reset, so item keys keep rising across repeated Init calls ("L1",
        ''' "L2", …) and never repeat.
        ''' </summary>
        Private mId As Integer
        Private Sub InsertRowAsNode(ByVal iRow As Object)
            Dim lIcon As Integer = -1
            Dim lNode As BExTree.IBExTreeNode
            Dim lNodeKey As String
            Dim lRoot As BExTree.IBExTreeNode
            ' If REFOBJICON is missing or not numeric, the conversion fails silently and lIcon
            ' keeps -1. The "0 +" forces a late-bound numeric conversion.
            On Error Resume Next
            lIcon = 0 + iRow("REFOBJICON")
            On Error GoTo 0
            lRoot = GetRoot(iRow("REFOBJTYPE"), lIcon)
            mId = mId + 1
            lNodeKey = "L" & mId
            ' The same icon is used for the unselected and the selected state.
            lNode = ocxTree.NodesAddEx2(lRoot, BExTree.BExTreeConst.TreeAddType.TreeAddChild, lNodeKey, iRow("REFOBJTEXT"), lIcon, lIcon, BExTree.BExTreeConst.TreeNodeType.TreeItem)
            lNode.Items("NameID").Text = iRow("REFOBJID")
        End Sub
        Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
            ' OKCode is set on the only button, so 0 is the sole value this form assigns.
            OKCode = 0
            ' Ends the modal loop by its dialog result: the form is hidden, not disposed, so the
            ' caller can still read the selection.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Sub
        ''' <summary>
        ''' Folders use the plural text. Any code not listed here is shown as the raw type string.
        ''' </summary>
        Private Function ObjTypeToText(ByVal iType As String, ByVal iSingular As Boolean) As String
            Select Case iType
                Case "HT"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_TMPL_S", "Template")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_TMPL_P", "Templates")
                    End If
                Case "IL"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_ITEMLIB_S", "Item library")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_ITEMLIB_P", "Item libraries")
                    End If
                Case "IT"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_ITEM_S", "Item")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_ITEM_P", "Items")
                    End If
                Case "VW"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_QVIEW_S", "Query view")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_QVIEW_P", "Query views")
                    End If
                Case "QU"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_QUERY_S", "Query")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_QUERY_P", "Queries")
                    End If
                Case "WB"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_XLWBK_S", "Workbook")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_XLWBK_P", "Workbooks")
                    End If
                Case "BR"
                    If iSingular Then
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_BATCHREP_S", "Batch Report")
                    Else
                        ObjTypeToText = BExTextPool.R3Text("ID_OBJ_BATCHREP_P", "Batch Reports")
                    End If
                Case Else
                    ObjTypeToText = iType
            End Select
        End Function
        Private Function ObjText() As String
            ' Len returns 0 for Nothing as well, so an unset text also falls back to the name ID.
            If Len(gObjText) = 0 Then
                ObjText = gObjNameID
            Else
                ObjText = gObjText
            End If
        End Function
        Private Sub frmUseList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            Dim lObjText As String
            lObjText = ObjText()
            Me.Text = BExTextPool.R3Text("ID_UL_CAPTION", "Where-used list")
            ' The object's display text is passed along with the heading pattern that contains the
            ' &1 marker.
            lblHeading.Text = BExTextPool.R3Text("ID_UL_HEADING", "&1 is still used by the following objects", lObjText)
            cmdOK.Text = BExTextPool.R3Text("ID_LOG_LBL_CLOSE", "Close")
            With ocxTree
                .Headers("Text").Heading = BExTextPool.R3Text("ID_C_DESCRIPTION", "Description")
                .Headers("NameID").Heading = BExTextPool.R3Text("ID_C_NAME_OR_ID", "Name / ID")
                ' Radio mode allows only one selected node at a time, which matches the single
                ' mSelectedNode field.
                .SelectionMode = BExTree.BExTreeConst.SelectionMode.TreeSelRadio
            End With
        End Sub
        Private Function IsRoot(ByVal iNode As BExTree.IBExTreeNode) As Boolean
            ' A folder is only created when a row is inserted under it, so every folder has at
            ' least one child. Leaf rows have none.
            IsRoot = iNode.Children.Count > 0
        End Function
        Private Sub ocxTree_SelChange(ByVal sender As System.Object, ByVal iArgs As BExTree.IBExTreeItemEventArgs) Handles ocxTree.SelChange
            ocxTree_SelChange(iArgs.Node, iArgs.ItemIndex)
        End Sub
        Private Sub ocxTree_SelChange(ByVal Node As BExTree.IBExTreeNode, ByVal Index As Integer)
            ' Events raised for the tree control itself rather than for a node are ignored.
            If TypeName(Node) = "SAPTableTree" Then
                Exit Sub
            End If
            If IsRoot(Node) Then
                ' Deselecting a folder leaves mSelectedNode at the previous leaf, so an earlier
                ' choice survives a click on a folder.
                Node.Selected = False
                Exit Sub
            End If
            mSelectedNode = Node
        End Sub
	End Class
End Namespace
