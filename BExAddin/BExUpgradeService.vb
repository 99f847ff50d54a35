' Rebuilds an old-format analyzer workbook as a BExDeSer_Page from two hidden sheets.
' GetDeserPageFromHiddenSheets turns each filled repository row into a data provider. That
' provider's tables are the rows keyed by that row number. Sheet-level names carrying the row's
' query text become layout items bound to the provider. After that, the method rewrites VBA macro
' references, derives workbook properties, deletes old shapes and renames both hidden sheets.
' pExcelApplication is set on entry and every helper posts its messages through it. The properties
' read fills the three caption fields, and they are copied onto the provider straight after. Most
' helper failures become warnings, leaving a partly filled page.
Option Explicit On

Imports dramevel.bi.et.analyzer.api
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

#Region " Upgrade Service Class"
''' <summary>
''' Every member is Shared, so the fields below hold the state of one upgrade at a time and are
''' overwritten by the next call.
''' </summary>
Public Class BExUpgradeService

    ''' <summary>
    ''' Lookups by this name and by the filter sheet name below fail once the upgrade renames both
    ''' sheets, so a second run on the same workbook raises at the repository sheet lookup.
    ''' </summary>
    Private Const psOldRepositorysheet As String = "SAPBEXqueries"               'Old Repository sheet name in 3.x
    Private Const psOldfiltersheet As String = "SAPBEXfilters"    'Old Filter sheet name in 3.x
    ''' <summary>
    ''' First data row of every table on both hidden sheets. The entry loop starts here, and each
    ''' provider's key is its repository row number, so the first query's tables are the rows whose
    ''' key column reads 4.
    ''' </summary>
    Private Const psRowOffset As Integer = 4
    ''' <summary>
    ''' Each table's key column sits one to the left of its offset: 31 here, 91 for MEM, 111 for ATR
    ''' and so on. Every table scan stops at the first blank cell in its offset column, not in its
    ''' key column.
    ''' </summary>
    Private Const pSDimOffset As Integer = 32        'Column number of the DIM table in 3.x repository
    Private Const psMemOffset As Integer = 92        'Column number of the MEM table in 3.x repository
    Private Const psAtrOffset As Integer = 112       'Column number of the ATR table in 3.x repository
    Private Const psCelOffset As Integer = 132       'Column number of the CEL table in 3.x repository
    Private Const psHryTypesOffset As Integer = 152  'Column number of the HRY table in 3.x repository
    Private Const psVarOffset As Integer = 182       'Column number of the VAR table in 3.x repository
    ''' <summary>
    ''' Besides locating the PRPTY table, this constant is also read as column 232, the VERSIONFLAG
    ''' field, in the FAC scan of the filter sheet.
    ''' </summary>
    Private Const psProperties As Integer = 232      'Column number of the PRPTY table in 3.x repository
    ''' <summary>
    ''' The DRILL, CON and FAC columns are read from the filter sheet, not from the repository
    ''' sheet, though they are filtered on the same repository row key.
    ''' </summary>
    Private Const psDrillOffset As Integer = 102     'Coulmn number of the DRILL table in 3.x repository
    Private Const psConOffset As Integer = 157       'Column number of the REST table in 3.x repository
    Private Const psFacOffset As Integer = 207       'Column number of the FAC table in 3.x repository

    ''' <summary>
    ''' Set only by InitializeExcelApplication at the start of the entry method. Every helper posts
    ''' front-end messages through it, so the helpers depend on the entry method having run first.
    ''' </summary>
    Private Shared pExcelApplication As BExExcelApplication

    ''' <summary>
    ''' Caption values for the provider currently being read. ReadPropertiesFromIndex resets all
    ''' three to empty and fills them from matching PRPTY ids, and the entry loop copies them onto
    ''' the provider straight afterwards. They are not kept per provider.
    ''' </summary>
    Private Shared pDataProviderGenuniid As String
    Private Shared pDataProviderInfocube As String
    Private Shared pDataProviderInfocubeText As String

    ''' <summary>
    ''' The application wrapper is looked up by BExConnect.ActiveWorkbookName rather than by the
    ''' workbook passed to the entry method.
    ''' </summary>
    Private Shared Sub InitializeExcelApplication()
        pExcelApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
    End Sub

    'The upgrade service has been designed to take a 3.x file and update it in O-Space to a good enough level of working
    'May have some manual tweaking to be done after running the service(risk)
    Friend Shared Function GetDeserPageFromHiddenSheets(ByVal iWorkbook As Object) As BExDeSer_Page
        ' Repository row being processed. The same number is also the key every table read filters
        ' on, and it is the suffix of the provider name.
        Dim lCurrentRow As Integer = psRowOffset
        Dim lArrayListProviders As New ArrayList
        Dim lArrayListItems As New ArrayList
        ' This first instance is replaced at the top of each loop pass, so every provider starts
        ' empty.
        Dim lOneDataProvider As New BExDeSer_DataProvider()

        Dim lQueryText As String
        Dim lRepositorysheets As Object 'Collection of Repository Sheets in the workbook
        Dim lFilterSheet As Object 'Filter sheet in the workbook
        Dim retVal As BExDeSer_Page
        ' Filled after the loop by AdaptWorkbookAPIs and handed to GetWorkbookProperties, where it
        ' decides whether the refresh exit property is written.
        Dim lRefreshExitExists As Boolean = False

        ' Must run before anything posts a message, because the filter sheet failure path just
        ' below already uses pExcelApplication.
        InitializeExcelApplication()

        ' This lookup is outside any Try, so a missing repository sheet sends its COM error to the
        ' caller with no front-end message, unlike the filter sheet lookup below.
        lRepositorysheets = iWorkbook.Sheets(psOldRepositorysheet)

        'Get the Filter Sheet for this 3.x Workbook which has all the COND, FAC and DRILL Entries
        Try
            ' A missing filter sheet is reported as an error and the exception is rethrown, so no
            ' page is returned. The DRILL, CON and FAC reads and the condition detection all need
            ' this sheet.
            lFilterSheet = iWorkbook.Sheets(psOldfiltersheet)
        Catch e As COMException
            pExcelApplication.Messages.AddFrontEndMessage("", "Problems while Upgrading the Workbook :  Workbook may not be a valid one", BExMessage.MessageType.Error, "BExUpgradeService : GetDeserPageFromHiddenSheets", "118", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
            Throw e
        End Try

        ' retVal and lDesPage are the same object; its arrays are filled only after the loop has
        ' gathered every provider and item.
        Dim lDesPage As New BExDeSer_Page()
        retVal = lDesPage

        Trace.WriteLine("-----------------------------------------------------------------")
        Trace.WriteLine("Upgrade Service Called : Workbook - " & iWorkbook.Name)
        pExcelApplication.Messages.AddFrontEndMessage("", "3.x Workbook: " & CStr(iWorkbook.name) & " opened for Upgrade", BExMessage.MessageType.Information, "BExUpgradeService : GetDeserPageFromHiddenSheets", "115", "RSR_EXCEL_RUNTIME", False, iWorkbook.Name, "", "", "")
        Trace.WriteLine("-----------------------------------------------------------------")

        ' One query per row: the loop runs while column 3 holds text, so the first blank row ends
        ' the scan even if later rows are filled. Column 6 supplies the query text, which later
        ' serves as the name prefix for this query's items.
        Do While CStr(lRepositorysheets.cells(lCurrentRow, 3).value) <> ""
            ' A fresh provider per row keeps tables from the previous query from carrying over
            ' when a read below fails partway.
            lOneDataProvider = New BExDeSer_DataProvider()
            lQueryText = lRepositorysheets.cells(lCurrentRow, 6).value

            Trace.WriteLine("Upgrade Query - " & lQueryText & " : " & "Begin...")
            Trace.WriteLine("")

            Trace.WriteLine("Read tables from repository sheets")

            ' Properties are read first because ReadPropertiesFromIndex refreshes the three shared
            ' caption fields assigned at the end of this block. The first failing read skips every
            ' later read and those three assignments, but the provider is still named and added
            ' below with whatever was set.
            Try
                'Deserialize the DataProvider Object from the repository sheet
                lOneDataProvider.Request.Properties = ReadPropertiesFromIndex(lRepositorysheets, lCurrentRow)
                lOneDataProvider.Request.Dimensions = ReadDimensionsFromIndex(lRepositorysheets, lCurrentRow)
                lOneDataProvider.Request.Members = ReadMemTableFromIndex(lRepositorysheets, lCurrentRow)
                lOneDataProvider.Request.Attributes = ReadAtrTableFromIndex(lRepositorysheets, lCurrentRow)
                lOneDataProvider.Request.Cells = ReadCelTableFromIndex(lRepositorysheets, lCurrentRow)
                ' These three tables come from the filter sheet but are keyed by the same
                ' repository row number as the tables above.
                lOneDataProvider.Request.Drill = ReadDrillTableFromIndex(lFilterSheet, lCurrentRow)
                lOneDataProvider.Request.Conditions = ReadConTableFromIndex(lFilterSheet, lCurrentRow)
                lOneDataProvider.Request.Factors = ReadFacTableFromIndex(lFilterSheet, lCurrentRow)
                lOneDataProvider.GenUniID = pDataProviderGenuniid
                lOneDataProvider.InfoCube = pDataProviderInfocube
                lOneDataProvider.InfoCubeText = pDataProviderInfocubeText
            Catch e As Exception
                Trace.WriteLine("============================ ERRORS!! ===========================")
                Trace.WriteLine("Error reading the tables from the repository sheet")
                Trace.WriteLine(e.Message)
                Trace.WriteLine(e.StackTrace)
                Trace.WriteLine("=================================================================")
                pExcelApplication.Messages.AddFrontEndMessage("", "Problems while reading Query metadata for Query : " & lQueryText, BExMessage.MessageType.Warning, "BExUpgradeService : GetDeserPageFromHiddenSheets", "103", "RSR_EXCEL_RUNTIME", True, lQueryText, "", "", "")
            End Try

            ' Items reference their provider by this name through their DATA_PROVIDER property, so
            ' it must be set before CreateItemsForDataProvider is called. For the query in row 5
            ' the name is DP_5.
            lOneDataProvider.Name = "DP_" & lCurrentRow
            ' Items are built even when the table reads above failed. CreateItemsForDataProvider
            ' catches most of its own errors and returns an array that may be empty.
            lArrayListItems.AddRange(CreateItemsForDataProvider(iWorkbook, lQueryText, lOneDataProvider.Name))
            'Add the Dataprovider into the List
            lArrayListProviders.Add(lOneDataProvider)
            ' Moves to the next repository row; that row number becomes the key for the next
            ' provider's table reads.
            lCurrentRow = lCurrentRow + 1

            Trace.WriteLine("")
            Trace.WriteLine("Query - " & lQueryText & " Upgrade Finished")
            Trace.WriteLine("")

        Loop

        'Create an array of dataprovider objects & Items
        retVal.Items = lArrayListItems.ToArray(GetType(BExDeSer_Item))
        ' Items and providers are turned into typed arrays only here, once every row has been
        ' processed.
        retVal.DataProviders = lArrayListProviders.ToArray(GetType(BExDeSer_DataProvider))

        ' API adaptation runs before the properties read because its result decides whether
        ' REFRESH_EXIT_MACRO is added. Shape deletion follows, after all item ranges have already
        ' been captured.
        lRefreshExitExists = AdaptWorkbookAPIs(iWorkbook)

        'Get the Workbook Properties
        retVal.Properties = GetWorkbookProperties(iWorkbook, lRefreshExitExists)

        'Delete Hierarchy Tree and Doc Shapes
        DeleteHierDocShapes(iWorkbook)

        ' Renaming happens last because every earlier lookup, including those in
        ' CreateItemsForDataProvider, finds the sheets by their old names. A failure here is only
        ' traced, not shown to the user, and the page is still returned.
        Try
            'Rename the two system sheets
            iWorkbook.worksheets(psOldRepositorysheet).Name = "SAPBEXqueriesDefunct"
            ' If the repository rename above fails, this rename and the Comments update are
            ' skipped as well, since all three share one Try.
            iWorkbook.worksheets(psOldfiltersheet).Name = "SAPBEXfiltersDefunct"
            'UpdateDocProperties Field
            iWorkbook.BuiltInDocumentProperties("Comments") = "Upgraded 3.x Workbook"
        Catch e As Exception
            Trace.WriteLine("============================ ERRORS!! ===========================")
            Trace.WriteLine("Errors while renaming the 3.x repository sheets / adding to the Builtinproperties collection")
            Trace.WriteLine(e.Message)
            Trace.WriteLine("=================================================================")
        End Try

        Trace.WriteLine("-----------------------------------------------------------------")
        Trace.WriteLine("Workbook Upgrade Finished")
        Trace.WriteLine("-----------------------------------------------------------------")

        Return retVal

    End Function

    ''' <summary>
    ''' Builds the grid item for a query's result range. It carries a fixed list of rendering and
    ''' display properties. When the query's chart number is non-zero, it also gets a CHART and
    ''' CHART_SHEET pair for each chart object with the matching name. iPrefix is the query text and
    ''' iRange is the named range it occupies.
    ''' </summary>
    Private Shared Function CreateGridItem(ByVal iRepositorySheet As Object, ByVal iPrefix As String, ByVal iDPName As String, ByVal iId As Integer, ByVal iRange As Object) As BExDeSer_Item
        Dim liProp As New ArrayList()
        Dim lFreeTxtRange As Integer
        Dim lChartName As String = "SAPBEXchart"
        Dim chartItem As Object
        Dim lOneItem As New BExDeSer_Item()
        ' One property instance is refilled and added for each entry; the order of additions here
        ' is the order of the item's properties.
        Dim lOneProp As New BExDeSer_ItemProp()

        Dim lLeft As Double = iRange.left
        Dim lTop As Double = iRange.top

        Trace.WriteLine("Create Grid Item : Begin")
        ' The item name embeds only the query text, so two rows with the same query text would
        ' produce grid items with the same name.
        lOneItem.Name = "ITEM_GRID_" & iPrefix

        lOneProp.Name = "ITEM_NAME"
        lOneProp.Value = lOneItem.Name
        liProp.Add(lOneProp)

        ' Names the assembly and class that render this item; the other item builders use the same
        ' assembly string with their own class.
        lOneProp.Name = "RENDER_ASSEMBLY"
        lOneProp.Value = "BExAddin, Version=7000.0.0.0, Culture=neutral, PublicKeyToken=null"
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_CLASS"
        lOneProp.Value = "dramevel.bi.et.analyzer.addin.BExItemGrid"
        liProp.Add(lOneProp)

        lOneProp.Name = "DATA_PROVIDER"
        lOneProp.Value = iDPName
        liProp.Add(lOneProp)

        lOneProp.Name = "SHEET"
        lOneProp.Value = iRange.Parent.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RANGE"
        lOneProp.Value = iRange.address
        liProp.Add(lOneProp)

        ' Flags use X for on and an empty string for off. FORMAT, NAVIGATION, AUTOFIT and both
        ' icon sets are switched on, while formulas, input, print area adjustment and protection
        ' stay off.
        lOneProp.Name = "FORMAT"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "NAVIGATION"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "AUTOFIT"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "HIERARCHY_ICONS"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "SORT_ICONS"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "FORMULA"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        lOneProp.Name = "INPUT"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        lOneProp.Name = "ADJUST_PRINT_AREA"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        lOneProp.Name = "PROTECTION"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        ' Skips the first seven characters of the query text and parses the rest as an integer, so
        ' a hypothetical query text SAPBEXq0002 gives 2. If the remainder is not numeric, CInt
        ' throws, the caller catches it and no grid item is added for this query.
        lFreeTxtRange = CInt(iPrefix.Substring(7))

        ' Query number n maps to row n+3, so query 2 reads row 5, column 14. That cell holds the
        ' chart number, and an empty cell converts to 0.
        lFreeTxtRange = iRepositorySheet.Cells(lFreeTxtRange + 3, 14).value

        ' Zero means the query has no chart, so the search over all sheets is skipped.
        If lFreeTxtRange <> 0 Then
            ' Searches the chart objects on every worksheet of the workbook that owns the
            ' repository sheet. Chart number 3 is matched by the name SAPBEXchart3, and each match
            ' adds its own CHART and CHART_SHEET pair.
            For Each repSheet As Object In iRepositorySheet.Parent.Worksheets
                For Each chartItem In repSheet.ChartObjects
                    If CStr(chartItem.Name) = lChartName + CStr(lFreeTxtRange) Then
                        lOneProp.Name = "CHART"
                        lOneProp.Value = chartItem.Name
                        liProp.Add(lOneProp)

                        lOneProp.Name = "CHART_SHEET"
                        lOneProp.Value = chartItem.Parent.Name
                        liProp.Add(lOneProp)
                    End If
                Next
            Next
        End If

        lOneItem.Properties = liProp.ToArray(GetType(BExDeSer_ItemProp))

        Trace.WriteLine("Create Grid Item : End")

        Return lOneItem
    End Function

    ''' <summary>
    ''' Collects the items for one query by scanning the repository sheet's own Names collection for
    ''' names containing the query text. A name equal to the sheet prefix plus the query text is the
    ''' grid. Otherwise the character right after the query text picks the kind: t is a text
    ''' element, f a navigation block and c a condition or exception list, and anything else is
    ''' ignored. Each kind is created in its own Try, so one failed item only adds a warning.
    ''' </summary>
    Private Shared Function CreateItemsForDataProvider(ByVal iWorkbook As Object, ByVal iPrefix As String, ByVal iDPName As String) As BExDeSer_Item()
        Const lBExPrefix As String = "SAPBEXqueries!"       'The oldRepositorysheet and this constant will return the query specifix name range with its data
        Const lBExFiltersId As String = "SAPBEXfilters"     'The filtersId and the querydata name range gets the CON for this query
        Dim liItemsList As New ArrayList()
        Dim lNameObject As Object
        Dim lNamesCollection As Object
        Dim lItemsSheet As Object
        Dim lFilterSheet As Object
        Dim lTablesRange As Object
        Dim lStartRowIdx As Integer = 0             'The current row offset of the filters sheet which has the CON entries for this provider
        Dim lOneItem As BExDeSer_Item
        Dim lConItem As BExDeSer_Item
        Dim lFrmtText As String
        Dim lValueOfCell As String
        ' These two flags limit each call to at most one exception list item and at most one
        ' condition list item, however many c names the query has.
        Dim lExcepCreated As Boolean = False
        Dim lCondCreated As Boolean = False
        Dim lFoundRange As Boolean = False
        Dim lPrefix As String

        Trace.WriteLine("")
        Trace.WriteLine("Create items for Query : " & iPrefix & " : Begin...")

        'Get the name collection object from the workbook
        'Also the repository sheets and filter sheets
        lItemsSheet = iWorkbook.Sheets(psOldRepositorysheet)
        ' Both sheet lookups sit outside the Try below, so a missing sheet escapes from this
        ' function and from the entry method instead of producing a warning.
        lFilterSheet = iWorkbook.Sheets(psOldfiltersheet)

        Try
            ' Only names scoped to the repository sheet are visited. The match is a
            ' case-insensitive substring test on the full name, including its sheet prefix.
            For Each lNameObject In lItemsSheet.names
                If (InStr(1, lNameObject.name, iPrefix, CompareMethod.Text) <> 0) Then
                    Try
                        ' A name that does not refer to a range raises a COMException here and is
                        ' then skipped through lFoundRange.
                        lTablesRange = lNameObject.RefersToRange
                        lFoundRange = True
                    Catch e As System.Runtime.InteropServices.COMException
                        lFoundRange = False
                        'do nothing
                    End Try
                    'Fall through only if the range was found for the name
                    If lFoundRange Then
                        'A range with the prefix found on the Repository Sheet
                        If (CStr(lNameObject.name).Substring(lBExPrefix.Length()) = iPrefix) Then
                            'This is the Grid Item Name Range
                            Try
                                ' The range of the name itself supplies the grid's SHEET and RANGE
                                ' properties.
                                lOneItem = CreateGridItem(lItemsSheet, iPrefix, iDPName, liItemsList.Count() + 1, lTablesRange)
                                liItemsList.Add(lOneItem)
                            Catch e As Exception
                                Trace.WriteLine("============================ ERRORS!! ===========================")
                                Trace.WriteLine("Errors Occurred when creating the Grid Item")
                                Trace.WriteLine(e.Message)
                                Trace.WriteLine(e.StackTrace)
                                Trace.WriteLine("=================================================================")
                                pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgrading the result area for Query : " & iPrefix, BExMessage.MessageType.Warning, "BExUpgradeService : CreateItemsForDataProvider", "106", "RSR_EXCEL_RUNTIME", True, iPrefix, "", "", "")
                            End Try
                        Else
                            ' Takes the single character right after the sheet prefix plus the
                            ' query text. In a hypothetical name
                            ' SAPBEXqueries!SAPBEXq0001f0MATERIAL that prefix is 25 characters, so
                            ' this reads f, and the navigation block branch receives 0MATERIAL.
                            lFrmtText = CStr(lNameObject.name).Substring((lBExPrefix & iPrefix).Length, 1)

                            Select Case lFrmtText

                                ' Only this branch checks the returned item: an item whose
                                ' Properties is Nothing is dropped, while the other branches add
                                ' whatever their builder returns.
                                Case "t"
                                    'Do the processing for text elements  REPTNAME, REPTXT etc.
                                    Try
                                        ' The full name, not the query text, is passed as the
                                        ' prefix, because CreateTextElementItem cuts both the
                                        ' query part and the element name out of it.
                                        lOneItem = CreateTextElementItem(lItemsSheet, lNameObject.name, iDPName, liItemsList.Count() + 1, lTablesRange)
                                        If Not lOneItem.Properties Is Nothing Then
                                            liItemsList.Add(lOneItem)
                                        End If
                                    Catch e As Exception
                                        Trace.WriteLine("============================ ERRORS!! ===========================")
                                        Trace.WriteLine("Errors Occurred when creating the Text Element Item")
                                        Trace.WriteLine(e.Message)
                                        Trace.WriteLine(e.StackTrace)
                                        Trace.WriteLine("=================================================================")
                                        pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgarding the text elements for Query : " & iPrefix, BExMessage.MessageType.Warning, "BExUpgradeService : CreateItemsForDataProvider", "107", "RSR_EXCEL_RUNTIME", True, iPrefix, "", "", "")
                                    End Try

                                Case "f"
                                    ' Everything after the f is passed on as the dimension text,
                                    ' which becomes part of the item name and the
                                    ' DISPLAY_DIMENSIONS value.
                                    Try
                                        'This is the Navblock Dim name range
                                        lOneItem = CreateNavblockItem(lItemsSheet, iPrefix, iDPName, liItemsList.Count + 1, lTablesRange, CStr(lNameObject.name).Substring((lBExPrefix & iPrefix).Length() + 1))
                                        liItemsList.Add(lOneItem)
                                    Catch e As Exception
                                        Trace.WriteLine("============================ ERRORS!! ===========================")
                                        Trace.WriteLine("Errors Occurred when creating the Navigation Block Item")
                                        Trace.WriteLine(e.Message)
                                        Trace.WriteLine(e.StackTrace)
                                        Trace.WriteLine("=================================================================")
                                        pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgrading the navigation block for Query : " & iPrefix, BExMessage.MessageType.Warning, "BExUpgradeService : CreateItemsForDataProvider", "108", "RSR_EXCEL_RUNTIME", True, iPrefix, "", "", "")
                                    End Try

                                ' Everything after the c is the condition id. It is matched
                                ' against the ELTUID column of the CON table on the filter sheet
                                ' (column 157). The EXCABSREL cell of the matching row (column
                                ' 161) then picks the kind: anything other than 0 makes an
                                ' exception list, and 0 makes a condition list.
                                Case "c"
                                    'This is the condition/ exception item creation part of the software
                                    lPrefix = CStr(lNameObject.name).Substring((lBExPrefix & iPrefix).Length() + 1)   'Get the condition id from this pattern match

                                    'Loop through the filters sheet and find the row matching this condition ID
                                    'if it is not 0 then create an exception, else create a condition
                                    lStartRowIdx = 0

                                    ' The scan starts at the first data row whichever query owns
                                    ' each row, and stops at the first blank id cell. If no row
                                    ' matches, this name creates no item.
                                    Do While CStr(lFilterSheet.cells(psRowOffset + lStartRowIdx, psConOffset).value) <> ""
                                        ' Comparison is on the cell text; the first matching row
                                        ' decides, and Exit Do below ends the scan right after it.
                                        If (CStr(lFilterSheet.cells(psRowOffset + lStartRowIdx, psConOffset).value) = lPrefix) Then
                                            'Found the row with the Condition Prefix
                                            'Check if it is a condition or an exception

                                            If (CStr(lFilterSheet.cells(psRowOffset + lStartRowIdx, 161).value) <> "0") And Not lExcepCreated Then 'Its an exception because the value is not 0
                                                ' The exception list reuses the range of the c name;
                                                ' nothing from the matching filter row goes into the
                                                ' item.
                                                Try
                                                    'Create the exception list item
                                                    lConItem = CreateExceptionListItem(lFilterSheet, iPrefix, iDPName, liItemsList.Count + 1, lTablesRange)
                                                    liItemsList.Add(lConItem)    'Add to the list of CON items only if the row is an exception
                                                    ' The flag is set only after a successful add, so a
                                                    ' failed creation lets a later c name of the same
                                                    ' query try again.
                                                    lExcepCreated = True
                                                Catch e As Exception
                                                    Trace.WriteLine("============================ ERRORS!! ===========================")
                                                    Trace.WriteLine("Errors Occurred when creating the Exception List Item")
                                                    Trace.WriteLine(e.Message)
                                                    Trace.WriteLine(e.StackTrace)
                                                    Trace.WriteLine("=================================================================")
                                                    pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgrading query exceptions area for Query : " & iPrefix, BExMessage.MessageType.Warning, "BExUpgradeService : CreateItemsForDataProvider", "109", "RSR_EXCEL_RUNTIME", True, iPrefix, "", "", "")
                                                End Try
                                            Else        'Not an exception
                                                ' Reached both for a row whose EXCABSREL is 0 and
                                                ' for a non-zero row once an exception list already
                                                ' exists for this query.
                                                If Not lCondCreated Then
                                                    'Create a condition list item
                                                    Try
                                                        lConItem = CreateConditionListItem(lFilterSheet, iPrefix, iDPName, liItemsList.Count() + 1, lTablesRange)
                                                        liItemsList.Add(lConItem)
                                                        ' As with the exception flag, a failed creation
                                                        ' leaves this False so a later c name can still
                                                        ' produce the condition list.
                                                        lCondCreated = True
                                                    Catch e As Exception
                                                        Trace.WriteLine("============================ ERRORS!! ===========================")
                                                        Trace.WriteLine("Errors Occurred when creating the Condition List Item")
                                                        Trace.WriteLine(e.Message)
                                                        Trace.WriteLine(e.StackTrace)
                                                        Trace.WriteLine("=================================================================")
                                                        pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgrading query conditions area for Query : " & iPrefix, BExMessage.MessageType.Warning, "BExUpgradeService : CreateItemsForDataProvider", "110", "RSR_EXCEL_RUNTIME", True, iPrefix, "", "", "")
                                                    End Try
                                                End If
                                            End If
                                            Exit Do
                                        End If
                                        lStartRowIdx = lStartRowIdx + 1
                                    Loop

                                ' Other characters leave the name unprocessed, so it adds no item.
                                Case Else
                                    'This doesnt start with "t", "f" or "c"
                                    'It may be a simple navigation block item or a cell calc item or a var item or a rule item
                            End Select
                        End If
                    End If
                End If
            Next
        Catch e As Exception
            ' Any error not caught by an inner Try ends the scan of this query's names, for
            ' example a name too short for the Substring calls above. Items gathered before the
            ' error are still returned.
            Trace.WriteLine("============================ ERRORS!! ===========================")
            Trace.WriteLine("Errors Occurred while upgrading Query : " & iPrefix)
            Trace.WriteLine(e.Message)
            Trace.WriteLine(e.StackTrace)
            Trace.WriteLine("=================================================================")
            pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgrading the Query : " & iPrefix, BExMessage.MessageType.Warning, "", "111", "RSR_EXCEL_RUNTIME", True, iPrefix, "", "", "")
        End Try

        Trace.WriteLine("Create items for Query : " & iPrefix & " : Finished")

        Return liItemsList.ToArray(GetType(BExDeSer_Item))

    End Function

    ''' <summary>
    ''' Builds a navigation block item for one f name. iNavBlockItemName is the text after the f and
    ''' is used unchanged in both the item name and DISPLAY_DIMENSIONS, so query text SAPBEXq0001
    ''' with suffix 0MATERIAL gives ITEM_NAVBLOCK_SAPBEXq0001_0MATERIAL.
    ''' </summary>
    Private Shared Function CreateNavblockItem(ByVal iRepositorySheet As Object, ByVal iPrefix As String, ByVal iDPName As String, ByVal iId As Integer, ByVal iRange As Object, ByVal iNavBlockItemName As String) As BExDeSer_Item
        Const lBexName As String = "SAPBEXqueries!"
        Dim liProp As New ArrayList()
        Dim lOneItem As New BExDeSer_Item()
        Dim lOneProp As New BExDeSer_ItemProp()

        Dim lLeft As Double = iRange.left
        Dim lTop As Double = iRange.top

        Trace.WriteLine("Create Navigation Block Item : Begin...")

        ' Unlike the grid name, this name includes the dimension text, so several f names for one
        ' query give distinct items as long as their suffixes differ.
        lOneItem.Name = "ITEM_NAVBLOCK_" & iPrefix & "_" & iNavBlockItemName

        lOneProp.Name = "ITEM_NAME"
        lOneProp.Value = lOneItem.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_ASSEMBLY"
        lOneProp.Value = "BExAddin, Version=7000.0.0.0, Culture=neutral, PublicKeyToken=null"
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_CLASS"
        lOneProp.Value = "dramevel.bi.et.analyzer.addin.BExItemNavBlock"
        liProp.Add(lOneProp)

        lOneProp.Name = "DATA_PROVIDER"
        lOneProp.Value = iDPName
        liProp.Add(lOneProp)

        lOneProp.Name = "SHEET"
        lOneProp.Value = iRange.Parent.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RANGE"
        lOneProp.Value = iRange.address
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_ICONS"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        ' The raw suffix of the name is passed through unchanged as the dimensions to display.
        lOneProp.Name = "DISPLAY_DIMENSIONS"
        lOneProp.Value = iNavBlockItemName
        liProp.Add(lOneProp)

        lOneProp.Name = "AUTOFIT"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneItem.Properties = liProp.ToArray(GetType(BExDeSer_ItemProp))

        Trace.WriteLine("Create Navigation Block Item : Finished")

        Return lOneItem
    End Function

    ''' <summary>
    ''' Builds the exception list item for a query, placed on the range of the c name that triggered
    ''' it. Apart from its name and render class, it carries the same properties as the condition
    ''' list item.
    ''' </summary>
    Private Shared Function CreateExceptionListItem(ByVal iRepositorySheet As Object, ByVal iPrefix As String, ByVal iDPName As String, ByVal iId As Integer, ByVal iRange As Object) As BExDeSer_Item
        Const lBexName As String = "SAPBEXqueries!"
        Dim liProp As New ArrayList()
        Dim lOneItem As New BExDeSer_Item()
        Dim lOneProp As New BExDeSer_ItemProp()

        Dim lLeft As Double = iRange.left
        Dim lTop As Double = iRange.top

        Trace.WriteLine("Create Exception List Item : Begin...")

        lOneItem.Name = "ITEM_EXCPLIST_" & iPrefix          'Always one condition & exception in a Query in 3.x

        lOneProp.Name = "ITEM_NAME"
        lOneProp.Value = lOneItem.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_ASSEMBLY"
        lOneProp.Value = "BExAddin, Version=7000.0.0.0, Culture=neutral, PublicKeyToken=null"
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_CLASS"
        lOneProp.Value = "dramevel.bi.et.analyzer.addin.BExItemExceptionList"
        liProp.Add(lOneProp)

        lOneProp.Name = "DATA_PROVIDER"
        lOneProp.Value = iDPName
        liProp.Add(lOneProp)

        lOneProp.Name = "SHEET"
        lOneProp.Value = iRange.Parent.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RANGE"
        lOneProp.Value = iRange.address
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_FORMATS"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_ICONS"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        lOneItem.Properties = liProp.ToArray(GetType(BExDeSer_ItemProp))

        Trace.WriteLine("Create Exception List Item : Finished")

        Return lOneItem
    End Function

    ''' <summary>
    ''' Condition list counterpart of CreateExceptionListItem; the caller creates at most one per
    ''' query.
    ''' </summary>
    Private Shared Function CreateConditionListItem(ByVal iRepositorySheet As Object, ByVal iPrefix As String, ByVal iDPName As String, ByVal iId As Integer, ByVal iRange As Object) As BExDeSer_Item
        Const lBexName As String = "SAPBEXqueries!"
        Dim liProp As New ArrayList()
        Dim lOneItem As New BExDeSer_Item()
        Dim lOneProp As New BExDeSer_ItemProp()

        Dim lLeft As Double = iRange.left
        Dim lTop As Double = iRange.top

        Trace.WriteLine("Create Condition List Item : Begin...")

        ' Same naming scheme as the exception list, with only the query text as suffix; the name
        ' is unique per query only because the caller creates at most one of each.
        lOneItem.Name = "ITEM_CONDLIST_" & iPrefix
        lOneProp.Name = "ITEM_NAME"
        lOneProp.Value = lOneItem.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_ASSEMBLY"
        lOneProp.Value = "BExAddin, Version=7000.0.0.0, Culture=neutral, PublicKeyToken=null"
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_CLASS"
        lOneProp.Value = "dramevel.bi.et.analyzer.addin.BExItemConditionList"
        liProp.Add(lOneProp)

        lOneProp.Name = "DATA_PROVIDER"
        lOneProp.Value = iDPName
        liProp.Add(lOneProp)

        lOneProp.Name = "SHEET"
        lOneProp.Value = iRange.Parent.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RANGE"
        lOneProp.Value = iRange.address
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_FORMATS"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_ICONS"
        lOneProp.Value = ""
        liProp.Add(lOneProp)

        lOneItem.Properties = liProp.ToArray(GetType(BExDeSer_ItemProp))

        Trace.WriteLine("Create Condition List Item : Finished")

        Return lOneItem
    End Function

    ''' <summary>
    ''' Builds a text element item from a full name made of the sheet prefix, the query text, a
    ''' lower-case t and the element name. iPrefix here is that full name, not the query text.
    ''' </summary>
    Private Shared Function CreateTextElementItem(ByVal iRepositorySheet As Object, ByVal iPrefix As String, ByVal iDPName As String, ByVal iId As Integer, ByVal iRange As Object) As BExDeSer_Item
        Const lBexName As String = "SAPBEXqueries!"
        Dim liProp As New ArrayList()
        Dim lReptxtltsset As Boolean = False
        Dim lOneItem As New BExDeSer_Item()
        Dim lOneProp As New BExDeSer_ItemProp()

        Dim lLeft As Double = iRange.left
        Dim lTop As Double = iRange.top

        Trace.WriteLine("Create Text Element Item : Begin...")
        ' Takes exactly eleven characters after the ! and everything after the first lower-case t.
        ' In a hypothetical SAPBEXqueries!SAPBEXq0001tREPTNAME the ! is at index 13, giving
        ' SAPBEXq0001, and the t is at index 25, giving REPTNAME. The resulting name is
        ' ITEM_TEXTELEMENT_SAPBEXq0001_REPTNAME.
        lOneItem.Name = "ITEM_TEXTELEMENT_" & iPrefix.Substring(iPrefix.IndexOf("!") + 1, 11) & "_" & iPrefix.Substring(iPrefix.IndexOf("t") + 1)

        'Set the specific property values for this text element item
        Dim strTextElement As String = iPrefix.Substring(iPrefix.IndexOf("t") + 1)

        ' Every branch, the Else included, adds a flag property named after the element with value
        ' X. The list of known names therefore changes the outcome only for REPTXTLG, which also
        ' sets lReptxtltsset.
        If strTextElement = "AUTHOR" Then
            lOneProp.Name = "AUTHOR"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "INFOCUBE" Then
            lOneProp.Name = "INFOCUBE"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "MODTIME" Then
            lOneProp.Name = "MODTIME"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "MODUSER" Then
            lOneProp.Name = "MODUSER"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "REPTNAME" Then
            lOneProp.Name = "REPTNAME"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "REPTXTLG" Then
            lOneProp.Name = "REPTXTLG"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
            ' Remembered so that DISPLAY_CAPTION is switched off for this element alone.
            lReptxtltsset = True
        ElseIf strTextElement = "ROLLUPTIME" Then
            lOneProp.Name = "ROLLUPTIME"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "ROLLUP_TIME" Then
            lOneProp.Name = "ROLLUP_TIME"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "ROLLUP_DATE" Then
            lOneProp.Name = "ROLLUP_DATE"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "SRDATE" Then
            lOneProp.Name = "SRDATE"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "SYUSER" Then
            lOneProp.Name = "SYUSER"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        ElseIf strTextElement = "SYUZEIT" Then
            lOneProp.Name = "SYUZEIT"
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        Else
            lOneProp.Name = iPrefix.Substring(iPrefix.IndexOf("t") + 1)
            lOneProp.Value = "X"
            liProp.Add(lOneProp)
        End If

        ' The element flag is the first property; the common item properties follow it.
        lOneProp.Name = "ITEM_NAME"
        lOneProp.Value = lOneItem.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_ASSEMBLY"
        lOneProp.Value = "BExAddin, Version=7000.0.0.0, Culture=neutral, PublicKeyToken=null"
        liProp.Add(lOneProp)

        lOneProp.Name = "RENDER_CLASS"
        lOneProp.Value = "dramevel.bi.et.analyzer.addin.BExItemTextElement"
        liProp.Add(lOneProp)

        lOneProp.Name = "DATA_PROVIDER"
        lOneProp.Value = iDPName
        liProp.Add(lOneProp)

        lOneProp.Name = "SHEET"
        lOneProp.Value = iRange.Parent.Name
        liProp.Add(lOneProp)

        lOneProp.Name = "RANGE"
        lOneProp.Value = iRange.address
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_FORMATS"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "AUTOFIT"
        lOneProp.Value = "X"
        liProp.Add(lOneProp)

        lOneProp.Name = "DISPLAY_CAPTION"
        ' IIf yields an empty string, meaning caption off, for REPTXTLG and X for every other
        ' element.
        lOneProp.Value = IIf(lReptxtltsset, "", "X")
        liProp.Add(lOneProp)

        lOneItem.Properties = liProp.ToArray(GetType(BExDeSer_ItemProp))

        Trace.WriteLine("Create Text Element Item : Finished")

        Return lOneItem
    End Function

    ''' <summary>
    ''' Collects the ATR rows of one provider. It scans from the first data row down to the first
    ''' blank in the ATR offset column. It keeps the rows whose key column 111 equals the provider's
    ''' repository row, and reads one field from each column to the right. With no matching rows the
    ''' result is a zero-length array.
    ''' </summary>
    Private Shared Function ReadAtrTableFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Atr()
        Dim lOneAtr As New BExDeSer_Atr()
        Dim liAtrList As New ArrayList()
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("ATR table read Begin...")

        ' The loop condition reads the first field column, not the key column, so a row that has a
        ' key but an empty field there ends the table.
        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psAtrOffset).value) <> ""
            ' Both sides are compared as text, so a numeric key cell holding 5 matches iIndex 5
            ' through CStr.
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 111).value) = CStr(iIndex)) Then
                'Process this row as its the one being looked for
                lOneAtr.IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, psAtrOffset).value
                lOneAtr.ATTRINM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 113).value
                lOneAtr.ATTRITXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 114).value
                lOneAtr.POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 115).value
                lOneAtr.HIDDEN = iRepositorySheet.cells(psRowOffset + lArrayIndex, 116).value
                lOneAtr.IOBJPRSNT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 117).value
                lOneAtr.FLAT_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 118).value
                lOneAtr.FLAT_S_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 119).value
                lOneAtr.FLAT_S_TYP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 120).value
                lOneAtr.FLAT_S_DIR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 121).value
                lOneAtr.ELTUID = iRepositorySheet.cells(psRowOffset + lArrayIndex, 122).value
                liAtrList.Add(lOneAtr)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("ATR table read Finished")

        Return liAtrList.ToArray(GetType(BExDeSer_Atr))
    End Function

    ''' <summary>
    ''' Reads the CEL rows keyed to one provider: key in column 131, fields in columns 132 through
    ''' 144, and the scan ends at the first blank in column 132.
    ''' </summary>
    Private Shared Function ReadCelTableFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Cel()
        Dim lOneCel As New BExDeSer_Cel()
        Dim liCelList As New ArrayList()
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("CEL table read Begin...")

        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psCelOffset).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 131).value) = CStr(iIndex)) Then
                'Process this row as its the one being looked for
                lOneCel.ELTUID1 = iRepositorySheet.cells(psRowOffset + lArrayIndex, psCelOffset).value
                lOneCel.ELTUID2 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 133).value
                lOneCel.NUM_SCALE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 134).value
                lOneCel.NUM_PREC = iRepositorySheet.cells(psRowOffset + lArrayIndex, 135).value
                lOneCel.EMPHASIS = iRepositorySheet.cells(psRowOffset + lArrayIndex, 136).value
                lOneCel.PLEVEL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 137).value
                lOneCel.CUMUL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 138).value
                lOneCel.LAGGR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 139).value
                lOneCel.NSUBR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 140).value
                lOneCel.FLAT_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 141).value
                lOneCel.FLAT_S_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 142).value
                lOneCel.FLAT_S_TYP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 143).value
                lOneCel.FLAT_S_DIR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 144).value
                liCelList.Add(lOneCel)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("CEL table read Finished")

        Return liCelList.ToArray(GetType(BExDeSer_Cel))

    End Function

    ''' <summary>
    ''' Reads CON rows from the sheet passed in, which the entry method supplies as the filter
    ''' sheet: key in column 156, fields in columns 157 through 163. CreateItemsForDataProvider
    ''' scans the same columns 157 and 161 to choose between condition and exception items.
    ''' </summary>
    Private Shared Function ReadConTableFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Con()
        Dim lOneCon As New BExDeSer_Con()
        Dim liConList As New ArrayList()
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("CON table read Begin...")

        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psConOffset).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 156).value) = CStr(iIndex)) Then
                'Process this row as its the one being looked for
                lOneCon.ELTUID = iRepositorySheet.cells(psRowOffset + lArrayIndex, psConOffset).value
                lOneCon.DESCRIPTION = iRepositorySheet.cells(psRowOffset + lArrayIndex, 158).value
                lOneCon.ACTIVE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 159).value
                lOneCon.CONTYPE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 160).value
                ' EXCABSREL is the column the item builder tests against 0 to tell exceptions from
                ' conditions.
                lOneCon.EXCABSREL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 161).value
                lOneCon.IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 162).value
                lOneCon.STATIC = iRepositorySheet.cells(psRowOffset + lArrayIndex, 163).value
                liConList.Add(lOneCon)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("CON table read Finished")

        Return liConList.ToArray(GetType(BExDeSer_Con))

    End Function

    ''' <summary>
    ''' Reads the DIM rows of one provider: key in column 31 and 54 fields in columns 32 through 85,
    ''' one per column in order. Inserting a field means shifting every later column number.
    ''' </summary>
    Private Shared Function ReadDimensionsFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Dim()
        Dim lOneDim As New BExDeSer_Dim()
        Dim liDimList As New ArrayList()
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("DIM table read Begin...")

        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, pSDimOffset).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 31).value) = CStr(iIndex)) Then
                'Process this row as its the one being looked for
                lOneDim.IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, pSDimOffset).value
                lOneDim.IOBJTXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 33).value
                lOneDim.SUMABLE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 34).value
                lOneDim.IS_STRUCTURE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 35).value
                lOneDim.AXIS = iRepositorySheet.cells(psRowOffset + lArrayIndex, 36).value
                lOneDim.POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 37).value
                lOneDim.CHAVL_EXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 38).value
                lOneDim.CHAVL_TXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 39).value
                lOneDim.CHAVL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 40).value
                lOneDim.NODE_IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 41).value
                lOneDim.CUMUL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 42).value
                lOneDim.PLEVEL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 43).value
                lOneDim.NOSUMS = iRepositorySheet.cells(psRowOffset + lArrayIndex, 44).value
                lOneDim.IOBJPRSNT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 45).value
                lOneDim.STRT_LVL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 46).value
                lOneDim.HRY_ACTIVE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 47).value
                lOneDim.HIENM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 48).value
                lOneDim.VERSION = iRepositorySheet.cells(psRowOffset + lArrayIndex, 49).value
                lOneDim.DATETO = iRepositorySheet.cells(psRowOffset + lArrayIndex, 50).value
                lOneDim.S_TYP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 51).value
                lOneDim.S_OBJ = iRepositorySheet.cells(psRowOffset + lArrayIndex, 52).value
                lOneDim.S_DIR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 53).value
                lOneDim.S_ELTUID1 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 54).value
                lOneDim.S_ELTUID2 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 55).value
                lOneDim.HS_TYP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 56).value
                lOneDim.HS_OBJ = iRepositorySheet.cells(psRowOffset + lArrayIndex, 57).value
                lOneDim.HS_DIR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 58).value
                lOneDim.HS_ELTUID1 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 59).value
                lOneDim.HS_ELTUID2 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 60).value
                lOneDim.HPLEVEL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 61).value
                lOneDim.NODEID = iRepositorySheet.cells(psRowOffset + lArrayIndex, 62).value
                lOneDim.COND_NR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 63).value
                lOneDim.CONTAINS_KYF = iRepositorySheet.cells(psRowOffset + lArrayIndex, 64).value
                lOneDim.GISTP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 65).value
                lOneDim.GISATTRINM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 66).value
                lOneDim.ACTIVE_SELECTION = iRepositorySheet.cells(psRowOffset + lArrayIndex, 67).value
                lOneDim.ACTIVE_CONDITION = iRepositorySheet.cells(psRowOffset + lArrayIndex, 68).value
                lOneDim.HRY_NODE_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 69).value
                lOneDim.HIENMFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 70).value
                lOneDim.VERSIONFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 71).value
                lOneDim.DATETOFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 72).value
                lOneDim.FLAT_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 73).value
                lOneDim.FLAT_S_POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 74).value
                lOneDim.FLAT_S_TYP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 75).value
                lOneDim.FLAT_S_DIR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 76).value
                lOneDim.ALEAFNODSP = iRepositorySheet.cells(psRowOffset + lArrayIndex, 77).value
                lOneDim.ALEAFNODCH = iRepositorySheet.cells(psRowOffset + lArrayIndex, 78).value
                lOneDim.SPOC = iRepositorySheet.cells(psRowOffset + lArrayIndex, 79).value
                lOneDim.ELTUID = iRepositorySheet.cells(psRowOffset + lArrayIndex, 80).value
                lOneDim.FLAG1 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 81).value
                lOneDim.FLAG2 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 82).value
                lOneDim.FLAG3 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 83).value
                lOneDim.FLAG4 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 84).value
                lOneDim.FLAG5 = iRepositorySheet.cells(psRowOffset + lArrayIndex, 85).value
                liDimList.Add(lOneDim)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("DIM table read Finished")

        Return liDimList.ToArray(GetType(BExDeSer_Dim))
    End Function

    ''' <summary>
    ''' Reads DRILL rows from the filter sheet: key in column 101, fields in columns 102 through
    ''' 108. The scan ends at the first blank POSIT cell.
    ''' </summary>
    Private Shared Function ReadDrillTableFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Drill()
        Dim liDrillList As New ArrayList()    'List to keep the drill items
        Dim lOneDrill As New BExDeSer_Drill()    'One Drill object to be serialized
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("DRILL table read Begin...")

        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psDrillOffset).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 101).value) = CStr(iIndex)) Then
                'Process this row as its the drill item
                lOneDrill.POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, psDrillOffset).value
                lOneDrill.IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 103).value
                lOneDrill.CHAVL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 104).value
                lOneDrill.NIOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 105).value
                lOneDrill.VERSION = iRepositorySheet.cells(psRowOffset + lArrayIndex, 106).value
                lOneDrill.DRILLSTATE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 107).value
                lOneDrill.DRILL_IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 108).value
                liDrillList.Add(lOneDrill)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("DRILL table read Finished")

        Return liDrillList.ToArray(GetType(BExDeSer_Drill))
    End Function

    ''' <summary>
    ''' Reads FAC rows from the filter sheet: key in column 206 and 31 fields in columns 207 through
    ''' 237, ending at the first blank ELTUID cell.
    ''' </summary>
    Private Shared Function ReadFacTableFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Fac()
        Dim liFacList As New ArrayList()    'List to keep the factor items
        Dim lOneFac As New BExDeSer_Fac()    'One Factor object to be serialized
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("FAC table read Begin...")

        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psFacOffset).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 206).value) = CStr(iIndex)) Then
                'Process this row as its the factor item
                lOneFac.ELTUID = iRepositorySheet.cells(psRowOffset + lArrayIndex, psFacOffset).value
                lOneFac.IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 208).value
                lOneFac.ATTRINM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 209).value
                lOneFac.TERM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 210).value
                lOneFac.FACTOR = iRepositorySheet.cells(psRowOffset + lArrayIndex, 211).value
                lOneFac.FACTORTYPE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 212).value
                lOneFac.SELOPTLINE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 213).value
                lOneFac.SIGN = iRepositorySheet.cells(psRowOffset + lArrayIndex, 214).value
                lOneFac.OPT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 215).value
                lOneFac.LOW = iRepositorySheet.cells(psRowOffset + lArrayIndex, 216).value
                lOneFac.HIGH = iRepositorySheet.cells(psRowOffset + lArrayIndex, 217).value
                lOneFac.LOWEXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 218).value
                lOneFac.HIGHEXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 219).value
                lOneFac.LOWFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 220).value
                lOneFac.SHIFTLOW = iRepositorySheet.cells(psRowOffset + lArrayIndex, 221).value
                lOneFac.HIGHFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 222).value
                lOneFac.SHIFTHIGH = iRepositorySheet.cells(psRowOffset + lArrayIndex, 223).value
                lOneFac.LOWTXTLG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 224).value
                lOneFac.HIGHTXTLG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 225).value
                lOneFac.WAERS = iRepositorySheet.cells(psRowOffset + lArrayIndex, 226).value
                lOneFac.MEEHT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 227).value
                lOneFac.HIENM = iRepositorySheet.cells(psRowOffset + lArrayIndex, 228).value
                lOneFac.HIENMFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 229).value
                lOneFac.HIETXTLG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 230).value
                lOneFac.VERSION = iRepositorySheet.cells(psRowOffset + lArrayIndex, 231).value
                ' Column 232 is addressed through the psProperties constant, which has the same
                ' value.
                lOneFac.VERSIONFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, psProperties).value
                lOneFac.DATETO = iRepositorySheet.cells(psRowOffset + lArrayIndex, 233).value
                lOneFac.DATETOFLAG = iRepositorySheet.cells(psRowOffset + lArrayIndex, 234).value
                lOneFac.DATETOEXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 235).value
                lOneFac.CHAPRSNT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 236).value
                lOneFac.ALERTLEVEL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 237).value
                liFacList.Add(lOneFac)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("FAC table read Finished")

        Return liFacList.ToArray(GetType(BExDeSer_Fac))
    End Function

    ''' <summary>
    ''' Reads MEM rows of one provider: key in column 91 and nine fields in columns 92 through 100.
    ''' </summary>
    Private Shared Function ReadMemTableFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Mem()
        Dim liMemList As New ArrayList()    'List to keep the member items
        Dim lOneMem As New BExDeSer_Mem()    'One Member object to be serialized
        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("MEM table read Begin...")

        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psMemOffset).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 91).value) = CStr(iIndex)) Then
                'Process this row as its the one being looked for
                lOneMem.IOBJNM = iRepositorySheet.cells(psRowOffset + lArrayIndex, psMemOffset).value
                lOneMem.CHAVL = iRepositorySheet.cells(psRowOffset + lArrayIndex, 93).value
                lOneMem.CHAVLTXT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 94).value
                lOneMem.POSIT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 95).value
                lOneMem.HIDDEN = iRepositorySheet.cells(psRowOffset + lArrayIndex, 96).value
                lOneMem.MEM_TYPE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 97).value
                lOneMem.PARENT = iRepositorySheet.cells(psRowOffset + lArrayIndex, 98).value
                lOneMem.DRILLSTATE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 99).value
                lOneMem.HASDEFAULTDOCU = iRepositorySheet.cells(psRowOffset + lArrayIndex, 100).value
                liMemList.Add(lOneMem)      'Add to the arraylist
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("MEM table read Finished")

        Return liMemList.ToArray(GetType(BExDeSer_Mem))
    End Function

    'Function that reads the PRPTY values for this range
    Private Shared Function ReadPropertiesFromIndex(ByVal iRepositorySheet As Object, ByVal iIndex As Integer) As BExDeSer_Properties()
        ' Reads the PRPTY id and value pairs of one provider: key in column 231, id in 232 and
        ' value in 233. As a side effect it sets the three shared caption fields from the ids it
        ' recognizes.
        Dim liPrptList As New ArrayList()    'List to keep the property items
        Dim lOnePrpt As New BExDeSer_Properties()    'One Property object to be serialized

        Dim lArrayIndex As Integer = 0

        Trace.WriteLine("PRPTY table read Begin...")

        ' Reset first so that a provider without these ids gets empty captions rather than the
        ' previous provider's values.
        pDataProviderGenuniid = ""
        pDataProviderInfocube = ""
        pDataProviderInfocubeText = ""
        ' The scan covers the PRPTY rows of every provider and keeps only those keyed to this one;
        ' a blank id cell ends it.
        Do While CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, psProperties).value) <> ""
            If (CStr(iRepositorySheet.cells(psRowOffset + lArrayIndex, 231).value) = CStr(iIndex)) Then
                'Process this row as its the prpty item
                lOnePrpt.ID = iRepositorySheet.cells(psRowOffset + lArrayIndex, psProperties).value
                lOnePrpt.VALUE = iRepositorySheet.cells(psRowOffset + lArrayIndex, 233).value
                liPrptList.Add(lOnePrpt)      'Add to the arraylist

                'Determine if it is one of the caption parameters & if yes assign appropriately
                Select Case lOnePrpt.ID
                    ' When an id repeats, the last matching row wins, because each match
                    ' overwrites the field.
                    Case "0000010001"
                        pDataProviderGenuniid = lOnePrpt.VALUE
                    Case "0000010003"
                        pDataProviderInfocube = lOnePrpt.VALUE
                    Case "0000009001"
                        pDataProviderInfocubeText = lOnePrpt.VALUE
                End Select
            End If
            lArrayIndex = lArrayIndex + 1
        Loop

        Trace.WriteLine("PRPTY table read Finished")

        Return liPrptList.ToArray(GetType(BExDeSer_Properties))
    End Function


    ''' <summary>
    ''' Deletes every shape whose name begins with SAPBEXq, in any case, on every worksheet. Only
    ''' COM and null-reference errors are caught, and either one stops the whole pass, leaving
    ''' shapes on later sheets in place.
    ''' </summary>
    Private Shared Sub DeleteHierDocShapes(ByVal iWorkbook As Object)
        Dim lShapeObject As Object
        Dim lSheet As Object

        Trace.WriteLine("Clearing up the old Doc and Hier Shapes : Begin...")
        Try
            ' Walks every worksheet of the workbook, not only the two hidden ones.
            For Each lSheet In iWorkbook.worksheets
                For Each lShapeObject In lSheet.Shapes
                    ' InStr returning 1 means the prefix is at the very start of the name; a shape
                    ' whose name contains it further in is kept.
                    If InStr(lShapeObject.name, "SAPBEXq", CompareMethod.Text) = 1 Then
                        ' Deletion goes through the sheet's Shapes collection by name rather than
                        ' through the loop variable.
                        lSheet.Shapes(CStr(lShapeObject.Name)).Delete()
                    End If
                Next
            Next
        Catch e1 As COMException
            Trace.WriteLine("============================ ERRORS!! ===========================")
            Trace.WriteLine("Error while deleting Hier/Doc shapes from the workbook")
            Trace.WriteLine(e1.ToString)
            Trace.WriteLine("=================================================================")
            pExcelApplication.Messages.AddFrontEndMessage("", "Problems while deleting the shapes in the workbook", BExMessage.MessageType.Warning, "BExUpgradeService : DeleteHierDocShapes", "112", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        Catch e2 As NullReferenceException
            Trace.WriteLine("============================ ERRORS!! ===========================")
            Trace.WriteLine("Error while deleting Hier/Doc shapes from the workbook")
            Trace.WriteLine(e2.ToString)
            Trace.WriteLine("=================================================================")
            pExcelApplication.Messages.AddFrontEndMessage("", "Problems while deleting the shapes in the workbook", BExMessage.MessageType.Warning, "BExUpgradeService : DeleteHierDocShapes", "112", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        End Try

        Trace.WriteLine("Clearing up the old Doc and Hier Shapes : Finished")

    End Sub

    ''' <summary>
    ''' Builds the workbook-level property list: protection details found through names, a fixed
    ''' style update mode and, when requested, the refresh exit macro. Everything shares one Try, so
    ''' an error anywhere drops every property not yet added. A password value shorter than four
    ''' characters is one such error.
    ''' </summary>
    Private Shared Function GetWorkbookProperties(ByVal iWorkbook As Object, ByVal iRefreshExitExists As Boolean) As BExDeSer_Properties()

        Dim lPropertyList As New ArrayList
        Dim lOneName As Object
        ' Set when any protection name is found; only then are PROTECT_WORKBOOK and
        ' WORKBOOK_PASSWORD added, once, after the loop.
        Dim lSheetProtected As Boolean = False
        Trace.WriteLine("")
        Trace.WriteLine("Set the Workbook Properties: Begin...")

        Dim lOneProp As BExDeSer_Properties
        Dim lSheetName As String
        Dim lSheetPWD As String

        Try
            'Loop through the names collection of the workbook to find one with the name "SAPBEXprtctPW"
            For Each lOneName In iWorkbook.names
                ' Workbook-level Names are scanned here, unlike the sheet-level scan in
                ' CreateItemsForDataProvider. Any name containing SAPBEXprtctPW, in any case,
                ' counts.
                If (InStr(1, lOneName.name, "SAPBEXprtctPW", CompareMethod.Text) <> 0) Then
                    'Found the property name object
                    lSheetProtected = True

                    ' Takes the text before the first !, the sheet the name is scoped to. For
                    ' Sheet1!SAPBEXprtctPW, InStr returns 7 and Substring(0, 6) yields Sheet1. A
                    ' name without ! makes InStr return 0, so Substring fails and the outer Catch
                    ' runs.
                    lSheetName = CStr(lOneName.Name).Substring(0, (InStr(1, lOneName.name, "!", CompareMethod.Text) - 1))
                    ' Drops the first three characters and the last one of the name's value; a
                    ' 10-character value yields its characters at indexes 3 to 8.
                    lSheetPWD = CStr(lOneName.value).Substring(3, CStr(lOneName.value).Length() - 4)
                    'Now remove the SAP Protection on this
                    Try
                        ' A failed unprotect is only traced. The sheet still counts as protected,
                        ' and its password is still recorded.
                        iWorkbook.Worksheets(lSheetName).Unprotect(lSheetPWD)
                    Catch ex As Exception
                        Trace.WriteLine("============================ ERRORS!! ===========================")
                        Trace.WriteLine("Worksheet : " & lSheetName & " : Unable to remove the SAP Protection using the stored password")
                        Trace.WriteLine("Maybe the sheet is protected using Excel's inherent protection & not the 3.x BEx Analyzer's SAP protection")
                        Trace.WriteLine(ex.Message)
                        Trace.WriteLine(ex.StackTrace)
                        Trace.WriteLine("=================================================================")
                    End Try

                End If
            Next

            'One time code block after that
            If lSheetProtected Then
                'Update the Password Protection & Property 
                lOneProp.ID = "PROTECT_WORKBOOK"
                ' X marks protection as on, as with the item flags.
                lOneProp.VALUE = "X"
                lPropertyList.Add(lOneProp)

                'Workbook Password
                lOneProp.ID = "WORKBOOK_PASSWORD"
                ' With several protected sheets, only the password of the last one found is
                ' stored.
                lOneProp.VALUE = lSheetPWD
                lPropertyList.Add(lOneProp)
            End If

            'Style Update mode of the workbook
            lOneProp.ID = "STYLE_UPDATE_MODE"
            lOneProp.VALUE = CStr(2)            'Non distructive formatting by default
            lPropertyList.Add(lOneProp)

            'Refresh API Name
            If iRefreshExitExists Then
                ' Written only when AdaptWorkbookAPIs reported a SAPBEXonRefresh reference.
                lOneProp.ID = "REFRESH_EXIT_MACRO"
                lOneProp.VALUE = "SAPBEXonRefresh"
                lPropertyList.Add(lOneProp)
            End If

        Catch e As Exception
            ' Properties added before the error are kept and returned.
            Trace.WriteLine("============================ ERRORS!! ===========================")
            Trace.WriteLine("Error while reading the workbook properties")
            Trace.WriteLine(e.Message)
            Trace.WriteLine(e.StackTrace)
            Trace.WriteLine("=================================================================")
            pExcelApplication.Messages.AddFrontEndMessage("", "Problems while Upgrading Workbook Properties", BExMessage.MessageType.Warning, "BexUpgradeService : GetWorkbookProperties", "105", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        End Try

        Trace.WriteLine("Set the Workbook Properties: Finished")

        Return lPropertyList.ToArray(GetType(BExDeSer_Properties))

    End Function

    ''' <summary>
    ''' Repoints macro references from "sapbex.xla!" to "BExAnalyzer.xla!" in every VBA component.
    ''' It returns True when any module uses SAPBEXonRefresh.
    ''' </summary>
    Private Shared Function AdaptWorkbookAPIs(ByVal iWorkbook As Object) As Boolean
        Dim lModule As Object
        ' Set by either branch below, so a module is checked for SAPBEXonRefresh whether or not it
        ' also contains sapbex.xla!.
        Dim lRefreshExitExists As Boolean = False
        Trace.WriteLine("")
        Trace.WriteLine("Adapting the APIs : Begin...")
        Try
            ' Reading vbProject can throw when access to the VBA project is not allowed, and that
            ' error lands in the outer Catch. An error inside one component only skips that
            ' component, and the loop goes on to the next one.
            For Each lModule In iWorkbook.vbProject.VBComponents
                Try
                    Dim lCurrentLine As Long
                    Dim lName As String
                    ' Find with start 1,1 and end -1,-1 searches the whole module. Modules that
                    ' contain "sapbex.xla!" references are also checked for the refresh exit.
                    If lModule.CodeModule.Find("sapbex.xla!", 1, 1, -1, -1) Then
                        If lModule.CodeModule.Find("SAPBEXonRefresh", 1, 1, -1, -1) Then
                            lRefreshExitExists = True
                        End If

                        ' Lines are visited from the last one down to 1. ReplaceLine swaps one
                        ' line for one line, so the remaining line numbers stay valid.
                        lCurrentLine = lModule.CodeModule.CountOfLines()

                        ' A module with zero lines skips this loop.
                        Do While lCurrentLine <> 0
                            ' Lines with a count of 1 returns just line lCurrentLine.
                            lName = lModule.CodeModule.Lines(lCurrentLine, 1)
                            ' InStr with text comparison finds the reference in any letter case
                            ' and returns a 1-based position, hence the stringPos - 1 below.
                            Dim stringPos As Integer = InStr(1, lName, "sapbex.xla!", CompareMethod.Text)
                            ' A Dim inside a loop body keeps its value across iterations in VB,
                            ' which is why bChanged is reset after each write.
                            Dim bChanged As Boolean
                            Do While stringPos <> 0
                                ' The eleven characters at the match are the reference exactly as
                                ' it is cased on this line. Replace, which is case-sensitive,
                                ' swaps every copy with that casing at once, and the loop repeats
                                ' for copies cased differently. For example, Application.Run
                                ' "SAPBEX.XLA!MyMacro" becomes Application.Run
                                ' "BExAnalyzer.xla!MyMacro" in one pass.
                                lName = lName.Replace(lName.Substring(stringPos - 1, 11), "BExAnalyzer.xla!")
                                stringPos = InStr(1, lName, "sapbex.xla!", CompareMethod.Text)
                                bChanged = True
                            Loop
                            If bChanged Then
                                lModule.CodeModule.ReplaceLine(lCurrentLine, lName)
                                bChanged = False
                            End If
                            lCurrentLine = lCurrentLine - 1
                        Loop
                    Else 'Check if the refresh exit function is used
                        If lModule.CodeModule.Find("SAPBEXonRefresh", 1, 1, -1, -1) Then
                            lRefreshExitExists = True
                        Else
                            'if neither then go on
                            lCurrentLine = lModule.CodeModule.CountOfLines()

                            ' This branch only traces the text of each line, from the bottom up,
                            ' and changes nothing in the module.
                            Do While lCurrentLine <> 0
                                lName = lModule.CodeModule.Lines(lCurrentLine, 1)
                                Trace.WriteLine(lName)

                                lCurrentLine = lCurrentLine - 1
                            Loop
                        End If
                    End If

                Catch e As Exception
                    Trace.WriteLine("============================ ERRORS!! ===========================")
                    Trace.WriteLine("Errors occurred while adapting the old SAPBEX APIs")
                    Trace.WriteLine(e.Message)
                    Trace.WriteLine(e.StackTrace)
                    Trace.WriteLine("=================================================================")
                    pExcelApplication.Messages.AddFrontEndMessage("", "Problems while upgrading the 3.x Analyzer APIs", BExMessage.MessageType.Warning, "BExUpgradeService : AdaptWorkbookAPIs", "104", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
                End Try
            Next
        Catch e2 As Exception
            Trace.WriteLine("============================ ERRORS!! ===========================")
            Trace.WriteLine("Most probably Access to VBA Project denied")
            Trace.WriteLine(e2.Message)
            Trace.WriteLine("=================================================================")
            pExcelApplication.Messages.AddFrontEndMessage("", "Access to VBA Project denied", BExMessage.MessageType.Warning, "BExUpgradeService : AdaptWorkbookAPIs", "114", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        End Try

        Trace.WriteLine("Adapting the APIs : Finished")

        ' False when no scanned module mentions SAPBEXonRefresh, including when project access
        ' failed before any module was read.
        Return lRefreshExitExists

    End Function

End Class
#End Region
