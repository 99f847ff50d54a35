' Shows the undo history of one UDChain as a colour-coded combo list, with undo and redo buttons
' and optional menu items and toolbar buttons that are kept in step with it. When the controller
' switches chains, CurrentChain is replaced and the list is rebuilt; a ChainChanged event from the
' chain also rebuilds it. Buttons, the public UNDO_CLICK and REDO_CLICK methods, and choosing a
' combo entry all act on the chain through Undo, Redo or GotoPosition. The mUpdating flag keeps
' the rebuild's own selection change from being sent back to the chain.
Option Strict Off
Option Explicit On

Public Class UndoDropdownDark
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this is declared WithEvents, assigning a new controller moves the ChainSwitched
    ''' handler to that instance.
    ''' </summary>
    Protected WithEvents oController As UDController

    Public Property Controller() As UDController
        Get
            Return oController
        End Get
        Set(ByVal value As UDController)
            oController = value
        End Set
    End Property

    Private Sub ChainSwitched(ByVal obj As Object, ByVal isa As UDChain) Handles oController.ChainSwitched
        CurrentChain = isa
    End Sub

    '------------------------------------------------------------
    'compound property handles current undo stack-----------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------
    Protected oChainNextPosition As Integer

    ''' <summary>
    ''' Compound property - connects to current chain in UDController instance
    ''' Responsible for update of content and fields.
    ''' Therefore it shouldnt be called during assignment but rather on occasions 
    ''' of user interface state changes, indicating a switch from IMR to another IMR
    ''' </summary>
    Friend WithEvents oChain As UDChain
    Friend Property CurrentChain() As UDChain
        Get
            Return oChain
        End Get
        Set(ByVal iChain As UDChain)
            ' Assigning the chain that is already current does nothing, so no rebuild happens.
            ' Assigning Nothing clears the list.
            If iChain IsNot oChain Then
                oChain = iChain
                SetData(oChain)
            End If
        End Set
    End Property

    Sub OnChainChanged(ByVal iSender As Object) Handles oChain.ChainChanged
        SetData(CType(iSender, UDChain))
    End Sub

    Friend Sub SetData(ByVal iChain As UDChain)
        mUpdating = True
        cmbAll.Clear()
        Dim o As Object
        Dim oStepInformation As UDStepInformation
        ' With no chain, the list is emptied and the method returns before the button, menu and
        ' toolbar states are recomputed.
        If iChain Is Nothing Then
            mUpdating = False
            Return
        End If
        oChainNextPosition = iChain.NextPosition
        Dim iTopIndex As Integer = -1
        Dim lColor As System.Drawing.Color
        Dim myDesc As String
        For Each o In iChain
            iTopIndex += 1
            oStepInformation = CType(o, UDStepInformation)
            ' Example with NextPosition 3 and five steps: step 2 is YellowGreen, steps 0 and 1 are
            ' Gainsboro, and steps 3 and 4 are Beige.
            If iTopIndex = iChain.NextPosition - 1 Then
                lColor = Color.YellowGreen
            ElseIf iTopIndex < iChain.NextPosition Then
                lColor = Color.Gainsboro
            Else
                lColor = Color.Beige
            End If
            myDesc = dramevel.bi.et.common.BExTextServices.ReplaceSAPParameters(oStepInformation.OperationText, oStepInformation.Parameters)
            cmbAll.Add(0, New dramevel.bi.et.common.BExControls2.BExComboItem(oStepInformation.UserPosition.ToString, UndoDropdownPanel.MakeUserString(oStepInformation, myDesc), lColor), oStepInformation.UserPosition.ToString)
        Next

        mUpdating = True 'changes in combobox led to further changes by event handler (triggers recursion) 
        ' With five steps and NextPosition 3, this selects combo index 2. Under the reversed
        ' order, index 2 maps back to chain step 5 − 1 − 2 = 2, the YellowGreen entry. A
        ' NextPosition of 0 leaves the selection unset.
        If oChainNextPosition > 0 Then cmbAll.SelectedIndex = (cmbAll.Count - oChainNextPosition)
        mUpdating = False

        ' Redo is enabled only while steps remain beyond NextPosition. Undo needs NextPosition
        ' above 1.
        btnRedo.Enabled = oChain.NextPosition < oChain.Count
        btnUndo.Enabled = oChain.NextPosition > 1
        If Not omnuREDO Is Nothing Then omnuREDO.Enabled = btnRedo.Enabled ' meine redo menü
        If Not omnuUNDO Is Nothing Then omnuUNDO.Enabled = btnUndo.Enabled ' mein undo menü
        If Not otbbREDO Is Nothing Then otbbREDO.Enabled = btnRedo.Enabled
        If Not otbbUNDO Is Nothing Then otbbUNDO.Enabled = btnUndo.Enabled
    End Sub

    Protected omnuREDO As System.Windows.Forms.MenuItem
    Protected omnuUNDO As System.Windows.Forms.MenuItem

    Protected otbbREDO As System.Windows.Forms.ToolBarButton
    Protected otbbUNDO As System.Windows.Forms.ToolBarButton

    Public Property mnuRedo() As System.Windows.Forms.MenuItem
        Get
            Return omnuREDO
        End Get
        Set(ByVal value As System.Windows.Forms.MenuItem)
            omnuREDO = value
        End Set
    End Property

    Public Property mnuUNDO() As System.Windows.Forms.MenuItem
        Get
            Return omnuUNDO
        End Get
        Set(ByVal value As System.Windows.Forms.MenuItem)
            omnuUNDO = value
        End Set
    End Property

    Public Property tbbRedo() As System.Windows.Forms.ToolBarButton
        Get
            Return otbbREDO
        End Get
        Set(ByVal value As System.Windows.Forms.ToolBarButton)
            otbbREDO = value
        End Set
    End Property

    Public Property tbbUNDO() As System.Windows.Forms.ToolBarButton
        Get
            Return otbbUNDO
        End Get
        Set(ByVal value As System.Windows.Forms.ToolBarButton)
            otbbUNDO = value
        End Set
    End Property


    ''' <summary>
    ''' Public entry points for callers outside the form. They pass Nothing as the sender and event
    ''' arguments.
    ''' </summary>
    Public Sub UNDO_CLICK()
        btnUndo_Click(Nothing, Nothing)
    End Sub

    Public Sub REDO_CLICK()
        btnRedo_Click(Nothing, Nothing)
    End Sub

    Private Sub btnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        ' Without a current chain, clicking does nothing.
        If oChain Is Nothing Then Return
        Call oChain.Undo(False)
    End Sub

    Private Sub btnRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRedo.Click
        If oChain Is Nothing Then Return
        Call oChain.Redo(False)
    End Sub

    ''' <summary>
    ''' True while SetData fills or selects in the combo, so that cmbAll_SelectedIndexChanged
    ''' ignores those changes.
    ''' </summary>
    Private mUpdating As Boolean = False

    Private Sub cmbAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAll.SelectedIndexChanged
        If mUpdating Then Return
        ' This reverses the index mapping used in SetData. With five entries, selecting index 0
        ' calls GotoPosition(4), the last chain step.
        oChain.GotoPosition(cmbAll.Count - cmbAll.SelectedIndex - 1)
    End Sub

    Private Sub UndoDropdown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The button images are taken from the shared image list when the form loads, not at
        ' design time.
        btnRedo.Image = dramevel.bi.et.common.BExSharedImageList.SmallImageList.Images(dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_STD_REDO) 'BExPNG.redo
        btnUndo.Image = dramevel.bi.et.common.BExSharedImageList.SmallImageList.Images(dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_STD_UNDO) 'BExPNG.undo
    End Sub

End Class
