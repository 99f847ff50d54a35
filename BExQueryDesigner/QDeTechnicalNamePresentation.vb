''' <exclude />
Friend Enum QDeTechnicalNamePresentation

    ''' <summary>
    ''' Nil is -1, so a zero default value means Text; Key is 3 and UID is 4.
    ''' </summary>
    Nil = -1

    Text
    KeyText
    TextKey

    '' only uid not 0UID but display uid
    Key

    '' 0UID if key='value' 
    UID

End Enum
