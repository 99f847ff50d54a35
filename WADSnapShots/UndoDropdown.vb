' Shows an undo/redo history as a dropdown list plus undo and redo buttons and two optional
' toolbar menu items, all driven by a UDChain. The chain comes from the controller's ChainSwitched
' event or from CurrentChain, and each ChainChanged event from it rebuilds the display through
' SetData. SetData lists the steps newest first, colours each one by where it sits relative to the
' chain's NextPosition, and enables or disables the buttons and menus. Choosing a list entry, a
' button or a menu item calls back into the chain. mUpdating keeps the code's own selection
' changes from being sent back to the chain.
Imports dramevel.bi.et.common
Imports dramevel.bi.et.wad.ui

Public Class UndoDropdown
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents lets ChainSwitched below follow whichever controller is assigned.
    ''' </summary>
    Protected WithEvents oController As UDController
    Public Property Controller() As UDController
        Get
            Return Me.oController
        End Get
        Set(ByVal Value As UDController)
            Me.oController = Value
        End Set
    End Property
    Private Sub ChainSwitched(ByVal obj As Object, ByVal isa As UDChain) Handles oController.ChainSwitched
        Me.CurrentChain = isa
    End Sub

    Protected oChainNextPosition As Integer
    Friend WithEvents oChain As UDChain
    ''' <summary>
    ''' Because oChain is WithEvents, assigning a new chain moves the ChainChanged handler to it.
    ''' </summary>
    Friend Property CurrentChain() As UDChain
        Get
            Return Me.oChain
        End Get
        Set(ByVal Value As UDChain)
            ' Skips rebuilding the list when the same chain is assigned again.
            If Value Is Me.oChain Then Return
            Me.oChain = Value
            Me.SetData(Me.oChain)
        End Set
    End Property

    Private mUpdating As Boolean = False
    Public Sub OnChainChanged(ByVal iSender As Object) Handles oChain.ChainChanged
        Me.SetData(CType(iSender, UDChain))
    End Sub
    ''' <summary>
    ''' Rebuilds the whole display from the chain. A Nothing chain leaves the list empty and the
    ''' buttons unchanged.
    ''' </summary>
    Friend Sub SetData(ByVal iChain As UDChain)
        Me.cmbAll.Clear()
        If iChain Is Nothing Then Return
        Me.oChainNextPosition = iChain.NextPosition
        Dim lColor As System.Drawing.Color
        Dim lPosition As Integer = -1
        ' lPosition is the zero-based step index. The step at NextPosition - 1 is green, earlier
        ' steps are grey and later steps are beige. With NextPosition 3, step 2 is green, steps 0
        ' and 1 are grey, and the rest are beige.
        For Each isi As Object In iChain
            lPosition = lPosition + 1
            Dim lStep As UDStepInformation = CType(isi, UDStepInformation)
            If lPosition = iChain.NextPosition - 1 Then
                lColor = System.Drawing.Color.YellowGreen
            ElseIf lPosition < iChain.NextPosition Then
                lColor = System.Drawing.Color.Gainsboro
            Else
                lColor = System.Drawing.Color.Beige
            End If
            Dim lText As String
            lText = BExTextServices.ReplaceSAPParameters(lStep.OperationText, lStep.Parameters)
            ' Inserting at index 0 reverses the order, so the newest step ends up at the top of
            ' the list.
            Me.cmbAll.Add(0, New Controls.BExComboItem(lStep.UserPosition.ToString, UndoDropdownPanel.MakeUserString(lStep, lText), lColor), lStep.UserPosition.ToString)

            mStepSplitter.Add(lStep.UserPosition, UndoDropdownPanel.MakeUserString(lStep, lText))
        Next
        mStepSplitter.NextPosition = iChain.NextPosition
        ' Setting SelectedIndex fires SelectedIndexChanged, and the flag stops that handler from
        ' calling GotoPosition.
        Me.mUpdating = True
        If oChainNextPosition > 0 Then
            ' Because the list is reversed, step NextPosition - 1 sits at index Count -
            ' NextPosition. With 5 steps and NextPosition 3, that is index 2, the green entry.
            Me.cmbAll.SelectedIndex = Me.cmbAll.Count - oChainNextPosition
        End If
        Me.mUpdating = False

        ' Redo needs steps beyond NextPosition. Undo needs NextPosition of at least 2, so
        ' NextPosition 1 disables it.
        Me.btnRedo.Enabled = Me.oChain.NextPosition < Me.oChain.Count
        Me.btnUndo.Enabled = Me.oChain.NextPosition > 1

        If Not Me.opmnuREDO Is Nothing Then Me.opmnuREDO.Enabled = Me.btnRedo.Enabled
        If Not Me.opmnuUNDO Is Nothing Then Me.opmnuUNDO.Enabled = Me.btnUndo.Enabled

        Me.mStepSplitter.SetRedo(Me.opmnuREDO, Nothing)
        Me.mStepSplitter.SetUndo(Me.opmnuUNDO, Nothing)

    End Sub

