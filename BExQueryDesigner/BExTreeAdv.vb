' Extends the tree view with four behaviours: optional background text drawn in the lower-right
' corner, suppressing expand or collapse on double-click, a spoken description of the node being
' selected, and a modal prefix search. The double-click suppression works as a one-shot flag:
' OnMouseDown sets it, and the next BeforeExpand or BeforeCollapse consumes it. The search shares
' mFound between Search, ContinueSearch and ShowSearchForm. Nodes already returned are skipped, so
' each F3 press moves on to the next match. Ctrl+F starts a fresh search and F3 continues it.
Imports Syncfusion.Windows.Forms.Tools

Partial Friend Class BExTreeAdv
    Inherits Syncfusion.Windows.Forms.Tools.TreeViewAdv

    Public Sub New()
        MyBase.New()
    End Sub

#Region "ux Behaviour"
#Region "AutoExpandOnDoubleClick - Property"

    ''' <summary>
    ''' One-shot flag set by OnMouseDown on a qualifying double-click and cleared as soon as
    ''' ProcessAutoExpandCollapse consumes it, or by the next mouse down.
    ''' </summary>
    Private mSuppressAutoExpandCollapse As Boolean
    ''' <summary>
    ''' When False, a left double-click on a node with children neither expands nor collapses it.
    ''' </summary>
    Private mAutoExpandOnDoubleClick As Boolean = True
    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("Expands the node on doubleclick"), _
    System.ComponentModel.Category("Behaviour")> _
    Public Property AutoExpandOnDoubleClick() As Boolean
        Get
            Return mAutoExpandOnDoubleClick
        End Get
        Set(ByVal value As Boolean)
            mAutoExpandOnDoubleClick = value
        End Set
    End Property

#End Region
#End Region

#Region "ux Appearance"

#Region "Background Text"

    ''' <summary>
    ''' Background text is painted only when this is True and BackgroundText is not empty.
    ''' </summary>
    Private mDisplayBackgroundText As Boolean = False
    Private mBackgroundText As String

    <System.ComponentModel.Description("Displays given BackgroundText as tree background"), _
    System.ComponentModel.Category("Behaviour"), _
    System.ComponentModel.DefaultValue(False)> _
    Public Property DisplayBackgroundText() As Boolean
        Get
            Return mDisplayBackgroundText
        End Get
        Set(ByVal value As Boolean)
            mDisplayBackgroundText = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets or gets BackgroundText to display"), _
    System.ComponentModel.Category("Appeareance")> _
    Public Property BackgroundText() As String
        Get
            Return mBackgroundText
        End Get
        Set(ByVal value As String)
            mBackgroundText = value
        End Set
    End Property

#End Region

#End Region

#Region "ux Overrides"

#Region "Own BackgroundRender"

    ''' <summary>
    ''' Both background overrides call this after the base paint, so the text lies over the
    ''' background and under the nodes.
    ''' </summary>
    Private Sub PaintBackgroundText(ByVal iGraphics As Graphics)
        Dim m As Single = 5.0F
        If Me.mDisplayBackgroundText = True AndAlso Me.mBackgroundText <> "" Then
            Dim iString As String = Me.mBackgroundText
            Dim font As Font = New Font("Arial", 14, FontStyle.Bold)

            If Not font Is Nothing Then
                ' calculate bounding rectangle 
                Dim origin As PointF
                Dim rectf As RectangleF
                ' The width passed in wraps the text to the client width minus a 5-pixel margin on
                ' each side.
                Dim sz As SizeF = iGraphics.MeasureString(iString, font, Me.ClientSize.Width - CInt(m) * 2)
                ' adjust the string rectangles origin 
                Dim sizei As Size = sz.ToSize
                ' Anchors the text in the lower-right corner, 5 pixels in from each edge. For
                ' example, a 300x200 client and a 120x22 text give an origin of (175,173).
                origin = New PointF(Me.ClientSize.Width - sizei.Width - m, Me.ClientSize.Height - sizei.Height - m)
                rectf = New RectangleF(origin, sz)

                ' fill in the rectangle 
                If origin.X > m AndAlso origin.Y > m Then
                    ' Alpha 128 draws the text half-transparent, so it reads as a watermark.
                    Dim brush As New SolidBrush(Color.FromArgb(128, Color.LightGray))
                    iGraphics.DrawString(iString, font, brush, rectf)
                    brush.Dispose()
                End If
                font.Dispose()
            End If
        End If
    End Sub

    ' To render background text on non-themed tree
    Protected Overrides Sub DrawBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.DrawBackground(e)
        PaintBackgroundText(e.Graphics)
    End Sub

    ' To render background text on themed trees
    Protected Overrides Sub ThemedPaintBackground(ByVal iGraphics As System.Drawing.Graphics, ByVal iRectangle As System.Drawing.Rectangle, ByVal iClip As System.Drawing.Rectangle)
        MyBase.ThemedPaintBackground(iGraphics, iRectangle, iClip)
        PaintBackgroundText(iGraphics)
    End Sub
