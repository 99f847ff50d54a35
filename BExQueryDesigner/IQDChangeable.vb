Option Strict On

''' <summary>
''' Interface for Changeable Objects that can make changes and undo/redo them
''' </summary>
''' <exclude />
Friend Interface IQDChangeable

    Sub PrepareUndo(ByVal iView As IQDView)
    ''' <summary>
    ''' cRedoBuffer is ByRef so Undo can hand back the redo buffer it builds.
    ''' </summary>
    Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean
    Function Redo(ByVal cRedoBuffer As QDbUndoRedoBuffer) As Boolean
    Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    ''' <summary>
    ''' The undo buffer comes back through ByRef eUndoBuffer; PasteAllowed reports which
    ''' relative positions accept the paste.
    ''' </summary>
    Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

End Interface
