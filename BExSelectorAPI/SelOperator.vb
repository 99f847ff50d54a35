''' <summary>
''' Pairs an operator type with an English display label. Through a shared function, it also maps
''' operator types to the two-letter codes of a selection option. The label is chosen only in the
''' constructor, so changing OperatorType later does not update DisplayText.
''' </summary>
Public Class SelOperator
    Private pDisplayText As String
    Private pOpType As SELTOperatorType

    Public Sub New(ByVal iOpType As SELTOperatorType)
        OperatorType = iOpType
        Select Case iOpType
            Case SELTOperatorType.Between
                DisplayText = "Between"
            Case SELTOperatorType.ContainsPattern
                DisplayText = "Contains Pattern"
            Case SELTOperatorType.Equal
                DisplayText = "Equal To"
            Case SELTOperatorType.GreaterEqual
                DisplayText = "Greater Than or Equal To"
            Case SELTOperatorType.GreaterThan
                DisplayText = "Greater Than"
            Case SELTOperatorType.LessEqual
                DisplayText = "Less Than or Equal To"
            Case SELTOperatorType.LessThan
                DisplayText = "Less Than"
            ' An unlisted type is labelled "Equal To", but OperatorType still keeps the value that
            ' was passed in.
            Case Else
                DisplayText = "Equal To"
        End Select
    End Sub
    Public Property DisplayText() As String
        Get
            Return pDisplayText
        End Get
        Set(ByVal Value As String)
            pDisplayText = Value
        End Set
    End Property
    Public Property OperatorType() As SELTOperatorType
        Get
            Return pOpType
        End Get
        Set(ByVal Value As SELTOperatorType)
            pOpType = Value
        End Set
    End Property
    ''' <summary>
    ''' Works from the type alone, without an instance. For any type outside the seven listed, it
    ''' returns Nothing because the function ends without a Return.
    ''' </summary>
    Public Shared Function GetSelOptOperatorType(ByVal iOpType As SELTOperatorType) As String
        If iOpType = SELTOperatorType.Between Then
            Return "BT"
        ElseIf iOpType = SELTOperatorType.ContainsPattern Then
            Return "CP"
        ElseIf iOpType = SELTOperatorType.Equal Then
            Return "EQ"
        ElseIf iOpType = SELTOperatorType.GreaterEqual Then
            Return "GE"
        ElseIf iOpType = SELTOperatorType.GreaterThan Then
            Return "GT"
        ElseIf iOpType = SELTOperatorType.LessEqual Then
            Return "LE"
        ElseIf iOpType = SELTOperatorType.LessThan Then
            Return "LT"
        End If
    End Function
End Class