#End Region

#Region "auto expand "

    ''' <summary>
    ''' Runs after the base handler, so the flag's value replaces any Cancel set during the MyBase
    ''' call. Clearing the flag limits the suppression to the first expand or collapse that follows
    ''' the double-click.
    ''' </summary>
    Private Sub ProcessAutoExpandCollapse(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        e.Cancel = mSuppressAutoExpandCollapse
        mSuppressAutoExpandCollapse = False
    End Sub

    Protected Overrides Sub OnBeforeExpand(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        MyBase.OnBeforeExpand(e)
        ProcessAutoExpandCollapse(e)
    End Sub

    Protected Overrides Sub OnBeforeCollapse(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        MyBase.OnBeforeCollapse(e)
        ProcessAutoExpandCollapse(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Resets on every press so a stale flag cannot cancel a later, unrelated expand.
        mSuppressAutoExpandCollapse = False
        If Me.AutoExpandOnDoubleClick = False Then
            ' Only the second click of a left double-click over a node that has children arms the
            ' suppression. Leaf nodes and empty space leave the flag False.
            If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso e.Clicks = 2 Then
                Dim iNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv = Me.GetNodeAtPoint(e.X, e.Y)
                If Not iNode Is Nothing AndAlso iNode.HasChildren Then
                    mSuppressAutoExpandCollapse = True
                End If
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

#End Region


    Protected Overrides Sub OnBeforeNodePaint( _
            ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvPaintEventArgs)
        MyBase.OnBeforeNodePaint(e)
        ' While the tree lacks focus, the active node keeps its active look only if
        ' KeepDottedSelection is set.
        If e.Active = True AndAlso Me.HasControlFocus = False Then
            e.Active = Me.KeepDottedSelection
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Publishes a description of the node about to be selected to accessibility clients before the
    ''' base selection logic runs.
    ''' </summary>
    Protected Overrides Sub OnBeforeSelect(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableSelectionEventArgs)
        Dim iCurrentSelected As System.Windows.Forms.AccessibleObject = Nothing
        Dim iCurrentAccessibilityObject As System.Windows.Forms.AccessibleObject
        Dim iNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv = Nothing
        If Not e.SelectedNodes Is Nothing AndAlso e.SelectedNodes.Count > 0 Then
            ' Only the first of the pending selected nodes is described.
            iNode = e.SelectedNodes.Item(0)
        End If
        iCurrentAccessibilityObject = MyBase.AccessibilityObject()
        If Not iCurrentAccessibilityObject Is Nothing Then
            iCurrentSelected = iCurrentAccessibilityObject.GetSelected
        End If

        ' Skipped when the accessibility object reports no selected item, when there is no pending
        ' node, or when the node has no Parent.
        If Not iCurrentSelected Is Nothing AndAlso Not iNode Is Nothing AndAlso Not iNode.Parent Is Nothing Then
            ' The position is one-based among its siblings. For example, the third of five
            ' siblings at level 2 yields "... 3 von 5 auf Stufe 2".
            Me.Text = " Knoten " + iNode.Text + " " + CStr(iNode.Parent.Nodes.IndexOf(iNode) + 1) + " von " + CStr(iNode.Parent.Nodes.Count) + " auf Stufe " + CStr(iNode.Level)
            Me.AccessibilityNotifyClients(AccessibleEvents.DescriptionChange, -1)
            Me.AccessibilityNotifyClients(AccessibleEvents.Focus, -1)
            Me.AccessibilityNotifyClients(AccessibleEvents.Selection, -1)
        End If

        MyBase.OnBeforeSelect(e)
    End Sub

#Region "Search Dialog"

    ''' <summary>
    ''' Depth-first, pre-order search for the first node whose text starts with iValue and that is
    ''' not in mFound. A matching node that was not yet found is returned without looking at its
    ''' children. A node that was already found is passed over, but its children are still searched.
    ''' </summary>
    Private Function SearchNode(ByVal iRoot As Syncfusion.Windows.Forms.Tools.TreeNodeAdv, ByVal iValue As String) As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
        Dim iFound As Syncfusion.Windows.Forms.Tools.TreeNodeAdv = Nothing
        If iRoot.Text.StartsWith(iValue) AndAlso Not Me.mFound.Contains(iRoot) Then
            iFound = iRoot
        Else
            Dim jNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
            For Each jNode In iRoot.Nodes
                iFound = SearchNode(jNode, iValue)
                If Not iFound Is Nothing Then
                    Exit For
                End If
            Next
        End If
        Return iFound

    End Function

    ''' <summary>
    ''' Nodes already returned in the current search. Nothing until the first Ctrl+F, which
    ''' ContinueSearch uses to decide whether to open the dialog.
    ''' </summary>
    Private mFound As System.Collections.ArrayList
    Private Sub ShowSearchForm()
        If oForm Is Nothing Then
            oForm = New System.Windows.Forms.Form
            mFound = New ArrayList
            InitializeComponent()
        End If
        ' Every open clears the text and the found list, so a new search always starts from the
        ' top of the tree.
        oSearch.Clear()
        mFound.Clear()
        Dim iResult As System.Windows.Forms.DialogResult = oForm.ShowDialog(Me)

        If iResult = System.Windows.Forms.DialogResult.OK Then
            If Search() = False Then
                System.Windows.Forms.MessageBox.Show("Text not found", "Search", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks the top-level nodes in order and selects the first unvisited match. Recording the
    ''' match in mFound is what makes the next call move past it.
    ''' </summary>
    Private Function Search() As Boolean
        Dim iFound As Syncfusion.Windows.Forms.Tools.TreeNodeAdv = Nothing
        Dim iNextNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv
        For Each iNextNode In Me.Nodes
            iFound = SearchNode(iNextNode, oSearch.Text)
            If Not iFound Is Nothing Then
                Exit For
            End If
        Next
        If Not iFound Is Nothing Then
            iFound.BringIntoView()
            Me.SelectedNode = iFound
            mFound.Add(iFound)
        End If
        Return Not iFound Is Nothing
    End Function

    Private Sub ContinueSearch()
        If mFound Is Nothing Then
            ShowSearchForm()
        Else
            ' When no unvisited match remains, answering Yes clears the history and searches again
            ' from the top. No is the default button.
            If Not Search() Then
                Dim iAnswer As DialogResult = System.Windows.Forms.MessageBox.Show("End of search reached! Start again from top?", "Search", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
                If iAnswer = Windows.Forms.DialogResult.Yes Then
                    mFound.Clear()
                    ContinueSearch()
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        Dim nSearchPerformed As Boolean
        ' Modifiers must equal Control exactly, so Ctrl+Shift+F is passed on to the base class.
        If e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control Then
            ShowSearchForm()
            nSearchPerformed = True
        ElseIf e.KeyCode = Keys.F3 Then
            ContinueSearch()
            nSearchPerformed = True
        End If
        ' Keys handled as search commands are not forwarded, so the base tree never sees Ctrl+F or
        ' F3.
        If nSearchPerformed = False Then MyBase.OnKeyDown(e)

    End Sub

    Private Sub oOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oOk.Click
        ' Setting DialogResult to OK is what makes ShowSearchForm run the search once ShowDialog
        ' returns.
        oForm.DialogResult = System.Windows.Forms.DialogResult.OK
        oForm.Close()
    End Sub

#End Region

End Class
