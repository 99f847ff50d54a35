' Stand-in for the spreadsheet host (not the real program): the window with the command bars, the sheet grid,
' the sheet tabs, the shapes and controls of the sheet, and the status bar.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Microsoft.Office.Core

Namespace Excel

    Friend Class HostWindow
        Inherits Form
        Implements IHostWindow

        ''' <summary>
        ''' Each sheet is shown as a fixed grid of 500 rows and 52 columns, far fewer than an Excel
        ''' worksheet has, so cells beyond that area can't be shown or selected here.
        ''' </summary>
        Private Const cRows As Integer = 500
        Private Const cColumns As Integer = 52
        Private ReadOnly pApp As Application
        Private ReadOnly pMenu As New MenuStrip With {.Name = "MenuBar"}
        Private ReadOnly pBars As New Panel With {.Dock = DockStyle.Top, .AutoSize = True, .Name = "CommandBars"}
        ''' <summary>
        ''' Cell selection mode means a click on a row or column header selects no whole row or
        ''' column, unlike Excel, where clicking a header selects the entire row or column.
        ''' </summary>
        Private ReadOnly pGrid As New DataGridView With {.Dock = DockStyle.Fill, .Name = "SheetGrid", .VirtualMode = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersWidth = 50, .SelectionMode = DataGridViewSelectionMode.CellSelect}
        Private ReadOnly pTabs As New ToolStrip With {.Dock = DockStyle.Bottom, .Name = "SheetTabs"}
        Private ReadOnly pObjects As New ListBox With {.Dock = DockStyle.Right, .Width = 170, .Name = "SheetObjects"}
        Private ReadOnly pStatus As New StatusStrip With {.Name = "StatusBar"}
        Private ReadOnly pStatusText As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly pBalloon As New ToolStripStatusLabel
        Private pRefreshPending As Boolean
        ''' <summary>The command bars changed since they were last built (a status text or a cell leaves them as they are).</summary>
        Private pBarsChanged As Boolean = True
        Private pFilling As Boolean
        ''' <summary>A mouse button is down on the grid: a click on the current cell starts no edit (the grid of Mono does), so the second click of a double-click reaches the grid.</summary>
        Private pClicking As Boolean
        Private pObjectList As New List(Of Object)
        Private ReadOnly pThread As System.Threading.Thread
        ''' <summary>Runs the event sub of a form control on a sheet (the macro workbook's part, set by the host program).</summary>
        Friend ControlEventRunner As Action(Of Worksheet, OLEObject)

        Friend Sub New(ByVal iApp As Application)
            pApp = iApp
            pThread = System.Threading.Thread.CurrentThread
            Text = pApp.Caption
            Name = "HostWindow"
            ClientSize = New Size(1000, 650)
            For c As Integer = 1 To cColumns
                pGrid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = Ref.ColumnName(c), .Name = Ref.ColumnName(c),
                                  .SortMode = DataGridViewColumnSortMode.NotSortable, .Width = 64})
            Next
            pGrid.RowCount = cRows
            pStatus.Items.Add(pStatusText)
            pStatus.Items.Add(pBalloon)
            Controls.Add(pGrid)
            Controls.Add(pObjects)
            Controls.Add(pTabs)
            Controls.Add(pBars)
            Controls.Add(pMenu)
            Controls.Add(pStatus)
            MainMenuStrip = pMenu
            AddHandler pGrid.CellValueNeeded, AddressOf GridValueNeeded
            AddHandler pGrid.CellValuePushed, AddressOf GridValuePushed
            AddHandler pGrid.CellFormatting, AddressOf GridFormatting
            AddHandler pGrid.RowPostPaint, AddressOf GridRowPostPaint
            AddHandler pGrid.SelectionChanged, AddressOf GridSelectionChanged
            AddHandler pGrid.CellDoubleClick, AddressOf GridDoubleClick
            AddHandler pGrid.CellMouseClick, AddressOf GridMouseClick
            AddHandler pGrid.KeyDown, AddressOf GridKeyDown
            AddHandler pGrid.MouseDown, Sub(s, e) pClicking = True
            AddHandler pGrid.MouseUp, Sub(s, e) pClicking = False
            AddHandler pGrid.CellBeginEdit, Sub(s, e) e.Cancel = pClicking
            AddHandler pObjects.DoubleClick, AddressOf ObjectDoubleClick
            Dim lBars As CommandBars = DirectCast(pApp.CommandBars, CommandBars)
            AddHandler lBars.Changed, Sub()
                                          pBarsChanged = True
                                          ModelChanged()
                                      End Sub
            AddHandler lBars.PopupRequested, AddressOf ShowBarPopup
        End Sub

        ' ---- IHostWindow ----

        Friend Function CellAtScreenPoint(ByVal x As Integer, ByVal y As Integer, ByRef oCell As Point) As Boolean Implements IHostWindow.CellAtScreenPoint
            Dim p As Point = pGrid.PointToClient(New Point(x, y))
            Dim h As DataGridView.HitTestInfo = pGrid.HitTest(p.X, p.Y)
            If h.RowIndex < 0 OrElse h.ColumnIndex < 0 Then Return False
            oCell = New Point(h.ColumnIndex + 1, h.RowIndex + 1)
            Return True
        End Function

        Friend Sub ModelChanged() Implements IHostWindow.ModelChanged
            If pRefreshPending OrElse Not IsHandleCreated Then Return
            pRefreshPending = True
            BeginInvoke(New MethodInvoker(AddressOf RefreshView))
        End Sub

        Friend Sub CloseHost() Implements IHostWindow.CloseHost
            If InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf Close)) Else Close()
        End Sub

        ''' <summary>
        ''' Runs a call of another thread on the window thread and waits for it. While the window thread is blocked
        ''' (it joins or waits for the add-in's worker thread, where the host's message pump still serves calls)
        ''' or has ended, the call runs on the calling thread instead.
        ''' </summary>
        Friend Function RunOnHostThread(ByVal iCall As Func(Of Object)) As Object Implements IHostWindow.RunOnHostThread
            If Not InvokeRequired OrElse Not IsHandleCreated OrElse IsDisposed Then Return iCall()
            Dim lTaken As Integer, lResult As Object = Nothing, lError As Exception = Nothing
            Dim lRun As MethodInvoker = Sub()
                                            Try
                                                lResult = iCall()
                                            Catch ex As Exception
                                                lError = ex
                                            End Try
                                        End Sub
            Dim lDone As IAsyncResult
            Try
                lDone = BeginInvoke(New MethodInvoker(Sub() If System.Threading.Interlocked.Exchange(lTaken, 1) = 0 Then lRun()))
            Catch ex As InvalidOperationException
                ' The window has closed meanwhile.
                Return iCall()
            End Try
            ' Blocked is seen twice in a row, so a short wait of the pumping thread does not count.
            Dim lBlocked As Integer
            Do Until lDone.AsyncWaitHandle.WaitOne(20)
                lBlocked = If((pThread.ThreadState And (System.Threading.ThreadState.WaitSleepJoin Or System.Threading.ThreadState.Stopped)) <> 0, lBlocked + 1, 0)
                If lBlocked >= 2 AndAlso System.Threading.Interlocked.Exchange(lTaken, 1) = 0 Then
                    lRun()
                    Exit Do
                End If
            Loop
            If lError IsNot Nothing Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(lError).Throw()
            Return lResult
        End Function

        Friend Sub ShowBalloon(ByVal iText As String)
            pBalloon.Text = iText
        End Sub

        ' ---- view ----

        Friend Sub RefreshView()
            pRefreshPending = False
            Try
                Text = pApp.Caption
                If pApp.ActiveWorkbook IsNot Nothing Then Text = CStr(pApp.ActiveWorkbook.WindowList(0).Caption) & " - Microsoft Excel"
                pStatusText.Text = If(TypeOf pApp.StatusBar Is String, CStr(pApp.StatusBar), "Ready")
                Cursor = If(pApp.Cursor = 2, Cursors.WaitCursor, Cursors.Default)
                If pBarsChanged Then BuildBars()
                BuildTabs()
                BuildObjects()
                Dim lSheet As Worksheet = pApp.ActiveSheet
                For c As Integer = 1 To cColumns
                    pGrid.Columns(c - 1).Width = If(lSheet Is Nothing, 64, Math.Max(2, CInt(lSheet.WidthOf(c) * 7.5)))
                Next
                Dim s As Range = pApp.CurrentSelection()
                If s IsNot Nothing AndAlso s.Row <= cRows AndAlso s.Column <= cColumns Then
                    pFilling = True
                    pGrid.CurrentCell = pGrid(s.Column - 1, s.Row - 1)
                    pFilling = False
                End If
                pGrid.Invalidate()
            Catch ex As InvalidOperationException
                ' The model was changed by a worker thread meanwhile; the next change redraws.
                pFilling = False
            End Try
        End Sub

        Private Sub BuildBars()
            Dim lBars As CommandBars = DirectCast(pApp.CommandBars, CommandBars)
            pBarsChanged = False
            For Each lOld As ToolStripItem In pMenu.Items.Cast(Of ToolStripItem)().ToArray()
                DisposeItem(lOld)
            Next
            pMenu.Items.Clear()
            For Each c As CommandBarControl In lBars(1).Controls
                If c.Visible Then pMenu.Items.Add(MenuItemOf(c))
            Next
            For Each lOld As Control In pBars.Controls.Cast(Of Control)().ToArray()
                lOld.Dispose()
            Next
            pBars.Controls.Clear()
            For Each b As CommandBar In lBars
                If b Is lBars(1) OrElse Not b.Visible OrElse b.Position = 5 OrElse b.Name.StartsWith("xxx") Then Continue For
                Dim t As New ToolStrip With {.Name = b.Name, .Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
                t.Items.Add(New ToolStripLabel(b.Name & ":"))
                For Each c As CommandBarControl In b.Controls
                    If Not c.Visible Then Continue For
                    If c.BeginGroup Then t.Items.Add(New ToolStripSeparator())
                    Dim lItem As New ToolStripButton(ButtonText(c)) With {.Enabled = c.Enabled, .ToolTipText = c.TooltipText, .Tag = c,
                        .Checked = TypeOf c Is CommandBarButton AndAlso DirectCast(c, CommandBarButton).State = -1}
                    If TypeOf c Is CommandBarButton AndAlso TypeOf DirectCast(c, CommandBarButton).Picture Is Image Then
                        lItem.Image = DirectCast(DirectCast(c, CommandBarButton).Picture, Image)
                    End If
                    AddHandler lItem.Click, AddressOf ItemClick
                    t.Items.Add(lItem)
                Next
                pBars.Controls.Add(t)
            Next
        End Sub

        ''' <summary>Disposes a menu item with its drop-down and the items on it (the item alone leaves the drop-down's window behind).</summary>
        Private Shared Sub DisposeItem(ByVal iItem As ToolStripItem)
            Dim lMenu As ToolStripMenuItem = TryCast(iItem, ToolStripMenuItem)
            If lMenu IsNot Nothing AndAlso lMenu.HasDropDownItems Then
                For Each lSub As ToolStripItem In lMenu.DropDownItems.Cast(Of ToolStripItem)().ToArray()
                    DisposeItem(lSub)
                Next
                lMenu.DropDown.Dispose()
            End If
            iItem.Dispose()
        End Sub

        Private Shared Function ButtonText(ByVal c As CommandBarControl) As String
            Return If(c.Caption <> "", c.Caption, If(c.TooltipText <> "", c.TooltipText, c.Tag))
        End Function

        Private Function MenuItemOf(ByVal c As CommandBarControl) As ToolStripMenuItem
            Dim lItem As New ToolStripMenuItem(ButtonText(c)) With {.Enabled = c.Enabled, .Tag = c,
                .Checked = TypeOf c Is CommandBarButton AndAlso DirectCast(c, CommandBarButton).State = -1}
            If TypeOf c Is CommandBarPopup Then
                For Each lSub As CommandBarControl In DirectCast(c, CommandBarPopup).Controls
                    If lSub.Visible Then lItem.DropDownItems.Add(MenuItemOf(lSub))
                Next
            Else
                AddHandler lItem.Click, AddressOf ItemClick
            End If
            Return lItem
        End Function

        Private Sub ShowBarPopup(ByVal iBar As CommandBar, ByVal x As Integer, ByVal y As Integer)
            Dim lMenu As New ContextMenuStrip With {.Name = "Popup"}
            For Each c As CommandBarControl In iBar.Controls
                If c.Visible Then lMenu.Items.Add(MenuItemOf(c))
            Next
            lMenu.Show(Me, PointToClient(New Point(x, y)))
        End Sub

        ''' <summary>Click of a command bar button: its Click event, then, unless cancelled, its OnAction macro.</summary>
        Private Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim c As CommandBarControl = TryCast(DirectCast(sender, ToolStripItem).Tag, CommandBarControl)
            Dim lButton As CommandBarButton = TryCast(c, CommandBarButton)
            If lButton Is Nothing Then Return
            Dim lItem As ToolStripItem = DirectCast(sender, ToolStripItem)
            Dim lScreen As Point = If(lItem.Owner IsNot Nothing, lItem.Owner.PointToScreen(lItem.Bounds.Location), MousePosition)
            lButton.Left = lScreen.X
            lButton.Top = lScreen.Y
            lButton.Height = lItem.Height
            DirectCast(pApp.CommandBars, CommandBars).ActionControl = lButton
            Try
                If Not lButton.RaiseClick() AndAlso lButton.OnAction <> "" Then pApp.Run(lButton.OnAction)
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub

        Private Sub BuildTabs()
            pTabs.Items.Clear()
            If pApp.ActiveWorkbook Is Nothing Then Return
            For Each s As Worksheet In pApp.ActiveWorkbook.SheetList
                If CInt(s.Visible) <> -1 Then Continue For
                Dim b As New ToolStripButton(s.Name) With {.Tag = s, .Checked = s Is pApp.ActiveSheet}
                AddHandler b.Click, Sub(o, a) DirectCast(DirectCast(o, ToolStripItem).Tag, Worksheet).Activate()
                pTabs.Items.Add(b)
            Next
        End Sub

        Private Sub BuildObjects()
            pObjects.Items.Clear()
            pObjectList = New List(Of Object)
            Dim lSheet As Worksheet = pApp.ActiveSheet
            If lSheet Is Nothing Then Return
            For Each s As Shape In lSheet.ShapeList.ToArray()
                If s.Visible = 0 Then Continue For
                pObjectList.Add(s)
                pObjects.Items.Add(s.TopLeftCell.Address(False, False) & " " & IO.Path.GetFileNameWithoutExtension(If(s.FileName, s.Name)))
            Next
            For Each o As OLEObject In lSheet.ControlList.ToArray()
                If Not o.Visible Then Continue For
                pObjectList.Add(o)
                pObjects.Items.Add(o.Name & ": " & o.Object.Caption)
            Next
        End Sub

        ''' <summary>Double click on a shape runs its OnAction macro, on a control its event sub.</summary>
        Private Sub ObjectDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            ' Shapes and controls are listed in a side list box and act on a double-click of their
            ' entry, whereas Excel runs a shape's assigned macro or follows its hyperlink on a
            ' single click on the shape itself.
            If pObjects.SelectedIndex < 0 OrElse pObjects.SelectedIndex >= pObjectList.Count Then Return
            Try
                Dim o As Object = pObjectList(pObjects.SelectedIndex)
                If TypeOf o Is Shape Then
                    Dim s As Shape = DirectCast(o, Shape)
                    If s.OnAction <> "" Then
                        HostProgram.Caller = s.Name
                        pApp.Run(s.OnAction)
                    ElseIf s.Hyperlink.Address <> "" Then
                        Process.Start(s.Hyperlink.Address)
                    End If
                ElseIf ControlEventRunner IsNot Nothing Then
                    UseControl(DirectCast(o, OLEObject))
                End If
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub

        ''' <summary>A drop-down lets the user pick an entry, a check box toggles, an option button is set; then the control's event.</summary>
        Private Sub UseControl(ByVal iControl As OLEObject)
            Dim lSheet As Worksheet = pApp.ActiveSheet
            Dim lControl As FormsControl = iControl.Object
            If iControl.ClassType.IndexOf("ComboBox", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dim lMenu As New ContextMenuStrip With {.Name = "DropDown"}
                For i As Integer = 0 To lControl.Items.Count - 1
                    Dim lIndex As Integer = i
                    lMenu.Items.Add(lControl.Items(i), Nothing, Sub(s, e)
                                                                    lControl.ListIndex = lIndex
                                                                    lControl.Text = lControl.Items(lIndex)
                                                                    ControlEventRunner(lSheet, iControl)
                                                                End Sub)
                Next
                ' The entries of a combo box open as a context menu beside the object list, not as
                ' a drop-down on the control in the sheet as in Excel.
                lMenu.Show(pObjects, New Point(0, pObjects.Height \ 2))
                Return
            ElseIf iControl.ClassType.IndexOf("CheckBox", StringComparison.OrdinalIgnoreCase) >= 0 Then
                lControl.Value = Not CBool(lControl.Value)
            ElseIf iControl.ClassType.IndexOf("OptionButton", StringComparison.OrdinalIgnoreCase) >= 0 Then
                lControl.Value = True
            End If
            ControlEventRunner(lSheet, iControl)
        End Sub

        ' ---- grid ----

        Private Sub GridValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            Dim lSheet As Worksheet = pApp.ActiveSheet
            If lSheet Is Nothing Then Return
            Try
                e.Value = lSheet.GetText(e.RowIndex + 1, e.ColumnIndex + 1)
            Catch ex As Exception
                e.Value = "#VALUE!"
            End Try
        End Sub

        Private Sub GridValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            Dim lSheet As Worksheet = pApp.ActiveSheet
            If lSheet Is Nothing Then Return
            Try
                pApp.EnterValue(New Range(lSheet, New Rectangle(e.ColumnIndex + 1, e.RowIndex + 1, 1, 1)), CStr(If(e.Value, "")))
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub

        ''' <summary>Bold, italic and fill colour from the cell's formats and the workbook palette.</summary>
        Private Sub GridFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            Dim lSheet As Worksheet = pApp.ActiveSheet
            If lSheet Is Nothing OrElse Not lSheet.CellMap.ContainsKey(CLng(e.RowIndex + 1) * 1000 + e.ColumnIndex + 1) Then Return
            Try
                Dim lStyle As FontStyle = If(CBool(lSheet.GetFmt(e.RowIndex + 1, e.ColumnIndex + 1, "Font.Bold")), FontStyle.Bold, FontStyle.Regular)
                If CBool(lSheet.GetFmt(e.RowIndex + 1, e.ColumnIndex + 1, "Font.Italic")) Then lStyle = lStyle Or FontStyle.Italic
                ' Only bold, italic and the fill colour are drawn; font colour, borders, alignment
                ' and other cell formats that Excel shows are not.
                If lStyle <> FontStyle.Regular Then e.CellStyle.Font = New Font(pGrid.Font, lStyle)
                Dim lIndex As Integer = CInt(lSheet.GetFmt(e.RowIndex + 1, e.ColumnIndex + 1, "Interior.ColorIndex"))
                If lIndex >= 1 AndAlso lIndex <= 56 Then e.CellStyle.BackColor = ColorTranslator.FromOle(lSheet.Book.Palette(lIndex))
            Catch ex As InvalidCastException
            End Try
        End Sub

        Private Sub GridRowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
            Dim r As Rectangle = New Rectangle(e.RowBounds.Left, e.RowBounds.Top, pGrid.RowHeadersWidth, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), pGrid.Font, r, pGrid.RowHeadersDefaultCellStyle.ForeColor)
        End Sub

        Private Function SelectedRange() As Range
            Dim lSheet As Worksheet = pApp.ActiveSheet
            If lSheet Is Nothing OrElse pGrid.SelectedCells.Count = 0 Then Return Nothing
            Dim r1 As Integer = Integer.MaxValue, c1 As Integer = Integer.MaxValue, r2 As Integer, c2 As Integer
            For Each c As DataGridViewCell In pGrid.SelectedCells
                r1 = Math.Min(r1, c.RowIndex) : c1 = Math.Min(c1, c.ColumnIndex)
                r2 = Math.Max(r2, c.RowIndex) : c2 = Math.Max(c2, c.ColumnIndex)
            Next
            Return New Range(lSheet, New Rectangle(c1 + 1, r1 + 1, c2 - c1 + 1, r2 - r1 + 1))
        End Function

        Private Sub GridSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If pFilling Then Return
            Dim r As Range = SelectedRange()
            If r Is Nothing Then Return
            Try
                pApp.SetSelection(r)
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub

        Private Sub GridDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse pApp.ActiveSheet Is Nothing Then Return
            Try
                pClicking = False
                If Not pApp.DoubleClick(New Range(pApp.ActiveSheet, New Rectangle(e.ColumnIndex + 1, e.RowIndex + 1, 1, 1))) Then pGrid.BeginEdit(True)
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub

        ''' <summary>F4 in a cell asks the macro workbook for the value help (its key binding).</summary>
        Private Sub GridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            ' F4 is wired straight to this macro here, whereas Excel runs a macro on a key only
            ' through a binding made with Application.OnKey and otherwise uses F4 to repeat the
            ' last action.
            If e.KeyCode <> Keys.F4 OrElse pApp.ActiveSheet Is Nothing Then Return
            e.Handled = True
            Try
                pApp.Run(HostProgram.cMacroBook & "!F4ValueHelp")
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub

        Private Sub GridMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Right OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse pApp.ActiveSheet Is Nothing Then Return
            Try
                Dim r As New Range(pApp.ActiveSheet, New Rectangle(e.ColumnIndex + 1, e.RowIndex + 1, 1, 1))
                pApp.SetSelection(r)
                pApp.RightClick(r)
            Catch ex As Exception
                HostProgram.Report(ex)
            End Try
        End Sub
    End Class

End Namespace
