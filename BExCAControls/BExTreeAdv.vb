' A tree view that adds four things: a translucent caption drawn in the lower-right corner of the
' background, an option to stop a double-click from expanding or collapsing a node, an
' accessibility description raised on each selection, and Ctrl+F / F3 text search over node
' captions. The double-click option works through a one-shot flag: OnMouseDown sets it, and the
' next BeforeExpand or BeforeCollapse uses it and clears it. Search keeps a list of the nodes it
' has already found, so F3 moves on past them; ShowSearchForm creates that list, and a search with
' F3 alone opens the dialog first.
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

''' <summary>
''' This class Bex Tree with BExTextBox within node as an editor 
''' </summary>
''' <remarks>
''' Created on : 18.04.2007 
''' </remarks>
Public Class BExTreeAdv
    Inherits TreeViewAdv

    ''' <summary>
    ''' One-shot flag, set only for a left double-click on a node with children while
    ''' AutoExpandOnDoubleClick is False; the next expand or collapse is cancelled, and that clears
    ''' it.
    ''' </summary>
    Private mSuppressAutoExpandCollapse As Boolean
    Private mAutoExpandOnDoubleClick As Boolean = True
    Private mDisplayBackgroundText As Boolean = False
    Private mBackgroundText As String


    <Description("Expands the node on doubleclick"), Category("Behaviour"), DefaultValue(True)> _
    Public Property AutoExpandOnDoubleClick() As Boolean
        Get
            Return mAutoExpandOnDoubleClick
        End Get
        Set(ByVal Value As Boolean)
            mAutoExpandOnDoubleClick = Value
        End Set
    End Property

    <Description("Displays given BackgroundText as tree background"), Category("Behaviour"), DefaultValue(False)> _
    Public Property DisplayBackgroundText() As Boolean
        Get
            Return mDisplayBackgroundText
        End Get
        Set(ByVal Value As Boolean)
            mDisplayBackgroundText = Value
        End Set
    End Property

    <Description("Sets or gets BackgroundText to display"), Category("Appeareance")> _
    Public Property BackgroundText() As String
        Get
            Return mBackgroundText
        End Get
        Set(ByVal Value As String)
            mBackgroundText = Value
        End Set
    End Property

    ''' <summary>
    ''' Measures the text wrapped to the client width and anchors it 5 px inside the bottom-right
    ''' corner; e.g. client 300x200 and text 120x22 give p = (175, 173).
    ''' </summary>
    Private Sub PaintBackgroundText(ByVal iGraphics As Graphics)
        Const Offset As Single = 5!
        If mDisplayBackgroundText AndAlso mBackgroundText <> "" Then
            Dim txt As String = mBackgroundText
            Dim ft As New Font("Arial", 14, FontStyle.Bold)
            If Not ft Is Nothing Then
                Dim sz As SizeF = iGraphics.MeasureString(txt, ft, ClientSize.Width)
                Dim lTextSize As System.Drawing.Size = sz.ToSize()
                ' The caption is drawn only when p.X and p.Y both exceed the offset, so a control
                ' too small to leave a margin on every side shows no caption.
                Dim p As New System.Drawing.PointF(ClientSize.Width - lTextSize.Width - Offset, ClientSize.Height - lTextSize.Height - Offset)
                Dim rect As New RectangleF(p, sz)
                ' check for enough space to draw it
                If (p.X > Offset AndAlso p.Y > Offset) Then
                    ' Alpha 128 makes the gray half transparent, so nodes painted under the
                    ' caption stay readable.
                    Dim br As New SolidBrush(Color.FromArgb(128, Color.LightGray))
                    iGraphics.DrawString(txt, ft, br, rect)
                    br.Dispose()
                End If
                ft.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both background paths, plain and themed, call PaintBackgroundText after the base, so the
    ''' caption sits on top of the background in either mode.
    ''' </summary>
    Protected Overrides Sub DrawBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' call base
        MyBase.DrawBackground(e)
        ' draw
        PaintBackgroundText(e.Graphics)
    End Sub
    Protected Overrides Sub ThemedPaintBackground(ByVal iGraphics As System.Drawing.Graphics, ByVal iRectangle As System.Drawing.Rectangle, ByVal iClip As System.Drawing.Rectangle)
        ' call base
        MyBase.ThemedPaintBackground(iGraphics, iRectangle, iClip)
        ' draw manually added text 
        PaintBackgroundText(iGraphics)
    End Sub

    ''' <summary>
    ''' Clears the flag on every call, not only when it cancels, so at most one expand or collapse
    ''' is suppressed per double-click.
    ''' </summary>
    Private Sub ProcessAutoExpandCollapse(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        If mSuppressAutoExpandCollapse Then e.Cancel = True
        mSuppressAutoExpandCollapse = False
    End Sub

    Protected Overrides Sub OnBeforeExpand(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        ' The base and its handlers run first. ProcessAutoExpandCollapse then sets e.Cancel
        ' only when the flag is set.
        MyBase.OnBeforeExpand(e)
        ProcessAutoExpandCollapse(e)
    End Sub

    Protected Overrides Sub OnBeforeCollapse(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableNodeEventArgs)
        MyBase.OnBeforeCollapse(e)
        ProcessAutoExpandCollapse(e)
    End Sub

    ''' <summary>
    ''' Resetting first means a flag left unused by an earlier click cannot cancel later expansions;
    ''' it is set before MyBase.OnMouseDown runs, so it is in place for any expand or collapse
    ''' raised while the base handles the click.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        mSuppressAutoExpandCollapse = False
        If mAutoExpandOnDoubleClick = False AndAlso e.Button = MouseButtons.Left AndAlso e.Clicks = 2 Then
            Dim n As TreeNodeAdv = GetNodeAtPoint(e.X, e.Y)
            If Not n Is Nothing AndAlso n.HasChildren Then
                mSuppressAutoExpandCollapse = True
            End If
        End If
        ' call the base
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnBeforeNodePaint(ByVal e As Syncfusion.Windows.Forms.Tools.TreeNodeAdvPaintEventArgs)
        ' call base
        MyBase.OnBeforeNodePaint(e)
        ' check for focus
        If e.Active AndAlso Not HasControlFocus Then
            ' When the tree lacks focus, the active highlight is kept only if KeepDottedSelection
            ' is True.
            e.Active = KeepDottedSelection
        End If
    End Sub

    ''' <summary>
    ''' For a node with a Parent, puts a description such as " Knoten X 3 von 5 auf Stufe 2" into
    ''' Text (third of five siblings, level 2), then notifies description, focus and selection
    ''' changes with child id -1 before the base selection runs.
    ''' </summary>
    Protected Overrides Sub OnBeforeSelect(ByVal e As Syncfusion.Windows.Forms.Tools.TreeViewAdvCancelableSelectionEventArgs)
        Dim lAccessibleObjectTree As System.Windows.Forms.AccessibleObject = Nothing
        Dim lSelectedNode As TreeNodeAdv = Nothing
        Dim lTreeAccessObj As System.Windows.Forms.AccessibleObject

        If Not e.SelectedNodes Is Nothing Then
            If e.SelectedNodes.Count > 0 Then
                lSelectedNode = e.SelectedNodes(0)
            End If
        End If
        lTreeAccessObj = MyBase.AccessibilityObject
        If Not lTreeAccessObj Is Nothing Then
            lAccessibleObjectTree = lTreeAccessObj.GetSelected()
        End If
        If Not lAccessibleObjectTree Is Nothing AndAlso Not lSelectedNode Is Nothing AndAlso _
        Not lSelectedNode.Parent Is Nothing Then
            Text = " Knoten " + lSelectedNode.Text + " " + (lSelectedNode.Parent.Nodes.IndexOf(lSelectedNode) + 1).ToString() + _
            " von " + lSelectedNode.Parent.Nodes.Count.ToString() + " auf Stufe " + lSelectedNode.Level.ToString()
            MyBase.AccessibilityNotifyClients(System.Windows.Forms.AccessibleEvents.DescriptionChange, -1)
            MyBase.AccessibilityNotifyClients(System.Windows.Forms.AccessibleEvents.Focus, -1)
            MyBase.AccessibilityNotifyClients(System.Windows.Forms.AccessibleEvents.Selection, -1)
        End If
        MyBase.OnBeforeSelect(e)
    End Sub

