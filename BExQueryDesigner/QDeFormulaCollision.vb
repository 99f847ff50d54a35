''' <exclude />
''' <remarks>
''' What to do, if formula and local condition/filter/variables exist at the same time
''' </remarks>
Friend Enum QDeFormulaCollision

    '' errorhandling property does not exist
    Nil = 0

    '' use own formula, ignore local condition 
    UseOwnFormula = 1

    '' use local condition, ignore own formula 
    UseConcurrentFomula = 2

    '' use AS server default for formula collsion 
    UseOlapDefault = 3

End Enum
