' Hosts one or more DockControlWrapper items for the owning SplitPanel and switches between two
' layouts based on how many it holds. With one wrapper, the wrapper fills the control and Label1
' sits above it as a caption. With two or more, each wrapper gets its own page in mTabControl. Add
' grows the layout, while Undock and UnDockThis shrink it: when two wrappers remain and one
' leaves, the layout falls back to a single wrapper, and when the last one leaves, the pane
' removes itself from the split panel. mTabControl being Nothing marks single mode, and
' UpdateContextMenuState picks the full or short menu to match.
Namespace BExDock
Public Class TabPaned
    Inherits System.Windows.Forms.UserControl

#Region " constructor/destructor / init"

    ''' <summary>
    ''' Read through the owning split panel on every access, so mSplitPanel must already be set; the
    ''' constructor assigns it first.
    ''' </summary>
    Public ReadOnly Property MyDockFormPlugin() As DockFormPlugin
        Get
            MyDockFormPlugin = mSplitPanel.MyDockFormPlugin
        End Get
    End Property

    Public Sub New(ByVal iSplitPanel As SplitPanel)
        mSplitPanel = iSplitPanel

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.MakeMenu()
    End Sub

#End Region

#Region " state variables "

    ''' <summary>
    ''' Wrappers hosted here, in insertion order. Count selects the layout, and entry 0 is the
    ''' wrapper shown in single mode.
    ''' </summary>
    Private mDCWControls As New ArrayList()

#End Region

#Region " menus "

    ' The main docking popup menu.
    Private mDockMenu As ContextMenu
    ' The docking menu - shortened
    Private mDockMenuShort As ContextMenu


#End Region

#Region " add / remove / undock "

    ''' <summary>
    ''' Four cases. A wrapper already present only has its tab selected, so it is never listed
    ''' twice. An empty pane shows the wrapper directly. A pane holding one wrapper converts to
    ''' tabs. Any larger pane gets one more tab; for example, adding a third wrapper only appends a
    ''' page.
    ''' </summary>
    Public Sub Add(ByVal iDCW As DockControlWrapper)
        If Me.mDCWControls.Contains(iDCW) Then
            Me.EnsureVisible(iDCW)
        ElseIf mDCWControls.Count = 0 Then
            mDCWControls.Add(iDCW)
            Me.Visible = True
            iDCW.Visible = True
            iDCW.Dock = DockStyle.Fill
            iDCW.TabControl = Nothing
            iDCW.TabPage = Nothing
            iDCW.Host = Me
            Label1.Text = iDCW.Text
            Try
                Label1.Dock = DockStyle.Top
                Me.Controls.Add(iDCW)
            Catch ex As Exception
                MsgBox(ex)
            End Try
            Me.Controls.Add(Label1)
            iDCW.Dock = DockStyle.Fill
            UpdateContextMenuState()
        ElseIf mDCWControls.Count = 1 Then
            ' The existing wrapper is taken out of this control before AddTab gives it a tab page
            ' as its new parent.
            Dim lDCW As DockControlWrapper = DirectCast(mDCWControls.Item(0), DockControlWrapper)
            Me.Controls.Remove(lDCW)
            mDCWControls.Add(iDCW)
            Me.mTabControl = New TabControl()
            Me.mTabControl.ContextMenu = Me.mDockMenu
            Me.mTabControl.Name = "mTabControl"
            Me.mTabControl.SelectedIndex = 0
            Me.mTabControl.TabIndex = 0
            Me.mTabControl.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Controls.Add(Me.mTabControl)
            ' In tabbed mode the caption label is removed, because each tab page shows its
            ' wrapper's text.
            Me.DeActivateLabel1()
            ' 2 Childs have to be Tabs
            Me.AddTab(lDCW)
            Me.AddTab(iDCW)

            UpdateContextMenuState()

        Else ' More then 2 DCW in Control -> use additional Tab
            mDCWControls.Add(iDCW)
            AddTab(iDCW)
        End If

    End Sub
    'END SUB ADD

    Public Shared psTabPages As Integer = 0
    ''' <summary>
    ''' Requires mTabControl to exist. The page is stored on the wrapper so that UnDockThis can
    ''' later find and remove it through DCW.TabPage.
    ''' </summary>
    Public Sub AddTab(ByVal iDCW As DockControlWrapper)

        iDCW.TabControl = Me.mTabControl
        Dim newTabPage As New System.Windows.Forms.TabPage
        iDCW.TabPage = newTabPage
        iDCW.Host = Me
        iDCW.Dock = DockStyle.Fill
        newTabPage.BorderStyle = BorderStyle.FixedSingle
        newTabPage.Location = New System.Drawing.Point(4, 22)
        ' psTabPages is Shared and never decremented, so page names stay unique across all panes;
        ' for example, two panes with two tabs each produce tab1 to tab4.
        psTabPages = psTabPages + 1
        newTabPage.Name = "tab" & psTabPages

        newTabPage.Size = New System.Drawing.Size(192, 74)
        newTabPage.TabIndex = 0
        ' Tab captions use the wrapper's mText field, while single mode shows its Text property in
        ' the label.
        newTabPage.Text = iDCW.mText

        newTabPage.Controls.Add(iDCW)
        Me.mTabControl.Controls.Add(newTabPage)
        Me.mTabControl.SelectedTab = newTabPage


    End Sub

