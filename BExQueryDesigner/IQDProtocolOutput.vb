''' <exclude/>
''' <summary>
''' Provides Debug and Test output 
''' </summary>
Friend Interface IQDProtocolOutput

    '''<summary> Write a line </summary>
    Sub WriteLine(ByVal iMessage As String)

    '''<summary> Write the Message with Format specifier</summary>
    Sub WriteLine(ByVal iFormat As String, ByVal ParamArray iArguments() As Object)

    '''<summary> Write the Message with Resource- Resultnumber </summary>
    Sub WriteLine(ByVal iEntryType As QDeProtocolEntryType, ByVal ParamArray iArguments As Object())
    ''' <summary>
    ''' The entry type tags the line, while iFormat and iArguments give its text.
    ''' </summary>
    Sub WriteLine(ByVal iEntryType As QDeProtocolEntryType, ByVal iFormat As String, ByVal ParamArray iArguments As Object())

    '''<summary> Indent protocol entries </summary>
    Sub Indent()
    ''' <summary>
    ''' Each Unindent undoes one Indent; IndentLevel reports the current depth, so keep calls
    ''' paired.
    ''' </summary>
    Sub Unindent()
    ReadOnly Property IndentLevel As Integer

    Property IsHierarchy As Boolean
    Property IsDetail As Boolean

End Interface
