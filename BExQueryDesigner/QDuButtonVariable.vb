' A split button whose left image area sets how a value is entered and whose right arrow area
' opens a context menu. In two- or three-state mode a left click switches between checked and
' unchecked; in one-state mode it opens a variable selection instead. The check state, the number
' of allowed states and the bound variable all feed SetCheckState, which decides which menu items
' are visible or enabled and repaints. Select, new and edit requests run through the command
' manager as the SelectVariable, NewVariable and EditElement commands. Listeners get
' VariableChanged when the bound variable's name changes or the variable is cleared.
Option Strict On
Option Explicit On 
Partial Friend Class QDuButtonVariable
    Inherits Syncfusion.Windows.Forms.ButtonAdv


#Region " Constants"
    ''' <summary>
    ''' Source icons come from one shared list, so every instance and the shared constructor draw
    ''' from the same images.
    ''' </summary>
    Private Shared ReadOnly cImageList As ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
    Private Const cHeight As Integer = 20
    Private Const cArrowAreaWidth As Integer = 10
    Private Const cImageAreaWidth As Integer = 22
    ''' <summary>
    ''' 22 + 10 gives a 32-pixel width. Pixels 0 to 21 form the clickable image area and 22 to 31
    ''' the arrow area; OnMouseDown and OnPaint split the control at x = 22.
    ''' </summary>
    Private Const cWidth As Integer = cImageAreaWidth + cArrowAreaWidth
