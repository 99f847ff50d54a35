''' <exclude />
Friend Enum QDeFormulaComplexity

    '' complexity not initialized
    Nil = 0

    '' formula anchor or assignment formula without operands and operators 
    Assignment = 1

    '' formula with one or more operands but no operators 
    BasicOperands = 2

    '' formula with at least one operator 
    Complex = 3

End Enum
