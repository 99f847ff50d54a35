''' <exclude />
''' <remarks>
''' Entry types of debug and test protocols
''' </remarks>
Public Enum QDeProtocolEntryType

    ''' <summary>
    ''' Public, unlike the other enums in this namespace, so it is visible outside the assembly.
    ''' </summary>
    TestAssembly = 0
    TestClass = 1
    TestMethod = 2
    TestArea = 3
    TestSummary = 4
    Success = 5
    Info = 6
    Warning = 7
    Failed = 8

End Enum
