''' <exclude />
''' <remarks>
''' Basic interface every displayable element has to support.
''' </remarks>
Friend Interface IQDDisplayableBase

    ''' <summary>
    ''' The returned QDeToDisplayResult decides the outcome; Suppress shows nothing, Dispose has
    ''' the view deleted, Display shows the object.
    ''' </summary>
    Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

    '   iCommand QDbCommandEdit, QDbCommandEditExtendSelection QDbCommandEditCondition, 
    '            QDbCommandEditException, QDbClipboardPaste, QDbClipboardDelete
    '            QDbClipboardCut
    Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

    '   called from CreateMenu()
    Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

End Interface
