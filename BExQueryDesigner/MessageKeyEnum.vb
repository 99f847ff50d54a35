''' <summary>Numbers of the query designer's own messages (QDbMessage texts "052", ...).</summary>
Friend Enum MessageKeyEnum
    QD0052 = 52
    QD0053 = 53
    QD0980 = 980
End Enum
