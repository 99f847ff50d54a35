''' <summary>
''' Acts as the user of a modal dialog: a UI timer runs the steps in turn, each retried until it returns True.
''' Clicks are posted, so a message box they open is answered by a later step. After 30 seconds the open forms
''' are closed and Done stays False.
''' </summary>
Public Class DialogDriver
    Private ReadOnly mSteps As Func(Of Boolean)()
    Private mIndex As Integer
    Private mBusy As Boolean
    Private ReadOnly mTimer As New Timer With {.Interval = 200}
    Private ReadOnly mStart As DateTime = DateTime.Now
    Public Messages As New List(Of String)

    Public Sub New(ByVal ParamArray iSteps() As Func(Of Boolean))
        mSteps = iSteps
        AddHandler mTimer.Tick, AddressOf Tick
        mTimer.Start()
    End Sub

    Public ReadOnly Property Done() As Boolean
        Get
            Return mIndex >= mSteps.Length
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "stopped at step " & (mIndex + 1) & " of " & mSteps.Length & "; messages: " & String.Join(" | ", Messages)
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If mBusy Then Exit Sub
        mBusy = True
        Try
            Try
                If mIndex < mSteps.Length AndAlso mSteps(mIndex)() Then mIndex += 1
            Catch ex As Exception
                Messages.Add(ex.Message)
            End Try
            If mIndex >= mSteps.Length Then
                mTimer.Stop()
            ElseIf (DateTime.Now - mStart).TotalSeconds > 30 Then
                mTimer.Stop()
                For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
                    lForm.Close()
                Next
            End If
        Finally
            mBusy = False
        End Try
    End Sub

    Public Shared Function TopForm() As Form
        Dim lForms As FormCollection = System.Windows.Forms.Application.OpenForms
        For i As Integer = lForms.Count - 1 To 0 Step -1
            If lForms(i).Visible Then Return lForms(i)
        Next
        Return Nothing
    End Function

    Public Shared Function Find(ByVal iName As String) As Control
        Dim lForm As Form = TopForm()
        If lForm Is Nothing Then Return Nothing
        If lForm.Name = iName Then Return lForm
        Dim lFound() As Control = lForm.Controls.Find(iName, True)
        Return If(lFound.Length > 0, lFound(0), Nothing)
    End Function

    ''' <summary>Step: the top form is the named form.</summary>
    Public Shared Function Shown(ByVal iFormName As String) As Func(Of Boolean)
        Return Function() TopForm() IsNot Nothing AndAlso TopForm().Name = iFormName
    End Function

    ''' <summary>Step: posts a click on the named button.</summary>
    Public Shared Function Click(ByVal iName As String) As Func(Of Boolean)
        Return Function()
                   Dim lButton As Button = TryCast(Find(iName), Button)
                   If lButton Is Nothing OrElse Not lButton.Enabled Then Return False
                   lButton.BeginInvoke(New MethodInvoker(AddressOf lButton.PerformClick))
                   Return True
               End Function
    End Function

    ''' <summary>Step: the named control is there and disabled.</summary>
    Public Shared Function Disabled(ByVal iName As String) As Func(Of Boolean)
        Return Function() Find(iName) IsNot Nothing AndAlso Not Find(iName).Enabled
    End Function

    ''' <summary>Step: sets the text of the named box.</summary>
    Public Shared Function TypeText(ByVal iName As String, ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   Dim lBox As Control = Find(iName)
                   If lBox Is Nothing Then Return False
                   lBox.Text = iText
                   Return True
               End Function
    End Function

    ''' <summary>Step: shows the view of the open/save dialog with this id (HI, FA, RO, FO, SE).</summary>
    Public Shared Function View(ByVal iViewID As String) As Func(Of Boolean)
        Return Function()
                   Dim lSelector As Object = Find("mViewSelector")
                   If lSelector Is Nothing Then Return False
                   For i As Integer = 0 To lSelector.GroupViewItems.Count - 1
                       If CStr(lSelector.GroupViewItems(i).Tag) = iViewID Then
                           lSelector.SelectedItem = i
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

    ''' <summary>Step: selects the list entry with this text once the list shows it.</summary>
    Public Shared Function SelectEntry(ByVal iText As String, Optional ByVal iListName As String = "mListView") As Func(Of Boolean)
        Return Function()
                   Dim lList As ListView = TryCast(Find(iListName), ListView)
                   If lList Is Nothing Then Return False
                   For Each lItem As ListViewItem In lList.Items
                       If lItem.Text = iText Then
                           lList.SelectedItems.Clear()
                           lItem.Selected = True
                           lItem.Focused = True
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

    ''' <summary>Step: posts a click on the named toolbar item of the top form.</summary>
    Public Shared Function ClickItem(ByVal iName As String) As Func(Of Boolean)
        Return Function()
                   Dim lForm As Form = TopForm()
                   If lForm Is Nothing Then Return False
                   Dim lProperty As Reflection.PropertyInfo = lForm.GetType().GetProperty(iName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                   If lProperty Is Nothing Then Return False
                   Dim lItem As Object = lProperty.GetValue(lForm, Nothing)
                   If Not lItem.Enabled Then Return False
                   lForm.BeginInvoke(New MethodInvoker(Sub() lItem.PerformClick()))
                   Return True
               End Function
    End Function

    ''' <summary>Step: the user renames the tree node (label edit of the tree).</summary>
    Public Shared Function EditNode(ByVal iText As String, ByVal iNewText As String, Optional ByVal iTreeName As String = "mTree") As Func(Of Boolean)
        Return Function()
                   Dim lTree As TreeView = TryCast(Find(iTreeName), TreeView)
                   If lTree Is Nothing Then Return False
                   Dim lNode As TreeNode = FindNode(lTree.Nodes, iText)
                   If lNode Is Nothing Then Return False
                   Dim lArgs As New NodeLabelEditEventArgs(lNode, iNewText)
                   GetType(TreeView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lTree, New Object() {lArgs})
                   If Not lArgs.CancelEdit Then lNode.Text = iNewText
                   Return True
               End Function
    End Function

    ''' <summary>Step: the user renames the list entry (label edit of the list).</summary>
    Public Shared Function EditEntry(ByVal iText As String, ByVal iNewText As String) As Func(Of Boolean)
        Return Function()
                   Dim lList As ListView = TryCast(Find("mListView"), ListView)
                   If lList Is Nothing Then Return False
                   Dim lItem As ListViewItem = lList.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.Text = iText)
                   If lItem Is Nothing Then Return False
                   Dim lArgs As New LabelEditEventArgs(lItem.Index, iNewText)
                   GetType(ListView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lList, New Object() {lArgs})
                   If Not lArgs.CancelEdit Then lItem.Text = iNewText
                   Return True
               End Function
    End Function

    ''' <summary>Step: the list no longer shows the entry.</summary>
    Public Shared Function ListLacks(ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   Dim lList As ListView = TryCast(Find("mListView"), ListView)
                   Return lList IsNot Nothing AndAlso Not lList.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = iText)
               End Function
    End Function

    ''' <summary>Step: selects the tree node with this text once the tree shows it (any visible tree without a name).</summary>
    Public Shared Function SelectNode(ByVal iText As String, Optional ByVal iTreeName As String = "mTree") As Func(Of Boolean)
        Return Function()
                   Dim lTrees As IEnumerable(Of TreeView)
                   If iTreeName = "" Then
                       If TopForm() Is Nothing Then Return False
                       lTrees = All(TopForm()).OfType(Of TreeView)().Where(Function(t) t.Visible)
                   Else
                       lTrees = {TryCast(Find(iTreeName), TreeView)}.Where(Function(t) t IsNot Nothing)
                   End If
                   For Each lTree As TreeView In lTrees
                       Dim lNode As TreeNode = FindNode(lTree.Nodes, iText)
                       If lNode IsNot Nothing Then
                           lTree.SelectedNode = lNode
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

    ''' <summary>Step: the user clicks the tree node with this text in a visible tree (pointer over the node, then the tree's click).</summary>
    Public Shared Function ClickNode(ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   If TopForm() Is Nothing Then Return False
                   For Each lTree As TreeView In All(TopForm()).OfType(Of TreeView)().Where(Function(t) t.Visible)
                       Dim lNode As TreeNode = FindNode(lTree.Nodes, iText)
                       If lNode IsNot Nothing Then
                           Cursor.Position = lTree.PointToScreen(New Point(lNode.Bounds.X + lNode.Bounds.Width \ 2, lNode.Bounds.Y + lNode.Bounds.Height \ 2))
                           GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lTree, New Object() {EventArgs.Empty})
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

    ''' <summary>Step: posts a click on the button whose Tag is this id (the older dialogs' view buttons).</summary>
    Public Shared Function ClickTagged(ByVal iTag As String) As Func(Of Boolean)
        Return Function()
                   If TopForm() Is Nothing Then Return False
                   Dim lButton As Button = All(TopForm()).OfType(Of Button)().FirstOrDefault(Function(b) CStr(b.Tag) = iTag AndAlso b.Visible)
                   If lButton Is Nothing Then Return False
                   lButton.BeginInvoke(New MethodInvoker(AddressOf lButton.PerformClick))
                   Return True
               End Function
    End Function

    Private Shared Function FindNode(ByVal iNodes As TreeNodeCollection, ByVal iText As String) As TreeNode
        For Each lNode As TreeNode In iNodes
            If lNode.Text = iText Then Return lNode
            Dim lFound As TreeNode = FindNode(lNode.Nodes, iText)
            If lFound IsNot Nothing Then Return lFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Step: a message box (a form other than the named dialog) is open; its text is kept and it is answered with
    ''' the button of this text, or closed.
    ''' </summary>
    Public Function AnswerMessage(ByVal iDialogName As String, Optional ByVal iButton As String = "") As Func(Of Boolean)
        Return Function()
                   Dim lForm As Form = TopForm()
                   If lForm Is Nothing OrElse lForm.Name = iDialogName Then Return False
                   Messages.Add(lForm.Text & ": " & String.Join(" ", All(lForm).Select(Function(c) c.Text)))
                   Dim lButton As Button = All(lForm).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = iButton)
                   If lButton IsNot Nothing Then
                       lForm.BeginInvoke(New MethodInvoker(AddressOf lButton.PerformClick))
                   Else
                       lForm.BeginInvoke(New MethodInvoker(AddressOf lForm.Close))
                   End If
                   Return True
               End Function
    End Function

    Private Shared Function All(ByVal iControl As Control) As IEnumerable(Of Control)
        Return iControl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function
End Class