#Region " Menu Links (for MenuAdapter) "
    ''' <summary>
    ''' These properties only store the plain menu items. Nothing shown here reads them.
    ''' </summary>
    Public Property mnuRedo() As Forms.MenuItem
        Get
            Return omnuREDO
        End Get
        Set(ByVal Value As Forms.MenuItem)
            omnuREDO = Value
        End Set
    End Property
    Public Property mnuUndo() As Forms.MenuItem
        Get
            Return omnuUNDO
        End Get
        Set(ByVal Value As Forms.MenuItem)
            omnuUNDO = Value
        End Set
    End Property

    Protected omnuREDO As Forms.MenuItem
    Protected omnuUNDO As Forms.MenuItem

    Protected WithEvents opmnuREDO As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
    Public Property pmnuRedo() As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Get
            Return opmnuREDO
        End Get
        Set(ByVal Value As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem)
            opmnuREDO = Value
            ' Assigning Nothing detaches the menu without touching the image settings.
            If opmnuREDO IsNot Nothing Then
                opmnuREDO.ImageList = BExSharedImageList.SmallImageList
                opmnuREDO.ImageIndex = BExSharedImageList.BExImage.TLB_STD_REDO
            End If
        End Set
    End Property


    Protected WithEvents opmnuUNDO As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
    Public Property pmnuUndo() As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Get
            Return opmnuUNDO
        End Get
        Set(ByVal Value As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem)
            opmnuUNDO = Value
            If opmnuUNDO IsNot Nothing Then
                opmnuUNDO.ImageList = BExSharedImageList.SmallImageList
                opmnuUNDO.ImageIndex = BExSharedImageList.BExImage.TLB_STD_UNDO
            End If
        End Set
    End Property

#End Region


    Private Sub btnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        If Me.oChain Is Nothing Then Return
        Me.oChain.Undo(False)
    End Sub

    Private Sub btnRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRedo.Click
        If Me.oChain Is Nothing Then Return
        Me.oChain.Redo(False)
    End Sub

    Private mStepSplitter As UDStepSplitter
    Private Sub cmbAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAll.SelectedIndexChanged
        If Me.mUpdating Then Return
        ' Converts the list index back to a step index. With 5 entries, index 2 becomes position 5
        ' - 2 - 1 = 2.
        oChain.GotoPosition(Me.cmbAll.Count - Me.cmbAll.SelectedIndex - 1)
    End Sub

    Private Sub UndoDropdown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnRedo.Image = BExSharedImageList.SmallImageList.Images(BExSharedImageList.BExImage.TLB_STD_REDO)
        btnUndo.Image = BExSharedImageList.SmallImageList.Images(BExSharedImageList.BExImage.TLB_STD_UNDO)
        ' The step splitter is created here, so SetData can only use it after Load has run.
        mStepSplitter = New UDStepSplitter
    End Sub

    ''' <summary>
    ''' The menu handlers work the same way as the buttons and do nothing while no chain is set.
    ''' </summary>
    Private Sub opmnuREDO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opmnuREDO.Click
        If Me.oChain Is Nothing Then Return
        Me.oChain.Redo(False)
    End Sub
    Private Sub opmnuUNDO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opmnuUNDO.Click
        If Me.oChain Is Nothing Then Return
        Me.oChain.Undo(False)
    End Sub

End Class
