' Declares setup hooks for designer controls: image lists, texts, a Syncfusion popup context menu
' and commands, plus technical-name presentation and the Windows Forms cursor.
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools.XPMenus


''' <exclude />
''' <remarks>
''' Interface for control objects
''' </remarks>
Friend Interface IQDControl

    '' Syncfusion adaptions
    Sub InitImageLists()

    Sub InitTexts()

    Sub InitContextMenu(ByVal iPopupMenuManager As PopupMenusManager, ByVal iPopupMenu As PopupMenu)

    Sub InitCommands()

    Property TechnicalNamePresentation() As QDeTechnicalNamePresentation

    Property Cursor() As Cursor

End Interface