#End Region

#Region " make menu / toggle menu"

    ''' <summary>
    ''' Item order is fixed (Undock 0, Top 1, Bottom 2, Left 3, Right 4), and UpdateContextMenuState
    ''' addresses items by these indexes.
    ''' </summary>
    Public Sub MakeMenu()
        Me.mDockMenu = _
         New ContextMenu( _
             New MenuItem() _
                 {New MenuItem("Undock", _
                     New System.EventHandler(AddressOf Undock)), _
                  New MenuItem("Top Tabs", _
                     New System.EventHandler(AddressOf TabTop)), _
                  New MenuItem("Bottom Tabs", _
                     New System.EventHandler(AddressOf TabBottom)), _
                  New MenuItem("Left Tabs", _
                     New System.EventHandler(AddressOf TabLeft)), _
                  New MenuItem("Right Tabs", _
                     New System.EventHandler(AddressOf TabRight)) _
                  } _
             )

        ' The single-wrapper menu, which offers only Undock.
        Me.mDockMenuShort = _
         New ContextMenu( _
             New MenuItem() _
                 {New MenuItem("Undock", _
                     New System.EventHandler(AddressOf Undock)) _
                  } _
           )

        Me.UpdateContextMenuState()
    End Sub

    ''' <summary>
    ''' In tabbed mode it enables the four alignment items and checks the one matching the current
    ''' Alignment. Otherwise it disables them and switches to the short menu. Call it after every
    ''' layout or alignment change.
    ''' </summary>
    Public Sub UpdateContextMenuState()
        If Me.mTabControl IsNot Nothing Then
            Me.mTabControl.ContextMenu = Me.mDockMenu

            ' activate "Tab xx" menus
            Me.mDockMenu.MenuItems(1).Enabled = True
            Me.mDockMenu.MenuItems(2).Enabled = True
            Me.mDockMenu.MenuItems(3).Enabled = True
            Me.mDockMenu.MenuItems(4).Enabled = True
            ' check selected "Tab xx" menu
            Me.mDockMenu.MenuItems(1).Checked = (Me.mTabControl.Alignment = TabAlignment.Top)
            Me.mDockMenu.MenuItems(2).Checked = (Me.mTabControl.Alignment = TabAlignment.Bottom)
            Me.mDockMenu.MenuItems(3).Checked = (Me.mTabControl.Alignment = TabAlignment.Left)
            Me.mDockMenu.MenuItems(4).Checked = (Me.mTabControl.Alignment = TabAlignment.Right)


            Me.ContextMenu = Me.mDockMenu
        Else
            Me.mDockMenu.MenuItems(1).Enabled = False
            Me.mDockMenu.MenuItems(2).Enabled = False
            Me.mDockMenu.MenuItems(3).Enabled = False
            Me.mDockMenu.MenuItems(4).Enabled = False
            Me.ContextMenu = Me.mDockMenuShort
        End If
    End Sub


    ''' <summary>
    ''' Each alignment handler ignores clicks in single mode and then refreshes the check marks.
    ''' </summary>
    Public Sub TabTop(ByVal sender As Object, ByVal e As EventArgs)
        If Me.mTabControl Is Nothing Then Exit Sub
        Me.mTabControl.Alignment = TabAlignment.Top
        UpdateContextMenuState()
    End Sub

    Public Sub TabBottom(ByVal sender As Object, ByVal e As EventArgs)
        If Me.mTabControl Is Nothing Then Exit Sub
        Me.mTabControl.Alignment = TabAlignment.Bottom
        UpdateContextMenuState()
    End Sub

    Public Sub TabLeft(ByVal sender As Object, ByVal e As EventArgs)
        If Me.mTabControl Is Nothing Then Exit Sub
        Me.mTabControl.Alignment = TabAlignment.Left
        UpdateContextMenuState()
    End Sub

    Public Sub TabRight(ByVal sender As Object, ByVal e As EventArgs)
        If Me.mTabControl Is Nothing Then Exit Sub
        Me.mTabControl.Alignment = TabAlignment.Right
        UpdateContextMenuState()
    End Sub

