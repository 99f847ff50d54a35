''' <exclude />
''' <remarks>
''' <para>
''' Select Option IncludeExclude Property
''' </para>
''' </remarks>
Friend Enum QDeSign

    ''' <summary>
    ''' Implicit values: Include 1, Exclude 2; Nil (0) means unset.
    ''' </summary>
    Nil = 0

    '' Set these values
    Include

    '' don't set these values
    Exclude

End Enum
