' A docking panel attached to one edge of the host form that holds one or two TabPaned regions: a
' top-left pane that fills the panel and, once split, a bottom-right pane docked to the trailing
' side with a Splitter between them. The panel's own Dock decides the split axis, and TopLeft and
' BottomRight turn that axis into docking sides. While a window is dragged, ShowDockPosition
' hit-tests the pointer against the panes or the edge bands and moves the plugin's temporary
' wrapper into the matching region through Add or ForceTopLeft. Remove and HideMe, which the
' temporary wrapper's TempHide event reaches, fold the panel back or hide it, and FillDockStyle
' reports which region a pane occupies.
Namespace BExDock
Partial Public Class SplitPanel
    ''' <summary>
    ''' Owning plugin; ShowDockPosition reads its TempDCW and fParentForm, and FillDockStyle
    ''' forwards to it.
    ''' </summary>
    Public MyDockFormPlugin As DockFormPlugin
    ''' <summary>
    ''' Holds only the most recently created splitter; Add and ForceTopLeft replace it whenever a
    ''' split is made, and Remove and HideMe act on whichever one it holds at the time.
    ''' </summary>
    Private splitter As System.Windows.Forms.Splitter

    Public Sub New(ByVal iDFP As DockFormPlugin, ByVal iDS As System.Windows.Forms.DockStyle)
        MyDockFormPlugin = iDFP

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Created up front so HideMe and Remove have a splitter to reference even before any
        ' split; it is configured here but not added to Controls, and the one shown comes from Add
        ' or ForceTopLeft.
        splitter = New System.Windows.Forms.Splitter
        splitter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        splitter.Location = New System.Drawing.Point(10, 10)
        splitter.TabIndex = 5
        splitter.TabStop = False
        splitter.Dock = iDS
        ' 3 pixels thick along one axis and SplitBorderSensitivity (40) along the other.
        splitter.Size = New System.Drawing.Size(3, SplitBorderSensitivity)
        ' The panel's Dock drives Orientation, so it must be set before any Add call.
        Me.Dock = iDS
    End Sub

    Public Enum EnumOrientation
        Vertical
        Horizontal
    End Enum
    Private ReadOnly Property Orientation() As EnumOrientation
        Get
            ' Left or Right docking makes the panel a vertical strip whose panes stack top and
            ' bottom; every other Dock value, None and Fill included, counts as horizontal with
            ' panes side by side.
            Select Case Me.Dock
                Case DockStyle.Left, DockStyle.Right
                    Return EnumOrientation.Vertical
                Case DockStyle.Top, DockStyle.Bottom, DockStyle.None, DockStyle.Fill
                    Return EnumOrientation.Horizontal
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Side the leading pane occupies: Left for a horizontal panel, Top for a vertical one;
    ''' ShowDockPosition and FillDockStyle use it as a sub-dock style.
    ''' </summary>
    Private Function TopLeft() As DockStyle
        If Orientation = EnumOrientation.Horizontal Then
            Return DockStyle.Left
        Else
            Return DockStyle.Top
        End If
    End Function
    ''' <summary>
    ''' Trailing side, Right or Bottom; the bottom-right pane and its splitter are docked to it.
    ''' </summary>
    Private Function BottomRight() As DockStyle
        If Orientation = EnumOrientation.Horizontal Then
            Return DockStyle.Right
        Else
            Return DockStyle.Bottom
        End If
    End Function

    ''' <summary>
    ''' True only when both panes exist; ShowDockPosition chooses between pane hit-testing and
    ''' edge-band hit-testing on this.
    ''' </summary>
    Private Function IsSplit() As Boolean
        If mTPTopLeft Is Nothing OrElse mTPBottomRight Is Nothing Then Return False
        Return True
    End Function
    Private mTPTopLeft As TabPaned
    Private ReadOnly Property TPTopLeft() As TabPaned
        Get
            Return mTPTopLeft
        End Get
    End Property
    Private mTPBottomRight As TabPaned
    Private ReadOnly Property TPBottomRight() As TabPaned
        Get
            Return mTPBottomRight
        End Get
    End Property

    ''' <summary>
    ''' Places a wrapper by its DockState: Nothing goes to the top-left pane, Right or Bottom goes
    ''' to the bottom-right pane (created with a splitter if missing), and any other style goes to
    ''' the top-left pane.
    ''' </summary>
    Public Sub Add(ByVal iDCW As DockControlWrapper, ByVal iDockState As DockState)

        ' SingleTL with only the top-left pane present asks for a new leading pane ahead of the
        ' existing content, so ForceTopLeft splits the panel instead of adding to the existing
        ' pane.
        If Not iDockState Is Nothing Then
            If Not mTPTopLeft Is Nothing Then 'to tabpane not empty
                If mTPBottomRight Is Nothing Then
                    If Not iDockState Is Nothing Then
                        Select Case iDockState.SubDockStyle
                            Case SubDockStyle.SingleTL
                                ForceTopLeft(iDCW)
                                Exit Sub
                        End Select
                    End If
                End If
            End If
        End If

        ' First wrapper: create the fill pane and size the panel to a quarter of the parent, e.g.
        ' a parent client width of 800 gives a 200-pixel-wide vertical panel; Me.Parent must
        ' already be set.
        If mTPTopLeft Is Nothing Then
            mTPTopLeft = New TabPaned(Me)
            If Orientation = EnumOrientation.Vertical Then
                Me.Width = Me.Parent.ClientRectangle.Width \ 4
            Else
                Me.Height = Me.Parent.ClientRectangle.Height \ 4
            End If
            mTPTopLeft.Dock = DockStyle.Fill
            mTPTopLeft.Visible = True
            Controls.Add(mTPTopLeft)
            ' WinForms docks children in reverse z-order, so keeping the Fill pane at index 0 lets
            ' it take whatever space the edge-docked splitter and bottom-right pane leave.
            Controls.SetChildIndex(mTPTopLeft, 0)
        End If

        If iDockState Is Nothing Then 'Normal dock to the topleft region
            TPTopLeft.Add(iDCW)
        ElseIf iDockState.SubDockStyle = SubDockStyle.Right OrElse iDockState.SubDockStyle = SubDockStyle.Bottom Then
            'Need to create it if not available
            If mTPBottomRight Is Nothing Then
                mTPBottomRight = New TabPaned(Me)
                splitter = New System.Windows.Forms.Splitter
                mTPBottomRight.Dock = BottomRight()
                splitter.Dock = BottomRight()
                Controls.Add(splitter)
                Controls.Add(mTPBottomRight)
                ' Fill pane 0, splitter 1, bottom-right 2: the bottom-right pane docks against the
                ' edge first, the splitter next to it, and the fill pane takes the rest.
                Controls.SetChildIndex(splitter, 1)
                Controls.SetChildIndex(mTPBottomRight, 2)
                mTPBottomRight.Visible = True
                splitter.Visible = True
                ' A new pane larger than the panel is cut to half the panel, e.g. a 400-wide pane
                ' in a 300-wide client becomes 150.
                If Orientation = EnumOrientation.Horizontal Then
                    If mTPBottomRight.Width > Me.ClientRectangle.Width Then
                        mTPBottomRight.Width = Me.ClientRectangle.Width \ 2
                    End If
                End If
                If Orientation = EnumOrientation.Vertical Then
                    If mTPBottomRight.Height > Me.ClientRectangle.Height Then
                        mTPBottomRight.Height = Me.ClientRectangle.Height \ 2
                    End If
                End If
            End If
            TPBottomRight.Add(iDCW)
        Else
            TPTopLeft.Add(iDCW)
        End If
    End Sub

    ''' <summary>
    ''' Splits the panel so iDCW gets a fresh leading pane: the current top-left pane, with all its
    ''' content, becomes the bottom-right pane, and a new fill pane and splitter are inserted.
    ''' Requires an existing top-left pane.
    ''' </summary>
    Public Sub ForceTopLeft(ByVal iDCW As DockControlWrapper)
        mTPBottomRight = mTPTopLeft 'move tptopleftto tpbottomduring force as bottomright is equal to tptopleft
        mTPBottomRight.Dock = BottomRight()
        'Now recreate the TPTopLeft
        mTPTopLeft = Nothing
        mTPTopLeft = New TabPaned(Me)
        mTPTopLeft.Dock = DockStyle.Fill
        mTPTopLeft.Visible = True
        Controls.Add(mTPTopLeft)
        Controls.SetChildIndex(mTPTopLeft, 0)

        splitter = New System.Windows.Forms.Splitter
        splitter.Dock = BottomRight()
        Controls.Add(splitter)
        Controls.SetChildIndex(splitter, 1)
        splitter.Visible = True
        TPTopLeft.Add(iDCW)

    End Sub

    ''' <summary>
    ''' Called with a pane that has been emptied. Removing the leading pane of a split panel
    ''' promotes the trailing pane to fill, removing the only pane collapses the panel to zero size,
    ''' and removing the trailing pane leaves the leading one filling alone; a pane that is neither
    ''' is ignored.
    ''' </summary>
    Friend Sub Remove(ByVal iTabPaned As TabPaned)
        If iTabPaned Is TPTopLeft Then
            If IsSplit() Then
                Controls.Remove(mTPTopLeft)
                mTPTopLeft = mTPBottomRight
                mTPTopLeft.Dock = DockStyle.Fill
                If Not splitter Is Nothing Then
                    Controls.Remove(splitter)
                End If
                mTPBottomRight = Nothing
            Else
                Controls.Remove(mTPTopLeft)
                mTPTopLeft = Nothing
                If Not splitter Is Nothing Then
                    Controls.Remove(splitter)
                End If
                Me.Width = 0
                Me.Height = 0
            End If
        ElseIf iTabPaned Is TPBottomRight Then
            Controls.Remove(mTPBottomRight)
            mTPBottomRight = Nothing
            If Not splitter Is Nothing Then
                Controls.Remove(splitter)
            End If
        End If
    End Sub
    ''' <summary>
    ''' When True, HideMe will not hide the panel, and ShowDockPosition reopens it with the
    ''' placeholder only when it has no top-left pane.
    ''' </summary>
    Public TrueVisible As Boolean
    ''' <summary>
    ''' Shared state used when the placeholder first opens a hidden or empty panel; its SubDockStyle
    ''' of None makes Add put the wrapper into the top-left pane.
    ''' </summary>
    Public Shared cStateFull As New DockState
    Shared Sub New()
        cStateFull.DockRegion = DockStyle.None
        cStateFull.SubDockStyle = SubDockStyle.None
        cStateFull.pos = New Rectangle(0, 0, 200, 200)
    End Sub
    ''' <summary>
    ''' Width in pixels of the edge bands that IsTopLeft and IsBottomRight test on an unsplit panel.
    ''' </summary>
    Public Const SplitBorderSensitivity As Integer = 40
    ''' <summary>
    ''' The pointer arrives in screen coordinates; it is converted to panel client coordinates and
    ''' compared with a rectangle at the panel origin sized like the top-left pane's client area.
    ''' </summary>
    Public Function IsOverTopLeft(ByVal iP As Point) As Boolean
        iP = Me.PointToClient(iP)
        If Me.TPTopLeft.ClientRectangle.Contains(iP) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uses the pane's Bounds, its position inside the panel, so it tests the trailing region;
    ''' needs a split panel, since TPBottomRight is read directly.
    ''' </summary>
    Public Function IsOverBottomRight(ByVal iP As Point) As Boolean
        iP = Me.PointToClient(iP)
        If Me.TPBottomRight.Bounds.Contains(iP) Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' True when the screen point is inside the panel and within 40 pixels of its leading edge,
    ''' e.g. client X of 25 on a horizontal panel gives True and X of 40 gives False.
    ''' </summary>
    Public Function IsTopLeft(ByVal iP As Point) As Boolean
        iP = Me.PointToClient(iP)
        If Me.ClientRectangle.Contains(iP) Then
            If Orientation = EnumOrientation.Horizontal Then
                If iP.X < SplitBorderSensitivity Then
                    Return True
                Else
                    Return False
                End If
            Else
                If iP.Y < SplitBorderSensitivity Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Trailing-edge counterpart: a point at client X 470 in a 500-wide horizontal panel is 30
    ''' pixels from the edge, under 40, so True. The second test adds the floating window's width or
    ''' height to that distance.
    ''' </summary>
    Public Function IsBottomRight(ByVal iP As Point, ByVal iFW As Rectangle) As Boolean
        iP = Me.PointToClient(iP)
        Console.WriteLine(" cr " & Me.ClientRectangle.ToString() & " p " & iP.ToString())
        If Me.ClientRectangle.Contains(iP) Then
            If Orientation = EnumOrientation.Horizontal Then
                Console.WriteLine(" crecwid = " & Me.ClientRectangle.Width & " - p.x " & iP.X.ToString & " = " & (Me.ClientRectangle.Width - iP.X).ToString() & " ")
                If Me.ClientRectangle.Width - iP.X < SplitBorderSensitivity _
                OrElse Me.ClientRectangle.Width - iP.X + iFW.Width < SplitBorderSensitivity Then Return True
            Else
                Console.WriteLine(" crectHeight = " & Me.ClientRectangle.Height & " - p.Y " & iP.Y.ToString() & " = " & (Me.ClientRectangle.Height - iP.Y).ToString() & " ")
                If Me.ClientRectangle.Height - iP.Y < SplitBorderSensitivity _
                OrElse Me.ClientRectangle.Height - iP.Y + iFW.Height < SplitBorderSensitivity Then Return True
            End If
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Called while a FloatWindow is dragged, with p in screen coordinates; moves the plugin's
    ''' temporary wrapper into the region under the pointer so the user sees where a drop would
    ''' land.
    ''' </summary>
    Public Sub ShowDockPosition(ByVal iDCW As FloatWindow, ByVal p As Point)
        ' Current position of the placeholder; the checks below compare against it so a pointer
        ' still over the same region only restarts the hide timer instead of undocking and
        ' re-adding on every move.
        Dim ds As DockState = MyDockFormPlugin.TempDCW.GetDockState
        ' AndAlso binds tighter than OrElse: this runs when the panel is hidden and not
        ' TrueVisible, or when it has no top-left pane at all.
        If Not TrueVisible AndAlso Not Me.Visible OrElse Me.mTPTopLeft Is Nothing Then
            Me.Visible = True
            Console.WriteLine("ShowDock Invisible")
            MyDockFormPlugin.TempDCW.UnDockYourSelf()
            MyDockFormPlugin.TempDCW.ResetTimer()
            ' When the placeholder's timer runs out, TempHide reaches HideMe, which hides the
            ' panel again if the placeholder is all it holds.
            AddHandler MyDockFormPlugin.TempDCW.TempHide, AddressOf Me.HideMe
            ' cStateFull puts the placeholder in the top-left pane, creating it if needed, so the
            ' panel has content before any split logic runs.
            Me.Add(MyDockFormPlugin.TempDCW, SplitPanel.cStateFull)
            MyDockFormPlugin.TempDCW.Visible = True
            MyDockFormPlugin.TempDCW.mMyControl.Visible = True
            MyDockFormPlugin.fParentForm.Refresh()
            ' Restarted after the refresh so the hide delay counts from the moment the placeholder
            ' is shown.
            MyDockFormPlugin.TempDCW.ResetTimer()
            Exit Sub 'Once invisible this will end up creating our first TEMP DCW dock position 
            'it wont invisible again till the hidetime sub is called
        End If
        If Me.IsSplit Then
            If IsOverTopLeft(p) Then
                ' SingleTL counts as already top-left because TempDockControlWrapper.GetDockState
                ' reports an untabbed Top or Left position as SingleTL.
                If ds.DockRegion = Me.Dock _
                AndAlso (ds.SubDockStyle = Me.TopLeft OrElse ds.SubDockStyle = SubDockStyle.SingleTL) Then
                    MyDockFormPlugin.TempDCW.ResetTimer()
                    Exit Sub
                End If
                Console.WriteLine("New isovertopleft")
                MyDockFormPlugin.TempDCW.UnDockYourSelf()
                Me.Add(MyDockFormPlugin.TempDCW, New DockState(Me.Dock, Me.TopLeft))
                AddHandler MyDockFormPlugin.TempDCW.TempHide, AddressOf Me.HideMe
                MyDockFormPlugin.TempDCW.Visible = True
                MyDockFormPlugin.TempDCW.mMyControl.Visible = True
                MyDockFormPlugin.fParentForm.Refresh()
                MyDockFormPlugin.TempDCW.ResetTimer()

            ElseIf IsOverBottomRight(p) Then
                If ds.DockRegion = Me.Dock _
                AndAlso ds.SubDockStyle = Me.BottomRight Then
                    MyDockFormPlugin.TempDCW.ResetTimer()
                    Exit Sub
                End If
                Console.WriteLine("New IsOverBOttomRight")
                MyDockFormPlugin.TempDCW.UnDockYourSelf()
                Me.Add(MyDockFormPlugin.TempDCW, New DockState(Me.Dock, Me.BottomRight))
                AddHandler MyDockFormPlugin.TempDCW.TempHide, AddressOf Me.HideMe
                MyDockFormPlugin.TempDCW.Visible = True
                MyDockFormPlugin.TempDCW.mMyControl.Visible = True
                MyDockFormPlugin.fParentForm.Refresh()
                MyDockFormPlugin.TempDCW.ResetTimer()
            End If
        Else
            ' Unsplit panel: the leading edge band splits it with the placeholder in a new leading
            ' pane, the trailing band creates a bottom-right pane, and anywhere else joins the
            ' existing top-left pane.
            If Me.IsTopLeft(p) Then
                Console.WriteLine("IsTopLeft")
                If ds.DockRegion = Me.Dock _
                AndAlso (ds.SubDockStyle = Me.TopLeft OrElse ds.SubDockStyle = SubDockStyle.SingleTL) Then
                    MyDockFormPlugin.TempDCW.ResetTimer()
                    Exit Sub
                End If
                Console.WriteLine("IsTopLeftNew")
                MyDockFormPlugin.TempDCW.UnDockYourSelf()
                ' ForceTopLeft needs an existing top-left pane, which the early exit above
                ' ensures.
                Me.ForceTopLeft(MyDockFormPlugin.TempDCW)
                AddHandler MyDockFormPlugin.TempDCW.TempHide, AddressOf Me.HideMe
                MyDockFormPlugin.TempDCW.Visible = True
                MyDockFormPlugin.TempDCW.mMyControl.Visible = True
                MyDockFormPlugin.fParentForm.Refresh()
                MyDockFormPlugin.TempDCW.ResetTimer()
            ElseIf Me.IsBottomRight(p, iDCW.DesktopBounds) Then
                If ds.DockRegion = Me.Dock _
                AndAlso ds.SubDockStyle = Me.BottomRight Then
                    MyDockFormPlugin.TempDCW.ResetTimer()
                    Exit Sub
                End If

                Console.WriteLine("New isbottomright")
                MyDockFormPlugin.TempDCW.UnDockYourSelf()
                Me.Add(MyDockFormPlugin.TempDCW, New DockState(Me.Dock, Me.BottomRight))
                AddHandler MyDockFormPlugin.TempDCW.TempHide, AddressOf Me.HideMe
                MyDockFormPlugin.TempDCW.Visible = True
                MyDockFormPlugin.TempDCW.mMyControl.Visible = True
                MyDockFormPlugin.fParentForm.Refresh()
                MyDockFormPlugin.TempDCW.ResetTimer()
            Else
                Console.WriteLine("middle")
                Me.Visible = True
                If ds.DockRegion = Me.Dock _
    AndAlso (ds.SubDockStyle = Me.TopLeft OrElse ds.SubDockStyle = SubDockStyle.SingleTL) Then
                    MyDockFormPlugin.TempDCW.ResetTimer()
                    Exit Sub
                End If
                Console.WriteLine("new Middle")
                MyDockFormPlugin.TempDCW.UnDockYourSelf()
                Me.Add(MyDockFormPlugin.TempDCW, New DockState(Me.Dock, Me.TopLeft))
                AddHandler MyDockFormPlugin.TempDCW.TempHide, AddressOf Me.HideMe
                MyDockFormPlugin.TempDCW.Visible = True
                MyDockFormPlugin.TempDCW.mMyControl.Visible = True
                MyDockFormPlugin.fParentForm.Refresh()
                MyDockFormPlugin.TempDCW.ResetTimer()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the panel and its splitter only when it is not TrueVisible and the placeholder is its
    ''' sole wrapper; any real wrapper keeps it shown.
    ''' </summary>
    Public Sub HideMe(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TrueVisible AndAlso CountDCW() <= 1 AndAlso Me.OnlyTempDCW Then
            Me.Visible = False
            Me.splitter.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sums the wrappers in both panes; 0 when the panel is empty.
    ''' </summary>
    Friend Function CountDCW() As Integer
        Dim lCount As Integer = 0
        If Not Me.mTPTopLeft Is Nothing Then
            lCount += mTPTopLeft.CountDCW()
        End If
        If Not Me.mTPBottomRight Is Nothing Then
            lCount += mTPBottomRight.CountDCW()
        End If
        Return lCount
    End Function
    ''' <summary>
    ''' True only when exactly one wrapper exists and the top-left pane holds only the placeholder.
    ''' </summary>
    Public Function OnlyTempDCW() As Boolean
        If Not CountDCW() = 1 OrElse Not Me.mTPTopLeft.OnlyTempDCW() Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Writes into ds which region TP occupies: an unsplit panel reports TopLeft(), a split one
    ''' Left/Right or Top/Bottom by orientation, and the plugin then fills in the rest. If TP is
    ''' neither pane of a split panel, the sub-dock style is left unchanged.
    ''' </summary>
    Friend Sub FillDockStyle(ByVal TP As TabPaned, ByVal ds As DockState)
        If Me.TPBottomRight Is Nothing Then
            ds.SubDockStyle = TopLeft()
        ElseIf Me.Orientation = EnumOrientation.Horizontal Then
            If Me.TPTopLeft Is TP Then
                ds.SubDockStyle = SubDockStyle.Left
            ElseIf Me.TPBottomRight Is TP Then
                ds.SubDockStyle = SubDockStyle.Right
            End If
        Else
            If Me.TPTopLeft Is TP Then
                ds.SubDockStyle = SubDockStyle.Top
            ElseIf Me.TPBottomRight Is TP Then
                ds.SubDockStyle = SubDockStyle.Bottom
            End If
        End If
        MyDockFormPlugin.FillDockStyle(Me, ds)
    End Sub

    ''' <summary>
    ''' Keeps the trailing pane inside the panel after a resize, e.g. a 320-wide pane in a 300-wide
    ''' client becomes 290.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal ea As System.EventArgs)
        MyBase.OnResize(ea)
        If mTPBottomRight Is Nothing Then Exit Sub
        If Orientation = EnumOrientation.Horizontal Then
            If mTPBottomRight.Width > Me.ClientRectangle.Width Then
                TPBottomRight.Width = Me.ClientRectangle.Width - 10
            End If
        End If
        If Orientation = EnumOrientation.Vertical Then
            If mTPBottomRight.Height > Me.ClientRectangle.Height Then
                TPBottomRight.Height = Me.ClientRectangle.Height - 10
            End If

        End If
    End Sub

End Class
End Namespace
