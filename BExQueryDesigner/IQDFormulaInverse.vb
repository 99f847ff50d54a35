''' <exclude/>
''' <summary>
''' Formula element that is inverse and can be regrouped
''' </summary>
Friend Interface IQDFormulaInverse

    ReadOnly Property IsInverse As Boolean
    Function Group() As QDcElement
    Sub GroupAdd(ByVal iFormulaInverse As IQDFormulaInverse)
    ''' <summary>
    ''' Default property, so obj(x) reads or sets the index of x within this group.
    ''' </summary>
    Default Property GroupIndexOf(ByVal iFormulaInverse As IQDFormulaInverse) As Integer
    Property GroupParent() As IQDFormulaInverse
    Property InversionReference As QDbElement

    ''' <summary>
    ''' Returns the interface type; the new inverse can itself be grouped.
    ''' </summary>
    Function CreateInverse() As IQDFormulaInverse
    Function IsInvertable() As Boolean
    Function GetInvertableTokens() As QDcElement
    Function AutoInversionPossible() As Boolean
End Interface