#End Region

    ' State of Button 
    Private mCheckState As CheckState
    ''' <summary>
    ''' Starts at Two. Setting CheckState to Indeterminate raises it to Three, and nothing in this
    ''' class lowers it again except the ButtonStates setter.
    ''' </summary>
    Private mButtonStatesAllowed As QDeButtonStatesAllowed = QDeButtonStatesAllowed.Two
    ''' <summary>
    ''' Set by OnMouseDown and reset to None by OnMouseUp. While it is not None, OnPaint limits the
    ''' pressed look to the half that was hit.
    ''' </summary>
    Private mClickArea As QDeClickArea
    ''' <summary>
    ''' Toggled by OnGotFocus and OnLostFocus; OnPaint draws the dotted rectangle only while it is
    ''' True.
    ''' </summary>
    Private mFocusRectangle As Boolean
    Private mKeyPressed As Boolean

    ''' <summary>
    ''' Passed to the select and new commands. Its reference identity with MetaText or MetaFormula
    ''' chooses the variable type in SelectVariable.
    ''' </summary>
    Private mVariableCharacteristic As QDbCharacteristic

    ''' <summary>
    ''' Raised by SelectVariable, NewVariable and EditVariable. The Variable setter itself never
    ''' raises it.
    ''' </summary>
    Public Shadows Event VariableChanged(ByVal iSender As Object, ByVal e As QDaEventArgs)
    Protected Sub OnVariableChanged(ByVal e As QDaEventArgs)
        RaiseEvent VariableChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Raised only by the Remove menu item. This class does not clear Variable itself, so any
    ''' clearing must happen in the handler.
    ''' </summary>
    Public Event RemoveVariable(ByVal iSender As Object, ByVal e As QDaEventArgs)
    Protected Sub OnRemoveVariable(ByVal e As QDaEventArgs)
        RaiseEvent RemoveVariable(Me, e)
    End Sub

    ''' <summary>
    ''' Raised only by a left-area mouse press or a state menu item, and only when more than one
    ''' state is allowed. The Checked and CheckState setters and keyboard toggles change the state
    ''' without raising it.
    ''' </summary>
    Public Event CheckStateChanged(ByVal isender As Object, ByVal e As QDaEventArgs)
    Protected Sub OnCheckStateChanged(ByVal e As QDaEventArgs)
        RaiseEvent CheckStateChanged(Me, e)
    End Sub

    'Contextmenu and Controlls
    Friend WithEvents oContextMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu

    ' ************** things for context menu *********************************************************
    Friend WithEvents oParentBarContext As QDiParentBarItem
    ''' <summary>
    ''' SetCheckState shows only the items that lead to a different state, so the current state's
    ''' own item is hidden.
    ''' </summary>
    Friend WithEvents barChangeButtonStateUncecked As QDiBarItem
    Friend WithEvents barChangeButtonStateChecked As QDiBarItem
    Friend WithEvents barChangeButtonStateIndeterminate As QDiBarItem

    ''' <summary>
    ''' Enabled or disabled by SetCheckState according to the state, the bound variable and the
    ''' NewVariable command.
    ''' </summary>
    Friend WithEvents barNewVariable As QDiBarItem
    Friend WithEvents barEditVariable As QDiBarItem
    Friend WithEvents barRemoveVariable As QDiBarItem

#Region " Paint Code "
    ' Shared image for all button instances
    Private Shared sImageUnchecked As Bitmap
    Private Shared sImageUncheckedLight As Bitmap
    Private Shared sImageChecked As Bitmap
    Private Shared sImageIndeterminate As Bitmap
    Private Shared sImageList As ImageList
    ''' <summary>
    ''' Runs once per process and builds four shared bitmaps: a medium-transparent unchecked icon, a
    ''' checked icon, an indeterminate overlay made from those two, and a darker unchecked variant.
    ''' It also builds the menu image list whose indexes 0, 1 and 2 the instance constructor relies
    ''' on.
    ''' </summary>
    Shared Sub New()


        ' Create image not checked button
        Dim lImage As Image = cImageList.Images(QDgConstants.IconId.Variable)
        sImageUnchecked = New Bitmap(lImage.Width, lImage.Height)
        Dim lGraphics As Graphics = Graphics.FromImage(sImageUnchecked)
        QDgGraphics.DrawImageModified(lGraphics, QDeImageModifier.SemitransparentMedium, lImage, 0, 0)
        lGraphics.Dispose()

        ' Create image checked button
        lImage = cImageList.Images(QDgConstants.IconId.VariableChecked)
        ' The canvas is one pixel narrower and two pixels shorter than the source icon. Drawing
        ' the icon at the origin therefore crops its right column and bottom two rows.
        sImageChecked = New Bitmap(lImage.Width - 1, lImage.Height - 2)
        lGraphics = Graphics.FromImage(sImageChecked)
        QDgGraphics.DrawImageModified(lGraphics, QDeImageModifier.Unmodified, lImage, 0, 0)
        lGraphics.Dispose()

        ' This step needs both sImageUnchecked and sImageChecked, so it must stay after the two
        ' blocks that create them.
        sImageIndeterminate = QDgGraphics.CreateDiagonalOverlay(sImageUnchecked, sImageChecked, True)

        lImage = cImageList.Images(QDgConstants.IconId.Variable)
        sImageUncheckedLight = New Bitmap(lImage.Width, lImage.Height)
        lGraphics = Graphics.FromImage(sImageUncheckedLight)
        QDgGraphics.DrawImageModified(lGraphics, QDeImageModifier.SemitransparentDark, lImage, 0, 0)
        lGraphics.Dispose()

        ' Create image list for barItems
        sImageList = New ImageList
        ' The order of these three Add calls fixes index 0 as unchecked, 1 as checked and 2 as
        ' indeterminate, matching the ImageIndex values set in the instance constructor.
        sImageList.Images.Add(cImageList.Images(QDgConstants.IconId.Variable))
        sImageList.Images.Add(cImageList.Images(QDgConstants.IconId.VariableChecked))
        sImageList.Images.Add(sImageIndeterminate)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MyBase.UseVisualStyle = True

        MyBase.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003

        IsAccessible = True

        ' UserPaint routes all drawing through the OnPaint override. Double buffering with
        ' AllPaintingInWmPaint keeps the layered redraw there from flickering.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)

        oContextMenu = New Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu(Container)

        oParentBarContext = New QDiParentBarItem
        barChangeButtonStateChecked = New QDiBarItem
        barChangeButtonStateUncecked = New QDiBarItem
        barChangeButtonStateIndeterminate = New QDiBarItem

        barNewVariable = New QDiBarItem
        barEditVariable = New QDiBarItem
        barRemoveVariable = New QDiBarItem


        'Change to checked
        barChangeButtonStateChecked.ID = "ChangeToChecked"
        barChangeButtonStateChecked.ImageList = sImageList
        ' Index 1 of sImageList is the unchecked-to-checked icon added by the shared constructor.
        barChangeButtonStateChecked.ImageIndex = 1
        barChangeButtonStateChecked.Text = QDgGlobal.TextPool("183", "Change to variable entry")

        'Change to unchecked
        barChangeButtonStateUncecked.ID = "ChangeToUnchecked"
        barChangeButtonStateUncecked.ImageList = sImageList
        barChangeButtonStateUncecked.ImageIndex = 0
        barChangeButtonStateUncecked.Text = QDgGlobal.TextPool("184", "Change to value entry")

        'Change to indeterminate
        barChangeButtonStateIndeterminate.ID = "ChangeToIndeterminate"
        barChangeButtonStateIndeterminate.ImageList = sImageList
        barChangeButtonStateIndeterminate.ImageIndex = 2
        barChangeButtonStateIndeterminate.Text = QDgGlobal.TextPool("185", "Change to indeterminate state")

        'New Variable
        barNewVariable.ID = "New"
        barNewVariable.ImageList = cImageList
        barNewVariable.ImageIndex = QDgConstants.IconId.[New]
        barNewVariable.Text = QDgGlobal.TextPool("106", "New variable...")

        'Edit Variable
        barEditVariable.ID = "Edit"
        barEditVariable.ImageList = cImageList
        barEditVariable.ImageIndex = QDgConstants.IconId.Edit
        barEditVariable.Text = QDgGlobal.TextPool("ZXX", "Edit Variable...")

        'Remove Variable
        barRemoveVariable.ID = "Delete"
        barRemoveVariable.ImageList = cImageList
        barRemoveVariable.ImageIndex = QDgConstants.IconId.Delete
        barRemoveVariable.Text = QDgGlobal.TextPool("182", "Remove")

        'assign barItems to parentBar
        oContextMenu.ParentBarItem = oParentBarContext

        oParentBarContext.ID = "VariableContext"
        oParentBarContext.Text = "VariableContext"

        ' The item order is unchecked, checked, indeterminate, new, edit, remove. The separator
        ' indices 3 and 5 refer to the New and Remove items in this order.
        oParentBarContext.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barChangeButtonStateUncecked, Me.barChangeButtonStateChecked, Me.barChangeButtonStateIndeterminate, Me.barNewVariable, Me.barEditVariable, Me.barRemoveVariable})
        oParentBarContext.SeparatorIndices.AddRange(New Integer() {3, 5})

        ' This call must stay after every bar item is created, because SetCheckState writes to all
        ' of them. With the default Unchecked state and no variable, it disables Edit and Remove.
        SetCheckState()
    End Sub

#End Region

    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            ' 32 x 20 pixels, from cWidth and cHeight.
            Return New Size(cWidth, cHeight)
        End Get
    End Property

    ''' <summary>
    ''' Builds the 5 x 3 downward arrow once and keeps it in a Static local shared by all instances.
    ''' Row 0 has five black pixels, row 1 the middle three, and row 2 only the centre pixel.
    ''' </summary>
    Private Shared Function GetArrowBitmap() As Bitmap
        Static firstArrow As Bitmap
        If firstArrow Is Nothing Then
            Dim arrowColor As Color = Color.Black
            firstArrow = New Bitmap(5, 3, Imaging.PixelFormat.Format32bppArgb)
            firstArrow.SetPixel(0, 0, arrowColor)
            firstArrow.SetPixel(1, 0, arrowColor)
            firstArrow.SetPixel(2, 0, arrowColor)
            firstArrow.SetPixel(3, 0, arrowColor)
            firstArrow.SetPixel(4, 0, arrowColor)
            firstArrow.SetPixel(0, 1, Color.Transparent)
            firstArrow.SetPixel(1, 1, arrowColor)
            firstArrow.SetPixel(2, 1, arrowColor)
            firstArrow.SetPixel(3, 1, arrowColor)
            firstArrow.SetPixel(4, 1, Color.Transparent)
            firstArrow.SetPixel(0, 2, Color.Transparent)
            firstArrow.SetPixel(1, 2, Color.Transparent)
            firstArrow.SetPixel(2, 2, arrowColor)
            firstArrow.SetPixel(3, 2, Color.Transparent)
            firstArrow.SetPixel(4, 2, Color.Transparent)
        End If
        Return firstArrow
    End Function

    ''' <summary>
    ''' Centres the icon vertically, using the unchecked image's height for every state. For a
    ''' 20-pixel-high control and a 16-pixel icon: unchecked gives y = (20-16)\2+1 = 3 at x 4, and
    ''' checked gives y = 4 at x 5, offsetting the cropped checked bitmap.
    ''' </summary>
    Private Sub DrawImage(ByVal iGraphics As Graphics, ByVal iCheckState As CheckState)
        ' Image is shadowed below to return the shared checked bitmap, so this test passes once
        ' the shared constructor has run.
        If Not Me.Image Is Nothing Then
            Dim y As Integer


            Select Case iCheckState
                Case CheckState.Unchecked
                    y = (Me.Height - sImageUnchecked.Height) \ 2 + 1
                    QDgGraphics.DrawImageModified(iGraphics, QDeImageModifier.Unmodified, sImageUnchecked, 4, y)
                Case CheckState.Checked
                    y = (Me.Height - sImageUnchecked.Height) \ 2 + 2
                    QDgGraphics.DrawImageModified(iGraphics, QDeImageModifier.Unmodified, sImageChecked, 5, y)
                Case CheckState.Indeterminate
                    y = (Me.Height - sImageUnchecked.Height) \ 2 + 1
                    QDgGraphics.DrawImageModified(iGraphics, QDeImageModifier.Unmodified, sImageIndeterminate, 4, y)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The Static snapshot is kept per instance. It holds the base button as painted the first time
    ''' the control is not pressed, sized to the control at that moment. Later pressed paints
    ''' restore the unpressed half from this snapshot instead of repainting the parent background.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Static firstTime As Bitmap
        Dim lArrowArea As Rectangle = New Rectangle(cImageAreaWidth, 0, cArrowAreaWidth, Me.Height)
        Dim lMainArea As Rectangle = New Rectangle(0, 0, cImageAreaWidth + 1, Me.Height)
        ' Paint the button (only the first time inside OnPaint, subsequent occurances
        ' of OnPaint should not cause repainting the background of the control because
        '  this may affect the other controls inside the parent control.)

        If (mClickArea = QDeClickArea.None And firstTime Is Nothing) Then
            firstTime = New Bitmap(Me.Width, Me.Height)
            Dim tempGraphics As Graphics = Graphics.FromImage(firstTime)
            Dim tempArgs As PaintEventArgs = New PaintEventArgs(tempGraphics, e.ClipRectangle)
            MyBase.OnPaint(tempArgs)
            tempGraphics.Dispose()
        End If

        ' Reading Clip returns a copy, so it can be assigned back after the base paint and then
        ' disposed.
        Dim originalClip As Region = e.Graphics.Clip

        ' A pressed left area excludes the arrow area from the base paint, and a pressed arrow
        ' excludes the image area. The pressed look therefore appears only on the half that was
        ' hit.
        If mClickArea <> QDeClickArea.None Then
            Dim clippingRegion As Region = originalClip.Clone()
            If mClickArea = QDeClickArea.Left Then
                clippingRegion.Exclude(lArrowArea)
            Else
                clippingRegion.Exclude(lMainArea)
            End If
            e.Graphics.Clip = clippingRegion
            clippingRegion.Dispose()
        End If

        MyBase.OnPaint(e)
        e.Graphics.Clip = originalClip
        originalClip.Dispose()

        ' Copies the excluded half back from the snapshot, pixel for pixel, so that half keeps its
        ' normal look.
        If Me.mClickArea <> QDeClickArea.None AndAlso Not firstTime Is Nothing Then
            If mClickArea = QDeClickArea.Left Then
                e.Graphics.DrawImage(firstTime, lArrowArea, lArrowArea, GraphicsUnit.Pixel)
            Else
                e.Graphics.DrawImage(firstTime, lMainArea, lMainArea, GraphicsUnit.Pixel)
            End If

        End If

        Dim s As Pen = New Pen(SystemColors.ControlDark)
        ' Draws a vertical divider at x = 22 between the two areas, inset 3 pixels from the top
        ' and bottom.
        e.Graphics.DrawLine(s, cImageAreaWidth, 3, cImageAreaWidth, Me.Height - 3)

        ' x = 22 + 10\2 - 3 = 24, so the 5-pixel arrow spans 24 to 28 inside the 22 to 31 arrow
        ' area. For a height of 20, y = 20\2 - 1 = 9.
        e.Graphics.DrawImageUnscaled(GetArrowBitmap, cImageAreaWidth + (cArrowAreaWidth \ 2) - 3, (Me.Height \ 2) - 1)

        s.Dispose()

        If Not Image Is Nothing Then
            ' In one-state mode a bound variable is always shown with the checked icon, whatever
            ' mCheckState holds.
            If ButtonStates = QDeButtonStatesAllowed.One AndAlso Not Variable Is Nothing Then
                Me.DrawImage(e.Graphics, CheckState.Checked)
            Else
                Me.DrawImage(e.Graphics, CheckState)
            End If
        End If

        If mFocusRectangle Then
            Dim lGraphicsPen As Pen = New Pen(SystemColors.ControlText)
            lGraphicsPen.DashStyle = Drawing2D.DashStyle.Dot
            ' Width 32 - 10 - 5 = 17 at x = 3, so the dotted rectangle surrounds only the image
            ' area. Its height is Height - 6.
            e.Graphics.DrawRectangle(lGraphicsPen, 3, 3, cWidth - cArrowAreaWidth - 5, Me.Height - 6)
            lGraphicsPen.Dispose()
        End If

    End Sub

