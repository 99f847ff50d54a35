''' <summary>
''' Toolbar control whose drop-down menu offers four display modes. After any mode change exactly
''' one menu item is checked.
''' </summary>
Public Class BExTechTextDisplay
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Raised on every mode change, whether set through SetDefaultMode or by a click, and also when
    ''' the chosen mode is already checked.
    ''' </summary>
    Friend Event DisplayModeChanged(ByVal iMode As DisplayMode)


    ''' <summary>
    ''' Text is the description and Key the technical name. The combined values give the order in
    ''' which both are shown.
    ''' </summary>
    Friend Enum DisplayMode
        Text
        Key
        TextKey
        KeyText
    End Enum


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Function:       Initialize
    ''' Description:    Standard constructor - initializes the form components.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        ' InitializeComponent must run before InitDisplayMenu, because the menu is attached to
        ' tblTechButton, which is only created there.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        InitDisplayMenu()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Function:       ChangeDisplayMode
    ''' Description:    Changes the Icon in the Toolbar as well as the checkbox
    '''                 on the menu.
    ''' </summary>
    ''' <param name="iNewMode">The new Display Mode</param>
    ''' -----------------------------------------------------------------------------
    Private Sub ChangeDisplayMode(ByVal iNewMode As DisplayMode)
        'Clear all marks
        tbiDescription.Checked = False
        ' All four items are cleared before one is set, so the menu acts like a radio group.
        tbiDescTechName.Checked = False
        tbiTechNameDesc.Checked = False
        tbiTechnicalName.Checked = False
        'Set mark for new mode
        GetDisplayModeButton(iNewMode).Checked = True

        RaiseEvent DisplayModeChanged(iNewMode)
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Function:       GetDisplayModeButton
    ''' Description:    Returns the menu button for the given display mode.
    ''' </summary>
    ''' <param name="iMode">The Mode to return the button for</param>
    ''' <returns>The specific menyButton for the DisplayMode</returns>
    ''' -----------------------------------------------------------------------------
    Private Function GetDisplayModeButton(ByVal iMode As DisplayMode) As MenuItem

        ' Each enum member maps to one menu item. A value outside the four members is reported
        ' through BExXMessage and yields Nothing.
        Select Case iMode
            Case DisplayMode.Key
                Return tbiTechnicalName
            Case DisplayMode.KeyText
                Return tbiTechNameDesc
            Case DisplayMode.Text
                Return tbiDescription
            Case DisplayMode.TextKey
                Return tbiDescTechName
            Case Else
                BExXMessage.RaiseXMessage(New Exception( _
                        "BExTechTextDisplay.GetDisplayModeButton: " & iMode.ToString))
                Return Nothing
        End Select
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Function:       InitDisplayMenu
    ''' Description:    Initializes the Controlbuttons and the Context-Menu
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub InitDisplayMenu()
        'Set text of buttons
        tbiDescription.Text() = BExVariableTexts.Text
        tbiTechnicalName.Text() = BExVariableTexts.Key
        tbiDescTechName.Text() = BExVariableTexts.TextAndKey
        tbiTechNameDesc.Text() = BExVariableTexts.KeyAndText

        'Generate Menu Objects
        ctxDisplayMenu = New ContextMenu(New MenuItem() {tbiDescription, tbiTechnicalName, tbiDescTechName, tbiTechNameDesc})
        'Attatch Menu to ContextMenuButtonButton
        tblTechButton.DropDownMenu = ctxDisplayMenu
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Function:       SetDefaultMode
    ''' Description:    Sets the display mode when user changes settings
    ''' </summary>
    ''' <param name="iMode">The Mode to set to</param>
    ''' -----------------------------------------------------------------------------
    Friend Sub SetDefaultMode(ByVal iMode As DisplayMode)
        ' Entry point for callers outside the control. It goes through the same path as a click,
        ' so listeners get DisplayModeChanged here too.
        ChangeDisplayMode(iMode)
    End Sub


    Private Sub tbiDescription_Click(ByVal iSender As Object, _
                                     ByVal iEventArgs As System.EventArgs) Handles tbiDescription.Click
        ChangeDisplayMode(DisplayMode.Text)
    End Sub


    Private Sub tbiDescTechName_Click(ByVal iSender As Object, _
                                      ByVal iEventArgs As System.EventArgs) Handles tbiDescTechName.Click
        ChangeDisplayMode(DisplayMode.TextKey)
    End Sub

    Private Sub tbiTechnicalName_Click(ByVal iSender As Object, _
                                       ByVal iEventArgs As System.EventArgs) Handles tbiTechnicalName.Click
        ChangeDisplayMode(DisplayMode.Key)
    End Sub


    Private Sub tbiTechNameDesc_Click(ByVal iSender As Object, _
                                      ByVal iEventArgs As System.EventArgs) Handles tbiTechNameDesc.Click
        ChangeDisplayMode(DisplayMode.KeyText)
    End Sub


    Private Sub tlbTechName_ButtonClick(ByVal iSender As Object, _
                                        ByVal iEventArgs As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbTechName.ButtonClick
        ' Clicking the button face rather than its arrow always selects Text, whatever mode was
        ' checked before.
        ChangeDisplayMode(DisplayMode.Text)
    End Sub

End Class