#End Region

#Region "General"

    Public mSplitPanel As SplitPanel

    '  undocks the tab at the current selection
    Public Sub Undock(ByVal sender As Object, ByVal e As EventArgs)

        ' Single mode: the only wrapper moves to a FloatWindow owned by the plugin's parent form,
        ' and this pane removes itself from the split panel and hides.
        If Me.mTabControl Is Nothing Then

            Dim DCW = DirectCast(Me.mDCWControls.Item(0), DockControlWrapper)
            Dim FW = New FloatWindow(MyDockFormPlugin, DCW, Nothing)
            Me.mDCWControls.Remove(DCW)


            MyDockFormPlugin.fParentForm.AddOwnedForm(FW)

            FW.Visible = True
            mSplitPanel.Remove(Me)
            Me.Visible = False

        ElseIf Me.mDCWControls.Count = 2 Then

            ' The selected tab's first child is its wrapper, as placed there by AddTab.
            Dim DCW = DirectCast(Me.mTabControl.TabPages(Me.mTabControl.SelectedIndex).Controls(0), DockControlWrapper)

            Me.mDCWControls.Remove(DCW)
            ' With two wrappers, the pane collapses to single mode: the remaining wrapper is
            ' re-parented directly onto this control and the label returns.
            Me.Controls.Remove(Me.mTabControl)
            Dim remainingDCW = DirectCast(Me.mDCWControls.Item(0), DockControlWrapper)

            remainingDCW.TabControl = Nothing
            remainingDCW.TabPage = Nothing
            remainingDCW.Host = Me
            remainingDCW.Dock = DockStyle.Fill
            Me.Controls.Add(remainingDCW)
            Me.ActivateLabel1(remainingDCW.Text, remainingDCW.Image)
            ' The pages are copied before Clear so they can still be disposed. Clearing their
            ' Controls first keeps the wrapper being undocked from being disposed along with its
            ' page.
            Dim oldTabPages As New ArrayList(Me.mTabControl.TabPages)
            Me.mTabControl.TabPages.Clear()
            Me.mTabControl.Dispose()
            For Each oldTabPage As TabPage In oldTabPages
                oldTabPage.Controls.Clear()
                oldTabPage.Dispose()
            Next
            Me.mTabControl = Nothing
            Me.UpdateContextMenuState()

            Dim FW = New FloatWindow(MyDockFormPlugin, DCW, Nothing)
            MyDockFormPlugin.fParentForm.AddOwnedForm(FW)
            FW.Visible = True

        Else ' more than 2 DCD on this control

            ' With three or more wrappers, only the selected page is removed and disposed, and the
            ' pane stays tabbed.
            Dim NewControl = DirectCast(Me.mTabControl.TabPages(Me.mTabControl.SelectedIndex).Controls(0), DockControlWrapper)
            Me.mDCWControls.Remove(NewControl)
            Dim TP = Me.mTabControl.TabPages(Me.mTabControl.SelectedIndex)
            Me.mTabControl.TabPages.RemoveAt(Me.mTabControl.SelectedIndex)
            TP.Controls.Clear()
            TP.Dispose()
            Dim FW = New FloatWindow(MyDockFormPlugin, NewControl, Nothing)
            MyDockFormPlugin.fParentForm.AddOwnedForm(FW)
            FW.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Follows the same three cases as Undock for a given wrapper, but disconnects it through
    ''' SetStateDisconnected instead of floating it. If the wrapper is not listed, only a trace line
    ''' is written before continuing.
    ''' </summary>
    Public Sub UnDockThis(ByVal sender As DockControlWrapper)

        Dim DCW = sender
        If Me.mDCWControls.Contains(sender) = False Then
            Trace.WriteLine("UnDockThis: Object not found ")
        End If

        If Me.mTabControl Is Nothing Then

            ' When the last wrapper leaves, the whole pane is removed from its split panel.
            Me.mDCWControls.Remove(DCW)
            Me.mSplitPanel.Remove(Me)

            DCW.SetStateDisconnected()


        ElseIf Me.mDCWControls.Count = 2 Then
            DCW = sender
            Me.mDCWControls.Remove(DCW)
            Me.Controls.Remove(Me.mTabControl)
            DCW.SetStateDisconnected()
            Dim remainingDCW = DirectCast(Me.mDCWControls.Item(0), DockControlWrapper)
            remainingDCW.TabControl = Nothing
            remainingDCW.TabPage = Nothing
            remainingDCW.Host = Me
            remainingDCW.Dock = DockStyle.Fill
            Me.Controls.Add(remainingDCW)
            Me.ActivateLabel1(remainingDCW.Text, remainingDCW.Image)
            Me.mTabControl.TabPages.Clear()
            Me.mTabControl = Nothing
            Me.UpdateContextMenuState()

        Else

            DCW = sender
            Me.mDCWControls.Remove(DCW)
            ' Relies on the TabPage that AddTab recorded on the wrapper.
            Me.mTabControl.TabPages.Remove(DCW.TabPage)
            Dim TP = DCW.TabPage


            DCW.SetStateDisconnected()

            ' Clearing the page first keeps the wrapper from being disposed together with the
            ' page.
            TP.Controls.Clear()

            TP.Dispose()


        End If

    End Sub

    ''' <summary>
    ''' Moving the label to the last index makes WinForms dock it first, so it takes the top strip
    ''' before the Fill wrapper takes the remaining space.
    ''' </summary>
    Public Sub ActivateLabel1(ByVal iText As String, ByVal iImage As Image)
        Me.Controls.Add(Label1)
        Label1.Dock = DockStyle.Top
        Me.Controls.SetChildIndex(Label1, Me.Controls.Count - 1)
        Me.Label1.Text = iText
        Me.Label1.Image = iImage
    End Sub

    Public Sub DeActivateLabel1()
        Me.Controls.Remove(Label1)
        Me.Label1.Text = "Nothing"
        Me.Label1.Image = Nothing
    End Sub

    ''' <summary>
    ''' Forwards this pane as the target, so the dock state change applies to the whole pane.
    ''' </summary>
    Public Sub FillDockStyle(ByVal DCW As DockControlWrapper, ByVal ds As DockState)
        Me.mSplitPanel.FillDockStyle(Me, ds)
    End Sub

    ' ensure that the specified DockPanelWrapper is visible.
    Friend Sub EnsureVisible(ByVal iDCW As DockControlWrapper)
        ' Single mode has no tabs to select. If the selected tab already contains the wrapper,
        ' nothing changes; otherwise the method selects the page that contains it.
        If Me.mTabControl Is Nothing Then Exit Sub
        If Me.mTabControl IsNot Nothing AndAlso Me.mTabControl.TabPages.Count > 0 _
            AndAlso Me.mTabControl.SelectedTab.Contains(iDCW) Then Exit Sub
        For Each lTabPage As Windows.Forms.TabPage In Me.mTabControl.TabPages
            If lTabPage.Contains(iDCW) Then
                Me.mTabControl.SelectedTab = lTabPage
            End If
        Next
    End Sub

    ' number of dock control wrappers in this panel
    Friend Function CountDCW() As Integer
        ' The count includes the plugin's temporary wrapper when it is present.
        CountDCW = Me.mDCWControls.Count
    End Function

    'Checks whether the only dock control wrapper in the split panel is the temporary one
    Friend Function OnlyTempDCW() As Boolean
        ' This is a reference comparison, true only when the single entry is the very TempDCW
        ' instance.
        If Me.mDCWControls.Count = 1 AndAlso Me.mDCWControls(0) Is MyDockFormPlugin.TempDCW Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
End Namespace
