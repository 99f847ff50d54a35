''' <exclude/>
''' <summary>
''' Variations of the text for an object
''' </summary>
Friend Enum QDeDescriptionType

    ''' <summary>Default text type</summary>
    [Default]

    ''' <summary>Name of the object (short, serving as the Key for collections)</summary>
    ObjectName

    ''' <summary>Type designator and Name of the object for taskbar</summary>
    TaskBarDescription

    ''' <summary>Type designator, Name and Text of the object for taskbar</summary>
    TaskBarDetails

    ''' <summary>Name and Text of the object for taskbar</summary>
    TaskBarNameAndText

    ''' <summary>Text of the object</summary>
    Text

    ''' <summary>Query Designer Text of the object</summary>
    ViewText

    ''' <summary>Text of the object for undo-redo list</summary>
    UndoRedoList

    ''' <summary>Text of the object for status bar, using language-specific punctuation</summary>
    StatusBar

    ''' <summary>Text of the object for menu bar</summary>
    MenuBar

    ''' <summary>Tooltip text for user since NetWeaver 04 (combination of Text and Description)</summary>
    Tooltip

    ''' <summary>Text of the object for assistant since NetWeaver 04, depending on the page and the fullness of the text</summary>
    Assistant

    ''' <summary>Text of the object to be used in property selector since NetWeaver 7.1</summary>
    PropertySelector

    ''' <summary>Object name with appended " - Editor" since NetWeaver 7.0 EhP1</summary>
    EditorTitle

    ''' <summary>Field description for editor since NetWeaver 7.0 EhP2</summary>
    EditorDisplayTitle

    ''' <summary>(Action) button text on editor since NetWeaver 7.0 SPS08</summary>
    ButtonText

    ''' <summary>Text of the object for information in properties page since NetWeaver 7.1, for tables: last changed</summary>
    LastChanged

    ''' <summary>Save command text with addition such as "... to InfoSet.." since NetWeaver 7.1</summary>
    SaveCommandText

    ''' <summary>Save As command text with addition such as "... as InfoSet.." since NetWeaver 7.1</summary>
    SaveAsCommandText

End Enum
