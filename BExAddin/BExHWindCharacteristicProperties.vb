' Provides a dialog for editing how a BExDimension is displayed: presentation and text type,
' sorting, result-row suppression, which attributes are shown and in what order, and the hierarchy
' and its node types. The Load event calls SetData, which builds one DataTable per control from
' pDimension. It splits the attributes between pAttributePool (not visible) and
' pDisplayedAttributes (visible), and removes the tab for attributes or hierarchies when the
' dimension has none. Buttons, drag and drop and the technical-names toggle change only these
' tables and controls. OK hides the form and passes SubmitDialogue to BExThreads.Process, which
' sends general settings, then attributes, then the hierarchy, through pDimension's setters.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication.BExURLServices

Public Class BExHWindCharacteristicProperties

    ''' <summary>
    ''' Attributes of pDimension that are not visible, one row each with columns Text, Name,
    ''' Presentation and TextType, bound to lbxAttributePool with Name as the value. It stays
    ''' Nothing when the dimension has no attributes.
    ''' </summary>
    Private pAttributePool As DataTable
    ''' <summary>
    ''' The dimension being edited. The Set methods only read it; the Submit methods call its
    ''' setters.
    ''' </summary>
    Private pDimension As BExDimension
    ''' <summary>
    ''' Visible attributes in display order, with the same columns as pAttributePool, bound to
    ''' lbxDisplayedAttributes. Row order becomes the 1-based position that SubmitAttributes passes
    ''' on.
    ''' </summary>
    Private pDisplayedAttributes As DataTable
    ''' <summary>
    ''' Set when a move button changes the order of pDisplayedAttributes, so SubmitAttributes sends
    ''' each displayed attribute with its place.
    ''' </summary>
    Private pAttributesMoved As Boolean
    ''' <summary>
    ''' Node types of pDimension, rebuilt by SetNodeTypes. Its columns are Name, Text, Presentation,
    ''' TextType in that order, unlike the attribute tables. It is Nothing when the dimension has no
    ''' hierarchies.
    ''' </summary>
    Private pNodeTypes As DataTable
    ''' <summary>
    ''' When True, display texts and the caption carry the technical name in brackets, as "Text
    ''' [Name]". SetTechnicalNames toggles it, and SetSortObject, SetHierarchies and SetNodeTypes
    ''' read it when they build rows.
    ''' </summary>
    Private pTechnicalNames As Boolean

    ''' <summary>
    ''' Only stores the dimension. The controls are filled later by SetData from the Load event,
    ''' when pDimension is already set.
    ''' </summary>
    Friend Sub New(ByVal iDimension As BExDimension)
        MyBase.New()

        InitializeComponent()

        Try
            pDimension = iDimension

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Enables comboTextType only where a text type applies: Undefined and TruncatedText disable
    ''' it, and every other presentation enables it.
    ''' </summary>
    Private Sub AdjustComboTextType()
        Dim presentationStyle As BExDimension.BExDimensionPresentation

        Try
            ' A failed cast of SelectedValue is swallowed, so the Select below then runs on the
            ' enum variable's default value.
            Try
                presentationStyle = CType(Me.comboPresentation.SelectedValue, BExDimension.BExDimensionPresentation)
            Catch e As InvalidCastException
            End Try
            Select Case presentationStyle
                Case BExDimension.BExDimensionPresentation.Undefined
                    comboTextType.Enabled = False
                Case BExDimension.BExDimensionPresentation.TruncatedText
                    comboTextType.Enabled = False
                Case Else
                    comboTextType.Enabled = True
            End Select
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected displayed row up by one place by detaching the DataRow and reinserting
    ''' the same object one index higher. With no selection or the first row selected it does
    ''' nothing. Example: rows A, B, C with B at index 1 selected give B, A, C.
    ''' </summary>
    Private Sub btnMoveUpTotal_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnMoveUpTotal.Click
        Dim newIndex As Integer
        Dim changedRow As DataRow

        newIndex = Me.lbxDisplayedAttributes.SelectedIndex

        If newIndex = -1 Then
            Return
        End If

        If newIndex = 0 Then
            Return
        End If

        ' Rows.Remove detaches the row from the collection, which lets the same DataRow object be
        ' passed to InsertAt.
        changedRow = Me.pDisplayedAttributes.Rows(newIndex)
        Me.pDisplayedAttributes.Rows.Remove(changedRow)

        Me.pDisplayedAttributes.Rows.InsertAt(changedRow, newIndex - 1)
        pAttributesMoved = True
    End Sub

    ''' <summary>
    ''' Moves the selected displayed row down by one place, returning with no selection or when the
    ''' last row is selected. Example: rows A, B, C with B at index 1 selected give A, C, B.
    ''' </summary>
    Private Sub btnMoveDownTotal_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles btnMoveDownTotal.Click
        Dim newIndex As Integer
        Dim changedRow As DataRow

        newIndex = Me.lbxDisplayedAttributes.SelectedIndex

        If newIndex = -1 Then
            Return
        End If

        If newIndex = Me.pDisplayedAttributes.Rows.Count - 1 Then
            Return
        End If

        changedRow = Me.pDisplayedAttributes.Rows(newIndex)
        Me.pDisplayedAttributes.Rows.Remove(changedRow)

        Me.pDisplayedAttributes.Rows.InsertAt(changedRow, newIndex + 1)
        pAttributesMoved = True
    End Sub

    ''' <summary>
    ''' The arrow buttons call the same move methods as the picture-box MouseUp handlers further
    ''' down, so both paths share one implementation.
    ''' </summary>
    Private Sub btnMoveLeft_Click(ByVal iSender As System.Object, _
                                  ByVal iEventArgs As System.EventArgs) _
                                  Handles btnMoveLeft.Click
        Me.MoveLeft()
    End Sub

    Private Sub btnMoveRight_Click(ByVal iSender As System.Object, _
                                   ByVal iEventArgs As System.EventArgs) _
                                   Handles btnMoveRight.Click
        Me.MoveRight()
    End Sub

    Private Sub btnMoveDown_Click(ByVal iSender As System.Object, _
                             ByVal iEventArgs As System.EventArgs) _
                             Handles btnMoveDown.Click
        Me.MoveDown()
    End Sub

    Private Sub btnMoveUp_Click(ByVal iSender As System.Object, _
                            ByVal iEventArgs As System.EventArgs) _
                            Handles btnMoveUp.Click
        Me.MoveUp()
    End Sub

    Private Sub btnTechnicalNames_Click(ByVal iSender As System.Object, _
                                    ByVal iEventArgs As System.EventArgs) _
                                    Handles btnTechnicalNames.Click
        Me.SetTechnicalNames()
    End Sub

    ''' <summary>
    ''' Filling the controls waits until Load, so every bound table and selection is built when the
    ''' window first appears.
    ''' </summary>
    Private Sub BExHWindCharacteristicProperties_Load(ByVal iSender As System.Object, _
                                      ByVal iEventArgs As System.EventArgs) _
                                      Handles MyBase.Load
        SetData()
    End Sub

    ''' <summary>
    ''' Hides the dialog first, then hands SubmitDialogue to BExThreads.Process as a delegate.
    ''' SubmitDialogue reads its values from the controls and bound tables, which still exist after
    ''' Hide.
    ''' </summary>
    Private Sub btnOk_Click(ByVal iSender As System.Object, _
                              ByVal iEventArgs As System.EventArgs) _
                              Handles btnOk.Click
        Me.Hide()
        BExThreads.Process(New BExThreads.SubmitDialogue(AddressOf SubmitDialogue))
    End Sub

    ''' <summary>
    ''' A new presentation choice re-evaluates whether a text type can be picked.
    ''' </summary>
    Private Sub comboPresentation_SelectedIndexChanged(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) _
                                                   Handles comboPresentation.SelectedIndexChanged
        Me.AdjustComboTextType()
    End Sub

    ''' <summary>
    ''' Keeps the tooltip and accessible name in step with the chosen hierarchy. Selecting any
    ''' hierarchy checks and enables chkHierarchyActive, and clearing the selection unchecks and
    ''' disables it. SetHierarchies relies on this order and applies the dimension's real state
    ''' afterwards.
    ''' </summary>
    Private Sub comboHierarchies_SelectedIndexChanged(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) _
                                                     Handles comboHierarchies.SelectedIndexChanged
        SetToolTips()
        SetAccessibilityNames()

        If Not comboHierarchies.SelectedIndex = -1 Then
            Me.chkHierarchyActive.Checked = True
            Me.chkHierarchyActive.Enabled = True

        Else
            Me.chkHierarchyActive.Checked = False
            Me.chkHierarchyActive.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The tooltip and accessible name of comboSortObject both show the selected item's text, so
    ''' both are refreshed here.
    ''' </summary>
    Private Sub comboSortObject_SelectedIndexChanged(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) _
                                                     Handles comboSortObject.SelectedIndexChanged
        SetToolTips()
        SetAccessibilityNames()
    End Sub

    ''' <summary>
    ''' Payload of a drag between the attribute lists: the source ListBox, the dragged DataRow and
    ''' its index in the source list. The drop handler inserts a copy of the row's values and then
    ''' uses Index to remove the original.
    ''' </summary>
    Private Class DragContext
        Public ListBox As ListBox
        Public Attribute As DataRow
        Public Index As Integer

    End Class

    ''' <summary>
    ''' Set by a single-click MouseDown and cleared by the next MouseMove, so each press starts at
    ''' most one drag.
    ''' </summary>
    Private pDragStart As Boolean

    Private Sub ListDragSource_MouseDown(ByVal sender As System.Object, _
                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbxAttributePool.MouseDown, lbxDisplayedAttributes.MouseDown

        ' The second press of a double click opens the attribute properties dialog instead of
        ' arming a drag.
        If e.Clicks = 1 Then
            pDragStart = True
        Else
            lbxRows_DoubleClick(sender, e)
        End If

    End Sub

    Private Sub ListDragSource_MouseMove(ByVal sender As System.Object, _
                       ByVal e As System.Windows.Forms.MouseEventArgs) _
                           Handles lbxAttributePool.MouseMove, lbxDisplayedAttributes.MouseMove


        If Not pDragStart Then
            Return
        End If

        ' The flag is cleared before the button test, so a move without the left button also
        ' disarms the drag until the next press.
        pDragStart = False

        ' Tests the Left flag within the Button bit set, so a move with only other buttons held
        ' starts nothing.
        If Not (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            Return
        End If

        Dim context As New DragContext
        Dim l As ListBox
        Dim clientPoint As Point
        Dim effect As DragDropEffects

        l = CType(sender, ListBox)

        clientPoint = l.PointToClient(New Point(e.X, e.Y))
        ' MouseEventArgs already gives client coordinates, so e.X and e.Y go to IndexFromPoint
        ' directly. A press below the last item gives -1 and no drag.
        context.Index = l.IndexFromPoint(e.X, e.Y)

        If context.Index = -1 Then
            Return
        End If

        context.ListBox = l
        ' The dragged row comes from the list's selected item, while Index comes from the pointer
        ' position.
        context.Attribute = CType(context.ListBox.SelectedItem, DataRowView).Row
        ' DoDragDrop returns only when the drop completes or is cancelled, so
        ' ListDragTarget_DragDrop has already run by then.
        effect = context.ListBox.DoDragDrop(context, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Decides whether a drop is allowed. The pool accepts only a DragContext that comes from the
    ''' other list, so a drag within the pool shows no drop. The displayed list shows Move for any
    ''' data, which lets a row be dragged inside it to reorder; the drop handler ignores data that
    ''' is not a DragContext.
    ''' </summary>
    Private Sub ListDragTarget_DragOver(ByVal sender As System.Object, _
                                         ByVal e As System.Windows.Forms.DragEventArgs) _
                                         Handles lbxAttributePool.DragOver, lbxDisplayedAttributes.DragOver

        Dim context As DragContext

        If sender Is lbxAttributePool Then
            If e.Data.GetDataPresent(GetType(DragContext)) Then

                context = CType(e.Data.GetData(GetType(DragContext)), DragContext)


                If context.ListBox Is sender Then
                    e.Effect = DragDropEffects.None
                Else
                    e.Effect = DragDropEffects.Move
                End If
            Else
                e.Effect = DragDropEffects.None
            End If

        Else
            e.Effect = DragDropEffects.Move

        End If

    End Sub

    ''' <summary>
    ''' Inserts a copy of the dragged row's values into the target table at the drop index, or
    ''' appends it when dropped below the items. It then removes the original row from the source
    ''' table and commits both tables with AcceptChanges.
    ''' </summary>
    Private Sub ListDragTarget_DragDrop(ByVal sender As System.Object, _
                                          ByVal e As System.Windows.Forms.DragEventArgs) _
                                         Handles lbxAttributePool.DragDrop, _
                                         lbxDisplayedAttributes.DragDrop
        Dim listTarget As ListBox
        Dim listSource As ListBox
        Dim clientPoint As Point
        Dim targetDataTable As DataTable
        Dim sourceDataTable As DataTable
        Dim dropContext As DragContext
        Dim targetIndex As Integer
        Dim targetRow As DataRow

        listTarget = CType(sender, ListBox)
        ' DragEventArgs carries screen coordinates, so they are converted to client coordinates
        ' before IndexFromPoint.
        clientPoint = listTarget.PointToClient(New Point(e.X, e.Y))

        targetIndex = listTarget.IndexFromPoint(clientPoint)
        targetRow = Nothing

        If Not e.Data.GetDataPresent(GetType(DragContext)) Then
            Return
        End If

        dropContext = CType(e.Data.GetData(GetType(DragContext)), DragContext)
        targetDataTable = CType(listTarget.DataSource, DataTable)

        If targetIndex = -1 Then
            ' A DataRow cannot belong to two tables, so the values are copied through ItemArray
            ' into a new row rather than moving the dragged row object.
            targetDataTable.Rows.Add(dropContext.Attribute.ItemArray)
        Else
            targetRow = targetDataTable.NewRow
            targetRow.ItemArray = dropContext.Attribute.ItemArray
            targetDataTable.Rows.InsertAt(targetRow, targetIndex)
        End If

        targetDataTable.AcceptChanges()
        listTarget.Update()

        sourceDataTable = CType(dropContext.ListBox.DataSource, DataTable)

        ' When the drag stays in one list and the copy lands above the original, the original
        ' shifts down by one. Example: dragging index 3 to index 1 inserts the copy at 1, the
        ' original moves to 4, and RemoveAt(4) removes it. A drop at a later index, below the
        ' items, or into the other list leaves the original at its index.
        If sourceDataTable Is targetDataTable And targetIndex <> -1 And targetIndex < dropContext.Index Then
            sourceDataTable.Rows.RemoveAt(dropContext.Index + 1)
        Else
            sourceDataTable.Rows.RemoveAt(dropContext.Index)
        End If

        sourceDataTable.AcceptChanges()
        dropContext.ListBox.Update()

    End Sub

    ''' <summary>
    ''' Moves the selected displayed attribute back to the pool. A new pool row is built from the
    ''' BExAttribute that pDimension returns for the selected Name, and every displayed row with
    ''' that name is collected and removed afterwards. Removal waits until the loops end because
    ''' changing a DataRowCollection while For Each walks it breaks the enumeration.
    ''' </summary>
    Private Sub MoveLeft()
        Dim lProperty As BExAttribute
        Dim i As Integer
        Dim c As New ArrayList
        Dim row As DataRow

        ' The loop only matches the single SelectedIndex, so at most one attribute moves per call,
        ' and none when nothing is selected.
        For i = 0 To pDisplayedAttributes.Rows.Count - 1

            If Me.lbxDisplayedAttributes.SelectedIndex = i Then
                lProperty = pDimension.Attributes.Item(Me.lbxDisplayedAttributes.SelectedValue.ToString)
                ' Presentation and TextType are taken from the attribute in pDimension, as in
                ' MoveRight.
                Me.pAttributePool.Rows.Add(New Object() {lProperty.Text, lProperty.AttributeName, lProperty.Presentation, lProperty.TextType})
                For Each row In pDisplayedAttributes.Rows
                    If lProperty.AttributeName = CType(row("Name"), String) Then
                        c.Add(row)
                    End If
                Next row
            End If
        Next

        For Each row In c
            pDisplayedAttributes.Rows.Remove(row)
        Next row
        Me.lbxAttributePool.Update()
        Me.lbxDisplayedAttributes.Update()

    End Sub

    ''' <summary>
    ''' Adds the selected pool attribute to the displayed list using the values held in pDimension,
    ''' then removes the pool rows with that name after the loops end, as MoveLeft does.
    ''' </summary>
    Private Sub MoveRight()
        Dim i As Integer
        Dim c As New ArrayList
        Dim row As DataRow
        Dim lProperty As BExAttribute

        For i = 0 To pAttributePool.Rows.Count - 1
            If Me.lbxAttributePool.SelectedIndex = i Then
                lProperty = pDimension.Attributes.Item(Me.lbxAttributePool.SelectedValue.ToString)
                ' Rows.Add appends, so a newly shown attribute takes the last display position.
                Me.pDisplayedAttributes.Rows.Add(New Object() {lProperty.Text, lProperty.AttributeName, lProperty.Presentation, lProperty.TextType})
                For Each row In pAttributePool.Rows
                    If CType(row("Name"), String) = lProperty.AttributeName Then
                        c.Add(row)
                    End If
                Next row
            End If
        Next

        For Each row In c
            pAttributePool.Rows.Remove(row)
        Next row

        Me.lbxAttributePool.Update()
        Me.lbxDisplayedAttributes.Update()
    End Sub

    ''' <summary>
    ''' Moves the selected displayed attribute down by one. The row's four values are copied, the
    ''' row is removed, and a new row with those values is inserted one index further down and
    ''' selected. Example: with 4 rows and index 1 selected, the row is reinserted at 2 and index 2
    ''' becomes selected; the last row (index 3) fails i &lt; 3 and stays.
    ''' </summary>
    Private Sub MoveDown()
        Dim lBExAttribute As BExAttribute
        Dim i As Integer

        Dim attributeName As String
        Dim attributeText As String
        Dim presentation As String
        Dim textType As String

        Dim dr As DataRow = Nothing

        i = Me.lbxDisplayedAttributes.SelectedIndex

        If -1 = i Then
            Return
        End If

        ' The row is found by comparing the attribute's name with each row's Name while i counts
        ' the rows passed, instead of using SelectedIndex as the position.
        lBExAttribute = pDimension.Attributes.Item(Me.lbxDisplayedAttributes.SelectedValue.ToString)

        i = 0
        For Each dr In pDisplayedAttributes.Rows
            If lBExAttribute.AttributeName = dr("Name").ToString Then
                Exit For
            End If
            i = i + 1
        Next dr

        If i < pDisplayedAttributes.Rows.Count - 1 Then

            attributeName = CType(dr("Name"), String)
            attributeText = CType(dr("Text"), String)
            presentation = CType(dr("Presentation"), String)
            textType = CType(dr("TextType"), String)

            Me.pDisplayedAttributes.Rows.Remove(dr)

            dr = Me.pDisplayedAttributes.NewRow
            dr("Name") = attributeName
            dr("Text") = attributeText
            dr("Presentation") = presentation
            dr("TextType") = textType

            ' Rows.Remove shifted the later rows up by one, so inserting at i + 1 puts the row
            ' exactly one place below where it was.
            Me.pDisplayedAttributes.Rows.InsertAt(dr, i + 1)
            pAttributesMoved = True
            Me.pDisplayedAttributes.AcceptChanges()
            ' Selecting the new index keeps the moved attribute highlighted, so repeated clicks
            ' keep moving the same attribute.
            Me.lbxDisplayedAttributes.SelectedIndex = i + 1
        End If

        Me.lbxDisplayedAttributes.Update()
    End Sub

    ''' <summary>
    ''' Follows the same steps as MoveDown in the other direction: the found row is reinserted at i
    ''' - 1 and selected, and the first row (i = 0) stays in place.
    ''' </summary>
    Private Sub MoveUp()
        Dim lBExAttribute As BExAttribute
        Dim i As Integer

        Dim attributeName As String
        Dim attributeText As String
        Dim presentation As String
        Dim textType As String

        Dim dr As DataRow = Nothing

        i = Me.lbxDisplayedAttributes.SelectedIndex

        If -1 = i Then
            Return
        End If


        lBExAttribute = pDimension.Attributes.Item(Me.lbxDisplayedAttributes.SelectedValue.ToString)
        If lBExAttribute Is Nothing Then
            lBExAttribute = pDimension.Attributes.Item(Me.lbxDisplayedAttributes.SelectedValue.ToString)
        End If

        i = 0
        For Each dr In pDisplayedAttributes.Rows
            If lBExAttribute.AttributeName = CType(dr("Name"), String) Then
                Exit For
            End If
            i = i + 1
        Next dr

        If i > 0 Then

            attributeName = CType(dr("Name"), String)
            attributeText = CType(dr("Text"), String)
            presentation = CType(dr("Presentation"), String)
            textType = CType(dr("TextType"), String)

            Me.pDisplayedAttributes.Rows.Remove(dr)

            dr = Me.pDisplayedAttributes.NewRow
            dr("Name") = attributeName
            dr("Text") = attributeText
            dr("Presentation") = presentation
            dr("TextType") = textType

            ' The rows above i are not shifted by the removal, so i - 1 is the place directly
            ' above the old position.
            Me.pDisplayedAttributes.Rows.InsertAt(dr, i - 1)
            pAttributesMoved = True
            Me.pDisplayedAttributes.AcceptChanges()
            Me.lbxDisplayedAttributes.SelectedIndex = i - 1
        End If


        Me.lbxDisplayedAttributes.Update()

    End Sub

    ''' <summary>
    ''' Picture-box counterparts of the arrow buttons: each one acts only on a left-button release
    ''' and calls the same move method.
    ''' </summary>
    Private Sub pcbMoveDown_MouseUp(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Me.MoveDown()
        End If
    End Sub

    Private Sub pcbMoveLeft_MouseUp(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Me.MoveLeft()
        End If
    End Sub

    Private Sub pcbMoveRight_MouseUp(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Me.MoveRight()
        End If
    End Sub

    Private Sub pcbMoveUp_MouseUp(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Me.MoveUp()
        End If
    End Sub

    ''' <summary>
    ''' A left-button release toggles technical names, as btnTechnicalNames does.
    ''' </summary>
    Private Sub pcbTechnicalNames_MouseUp(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Me.SetTechnicalNames()
        End If
    End Sub

    ''' <summary>
    ''' Combines the presentation and text-type combos into one BExDimensionPresentation for
    ''' SubmitGeneral. For KeyAndText, MasterDataAttributes and TextAndMasterDataAttributes the text
    ''' type picks the final style; TruncatedText passes through unchanged, and any other selection
    ''' gives Undefined. Example: KeyAndText with KeyLast gives TextAndKey, and MasterDataAttributes
    ''' with Key gives MasterDataAttributesAndKey.
    ''' </summary>
    Private Function PreparePresentationStyle() As BExDimension.BExDimensionPresentation

        Dim presentation As BExDimension.BExDimensionPresentation
        Dim textType As BExDimension.BExDimensionTextType

        If CType(Me.comboPresentation.SelectedValue, BExDimension.BExDimensionPresentation) = BExDimension.BExDimensionPresentation.KeyAndText Then
            textType = CType(Me.comboTextType.SelectedValue, BExDimension.BExDimensionTextType)

            Select Case textType
                Case BExDimension.BExDimensionTextType.KeyFirst
                    presentation = BExDimension.BExDimensionPresentation.KeyAndText
                Case BExDimension.BExDimensionTextType.KeyLast
                    presentation = BExDimension.BExDimensionPresentation.TextAndKey
                Case BExDimension.BExDimensionTextType.Key
                    presentation = BExDimension.BExDimensionPresentation.Key
                Case BExDimension.BExDimensionTextType.Text
                    presentation = BExDimension.BExDimensionPresentation.Text
            End Select
        ElseIf CType(Me.comboPresentation.SelectedValue, BExDimension.BExDimensionPresentation) = BExDimension.BExDimensionPresentation.MasterDataAttributes Then
            textType = CType(Me.comboTextType.SelectedValue, BExDimension.BExDimensionTextType)

            Select Case textType
                ' KeyFirst maps to KeyAndText in all three branches, whatever the chosen
                ' presentation.
                Case BExDimension.BExDimensionTextType.KeyFirst
                    presentation = BExDimension.BExDimensionPresentation.KeyAndText
                Case BExDimension.BExDimensionTextType.KeyLast
                    presentation = BExDimension.BExDimensionPresentation.MasterDataAttributesAndText
                Case BExDimension.BExDimensionTextType.Key
                    presentation = BExDimension.BExDimensionPresentation.MasterDataAttributesAndKey
                Case BExDimension.BExDimensionTextType.Text
                    presentation = BExDimension.BExDimensionPresentation.MasterDataAttributesText
            End Select
        ElseIf CType(Me.comboPresentation.SelectedValue, BExDimension.BExDimensionPresentation) = BExDimension.BExDimensionPresentation.TextAndMasterDataAttributes Then
            textType = CType(Me.comboTextType.SelectedValue, BExDimension.BExDimensionTextType)

            Select Case textType
                Case BExDimension.BExDimensionTextType.KeyFirst
                    presentation = BExDimension.BExDimensionPresentation.KeyAndText
                Case BExDimension.BExDimensionTextType.KeyLast
                    presentation = BExDimension.BExDimensionPresentation.TextAndKeyAndMasterDataAttributes
                Case BExDimension.BExDimensionTextType.Key
                    presentation = BExDimension.BExDimensionPresentation.KeyAndMasterDataAttributes
                Case BExDimension.BExDimensionTextType.Text
                    ' Text maps to MasterDataAttributesText in both master-data branches.
                    presentation = BExDimension.BExDimensionPresentation.MasterDataAttributesText
            End Select
        ElseIf CType(Me.comboPresentation.SelectedValue, BExDimension.BExDimensionPresentation) = BExDimension.BExDimensionPresentation.TruncatedText Then
            ' TruncatedText does not read comboTextType, which AdjustComboTextType disables for
            ' this style.
            presentation = BExDimension.BExDimensionPresentation.TruncatedText

        Else
            presentation = BExDimension.BExDimensionPresentation.Undefined
        End If

        Return presentation

    End Function

    ''' <summary>
    ''' SubmitGeneral always runs. The attribute and hierarchy steps run only when the dimension has
    ''' attributes or hierarchies, which are also the cases where their tables and tabs were built.
    ''' </summary>
    Private Sub SubmitDialogue()
        SubmitGeneral()

        If pDimension.Attributes.Count > 0 Then
            SubmitAttributes()
        End If

        If pDimension.Hierarchies.Count > 0 Then
            SubmitHierarchy()
        End If
    End Sub

    ''' <summary>
    ''' The accessible names repeat the tooltip texts. The combo names follow the current selection,
    ''' and the technical-names button describes what the next click does.
    ''' </summary>
    Private Sub SetAccessibilityNames()
        If comboSortObject.SelectedIndex >= 0 Then comboSortObject.AccessibleName = comboSortObject.GetItemText(comboSortObject.SelectedItem)
        If comboHierarchies.SelectedIndex >= 0 Then comboHierarchies.AccessibleName = comboHierarchies.GetItemText(comboHierarchies.SelectedItem)
        btnMoveDown.AccessibleName = BExAddInTexts.MoveDisplayAttributeOnPositionDown
        btnMoveUp.AccessibleName = BExAddInTexts.MoveDisplayAttributeOnPositionUp
        btnMoveRight.AccessibleName = BExAddInTexts.AddTheSelectedAttributesToTheDisplayedAttributes
        btnMoveLeft.AccessibleName = BExAddInTexts.RemoveTheSelectedAttributesFromTheDisplayedAttributes
        lbxAttributePool.AccessibleName = BExAddInTexts.AvailableAttributes
        lbxDisplayedAttributes.AccessibleName = BExAddInTexts.SelectedAttributes
        lbxNodeTypes.AccessibleName = BExAddInTexts.NodePresentation
        If pTechnicalNames Then
            btnTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
        Else
            btnTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
        End If
    End Sub

    ''' <summary>
    ''' Fills the dialog in a fixed order. Presentations are bound before text types because
    ''' SetPossibleTextTypes ends with AdjustComboTextType, which reads comboPresentation. Tooltips
    ''' and accessible names come after every combo has its selection, and the first remaining tab
    ''' is selected last because SetAttributePool and SetHierarchies can remove tab pages.
    ''' </summary>
    Private Sub SetData()
        Try
            SetTexts()

            ' pTechnicalNames starts False, so the first caption shows the plain dimension text.
            Me.Text = BExAddInTexts.PropertiesForCharacteristic(pDimension.Text)

            Me.lblAttributePool.Text = BExAddInTexts.AvailableAttributes
            Me.lblDisplayedAttributes.Text = BExAddInTexts.SelectedAttributes

            Me.SetPossiblePresentations()
            Me.SetPossibleTextTypes()
            Me.SetSortType()
            Me.SetSortObject()
            Me.SetSortDirection()
            Me.SetSuppressResultRows()
            SetAttributePool()
            SetDisplayedAttributes()
            Me.SetHierarchies()
            SetToolTips()
            SetAccessibilityNames()
            Me.tctrlProperties.SelectedTab = Me.tctrlProperties.TabPages(0)

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Builds pAttributePool from the attributes that are not visible. SetDisplayedAttributes takes
    ''' the visible ones, so at load each attribute appears in exactly one of the two lists. With no
    ''' attributes, the Attributes tab is removed and the table stays Nothing.
    ''' </summary>
    Private Sub SetAttributePool()
        Dim variableAttributes As BExAttribute
        Dim ex As Exception

        Try
            If pDimension.Attributes.Count = 0 Then
                Me.tctrlProperties.TabPages.Remove(Me.tbpAttributes)
                Return
            End If

            Me.pAttributePool = New DataTable

            Me.pAttributePool.Columns.Add("Text").Caption = BExAddInTexts.Text
            ' Name is the key used for lookups in pDimension.Attributes and is given an empty
            ' caption.
            Me.pAttributePool.Columns.Add("Name").Caption = ""
            Me.pAttributePool.Columns.Add("Presentation").DataType = GetType(BExAttribute.BExPresentation)
            Me.pAttributePool.Columns.Add("TextType").DataType = GetType(BExDimension.BExDimensionTextType)

            For Each variableAttributes In pDimension.Attributes
                If Not variableAttributes.Visible Then
                    Me.pAttributePool.Rows.Add(New Object() {variableAttributes.Text, variableAttributes.AttributeName, variableAttributes.Presentation, variableAttributes.TextType})
                End If
            Next
            lbxAttributePool.DataSource = Me.pAttributePool
            lbxAttributePool.DisplayMember = "Text"
            ' With Name as ValueMember, SelectedValue is the attribute name that MoveRight looks
            ' up in pDimension.Attributes.
            lbxAttributePool.ValueMember = "Name"
        Catch ex
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds pDisplayedAttributes from the visible attributes in the order pDimension.Attributes
    ''' yields them, then sets images on the move buttons. With no attributes it returns before the
    ''' images are set; its tab was already removed by SetAttributePool.
    ''' </summary>
    Private Sub SetDisplayedAttributes()
        Dim lBExAttribute As BExAttribute
        Dim tCollectionViewHelper As New DataTable
        Dim t_dt As New DataTable

        Try
            If pDimension.Attributes.Count = 0 Then
                Return
            Else
                pDisplayedAttributes = New DataTable
                ' The default view blocks delete, edit and add through the bound list; the move
                ' and drag methods change the table's rows directly.
                pDisplayedAttributes.DefaultView.AllowDelete = False
                pDisplayedAttributes.DefaultView.AllowEdit = False
                pDisplayedAttributes.DefaultView.AllowNew = False

                pDisplayedAttributes.Columns.Add("Text")
                pDisplayedAttributes.Columns.Add("Name")
                pDisplayedAttributes.Columns.Add("Presentation").DataType = GetType(BExAttribute.BExPresentation)
                pDisplayedAttributes.Columns.Add("TextType").DataType = GetType(BExDimension.BExDimensionTextType)


                For Each lBExAttribute In Me.pDimension.Attributes
                    If lBExAttribute.Visible Then
                        pDisplayedAttributes.Rows.Add(New Object() {lBExAttribute.Text, lBExAttribute.AttributeName, lBExAttribute.Presentation, lBExAttribute.TextType})
                    End If
                Next
                Me.lbxDisplayedAttributes.DataSource = pDisplayedAttributes
                Me.lbxDisplayedAttributes.ValueMember = "Name"
                Me.lbxDisplayedAttributes.DisplayMember = "Text"
            End If

            btnMoveDown.ImageList = BExSharedImageList.SmallImageList
            btnMoveDown.ImageIndex = 18
            btnMoveDownTotal.ImageList = BExSharedImageList.SmallImageList
            btnMoveDownTotal.ImageIndex = 17
            btnMoveUp.ImageList = BExSharedImageList.SmallImageList
            btnMoveUp.ImageIndex = 22
            btnMoveUpTotal.ImageList = BExSharedImageList.SmallImageList
            btnMoveUpTotal.ImageIndex = 21
            btnMoveLeft.ImageList = BExSharedImageList.SmallImageList
            btnMoveLeft.ImageIndex = 19
            btnMoveRight.ImageList = BExSharedImageList.SmallImageList
            btnMoveRight.ImageIndex = 20

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills comboHierarchies with one row per hierarchy, keeping the BExHierarchy object itself as
    ''' the value. With no hierarchies the Hierarchy tab is removed and node types are not built.
    ''' </summary>
    Private Sub SetHierarchies()
        Dim column As DataColumn
        Dim hierarchy As BExHierarchy
        Dim rowIndex As Integer
        Dim row As DataRow
        Dim dtHierarchies As DataTable = New DataTable
        column = dtHierarchies.Columns.Add("Hierarchy")
        column.DataType = GetType(BExHierarchy)

        column = dtHierarchies.Columns.Add("Text")
        column.DataType = GetType(String)


        Try
            If pDimension.Hierarchies.Count = 0 Then
                Me.tctrlProperties.TabPages.Remove(Me.tbpHierarchy)

                Return
            Else

                For Each hierarchy In pDimension.Hierarchies
                    row = dtHierarchies.NewRow
                    row("Hierarchy") = hierarchy

                    If pTechnicalNames Then
                        row("Text") = hierarchy.Text & " " & "[" & hierarchy.Name & "]"
                    Else
                        row("Text") = hierarchy.Text
                    End If


                    dtHierarchies.Rows.Add(row)
                Next

                comboHierarchies.DataSource = dtHierarchies
                comboHierarchies.DisplayMember = "Text"
                comboHierarchies.ValueMember = "Hierarchy"

                ' The current hierarchy is matched by object reference against each row and
                ' selected by its index. If it is Nothing or not found, this code makes no
                ' selection.
                hierarchy = pDimension.CurrentHierarchy

                If Not hierarchy Is Nothing Then
                    rowIndex = 0
                    For Each drv As DataRowView In comboHierarchies.Items
                        If drv.Item("Hierarchy") Is hierarchy Then
                            comboHierarchies.SelectedIndex = rowIndex
                            Exit For
                        End If

                        rowIndex = rowIndex + 1
                    Next drv
                End If

                ' Applied after the selection because comboHierarchies_SelectedIndexChanged checks
                ' the box whenever a hierarchy is selected; this line restores the dimension's own
                ' state.
                Me.chkHierarchyActive.Checked = pDimension.HierarchyActive

                SetNodeTypes()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds pNodeTypes from pDimension.NodeTypes and rebinds lbxNodeTypes on every call, so
    ''' SetTechnicalNames can redraw node names. Each rebuild takes the Presentation and TextType
    ''' values from the node types' current properties.
    ''' </summary>
    Private Sub SetNodeTypes()
        Dim nodeType As BExNodeType
        Dim dtgts As New DataGridTableStyle

        If pDimension.Hierarchies.Count = 0 Then
            Return
        Else
            Me.pNodeTypes = New DataTable

            Me.pNodeTypes.Columns.Add("Name")
            Me.pNodeTypes.Columns.Add("Text")
            Me.pNodeTypes.Columns.Add("Presentation").DataType = GetType(BExAttribute.BExPresentation)
            Me.pNodeTypes.Columns.Add("TextType").DataType = GetType(BExDimension.BExDimensionTextType)


            Me.pNodeTypes.DefaultView.AllowDelete = False
            Me.pNodeTypes.DefaultView.AllowEdit = False
            Me.pNodeTypes.DefaultView.AllowNew = False
            For Each nodeType In pDimension.NodeTypes
                If pTechnicalNames Then
                    ' Only the Text column gets the bracketed technical name. Name stays the plain
                    ' key that SubmitNodePresentation uses for its lookup.
                    Me.pNodeTypes.Rows.Add(New Object() {nodeType.Name, nodeType.Text & " [" & nodeType.Name & "]", nodeType.Presentation, nodeType.TextType})
                Else
                    Me.pNodeTypes.Rows.Add(New Object() {nodeType.Name, nodeType.Text, nodeType.Presentation, nodeType.TextType})
                End If

            Next

            lbxNodeTypes.DataSource = Me.pNodeTypes
            lbxNodeTypes.DisplayMember = "Text"
            lbxNodeTypes.ValueMember = "Name"
        End If

    End Sub

    ''' <summary>
    ''' Lists only the presentations in pDimension.PossiblePresentations, each with its display
    ''' text, and selects the dimension's current presentation. Selecting a value can raise
    ''' comboPresentation_SelectedIndexChanged before the text types are bound.
    ''' </summary>
    Private Sub SetPossiblePresentations()
        Dim presentationValue As BExDimension.BExDimensionPresentation
        Dim column As DataColumn
        Dim row As DataRow
        Dim dtPresentation As DataTable = New DataTable
        column = dtPresentation.Columns.Add("Presentation")
        column.DataType = GetType(BExDimension.BExDimensionPresentation)

        column = dtPresentation.Columns.Add("Text")
        column.DataType = GetType(String)


        Try
            For Each presentationValue In pDimension.PossiblePresentations
                row = dtPresentation.NewRow
                row("Presentation") = presentationValue
                row("Text") = BExDimension.PresentationText(presentationValue)
                dtPresentation.Rows.Add(row)
            Next


            comboPresentation.DataSource = dtPresentation
            comboPresentation.DisplayMember = "Text"
            comboPresentation.ValueMember = "Presentation"

            comboPresentation.SelectedValue = pDimension.Presentation

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the text-type list the same way, then calls AdjustComboTextType so the combo's
    ''' enabled state matches the selected presentation from the start.
    ''' </summary>
    Private Sub SetPossibleTextTypes()
        Dim textTypeValue As BExDimension.BExDimensionTextType
        Dim column As DataColumn
        Dim row As DataRow
        Dim dtTextTypes As DataTable = New DataTable
        column = dtTextTypes.Columns.Add("TextType")
        column.DataType = GetType(BExDimension.BExDimensionTextType)

        column = dtTextTypes.Columns.Add("Text")
        column.DataType = GetType(String)

        For Each textTypeValue In pDimension.PossibleTextTypes
            row = dtTextTypes.NewRow
            row("TextType") = textTypeValue
            row("Text") = BExDimension.PresentationTextType(textTypeValue)
            dtTextTypes.Rows.Add(row)
        Next

        comboTextType.DataSource = dtTextTypes
        comboTextType.DisplayMember = "Text"
        comboTextType.ValueMember = "TextType"

        comboTextType.SelectedValue = pDimension.TextType

        Me.AdjustComboTextType()
    End Sub

    ''' <summary>
    ''' Two fixed rows, Ascending then Descending, with localized texts; the dimension's current
    ''' direction is selected.
    ''' </summary>
    Private Sub SetSortDirection()
        Dim column As DataColumn
        Dim row As DataRow
        Dim dtSortDirection As DataTable = New DataTable
        Try
            column = dtSortDirection.Columns.Add("SortDirection")
            column.DataType = GetType(BExDimension.BExSortDirection)

            column = dtSortDirection.Columns.Add("Text")
            column.DataType = GetType(String)

            row = dtSortDirection.NewRow
            row("SortDirection") = BExDimension.BExSortDirection.Ascending
            row("Text") = BExAddInTexts.Ascending
            dtSortDirection.Rows.Add(row)

            row = dtSortDirection.NewRow
            row("SortDirection") = BExDimension.BExSortDirection.Descending
            row("Text") = BExAddInTexts.Descending
            dtSortDirection.Rows.Add(row)

            Me.comboSortDirection.DataSource = dtSortDirection
            Me.comboSortDirection.DisplayMember = "Text"
            Me.comboSortDirection.ValueMember = "SortDirection"

            Me.comboSortDirection.SelectedValue = pDimension.SortDirection
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row 0 holds pDimension and the later rows hold its attributes, so the SortObject column is
    ''' typed Object. The selection comes from pDimension.SortObject unless iIndex names a row to keep.
    ''' </summary>
    Private Sub SetSortObject(Optional ByVal iIndex As Integer = -1)
        ' The SortObject column is typed Object, so both row kinds share one column.
        Dim lAttribute As BExAttribute
        Dim column As DataColumn
        Dim row As DataRow
        Dim dtSortObject As DataTable = New DataTable
        column = dtSortObject.Columns.Add("SortObject")
        column.DataType = GetType(Object)

        column = dtSortObject.Columns.Add("Text")

        ' The combo is bound before rows are added, so each SelectedValue assignment below can
        ' find the row added just before it.
        Me.comboSortObject.DataSource = dtSortObject
        Me.comboSortObject.DisplayMember = "Text"
        Me.comboSortObject.ValueMember = "SortObject"

        Try
            row = dtSortObject.NewRow
            row("SortObject") = pDimension

            If pTechnicalNames Then
                row("Text") = pDimension.Text & " [" & pDimension.InfoObject & "]"
            Else
                row("Text") = pDimension.Text
            End If

            dtSortObject.Rows.Add(row)
            For Each lAttribute In pDimension.Attributes

                row = dtSortObject.NewRow
                row("SortObject") = lAttribute

                If pTechnicalNames Then
                    row("Text") = lAttribute.Text & " [" & lAttribute.AttributeName & "]"
                Else
                    row("Text") = lAttribute.Text
                End If

                dtSortObject.Rows.Add(row)

                ' An attribute whose name equals pDimension.SortObject is selected as soon as its
                ' row is added.
                If lAttribute.AttributeName = pDimension.SortObject Then
                    comboSortObject.SelectedValue = lAttribute
                End If

            Next

            ' When SortObject equals the dimension's InfoObject, the dimension row is selected
            ' instead, overriding any attribute match.
            If pDimension.InfoObject = pDimension.SortObject Then

                Me.comboSortObject.SelectedValue = pDimension
            End If

            ' An index passed by the caller, as SetTechnicalNames does, overrides both matches.
            ' Example: with the second attribute selected (index 2), the rebuilt list selects
            ' index 2 again.
            If iIndex >= 0 Then
                Me.comboSortObject.SelectedIndex = iIndex
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only the sort types in pDimension.PossibleSortTypes with their display texts, and
    ''' selects the current one.
    ''' </summary>
    Private Sub SetSortType()
        Dim tSortType As BExDimension.BExSortType
        Dim column As DataColumn
        Dim row As DataRow
        Dim dtSortType As DataTable = New DataTable
        column = dtSortType.Columns.Add("SortType")
        column.DataType = GetType(BExDimension.BExSortType)

        column = dtSortType.Columns.Add("Text")
        column.DataType = GetType(String)

        Try
            For Each tSortType In pDimension.PossibleSortTypes
                row = dtSortType.NewRow
                row("SortType") = tSortType
                row("Text") = BExDimension.DimensionSortType(tSortType)
                dtSortType.Rows.Add(row)
            Next

            comboSortType.DataSource = dtSortType
            comboSortType.DisplayMember = "Text"
            comboSortType.ValueMember = "SortType"

            comboSortType.SelectedValue = pDimension.SortType
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Three fixed rows, Never, Always and Conditional, with localized texts; the dimension's
    ''' current SuppressResults value is selected.
    ''' </summary>
    Private Sub SetSuppressResultRows()
        Dim column As DataColumn
        Dim row As DataRow
        Dim dtSuppressResults As DataTable = New DataTable
        column = dtSuppressResults.Columns.Add("SuppressResult")
        column.DataType = GetType(BExDimension.BExSuppressResult)

        column = dtSuppressResults.Columns.Add("Text")
        column.DataType = GetType(String)

        Try
            row = dtSuppressResults.NewRow
            row("SuppressResult") = BExDimension.BExSuppressResult.Never
            row("Text") = BExAddInTexts.Never
            dtSuppressResults.Rows.Add(row)

            row = dtSuppressResults.NewRow
            row("SuppressResult") = BExDimension.BExSuppressResult.Always
            row("Text") = BExAddInTexts.Always
            dtSuppressResults.Rows.Add(row)

            row = dtSuppressResults.NewRow
            row("SuppressResult") = BExDimension.BExSuppressResult.Conditional
            row("Text") = BExAddInTexts.Conditional
            dtSuppressResults.Rows.Add(row)

            comboSuppressResultRows.DataSource = dtSuppressResults
            comboSuppressResultRows.DisplayMember = "Text"
            comboSuppressResultRows.ValueMember = "SuppressResult"

            comboSuppressResultRows.SelectedValue = pDimension.SuppressResults
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Flips pTechnicalNames and rewrites display texts in place. Rows in both attribute lists get
    ''' "Text [AttributeName]" or the plain Text, read from pDimension by Name, and hierarchy rows
    ''' are rewritten the same way. The sort-object list and pNodeTypes are rebuilt, and the
    ''' caption, tooltips and accessible names follow. Calling it twice returns every text to its
    ''' plain form.
    ''' </summary>
    Private Sub SetTechnicalNames()
        Dim lAttribute As BExAttribute
        Dim lHierarchy As BExHierarchy = Nothing
        Dim dr As DataRow

        pTechnicalNames = Not pTechnicalNames

        If pTechnicalNames Then
            ' Both attribute tables are Nothing when the dimension has no attributes, which is why
            ' each one is checked first.
            If Not pDisplayedAttributes Is Nothing Then
                If pDisplayedAttributes.Rows.Count > 0 Then
                    For Each dr In pDisplayedAttributes.Rows
                        lAttribute = pDimension.Attributes.Item(dr("Name").ToString)
                        dr("Text") = lAttribute.Text & " [" & lAttribute.AttributeName & "]"
                    Next dr
                End If
            End If

            If Not pAttributePool Is Nothing Then
                If pAttributePool.Rows.Count > 0 Then
                    For Each dr In pAttributePool.Rows
                        lAttribute = pDimension.Attributes.Item(dr("Name").ToString)
                        dr("Text") = lAttribute.Text & " [" & lAttribute.AttributeName & "]"
                    Next dr
                End If
            End If


            Me.Text = BExAddInTexts.PropertiesForCharacteristic(pDimension.Text & " [" & pDimension.InfoObject & "]")

        Else
            If Not pDisplayedAttributes Is Nothing Then
                If pDisplayedAttributes.Rows.Count > 0 Then
                    For Each dr In pDisplayedAttributes.Rows
                        lAttribute = pDimension.Attributes.Item(dr("Name").ToString)
                        dr("Text") = lAttribute.Text
                    Next dr
                End If

            End If

            If Not pAttributePool Is Nothing Then
                If pAttributePool.Rows.Count > 0 Then
                    For Each dr In pAttributePool.Rows
                        lAttribute = pDimension.Attributes.Item(dr("Name").ToString)
                        dr("Text") = lAttribute.Text
                    Next dr
                End If
            End If

            Me.Text = BExAddInTexts.PropertiesForCharacteristic(pDimension.Text)
        End If

        If Not Me.comboHierarchies.SelectedValue Is Nothing Then
            lHierarchy = CType(Me.comboHierarchies.SelectedValue, BExHierarchy)
        End If

        ' The hierarchy combo has no DataTable when SetHierarchies returned early, so this loop is
        ' skipped then.
        If Not CType(Me.comboHierarchies.DataSource, DataTable) Is Nothing Then
            For Each dr In CType(Me.comboHierarchies.DataSource, DataTable).Rows
                If pTechnicalNames Then
                    dr("Text") = CType(dr("Hierarchy"), BExHierarchy).Text & " [" & CType(dr("Hierarchy"), BExHierarchy).Name & "]"
                Else
                    dr("Text") = CType(dr("Hierarchy"), BExHierarchy).Text
                End If
            Next dr
        End If
        ' Rebuilding the sort object list keeps the current selection by index.
        SetSortObject(Me.comboSortObject.SelectedIndex)
        SetNodeTypes()
        SetToolTips()
        SetAccessibilityNames()
    End Sub

    ''' <summary>
    ''' Sets the static labels. Only while CommunicationFactory.Connected is True does it point the
    ''' help provider at the characteristic-properties topic and open help at its index.
    ''' </summary>
    Private Sub SetTexts()
        Me.Label1.Text = BExAddInTexts.TextType
        Me.lblPresentation.Text = BExAddInTexts.Presentation
        Me.lblSortAccordingTo.Text = BExAddInTexts.SortAccordingTo
        Me.lblSortDirection.Text = BExAddInTexts.SortDirection
        Me.lblSuppressResultRows.Text = BExAddInTexts.SuppressResultRows

        Me.tbpAttributes.Text = BExAddInTexts.Attributes
        Me.tbpGeneral.Text = BExAddInTexts.General
        Me.tbpHierarchy.Text = BExAddInTexts.Hierarchy
        Me.lblHierarchyName.Text = BExAddInTexts.Hierarchy
        Me.chkHierarchyActive.Text = BExAddInTexts.ActivateHierarchy
        Me.btnOk.Text = BExAddInTexts.Ok
        Me.btnCancel.Text = BExAddInTexts.Cancel

        If CommunicationFactory.Connected Then
            hlpChaProperties.HelpNamespace = GetDocuUrl(BExTopic.CharacteristicProperties, "", Nothing)
            hlpChaProperties.SetHelpNavigator(Me, HelpNavigator.Index)
        End If
    End Sub

    ''' <summary>
    ''' Each combo tooltip shows its selected item's text and is skipped while the combo has no
    ''' selection. The form tooltip uses the caption, so calling this after a caption change keeps
    ''' them in step.
    ''' </summary>
    Private Sub SetToolTips()
        If Me.comboSortObject.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboSortObject, Me.comboSortObject.GetItemText(Me.comboSortObject.SelectedItem))
        If Me.comboHierarchies.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboHierarchies, Me.comboHierarchies.GetItemText(Me.comboHierarchies.SelectedItem))
        If Me.comboPresentation.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboPresentation, Me.comboPresentation.GetItemText(Me.comboPresentation.SelectedItem))
        If Me.comboTextType.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboTextType, Me.comboTextType.GetItemText(Me.comboTextType.SelectedItem))
        If Me.comboSortType.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboSortType, Me.comboSortType.GetItemText(Me.comboSortType.SelectedItem))
        If Me.comboSortDirection.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboSortDirection, Me.comboSortDirection.GetItemText(Me.comboSortDirection.SelectedItem))
        If Me.comboSuppressResultRows.SelectedIndex >= 0 Then Me.ttpChaProp.SetToolTip(Me.comboSuppressResultRows, Me.comboSuppressResultRows.GetItemText(Me.comboSuppressResultRows.SelectedItem))
        Me.ttpChaProp.SetToolTip(Me, Me.Text)
        Me.ttpChaProp.SetToolTip(Me.btnMoveDown, BExAddInTexts.MoveDisplayAttributeOnPositionDown)
        Me.ttpChaProp.SetToolTip(Me.btnMoveUp, BExAddInTexts.MoveDisplayAttributeOnPositionUp)
        Me.ttpChaProp.SetToolTip(Me.btnMoveRight, BExAddInTexts.AddTheSelectedAttributesToTheDisplayedAttributes)
        Me.ttpChaProp.SetToolTip(Me.btnMoveLeft, BExAddInTexts.RemoveTheSelectedAttributesFromTheDisplayedAttributes)
        If pTechnicalNames Then
            Me.ttpChaProp.SetToolTip(Me.btnTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
        Else
            Me.ttpChaProp.SetToolTip(Me.btnTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
        End If
    End Sub

    ''' <summary>
    ''' Writes the attribute lists back to pDimension. Any pool attribute still visible is hidden.
    ''' Each displayed attribute gets SetPresentation with its position when its values differ or a
    ''' move happened; otherwise a hidden one is only made visible. Nothing is sent when the
    ''' dimension has no attributes or chkHierarchyActive is checked.
    ''' </summary>
    Private Sub SubmitAttributes()
        Dim lBExAttribute As BExAttribute
        Dim attributeCount As Int32
        Dim tPresentation As BExAttribute.BExPresentation
        Dim tDr As DataRow
        Dim tTextType As BExDimension.BExDimensionTextType

        Try
            If (pDimension.Attributes.Count = 0) Or _
               (Me.chkHierarchyActive.Checked = True) Then
                Return
            End If

            For Each tDr In pAttributePool.Rows
                lBExAttribute = pDimension.Attributes.Item(CType(tDr("Name"), String))
                If lBExAttribute.Visible Then
                    lBExAttribute.SetVisibility(False)
                End If

            Next
            For Each tDr In pDisplayedAttributes.Rows
                ' 1-based display position. For example, the third displayed row passes 3. It
                ' reaches pDimension through SetPresentation, sent when presentation or text type
                ' changed or the rows were moved; otherwise only visibility is set.
                attributeCount += 1
                lBExAttribute = pDimension.Attributes.Item(CType(tDr("Name"), String))

                tPresentation = CType(tDr("Presentation"), BExAttribute.BExPresentation)
                tTextType = CType(tDr("TextType"), BExDimension.BExDimensionTextType)

                ' Example: with pAttributesMoved False and unchanged values, an attribute that
                ' started in the pool only gets SetVisibility(True), and one that was already
                ' visible gets no call.
                If (lBExAttribute.Presentation <> tPresentation) Or _
                   (lBExAttribute.TextType <> tTextType) Or pAttributesMoved Then

                    lBExAttribute.SetPresentation(tPresentation, tTextType, attributeCount)
                ElseIf Not lBExAttribute.Visible Then
                    lBExAttribute.SetVisibility(True)
                End If
            Next

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Always sends the presentation from PreparePresentationStyle and the chosen result
    ''' suppression. Sorting is sent only when sort type, direction and sort object all have a
    ''' selection.
    ''' </summary>
    Private Sub SubmitGeneral()
        Dim lPresentationStyle As BExDimension.BExDimensionPresentation
        Dim sortType As BExDimension.BExSortType


        lPresentationStyle = PreparePresentationStyle()
        pDimension.SetPresentation(lPresentationStyle)
        pDimension.SetResultSuppression(CType(Me.comboSuppressResultRows.SelectedValue, BExDimension.BExSuppressResult))
        If Me.comboSortType.SelectedItem Is Nothing _
           Or Me.comboSortDirection.SelectedItem Is Nothing _
           Or Me.comboSortObject.SelectedItem Is Nothing Then
        Else

            sortType = CType(Me.comboSortType.SelectedValue, BExDimension.BExSortType)
            ' While the hierarchy box is checked, a KeyOnly sort is sent as TextOnly.
            If (sortType = BExDimension.BExSortType.KeyOnly) And (Me.chkHierarchyActive.Checked) _
            Then
                sortType = BExDimension.BExSortType.TextOnly
            End If
            ' The dimension's own row sends an empty attribute name; an attribute row sends that
            ' attribute's name.
            If Me.comboSortObject.SelectedValue Is pDimension Then
                pDimension.Sort(sortType, _
                CType(Me.comboSortDirection.SelectedValue, BExDimension.BExSortDirection), "")
            Else
                pDimension.Sort(sortType, CType(Me.comboSortDirection.SelectedValue, BExDimension.BExSortDirection), (CType(Me.comboSortObject.SelectedValue, BExAttribute).AttributeName))
            End If
        End If

    End Sub

    ''' <summary>
    ''' With a hierarchy selected, it is switched on or off according to chkHierarchyActive, and the
    ''' node presentations follow. With none selected, only the dimension's hierarchy state is set
    ''' to Active or Inactive from the same box.
    ''' </summary>
    Private Sub SubmitHierarchy()
        Dim lHierarchy As BExHierarchy
        Dim hierarchyState As BExDimension.BExHierarchyState

        Try
            If pDimension.Hierarchies.Count = 0 Then
                Return
            End If

            If Not comboHierarchies.SelectedItem Is Nothing Then
                lHierarchy = CType(comboHierarchies.SelectedValue, BExHierarchy)

                If Not lHierarchy Is Nothing Then
                    lHierarchy.SetHierarchy(chkHierarchyActive.Checked)
                    SubmitNodePresentation()
                End If
            Else
                If chkHierarchyActive.Checked Then
                    hierarchyState = BExDimension.BExHierarchyState.Active
                Else
                    hierarchyState = BExDimension.BExHierarchyState.Inactive
                End If

                pDimension.SetHierarchyState(hierarchyState)
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while the hierarchy box is checked. Each pNodeTypes row is matched by Name to
    ''' pDimension.NodeTypes, and SetPresentation is called only for node types whose presentation
    ''' or text type differs from the row.
    ''' </summary>
    Private Sub SubmitNodePresentation()
        Dim nodeType As BExNodeType
        Dim tPresentation As BExAttribute.BExPresentation
        Dim dr As DataRow
        Dim textType As BExDimension.BExDimensionTextType

        Try
            If Not Me.chkHierarchyActive.Checked Then
                Return
            End If

            For Each dr In pNodeTypes.Rows
                nodeType = pDimension.NodeTypes(CType(dr("Name"), String))
                tPresentation = CType(dr("Presentation"), BExAttribute.BExPresentation)
                textType = CType(dr("TextType"), BExDimension.BExDimensionTextType)

                If nodeType.Presentation <> tPresentation Or _
                   nodeType.TextType <> textType Then
                    nodeType.SetPresentation(tPresentation, textType)
                End If
            Next dr
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens BExHWindAttrProperties modally for the row behind the selected item of either
    ''' attribute list. It is reached from ListDragSource_MouseDown when Clicks is not 1, and it
    ''' returns when nothing is selected.
    ''' </summary>
    Private Sub lbxRows_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not TypeOf (sender) Is ListBox Then
            Return
        End If

        Dim lBExHWindAttrProperties As Form
        Dim lPcb As ListBox

        lPcb = CType(sender, ListBox)

        If lPcb.SelectedItem Is Nothing Then
            Return
        End If

        ' The dialog receives the DataRow object itself, and SubmitAttributes later reads that
        ' row's Presentation and TextType.
        lBExHWindAttrProperties = New BExHWindAttrProperties(CType(lPcb.SelectedItem, DataRowView).Row)
        lBExHWindAttrProperties.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens BExHWindNodeTypeProperties modally for the selected pNodeTypes row.
    ''' SubmitNodePresentation later compares that row's Presentation and TextType with the node
    ''' type.
    ''' </summary>
    Private Sub lbxNodeTypes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxNodeTypes.DoubleClick

        If Not TypeOf (sender) Is ListBox Then
            Return
        End If

        Dim lBExHWindNodeTypeProperties As Form
        Dim lListBox As ListBox

        lListBox = CType(sender, ListBox)

        If lListBox.SelectedItem Is Nothing Then
            Return
        End If

        lBExHWindNodeTypeProperties = New BExHWindNodeTypeProperties(CType(lListBox.SelectedItem, DataRowView).Row)

        lBExHWindNodeTypeProperties.ShowDialog()

    End Sub
End Class