#Region "Properties from base class"
    ' Don't want to change
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property FlatStyle() As System.Windows.Forms.FlatStyle
        Get
            ' These read-only Overloads hide the base setters from callers that use this type, so
            ' the look set in the constructor stays fixed.
            Return MyBase.FlatStyle
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Appearance() As Syncfusion.Windows.Forms.ButtonAppearance
        Get
            Return MyBase.Appearance
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property UseVisualStyle() As Boolean
        Get
            Return MyBase.UseVisualStyle
        End Get
    End Property

    ' Don't want to change and make unavailable
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Size() As System.Drawing.Size
        Get
            Return MyBase.Size
        End Get
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Image() As System.Drawing.Image
        Get
            ' Always returns the shared checked bitmap, which keeps DrawImage and OnPaint drawing
            ' an icon. ImageList and ImageIndex below are likewise fixed.
            Return sImageChecked
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return cImageList
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property ImageIndex() As Integer
        Get
            Return 0
        End Get
    End Property
#End Region

#Region "Variable should be set via Properties"
    <System.ComponentModel.Description("Characteristic for new Variables or ValueHelp"), System.ComponentModel.DefaultValue(""), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property VariableCharacteristic() As QDbCharacteristic
        Get
            ' Only stored here; SelectVariable and NewVariable read it when they build their
            ' commands.
            Return mVariableCharacteristic
        End Get
        Set(ByVal value As QDbCharacteristic)
            mVariableCharacteristic = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Variable() As QDbVariable
        Get
            Return mVariable
        End Get
        Set(ByVal value As QDbVariable)
            ' Re-runs SetCheckState so that the Edit, Remove and New items follow the new
            ' variable. No VariableChanged is raised from here.
            mVariable = value
            SetCheckState()
        End Set
    End Property
    Private mVariable As QDbVariable
