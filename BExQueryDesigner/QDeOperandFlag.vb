''' <exclude />
Friend Enum QDeOperandFlag

    '' nicht gesetzt
    Nil = 0

    '' basic keyfigure item 
    BaseKeyfigure = 1

    '' formula item 
    Formula = 2

    '' helpline or empty item
    HelpLine = 3

    '' constant item 
    '! could be numeric or characeristic
    Constant = 4

    '' variable item
    '! could be keyfigure or characeristic
    Variable = 5

    '' per or unit item
    '! could be keyfigure or characeristic
    InfoObject = 6

    '' operator item
    [Operator] = 7

    '' token item
    Token = 8

End Enum
