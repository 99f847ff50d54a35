''' <summary>Opening a query into a new workbook: the analysis grid is written into the sheet from the server stand-in's result.</summary>
Public Class QueryTests

    ''' <summary>True when a cell of the active sheet's first rows and columns holds the value.</summary>
    Friend Shared Function SheetHolds(ByVal iValue As Object) As Boolean
        ' Scans only rows 1 to 30 and columns 1 to 10 of the active sheet. Object.Equals compares
        ' boxed type as well as value, so a boxed Integer never equals a boxed Double; callers
        ' therefore pass numbers as Doubles, such as 11.0 rather than 11.
        Dim lSheet As Object = Host.App.ActiveSheet
        For r As Integer = 1 To 30
            For c As Integer = 1 To 10
                If Object.Equals(lSheet.Cells(r, c).Value, iValue) Then Return True
            Next
        Next
        ' Reached when no cell in the window matches, including a match below row 30 or right of
        ' column 10.
        Return False
    End Function

    <Fact>
    Public Sub RunQueryOpensANewWorkbookWithTheGrid()
        Host.LogOnWhenAsked()
        ' OnHost takes a function, so the lambda returns True only to satisfy it; RunQuery itself
        ' runs on the host's thread.
        Host.OnHost(Function()
                        Host.Connect.RunQuery("ZSALES_Q001")
                        Return True
                    End Function)
        ' The grid can be written after RunQuery returns, so this check is retried through
        ' WaitUntil. The caption check that follows needs only one look once the number is there.
        Assert.True(Host.WaitUntil(Function() SheetHolds(745.75)))
        Assert.True(Host.OnHost(Function() SheetHolds("Germany")))
    End Sub

    ''' <summary>Stores the query's elements on ZSALES_C1 as the designer saves a new query.</summary>
    Private Shared Sub Store(ByVal iQuery As String, ByVal iDir As RSZ_X_ELTDIRTable, ByVal iXRef As RSZ_X_ELTXREFTable, ByVal iSelect As RSZ_X_SELECTTable, ByVal iRange As RSZ_X_RANGETable)
        ' Adds three tables to the caller's four. The component directory row maps the temporary
        ' uid "!1" to the query name, and the component row ties it to ZSALES_C1. Every caller
        ' also uses "!1" for its report element.
        Dim lTables As New Hashtable From {{IRZX0.QueryTableName.RszEltDir, iDir}, {IRZX0.QueryTableName.RszEltXRef, iXRef}, {IRZX0.QueryTableName.RszSelect, iSelect},
            {IRZX0.QueryTableName.RszRange, iRange}, {IRZX0.QueryTableName.RszCompDir, New RSZ_X_COMPDIRTable From {New RSZ_X_COMPDIR With {.COMPUID = "!1", .COMPID = iQuery}}},
            {IRZX0.QueryTableName.RszCompIc, New RSZ_X_COMPICTable From {New RSZ_X_COMPIC With {.COMPUID = "!1", .INFOCUBE = "ZSALES_C1"}}}, {IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable}}
        ' lSubrc starts at -1, so the assertion fails unless the call itself sets it to 0.
        Dim lGenUniId As String = Nothing, lSubrc As Integer = -1
        CommunicationFactory.RZX0.rszxComponentSetNew("!1", Nothing, Nothing, Nothing, "0000000000", lTables, lGenUniId, lSubrc)
        Assert.Equal(0, lSubrc)
    End Sub

    <Fact>
    Public Sub QueryStoredByTheDesignerRunsWithItsLayoutFixedFilterAndReusableRestrictedKeyFigure()
        Host.OpenQuery("ZSALES_Q001")
        ' as the designer stores it: the query's sheet has Country (fixed to DE and FR) in the rows, Calendar Year and the
        ' key figure structure (Revenue, then a member using the reusable Quantity of France) in the columns
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        ' Each pair is a uid and a DEFTP. TXTLG is "Quantity France" for 7, empty for 8 and "Sales
        ' DE FR" for every other element.
        For Each lElement As String() In {({"1", "REP"}), ({"2", "SHT"}), ({"3", "SEL"}), ({"4", "SEL"}), ({"5", "STR"}), ({"6", "SEL"}), ({"7", "SEL"}), ({"8", "SEL"})}
            lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!" & lElement(0), .DEFTP = lElement(1), .TXTLG = If(lElement(0) = "7", "Quantity France", If(lElement(0) = "8", "", "Sales DE FR"))})
        Next
        ' Each triple is a source uid, a target uid and LAYTP. POSN is the count before the row is
        ' added, so the six rows get positions 0 to 5 in order.
        For Each lRef As String() In {({"1", "2", "SHT"}), ({"2", "3", "ROW"}), ({"2", "4", "COL"}), ({"2", "5", "COL"}), ({"5", "6", "NIL"}), ({"5", "8", "NIL"})}
            lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!" & lRef(0), .TELTUID = "!" & lRef(1), .LAYTP = lRef(2), .POSN = CStr(lXRef.Count)})
        Next
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!3", .IOBJNM = "0COUNTRY", .SOTP = "3"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!4", .IOBJNM = "0CALYEAR"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!6", .IOBJNM = "1KYFNM"})
        ' Two inclusive EQ lines on !3 keep only DE and FR, so the United States drops out of the
        ' rows.
        For Each lLow As String In {"DE", "FR"}
            lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!3", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = lLow, .LOWFLAG = "1", .SOTP = "1"})
        Next
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!6", .IOBJNM = "1KYFNM", .SIGN = "I", .OPT = "EQ", .LOW = "ZREVENUE", .LOWFLAG = "1"})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!7", .IOBJNM = "1KYFNM", .SIGN = "I", .OPT = "EQ", .LOW = "ZQUANTITY", .LOWFLAG = "1"})
        ' !7 restricts Quantity to France. It has no layout row and is reached only through !8's
        ' range below.
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!7", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = "FR", .LOWFLAG = "1"})
        ' LOW holds the element uid "!7" instead of a value. LOWFLAG is "2" here, as in every row
        ' in this file whose LOW names an element, and "1" where LOW is a literal.
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!8", .IOBJNM = "1KYFNM", .SIGN = "I", .OPT = "EQ", .LOW = "!7", .LOWFLAG = "2"})
        Store("ZSALES_QDEFR", lDir, lXRef, lSelect, lRange)

        Host.OpenQuery("ZSALES_QDEFR")
        ' Revenue of 2025 (DE 120.50 + FR 95.25) and of both years, without the United States; the quantity of France (8 + 3)
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(215.75) AndAlso QueryTests.SheetHolds(335.75) AndAlso Not QueryTests.SheetHolds("United States")))
        ' 11.0 is a Double because SheetHolds compares by type.
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds("Quantity France") AndAlso QueryTests.SheetHolds(11.0)))
    End Sub

    <Fact>
    Public Sub SecondStructureOfSelectionsGivesTheLinesOfItsAxis()
        Host.OpenQuery("ZSALES_Q001")
        ' as the designer stores it: the sheet has a structure "Years" in the rows (Year 2026, Year 2025, each restricting Calendar
        ' Year) and the key figure structure (Revenue, Quantity) in the columns
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        ' The third field of each row becomes the element's text (TXTLG).
        For Each lElement As String() In {({"1", "REP", "Years"}), ({"2", "SHT", ""}), ({"3", "STR", "Years"}), ({"4", "SEL", "Year 2026"}), ({"5", "SEL", "Year 2025"}),
                                          ({"6", "STR", "Key Figures"}), ({"7", "SEL", "Revenue"}), ({"8", "SEL", "Quantity"})}
            lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!" & lElement(0), .DEFTP = lElement(1), .TXTLG = lElement(2)})
        Next
        ' The sheet !2 puts structure !3 in the rows and structure !6 in the columns. The four
        ' selections hang under their structures with LAYTP NIL.
        For Each lRef As String() In {({"1", "2", "SHT"}), ({"2", "3", "ROW"}), ({"2", "6", "COL"}), ({"3", "4", "NIL"}), ({"3", "5", "NIL"}), ({"6", "7", "NIL"}), ({"6", "8", "NIL"})}
            lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!" & lRef(0), .TELTUID = "!" & lRef(1), .LAYTP = lRef(2), .POSN = CStr(lXRef.Count)})
        Next
        ' Each selection gets a SELECT row and an inclusive EQ range on a literal value, for
        ' example !4 on 0CALYEAR 2026.
        For Each lSel As String() In {({"4", "0CALYEAR", "2026"}), ({"5", "0CALYEAR", "2025"}), ({"7", "1KYFNM", "ZREVENUE"}), ({"8", "1KYFNM", "ZQUANTITY"})}
            lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!" & lSel(0), .IOBJNM = lSel(1)})
            lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!" & lSel(0), .IOBJNM = lSel(1), .SIGN = "I", .OPT = "EQ", .LOW = lSel(2), .LOWFLAG = "1"})
        Next
        Store("ZSALES_QYEARS", lDir, lXRef, lSelect, lRange)

        Host.OpenQuery("ZSALES_QYEARS")
        ' a line a year, Year 2026 with its revenue (80 + 40 + 60 + 150) and quantity (6 + 3 + 5 + 9); no key figures in the rows repeating the totals
        Assert.True(Host.OnHost(Function() SheetHolds("Year 2026") AndAlso SheetHolds(330.0) AndAlso SheetHolds(23.0) AndAlso Not SheetHolds(745.75)))
    End Sub

    <Fact>
    Public Sub ConditionSwitchedInTheListChangesTheLinesAndAnExceptionMarksItsCells()
        Host.OpenQuery("ZSALES_Q001")
        ' as the designer stores it: Country in the rows, Revenue in the columns, the active condition Revenue > 150 and
        ' the exception Revenue > 300 at Bad 1
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        ' The report !1 carries the rows and columns directly, with no sheet element between them.
        For Each lElement As String() In {({"1", "REP"}), ({"2", "SEL"}), ({"3", "STR"}), ({"4", "SEL"}), ({"5", "CON"}), ({"6", "EXC"})}
            ' The string comparison lElement(0) > "4" is true only for "5" and "6". The condition
            ' and the exception therefore get DEFTP "SEL" with SUBDEFTP CON or EXC, while the
            ' others keep their own type in both fields.
            lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!" & lElement(0), .DEFTP = If(lElement(0) > "4", "SEL", lElement(1)), .SUBDEFTP = lElement(1), .TXTLG = If(lElement(0) = "5", "Over 150", "Sales over")})
        Next
        For Each lRef As String() In {({"1", "2", "ROW"}), ({"1", "3", "COL"}), ({"3", "4", "NIL"}), ({"1", "5", "NIL"}), ({"1", "6", "NIL"})}
            lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!" & lRef(0), .TELTUID = "!" & lRef(1), .LAYTP = lRef(2), .POSN = CStr(lXRef.Count)})
        Next
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!2", .IOBJNM = "0COUNTRY"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!4", .IOBJNM = "1KYFNM"})
        ' CONTYPE 1 on !5 and CONTYPE 2 on !6 separate the condition from the exception. ACTIVE
        ' "X" makes both active when the query is stored.
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!5", .IOBJNM = "1CONDITION", .CONTYPE = "1", .ACTIVE = "X"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!6", .IOBJNM = "1EXCEPTION", .CONTYPE = "2", .ACTIVE = "X"})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!4", .IOBJNM = "1KYFNM", .SIGN = "I", .OPT = "EQ", .LOW = "ZREVENUE", .LOWFLAG = "1"})
        ' !5 and !6 each get two range lines. The 1STRUC line points LOW at the Revenue member !4
        ' (LOWFLAG 2). The 1VALUE line carries the operator and threshold, and only the exception
        ' carries alert level "07".
        For Each lLine As String() In {({"5", "1CONDITION", "GT", "150", ""}), ({"6", "1EXCEPTION", "GT", "300", "07"})}
            lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!" & lLine(0), .IOBJNM = lLine(1), .TERM = "0000", .FACTOR = "0001", .FACIOBJNM = "1STRUC", .OPT = "EQ", .LOW = "!4", .LOWFLAG = "2"})
            lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!" & lLine(0), .IOBJNM = lLine(1), .TERM = "0000", .FACIOBJNM = "1VALUE", .SIGN = "I", .OPT = lLine(2), .LOW = lLine(3), .LOWFLAG = "1", .ALERTLEVEL = lLine(4)})
        Next
        Store("ZSALES_QCOND", lDir, lXRef, lSelect, lRange)

        Host.OpenQuery("ZSALES_QCOND")
        ' Inserted at row 2, column 6, so its first caption lands in F2, as checked below.
        Dim lList As Object = DesignItemTests.Insert(2, 6, "BExItemConditionList")
        Try
            DesignItemTests.ChangeInPropertiesDialog(lList)
        Finally
            DesignItemTests.DesignModeOff()
        End Try
        Host.WaitForBackend()
        ' Reads column A, rows 2 to 6, joined by commas. CStr of an empty cell gives "", so two
        ' filtered lines plus the result leave the trailing ",,".
        Dim lLines As Func(Of String) = Function() Host.OnHost(Function() String.Join(",", Enumerable.Range(2, 5).Select(Function(r) CStr(Host.App.ActiveSheet.Cells(r, 1).Value))))
        Assert.Equal("Germany,United States,Overall Result,,", lLines())
        Assert.Equal("Over 150", Host.OnHost(Function() CStr(Host.App.ActiveSheet.Range("F2").Value)))
        ' Row 3 is United States (from the line list above), so B3 is its Revenue cell, which
        ' carries the exception's style.
        Assert.Equal("SAPBEXexcBad7", Host.OnHost(Function() CStr(Host.App.ActiveSheet.Range("B3").Style)))
        ' a click on the condition's icon in the list switches it off: every country's line
        Dim lIcons As IDictionary = CType(lList.GetType().GetField("pToggleIconList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lList), IDictionary)
        ' Setting the host program's static Caller to the shape's name makes DesignIconClicked act
        ' as if that icon were clicked.
        GetType(Excel.HostProgram).GetField("Caller", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, lIcons.Values.Cast(Of Object)().Single().Name)
        Host.RunMacro("DesignIconClicked")
        Host.WaitForBackend()
        ' With the condition off, all four countries and the result fill rows 2 to 6.
        Assert.Equal("Germany,France,Italy,United States,Overall Result", lLines())
    End Sub

    <Fact>
    Public Sub RefreshMacroPausesAndThenRendersTheGridAgain()
        Host.OpenQuery("ZSALES_Q001")
        Assert.True(Host.OnHost(Function() SheetHolds(745.75)))
        Host.OnHost(Function()
                        ' Writing 1 into B6 overwrites the only 745.75 in the scanned window,
                        ' which the next assertion confirms.
                        Host.App.ActiveSheet.Cells(6, 2).Value = 1
                        Return True
                    End Function)
        Assert.False(Host.OnHost(Function() SheetHolds(745.75)))
        ' The refresh button switches automatic refresh off, and on again, which renders.
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        ' After the first refresh the overwritten cell is still there, since nothing has been
        ' rendered yet.
        Assert.False(Host.OnHost(Function() SheetHolds(745.75)))
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Assert.True(Host.OnHost(Function() SheetHolds(745.75)))
    End Sub

End Class