#End Region

#Region "Properties corresponding to base class"
    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Description("Checked state of two state button")> _
    Public Overloads Property Checked() As Boolean
        Get
            ' Indeterminate reads as False, so setting Checked to False from Indeterminate changes
            ' nothing, while setting it to True moves to Checked.
            Return mCheckState = CheckState.Checked
        End Get
        Set(ByVal value As Boolean)

            If Me.Checked <> value Then
                If value Then
                    mCheckState = CheckState.Checked
                Else
                    mCheckState = CheckState.Unchecked
                End If

                SetCheckState()
                ' Calls the base OnClick directly, skipping this class's override, so a change
                ' made from code never runs SelectVariable.
                MyBase.OnClick(New EventArgs)

                Me.Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Check state of three state button"), System.ComponentModel.DefaultValue(CheckState.Unchecked)> _
    Public Overloads Property CheckState() As CheckState
        Get
            Return mCheckState
        End Get
        Set(ByVal value As CheckState)
            If Me.CheckState <> value Then
                mCheckState = value

                ' Only raises the state count to Three; assigning Checked or Unchecked never
                ' lowers it.
                If value = CheckState.Indeterminate Then
                    mButtonStatesAllowed = QDeButtonStatesAllowed.Three
                End If

                SetCheckState()

                MyBase.OnClick(New EventArgs)
                Me.Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Description("The number of states this button allows"), System.ComponentModel.DefaultValue(GetType(QDeButtonStatesAllowed), "2")> _
    Public Property ButtonStates() As QDeButtonStatesAllowed
        Get
            Return mButtonStatesAllowed
        End Get
        Set(ByVal value As QDeButtonStatesAllowed)
            ' Assigning Two or Three also flips Checked through ChangeCheckState, even when the
            ' value is unchanged. Assigning One only refreshes the menu.
            mButtonStatesAllowed = value
            ChangeCheckState()
        End Set
    End Property

