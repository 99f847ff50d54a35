''' <exclude />
Friend Enum QDeDisplayResult

    '' diese Entscheidung wird an der View getroffen, von der aus die Anzeige erfolgen soll
    Nil = 0

    '' Display / Never Display 
    Always = 1

    '' display only, if more than one entry 
    IfMoreThanOneEntry = 2
    ''' <summary>
    ''' These are plain values, not flags, so each result excludes the others.
    ''' </summary>
    Never = 3

End Enum
