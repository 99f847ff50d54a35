' Gives each kind of object handled by the BEx tools a numeric code. The later members are aliases
' that reuse an earlier member's value: BExWorkbook, eWorkbook and WorkbookBroadcasting all equal
' ExcelWorkbook (15). Because several names share a value, turning a value back into text may give
' any of its names.
Namespace BExObjects

    ''' <summary>
    ''' Members are numbered by position, so inserting or reordering changes their numbers.
    ''' Undefined is 0, the default value.
    ''' </summary>
    Public Enum BExObjectType
        Undefined

        BExAggrLevel
        BExWebItem
        BExWebTemplate
        'New
        BExReportElement
        BExReport

        '/New
        WebTemplate3x
        ''' <summary>
        ''' Counting from Undefined at 0, BExReport is 5, so WebTemplate3x takes 6 and
        ''' BExBWProcessChain ends at 37.
        ''' </summary>
        WebItem3x
        WebLibrary3x
        InfoProvider
        BExPlanningSequence
        BExPlanningFunc
        Query
        QueryView
        QueryView3x
        ExcelWorkbook
        BExFilterView
        BExFilter
        BExVariable
        InfoArea
        InfoCube

        Alert
        Crystal
        PortalRole
        Miniapp
        URL
        PortalCatalog
        BExObjectTypeAtrMD
        BExObjectTypeQueryCondition
        BExObjectTypeTemplateWebI
        BExObjectTypeCompoundQuery
        BExObjectTypeFilterMD
        BExObjectTypeDocument
        BExObjectTypeWorkbookTemplate
        BExObjectTypeXcelsius
        BExObjectTypePageTemplate
        BExBroadcastSetting
        BExBWProcessChain
        ''' <summary>
        ''' Each member from here on names an existing value instead of taking the next number, so
        ''' none of them shifts the numbers above.
        ''' </summary>
        UndefinedType = Undefined
        View = QueryView
        BExObjectTypeQuery = Query
        BExObjectTypeWorkbook = ExcelWorkbook
        BExObjectTypeInfoProvider = InfoProvider
        BExObjectTypeVariable = BExVariable
        BExObjectTypeFilter = BExFilter
        BExQueryView = QueryView
        BExWorkbook = ExcelWorkbook
        BExWebApplication = BExWebTemplate
        PFCGRole = PortalRole
        eQuery = Query
        eQueryView = QueryView
        eWorkbook = ExcelWorkbook
        eWebTemplateBase = BExWebTemplate
        ePlanningSequence = BExPlanningSequence
        ePPFBase = BExPlanningFunc
        InfoSet = InfoProvider
        BICube = Query
        ''' <summary>
        ''' View is itself an alias, so BIWorkBench resolves through it to QueryView (13).
        ''' </summary>
        BIWorkBench = View
        WorkbookBroadcasting = ExcelWorkbook
        Bookmark = QueryView
        Report = BExReport
        RsrQuery = Query

    End Enum

End Namespace