#End Region

#Region "Mouse Event Handling"

    ''' <summary>
    ''' Holds the variable name from before a select or edit, so the new name can be compared with
    ''' it. It is reset to "" afterwards.
    ''' </summary>
    Public mOldVariableName As String = ""

    ''' <summary>
    ''' With two or more states, this toggles between Checked and Unchecked. From Indeterminate,
    ''' Checked reads False, so Not gives True and the state becomes Checked. In one-state mode the
    ''' state stays as it is.
    ''' </summary>
    Private Sub ChangeCheckState()
        If ButtonStates > QDeButtonStatesAllowed.One Then
            checked = Not Checked
        Else
            'for ButtonStates = 1 the state does not toggle
            SetCheckState()
        End If
    End Sub

    ''' <summary>
    ''' Every path that changes the state, the state count or the variable runs through this method.
    ''' It shows the menu items leading to the other states, offers Indeterminate only in
    ''' three-state mode, sets what Edit, Remove and New allow, and then repaints.
    ''' </summary>
    Private Sub SetCheckState()
        Select Case CheckState
            Case CheckState.Unchecked
                Me.barChangeButtonStateUncecked.Visible = False
                Me.barChangeButtonStateChecked.Visible = True
                Me.barChangeButtonStateIndeterminate.Visible = ButtonStates = QDeButtonStatesAllowed.Three
                Me.barChangeButtonStateChecked.IsHighlighted = True
                Me.barChangeButtonStateUncecked.IsHighlighted = False

                ' With a variable in two- or three-state mode, Edit and Remove keep whatever
                ' enablement they already had.
                If Variable Is Nothing Then
                    Me.barRemoveVariable.Enabled = False
                    Me.barEditVariable.Enabled = False
                ElseIf ButtonStates = QDeButtonStatesAllowed.One Then
                    Me.barRemoveVariable.Enabled = True
                    Me.barEditVariable.Enabled = True
                End If
                Dim oCommand As QDbCommandBase
                oCommand = QDbApplicationData.Commands.Item("NewVariable")
                Dim lAllowedForCurrentDocumentByAuthorizedBECPrinciuples As Boolean = False
                If oCommand IsNot Nothing Then
                    ' DirectCast throws InvalidCastException if the registered NewVariable command
                    ' is not a QDbCommandNewVariable.
                    lAllowedForCurrentDocumentByAuthorizedBECPrinciuples = DirectCast(oCommand, QDbCommandNewVariable).CreateVarAuthtyCheck = QDeAuthorizationSubstitution.Invariant
                End If
                ' In the unchecked state, New is offered only in one-state mode and only when the
                ' command's CreateVarAuthtyCheck equals Invariant.
                Me.barNewVariable.Enabled = Me.ButtonStates = QDeButtonStatesAllowed.One AndAlso lAllowedForCurrentDocumentByAuthorizedBECPrinciuples
            Case CheckState.Checked
                Me.barChangeButtonStateUncecked.Visible = True
                Me.barChangeButtonStateChecked.Visible = False
                Me.barChangeButtonStateIndeterminate.Visible = ButtonStates = QDeButtonStatesAllowed.Three
                Me.barChangeButtonStateChecked.IsHighlighted = False
                Me.barChangeButtonStateUncecked.IsHighlighted = True

                Me.barRemoveVariable.Enabled = Not Variable Is Nothing
                Me.barEditVariable.Enabled = Not Variable Is Nothing
                Dim oCommand As QDbCommandBase
                oCommand = QDbApplicationData.Commands.Item("NewVariable")
                If oCommand IsNot Nothing Then
                    ' Follows the command's own Enabled flag; if no NewVariable command is
                    ' registered, the item keeps its previous setting.
                    barNewVariable.Enabled = oCommand.Enabled
                End If
            Case CheckState.Indeterminate
                ' Highlights are left as they were; only visibility and enablement change for
                ' Indeterminate.
                Me.barChangeButtonStateUncecked.Visible = True
                Me.barChangeButtonStateChecked.Visible = True
                Me.barChangeButtonStateIndeterminate.Visible = False
                Me.barRemoveVariable.Enabled = False
                Me.barEditVariable.Enabled = False
                Me.barNewVariable.Enabled = False
        End Select

        ' Refresh repaints at once, so the icon matches the new state before the method returns.
        Refresh()
    End Sub

    ' Detects click on the two areas. A value is not set yet since the mouse-up
    ' event may occur outside of this control, so the click isn't valid.
    Private Enum QDeClickArea
        None
        Left
        Right
    End Enum

    ''' <summary>
    ''' The state changes on mouse press, not on release. In one-state mode ChangeCheckState only
    ''' refreshes, and the variable selection runs later from OnClick.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not Me.DesignMode AndAlso e.Button = MouseButtons.Left Then

            If e.X < cImageAreaWidth Then
                mClickArea = QDeClickArea.Left

                ChangeCheckState()

                If ButtonStates <> QDeButtonStatesAllowed.One Then
                    Me.OnCheckStateChanged(QDaEventArgs.Empty)
                End If

            Else

                mClickArea = QDeClickArea.Right
                ' Opens the menu at (22, Height - 1) in control coordinates, which is the
                ' bottom-left corner of the arrow area.
                oContextMenu.Show(Me, New Point(cImageAreaWidth, Me.Height - 1))

            End If

        End If

        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)

        ' Returning to None makes OnPaint paint both halves normally again.
        mClickArea = QDeClickArea.None
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' In the designer the base click behaviour is kept. At run time the base OnClick is not
        ' called, so user clicks raise no Click event from here.
        If Me.DesignMode Then
            MyBase.OnClick(e)
            Exit Sub
        End If
        If Me.ButtonStates = QDeButtonStatesAllowed.One Then
            ' Run
            SelectVariable()
        End If
    End Sub

    Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            ' Forces focus cues on even for mouse users, so mFocusRectangle is always drawn when
            ' the control has focus.
            Return True
        End Get
    End Property

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        mFocusRectangle = True
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        mFocusRectangle = False
        MyBase.OnLostFocus(e)

    End Sub

    ''' <summary>
    ''' Enter and Space are suppressed in OnKeyDown, so they toggle only once. A line feed, which
    ''' arrives only as a character, toggles here. The base handler is not called.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = vbCr OrElse _
            e.KeyChar = " "c OrElse _
            e.KeyChar = vbLf Then

            ChangeCheckState()
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.DesignMode Then
            MyBase.OnKeyDown(e)
            Exit Sub
        End If

        Select Case e.KeyCode
            ' SuppressKeyPress stops the matching KeyPress, so OnKeyPress does not toggle a second
            ' time.
            Case Keys.Enter, Keys.Return
                ChangeCheckState()
                e.SuppressKeyPress = True
            Case Keys.Space
                ChangeCheckState()
                MyBase.OnKeyDown(e)
                e.SuppressKeyPress = True
            Case Keys.Down
                ' The Down key opens the same menu as a click on the arrow, at the same position.
                oContextMenu.Show(Me, New Point(cImageAreaWidth, Me.Height - 1))
        End Select

    End Sub
    ''' <summary>
    ''' Marking Enter and Down as input keys delivers them to OnKeyDown instead of letting the form
    ''' use them for dialog keys or navigation.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter, Keys.Down
                Return True
        End Select

        Return MyBase.IsInputKey(keyData)
    End Function
#End Region

#Region "Contextmenu and Controlls"
    Private Sub BeforePopupHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oParentBarContext.BeforePopup
        ' Sets the shared IsContextMenuPaint flag of QDiBarItem before the menu opens; nothing in
        ' this class clears it.
        QDiBarItem.IsContextMenuPaint = True
    End Sub

    ''' <summary>
    ''' In two- or three-state mode the clicked item sets its state directly, and choosing
    ''' Indeterminate also raises the mode to Three. In one-state mode the click only refreshes and
    ''' then opens the variable selection.
    ''' </summary>
    Private Sub barChangeButtonStateChecked_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles barChangeButtonStateUncecked.Click, barChangeButtonStateIndeterminate.Click, barChangeButtonStateChecked.Click
        If ButtonStates > QDeButtonStatesAllowed.One Then
            If sender Is barChangeButtonStateIndeterminate Then
                Me.CheckState = CheckState.Indeterminate
            ElseIf sender Is barChangeButtonStateChecked Then
                Me.CheckState = CheckState.Checked
            Else
                Me.CheckState = CheckState.Unchecked
            End If
        Else
            ChangeCheckState()
        End If
        If Me.ButtonStates = QDeButtonStatesAllowed.One Then
            ' Run
            Me.SelectVariable()
        Else
            OnCheckStateChanged(QDaEventArgs.Empty)
        End If

    End Sub

    Private Sub barEditVariable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles barEditVariable.Click
        EditVariable()
    End Sub

    Private Sub barNewVariable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles barNewVariable.Click
        NewVariable()
    End Sub

    Private Sub barRemoveVariable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles barRemoveVariable.Click
        ' The variable is not removed here; the RemoveVariable handler decides what to do.
        OnRemoveVariable(QDaEventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Configures and runs the SelectVariable command with the current variable preselected, and
    ''' returns True when one is chosen. A chosen variable raises VariableChanged only if its name
    ''' differs from the old one; with no previous variable the old name is "". No selection clears
    ''' Variable and always raises the event.
    ''' </summary>
    Private Function SelectVariable() As Boolean
        Dim lReturn As Boolean = False

        Dim lCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)
        Dim lCmd As QDbCommandSelectVariable = CType(lCommandManager.CommandGet("SelectVariable"), QDbCommandSelectVariable)

        lCmd.IsContextDependent = False
        lCmd.Characteristic = Me.VariableCharacteristic

        ' Compares by reference identity. A characteristic other than MetaText or MetaFormula,
        ' including Nothing, selects FixedValue.
        Select Case True
            Case Me.VariableCharacteristic Is QDmMetaBase.MetaText
                lCmd.VariableType = dramevel.bi.et.selector.api.QDeVariableType.Text
            Case Me.VariableCharacteristic Is QDmMetaBase.MetaFormula
                lCmd.VariableType = dramevel.bi.et.selector.api.QDeVariableType.Formula
            Case Else
                lCmd.VariableType = dramevel.bi.et.selector.api.QDeVariableType.FixedValue
        End Select

        lCmd.SelectedVariable = Me.Variable
        lCmd.ParameterSelection = selector.api.QDeParameterSelection.IOPEN

        If Me.Variable IsNot Nothing Then
            Me.mOldVariableName = Me.Variable.Name.Value
        End If

        lCommandManager.DoExecuteCommand(lCmd)

        If Not lCmd.SelectedVariable Is Nothing Then
            lReturn = True

            Me.Variable = lCmd.SelectedVariable
            If Me.mOldVariableName <> Me.Variable.Name.Value Then
                OnVariableChanged(QDaEventArgs.Empty)
            End If
        Else
            Me.Variable = Nothing
            OnVariableChanged(QDaEventArgs.Empty)
        End If
        mOldVariableName = ""
        Return lReturn
    End Function

    ''' <summary>
    ''' Clones the current command context before creating the variable, so the editor receives the
    ''' context as it was before the NewVariable command ran. It returns False without doing
    ''' anything when there is no context or no VariableCharacteristic.
    ''' </summary>
    Private Function NewVariable() As Boolean
        Dim lReturn As Boolean = False
        Dim lVariable As QDbVariable = Nothing

        Dim lCommandManager As QDbCommandManager = Nothing
        Dim lCmdNewVariable As QDbCommandNewVariable = Nothing

        lCommandManager = QDgGlobal.CommandManager(Me)
        lCmdNewVariable = CType(lCommandManager.CommandGet("NewVariable"), QDbCommandNewVariable)

        Dim lOldCommandContext As QDbCommandContext
        If Not lCommandManager.CurrentCommandContext Is Nothing Then
            lOldCommandContext = CType(lCommandManager.CurrentCommandContext.Clone, QDbCommandContext)
        End If
        If lOldCommandContext Is Nothing Then
            Exit Function
        End If
        If VariableCharacteristic Is Nothing Then
            Exit Function
        End If
        lCmdNewVariable.VariableCharacteristic = VariableCharacteristic
        lCmdNewVariable.IsContextDependent = False
        lCommandManager.DoExecuteCommand(lCmdNewVariable)
        lVariable = lCmdNewVariable.VariableCreated

        If Not lVariable Is Nothing Then
            ' The new variable is bound only if the editor completes. A refused or cancelled edit
            ' deletes it again, so no half-made variable stays behind.
            lReturn = _EditVariable(lVariable, lOldCommandContext)

            If lReturn = False Then
                lVariable.Delete(New QDbDeleteInfo(QDeMode.FlatWithRoot, QDeAreaType.Nil))
            Else
                Me.Variable = lVariable
                OnVariableChanged(QDaEventArgs.Empty)
            End If
        End If
        Return lReturn
    End Function

    ''' <summary>
    ''' Reads Variable.Name without a null check, so Variable must be set. SetCheckState disables
    ''' the Edit item in the unchecked and checked states whenever Variable is Nothing.
    ''' </summary>
    Private Function EditVariable() As Boolean
        Dim lReturn As Boolean
        Dim lVariable As QDbVariable

        lVariable = Me.Variable

        mOldVariableName = lVariable.Name.Value
        lReturn = _EditVariable(lVariable)

        ' Reassigning the same object re-runs SetCheckState, whether the edit was cancelled or
        ' not.
        Me.Variable = lVariable

        If mOldVariableName <> lVariable.Name.Value Then
            OnVariableChanged(QDaEventArgs.Empty)
        End If
        mOldVariableName = ""
        Return lReturn
    End Function

    ''' <summary>
    ''' Returns False if the variable is Nothing or edit access is refused. Otherwise it uses the
    ''' supplied context or clones the current one, shows the variable in the EditElement command,
    ''' and returns True unless the editor was cancelled.
    ''' </summary>
    Private Function _EditVariable(ByVal iVariable As QDbVariable, Optional ByVal iOldCommandContext As QDbCommandContext = Nothing) As Boolean
        Dim lReturn As Boolean

        Dim lCommandManager As QDbCommandManager = Nothing
        Dim lCommandEditElement As QDbCommandEditElement = Nothing

        If iVariable Is Nothing Then
            Exit Function
        End If
        If iVariable.RequestAccessLevel(QDeAccess.Edit) = False Then
            Exit Function
        End If

        lCommandManager = QDgGlobal.CommandManager(Me)
        lCommandEditElement = CType(lCommandManager.CommandGet("EditElement"), QDbCommandEditElement)

        If iOldCommandContext Is Nothing Then
            iOldCommandContext = CType(lCommandManager.CurrentCommandContext.Clone, QDbCommandContext)
        End If

        lCommandEditElement.ProvideCommandContext = iOldCommandContext
        lCommandEditElement.CurrentCommandContext.View = iVariable.ToDisplay(QDeAreaType.Nil)
        lCommandEditElement.IsContextDependent = False
        lCommandManager.DoExecuteCommand(lCommandEditElement)

        lReturn = lCommandEditElement.Canceled = False

        Return lReturn
    End Function

#End Region
End Class
