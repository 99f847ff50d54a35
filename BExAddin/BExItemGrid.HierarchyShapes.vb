' Places clickable picture shapes over a grid rendered on an Excel worksheet: tree icons for
' hierarchy folder nodes, link icons for documents, and stacked pairs of small ascending and
' descending sort arrows. RenderHierarchyShapes walks the symbols of the data provider's result.
' It maps each symbol's X/Y from the clip area into a worksheet cell relative to the grid range's
' top-left cell, creates a shape through BExShape.CreateShapeFromFile, and positions the shape
' from that cell's Left and Top. Every shape it creates is appended to oShapeList and wired to
' OnIconClick, so the shape list and the click handling work on the same objects. COMException is
' imported for the per-symbol and per-size catch blocks that stop one failing shape from ending
' the whole render.
Imports System.Runtime.InteropServices

Partial Public Class BExItemGrid
    Inherits BExExcelItem

#Region "Render Stuff"


#Region "RenderHierarchyShapes"
    ''' <summary>
    ''' Draws the hierarchy, document and sort icons for the current result. Each call appends new
    ''' shapes to oShapeList and adds new Clicked handlers; it removes none of the existing shapes
    ''' itself.
    ''' </summary>
    Private Sub RenderHierarchyShapes()

        ' In Formula mode nothing is drawn, and the worksheet, the shape list and the performance
        ' counter are left untouched.
        If Not Formula Then
            Dim grid As Object
            ' shape is shared by the folder and document cases, while each sort case declares its
            ' own pair of locals inside its block.
            Dim shape As BExShape
            Dim iconFileName As String
            Dim shapeCount As Integer
            Dim lStartTime As Double

            ' There are two levels of error handling. This outer Try catches any exception and
            ' ends the loop. The inner Try, one per symbol, catches only COMException and lets the
            ' loop go on.
            Try
                ' Me.Range is given the worksheet name and oRangeAddress. grid is late-bound as
                ' Object, so Row and column are resolved at run time, and they give the sheet
                ' position of the grid's top-left cell that anchors every symbol offset below.
                grid = Me.Range(Me.Worksheet.Name, Me.oRangeAddress)
                ' lStartTime holds DateTime ticks (100-nanosecond units). It is reset after every
                ' symbol, so the performance counter receives one duration per symbol.
                lStartTime = DateTime.Now.Ticks
                ' Symbols come from the provider's current result. An empty collection creates no
                ' shapes, and only the final trace line runs.
                For Each symbol As api.BExSymbol In Me.DataProvider.Result.Symbols
                    ' The row and column limits are checked before any shape work. Example:
                    ' symbol.Y = 70000, oClipArea.Y1 = 0 and grid.Row = 1 give 70001, which is
                    ' above 65534, so only a trace is written. Only this symbol is skipped; the
                    ' For Each carries on with the next one.
                    If (symbol.Y - Me.oClipArea.Y1 + grid.Row) > 65534 Then
                        Trace.WriteLine("BExItemGrid.RenderHierarchyShapes: Exiting for too many rows:" & symbol.Y.ToString)
                    ElseIf (symbol.X - Me.oClipArea.X1 + grid.column) > 254 Then
                        Trace.WriteLine("BExItemGrid.RenderHierarchyShapes: Exiting for too many columns:" & symbol.X.ToString)
                    Else

                    Try
                        ' shapeCount counts symbols that passed the row and column limits, not
                        ' shapes made. A sort pair adds one, and a symbol outside the clip area or
                        ' of an unlisted type still adds one.
                        shapeCount = shapeCount + 1
                        Trace.WriteLine("Rendering Shape: " & shapeCount)

                        ' cellRef identifies a folder or document shape as "<object
                        ' name>:<position>", using the object name the result grid returns for the
                        ' symbol's coordinate. Each sort case overwrites it with its own prefixed
                        ' key before creating its shapes.
                        Dim symbolObjName As String = Me.DataProvider.Result.Grid.CellIObjnm(symbol.Coordinate)
                        Dim cellRef As String = symbolObjName & ":" & symbol.Position
                        ' Symbol types not listed here create no shape, but they still count in
                        ' shapeCount and in the timing.
                        Select Case CType(symbol.Type, api.BExSymbol.SymbolType)
                            Case api.BExSymbol.SymbolType.Folder, api.BExSymbol.SymbolType.MemberFolder, api.BExSymbol.SymbolType.TextFolder
                                Dim left As Long
                                Dim top As Long
                                ' Folder icons depend only on DisplayHierarchyIcons. The sort
                                ' cases check DisplaySortIcons, and document icons have no switch.
                                If DisplayHierarchyIcons _
                                Then
                                    ' Folder and TextFolder share the text tree-item image, while
                                    ' MemberFolder gets the plain tree-item image.
                                    If symbol.Type = api.BExSymbol.SymbolType.Folder Or symbol.Type = api.BExSymbol.SymbolType.TextFolder Then
                                        iconFileName = common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.TreeItemText)
                                    ElseIf symbol.Type = api.BExSymbol.SymbolType.MemberFolder Then
                                        iconFileName = common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.TreeItem)
                                    End If
                                    ' The folder clip test accepts X from X1 + 1 to X2 + 1 and Y
                                    ' from Y1 + 1 to Y2 + 1, whereas the document and sort tests
                                    ' stop Y at Y2. With Y1 = 0 and Y2 = 10, a folder at Y = 11 is
                                    ' drawn and a sort symbol at Y = 11 is not.
                                    If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                    symbol.X <= (Me.oClipArea.X2 + 1) And _
                                    symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                    symbol.Y <= ((Me.oClipArea.Y2 + 1)) Then
                                        ' The shape is created with the DesignIconClicked name and
                                        ' Move placement. It is added to oShapeList, made visible,
                                        ' and then hooked to OnIconClick.
                                        shape = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, iconFileName, Me, "DesignIconClicked", "", "", True, BExShape.BExShapePlacement.Move)
                                        Me.oShapeList.Add(shape)
                                        shape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                        AddHandler shape.Clicked, AddressOf OnIconClick

                                        ' Target cell: row = symbol.Y - Y1 + grid.Row - 1, and the
                                        ' column is found the same way from X. Example: Y1 = 0,
                                        ' grid.Row = 5 and symbol.Y = 1 give row 5, the grid's
                                        ' first row, because the -1 offsets the +1 lower bound of
                                        ' the clip test. Start and end are the same Cells call, so
                                        ' the range is one cell.
                                        Dim cell As Object = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                        left = CLng(cell.Left)
                                        top = CLng(cell.Top)
                                        ' The icon is indented by hierarchy level, 9 units for
                                        ' each level past the first. TLevel 1 puts it at
                                        ' cell.Left, and TLevel 3 puts it at cell.Left + 18; the
                                        ' top stays flush with the cell.
                                        shape.Left = left + 9 * CInt(symbol.TLevel) - 9
                                        shape.Top = top
                                    End If
                                End If
                            ' A document symbol gets an icon only when it is inside the clip area
                            ' and carries a non-empty URL. The shape is given the URL and the
                            ' StartBrowserToViewDocuments text in place of a handler name.
                            Case api.BExSymbol.SymbolType.Document
                                Dim cell As Object
                                Dim left As Long
                                Dim top As Long
                                iconFileName = Me.cIconDocumentIcon
                                If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                   symbol.X <= (Me.oClipArea.X2 + 1) And _
                                   symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                   symbol.Y <= ((Me.oClipArea.Y2)) And _
                                   symbol.URL <> "" Then
                                    shape = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.Document), Me, "", symbol.URL, BExAddInTexts.StartBrowserToViewDocuments, False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shape)
                                    shape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
                                    AddHandler shape.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    left = CLng(cell.Left)
                                    top = CLng(cell.Top)
                                    ' Fixed offsets place the icon 1 unit right and 2 units down
                                    ' inside the cell, with no level indent.
                                    shape.Left = left + 1
                                    shape.Top = top + 2
                                End If
                            ' A SortKeyAscending symbol stands for a whole sort control: two 4x4
                            ' arrows stacked in one cell. The ascending arrow sits at Top + 1 and
                            ' the descending arrow at Top + 7, both at Left + 2.
                            Case api.BExSymbol.SymbolType.SortKeyAscending
                                ' Exit Select skips the pair when sort icons are off, but the
                                ' timing after the Select still runs for this symbol.
                                If DisplaySortIcons = False Then Exit Select
                                If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                  symbol.X <= (Me.oClipArea.X2 + 1) And _
                                  symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                  symbol.Y <= ((Me.oClipArea.Y2)) Then

                                    Dim left As Long
                                    Dim top As Long
                                    Dim indent As Integer
                                    Dim shpSortKeyAscending As BExShape
                                    Dim shpSortKeyDescending As BExShape
                                    Dim cell As Object

                                    ' The prefix plus symbol.Text replaces the object:position
                                    ' reference, so each arrow's reference carries its sort kind,
                                    ' its direction and the symbol text.
                                    cellRef = "SortKeyAscending:" & symbol.Text
                                    shpSortKeyAscending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicon), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortKeyAscending)
                                    shpSortKeyAscending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortKeyAscending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    indent = 2
                                    ' Left + 2 and Top + 1 keep the small ascending arrow just
                                    ' inside the top-left corner of the cell.
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 1)
                                    shpSortKeyAscending.Left = left
                                    shpSortKeyAscending.Top = top

                                    ' Sizing goes through the shape's Control. A COMException here
                                    ' is swallowed, so the arrow keeps whatever size it was
                                    ' created with and the second arrow is still built.
                                    Try
                                        shpSortKeyAscending.Control.Width = 4
                                        shpSortKeyAscending.Control.height = 4
                                    Catch ex As COMException
                                    End Try


                                    ' The descending arrow is built from the same ascending symbol
                                    ' and placed in the same cell, since the SortKeyDescending
                                    ' symbol gets no pass of its own.
                                    cellRef = "SortKeyDescending:" & symbol.Text
                                    shpSortKeyDescending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicondesc), Me, "DesignIconClicked", "", "", True, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortKeyDescending)
                                    shpSortKeyDescending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortKeyDescending.Clicked, AddressOf OnIconClick

                                    ' The cell is looked up again with the same formula, so it is
                                    ' the same cell the ascending arrow used.
                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))

                                    Try
                                        shpSortKeyDescending.Control.Width = 4
                                        shpSortKeyDescending.Control.height = 4
                                    Catch ex As COMException
                                    End Try

                                    indent = 2
                                    ' With the ascending arrow covering Top + 1 to Top + 5, Top +
                                    ' 7 starts the descending arrow 2 units below it.
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 7)
                                    shpSortKeyDescending.Left = left
                                    shpSortKeyDescending.Top = top

                                End If
                            ' This case is left empty because SortKeyAscending already created
                            ' both arrows, so shapes made here as well would stack on top of them.
                            Case api.BExSymbol.SymbolType.SortKeyDescending
                                'Do nothing cause SymbolType.SortKeyAscending was already handled  
                            Case api.BExSymbol.SymbolType.SortTextAscending

                                ' The text sort follows the same layout as the key sort; only the
                                ' reference prefixes and the image list order differ.
                                If DisplaySortIcons = False Then Exit Select
                                If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                 symbol.X <= (Me.oClipArea.X2 + 1) And _
                                 symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                 symbol.Y <= ((Me.oClipArea.Y2)) Then

                                    Dim left As Long
                                    Dim top As Long
                                    Dim indent As Integer
                                    Dim shpSortTextAscending As BExShape
                                    Dim shpSortTextDescending As BExShape
                                    Dim cell As Object

                                    ' As in the key sort, only symbol.Text follows the prefix,
                                    ' with no SubText.
                                    cellRef = "SortTextAscending:" & symbol.Text
                                    shpSortTextAscending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicon), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortTextAscending)
                                    shpSortTextAscending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortTextAscending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 1)
                                    shpSortTextAscending.Left = left
                                    shpSortTextAscending.Top = top

                                    Try
                                        shpSortTextAscending.Control.Width = 4
                                        shpSortTextAscending.Control.height = 4
                                    Catch ex As COMException
                                    End Try


                                    cellRef = "SortTextDescending:" & symbol.Text
                                    shpSortTextDescending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicondesc), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortTextDescending)
                                    shpSortTextDescending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortTextDescending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))

                                    Try
                                        shpSortTextDescending.Control.Width = 4
                                        shpSortTextDescending.Control.height = 4
                                    Catch ex As COMException
                                    End Try

                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 7)
                                    shpSortTextDescending.Left = left
                                    shpSortTextDescending.Top = top

                                End If
                            ' This case is left empty because SortTextAscending draws the
                            ' descending arrow too.
                            Case api.BExSymbol.SymbolType.SortTextDescending
                                'Do nothing cause SymbolType.SortTextAscending was already handled  
                            Case api.BExSymbol.SymbolType.SortAttributeTextAscending
                                ' The attribute text sort uses the same two-arrow layout and the
                                ' same DisplaySortIcons check.
                                If DisplaySortIcons = False Then Exit Select
                                If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                    symbol.X <= (Me.oClipArea.X2 + 1) And _
                                    symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                    symbol.Y <= ((Me.oClipArea.Y2)) Then

                                    Dim left As Long
                                    Dim top As Long
                                    Dim indent As Integer
                                    Dim shpSortAttributeAscending As BExShape
                                    Dim shpSortAttributeDescending As BExShape
                                    Dim cell As Object

                                    ' Attribute references add SubText as
                                    ' "<prefix>:<Text>:<SubText>", so two attributes that share
                                    ' the same Text still get distinct references.
                                    cellRef = "SortAttributeTextAscending:" & symbol.Text & ":" & symbol.SubText
                                    shpSortAttributeAscending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicon), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortAttributeAscending)
                                    shpSortAttributeAscending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortAttributeAscending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 1)
                                    shpSortAttributeAscending.Left = left
                                    shpSortAttributeAscending.Top = top

                                    Try
                                        shpSortAttributeAscending.Control.Width = 4
                                        shpSortAttributeAscending.Control.height = 4
                                    Catch ex As COMException
                                    End Try

                                    ' The descending attribute reference uses the same Text and
                                    ' SubText, so the two arrows differ only in their prefix.
                                    cellRef = "SortAttributeTextDescending:" & symbol.Text & ":" & symbol.SubText
                                    shpSortAttributeDescending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicondesc), Me, "DesignIconClicked", "", "", True, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortAttributeDescending)
                                    shpSortAttributeDescending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortAttributeDescending.Clicked, AddressOf OnIconClick
                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    Try
                                        shpSortAttributeDescending.Control.Width = 4
                                        shpSortAttributeDescending.Control.height = 4
                                    Catch ex As COMException
                                    End Try
                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 7)
                                    shpSortAttributeDescending.Left = left
                                    shpSortAttributeDescending.Top = top

                                End If
                            ' This case is left empty because the ascending attribute text case
                            ' draws both arrows.
                            Case api.BExSymbol.SymbolType.SortAttributeTextDescending
                                'Do nothing cause SymbolType.SortAttributeTextAscending was already handled  
                            Case api.BExSymbol.SymbolType.SortAttributeKeyAscending
                                ' The attribute key sort has the same layout and SubText-qualified
                                ' references as the attribute text case, with Key in the prefixes.
                                If DisplaySortIcons = False Then Exit Select
                                If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                 symbol.X <= (Me.oClipArea.X2 + 1) And _
                                 symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                 symbol.Y <= ((Me.oClipArea.Y2)) Then

                                    Dim left As Long
                                    Dim top As Long
                                    Dim indent As Integer
                                    Dim shpSortAttributeAscending As BExShape
                                    Dim shpSortAttributeDescending As BExShape
                                    Dim cell As Object

                                    ' The key prefixes keep these references apart from the
                                    ' text-attribute ones built from the same Text and SubText.
                                    cellRef = "SortAttributeKeyAscending:" & symbol.Text & ":" & symbol.SubText
                                    shpSortAttributeAscending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicon), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortAttributeAscending)
                                    shpSortAttributeAscending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortAttributeAscending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 1)
                                    shpSortAttributeAscending.Left = left
                                    shpSortAttributeAscending.Top = top
                                    Try
                                        shpSortAttributeAscending.Control.Width = 4
                                        shpSortAttributeAscending.Control.height = 4
                                    Catch ex As COMException
                                    End Try


                                    cellRef = "SortAttributeKeyDescending:" & symbol.Text & ":" & symbol.SubText
                                    shpSortAttributeDescending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicondesc), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortAttributeDescending)
                                    shpSortAttributeDescending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortAttributeDescending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    Try
                                        shpSortAttributeDescending.Control.Width = 4
                                        shpSortAttributeDescending.Control.height = 4
                                    Catch ex As COMException
                                    End Try
                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 7)
                                    shpSortAttributeDescending.Left = left
                                    shpSortAttributeDescending.Top = top

                                End If
                            ' The value sort uses the same arrow pair, but its descending arrow's
                            ' sizing and positioning failures are caught and traced on their own.
                            ' A failed move therefore does not reach the per-symbol catch.
                            Case api.BExSymbol.SymbolType.SortValueAscending
                                If DisplaySortIcons = False Then Exit Select
                                If symbol.X >= (Me.oClipArea.X1 + 1) And _
                                       symbol.X <= (Me.oClipArea.X2 + 1) And _
                                       symbol.Y >= ((Me.oClipArea.Y1 + 1)) And _
                                       symbol.Y <= ((Me.oClipArea.Y2)) Then

                                    Dim left As Long
                                    Dim top As Long
                                    Dim indent As Integer
                                    Dim shpSortValueAscending As BExShape
                                    Dim shpSortValueDescending As BExShape
                                    Dim cell As Object

                                    ' Value references also include SubText, in the form
                                    ' "<prefix>:<Text>:<SubText>".
                                    cellRef = "SortValueAscending:" & symbol.Text & ":" & symbol.SubText
                                    shpSortValueAscending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicon), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortValueAscending)
                                    shpSortValueAscending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortValueAscending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    indent = 2
                                    left = CLng(cell.Left + indent) : top = CLng(cell.Top + 1)
                                    shpSortValueAscending.Left = left
                                    shpSortValueAscending.Top = top
                                    Try
                                        shpSortValueAscending.Control.Width = 4
                                        shpSortValueAscending.Control.height = 4
                                    Catch ex As COMException
                                    End Try


                                    cellRef = "SortValueDescending:" & symbol.Text & ":" & symbol.SubText
                                    shpSortValueDescending = BExShape.CreateShapeFromFile(cellRef, Me.Worksheet, common.BExSharedImageList.FileName(common.BExSharedImageList.BExImage.dsicondesc), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.Move)
                                    Me.oShapeList.Add(shpSortValueDescending)
                                    shpSortValueDescending.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                                    AddHandler shpSortValueDescending.Clicked, AddressOf OnIconClick

                                    cell = Me.Worksheet.Range(Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1), Me.Worksheet.Cells(symbol.Y - Me.oClipArea.Y1 + grid.Row - 1, symbol.X - Me.oClipArea.X1 + grid.column - 1))
                                    ' Unlike the other sort cases, a sizing failure here is traced
                                    ' rather than silently dropped.
                                    Try
                                        shpSortValueDescending.Control.Width = 4
                                        shpSortValueDescending.Control.height = 4
                                    Catch ex As COMException
                                        Trace.WriteLine("BExItemGrid.RenderHierarchyShapes03: " & ex.Message)
                                    End Try

                                    ' These are the same offsets as the other descending arrows
                                    ' (Left + 2, Top + 7), written without the indent variable.
                                    left = CLng(cell.Left + 2)
                                    top = CLng(cell.Top + 7)
                                    ' If setting the position throws a COMException, the arrow
                                    ' stays wherever it was created, and the trace records the
                                    ' message.
                                    Try
                                        shpSortValueDescending.Left = left
                                        shpSortValueDescending.Top = top
                                    Catch ex As COMException
                                        Trace.WriteLine("BExItemGrid.RenderHierarchyShapes02: " & ex.Message)
                                    End Try
                                End If
                            ' This case is left empty because SortValueAscending draws both value
                            ' arrows.
                            Case api.BExSymbol.SymbolType.SortValueDescending
                                'Do nothing cause SymbolType.SortValueAscending was already handled  
                        End Select
                    Catch ex As COMException
                        ' A COMException from this symbol's shapes is logged and flushed, and the
                        ' loop moves on. Shapes already added to oShapeList for this symbol stay
                        ' in the list.
                        Trace.WriteLine("BExItemGrid.RenderHierarchyShapes01: " & ex.Message)
                        Trace.Flush()
                    End Try

                    End If
                    ' The ticks spent on this symbol go to the hierarchy-shape counter, including
                    ' symbols that were skipped or drew nothing. Resetting lStartTime starts the
                    ' next measurement.
                    BExPerformanceCounter.IncreaseHierarchyShapes(DateTime.Now.Ticks - lStartTime)
                    lStartTime = DateTime.Now.Ticks
                Next symbol
            Catch ex1 As Exception
                ' Any other exception ends the whole loop: the remaining symbols get no shapes,
                ' and the error is passed to BExXMessage.RaiseXMessage.
                BExXMessage.RaiseXMessage(ex1)
            End Try
            ' Because lStartTime was reset after the last symbol, this logs only the time since
            ' then. Dividing ticks by 1,000,000 gives tenths of a second, so a value of 5 means
            ' half a second.
            Trace.WriteLine("RenderHierarchyShapes: " & ((DateTime.Now.Ticks - lStartTime) / 1000000).ToString())
        End If
    End Sub
#End Region

#End Region

End Class