#Region " Search Node "

    '   // nodes that have been found, used to skip them when continuing search => 'finder'
    Private mFound As ArrayList

    ''' <summary>
    ''' Depth-first, parent before children; returns the first node whose text starts with iValue
    ''' and is not yet in mFound. A node that matches but was already found still has its children
    ''' searched.
    ''' </summary>
    Private Function SearchNode(ByVal iRoot As TreeNodeAdv, ByVal iValue As String) As TreeNodeAdv
        Dim lFound As TreeNodeAdv = Nothing

        If iRoot.Text.StartsWith(iValue) AndAlso Not mFound.Contains(iRoot) Then
            '   ' found
            lFound = iRoot
        Else
            '   ' node mismatch, any children?
            Dim lNode As TreeNodeAdv
            For Each lNode In iRoot.Nodes
                lFound = SearchNode(lNode, iValue)
                '   ' leave if we found something
                If Not lFound Is Nothing Then Exit For
            Next
        End If
        '   ' return what we got
        Return lFound
    End Function

    ''' <summary>
    ''' The form and mFound are created on first use only; clearing mFound on every call makes each
    ''' Ctrl+F search start again from the first node.
    ''' </summary>
    Private Sub ShowSearchForm()
        '   ' create the form?
        If oForm Is Nothing Then
            oForm = New Form
            mFound = New ArrayList
            InitializeComponent()
        End If
        '   ' set it up for a new search
        oSearch.Clear()
        '   ' delete the elements
        mFound.Clear()
        '   ' display it
        Dim lButton As DialogResult = oForm.ShowDialog(Me)
        If lButton = DialogResult.OK Then
            '   ' try again?
            If Not Search() Then
                MessageBox.Show("Text not found", "Search", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the top-level nodes in order; adding the match to mFound makes the next call go past
    ''' it.
    ''' </summary>
    Private Function Search() As Boolean
        '   ' in case we already found something
        Dim lFound As TreeNodeAdv = Nothing
        '   ' go try
        Dim lNode As TreeNodeAdv
        For Each lNode In Nodes
            lFound = SearchNode(lNode, oSearch.Text)
            If Not lFound Is Nothing Then Exit For
        Next
        '   ' bring it in
        If Not lFound Is Nothing Then
            lFound.BringIntoView()
            SelectedNode = lFound
            mFound.Add(lFound)
        End If
        Return Not (lFound Is Nothing)
    End Function

    ''' <summary>
    ''' F3 before any Ctrl+F (mFound is Nothing) opens the dialog instead. At the end of the
    ''' results, answering Yes clears mFound and recurses, so the search starts again from the top;
    ''' if that finds nothing too, the question is asked again.
    ''' </summary>
    Private Sub ContinueSearch()
        If mFound Is Nothing Then
            ShowSearchForm()
        Else
            '   ' try
            If Not Search() Then
                If MessageBox.Show("End of search reached! Start again from top?", "Search", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    mFound.Clear()
                    '   ' start again
                    ContinueSearch()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Modifiers must equal Control alone, so Ctrl+Shift+F does not open search; handled keys are
    ''' not passed to the base.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim lNoAction As Boolean
        If e.KeyCode = System.Windows.Forms.Keys.F And e.Modifiers = System.Windows.Forms.Keys.Control Then
            '   ' find node
            ShowSearchForm()
            lNoAction = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F3 Then
            '   ' find next node
            ContinueSearch()
            lNoAction = True
        End If
        '   ' no action
        If Not lNoAction Then
            MyBase.OnKeyDown(e)
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult to OK is what makes ShowSearchForm run the search after the dialog
    ''' closes.
    ''' </summary>
    Private Sub oOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oOk.Click
        oForm.DialogResult = DialogResult.OK
        oForm.Close()
    End Sub
#End Region

End Class
