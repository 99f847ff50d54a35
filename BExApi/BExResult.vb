'--------------------------------------------------------
' Summary:   	Contains the result of the databased calculations and documentation 
'                   from the OLAP Processor
' Description:  
' Date:  	Jan 29 12:24:47 2003
' <-- Start of Version History -->
' Jan 29 12:24:48 2003
'   Created
' <-- End of Version History -->
'--------------------------------------------------------
Public Class BExResult
    ''' <summary>
    ''' Grid of result cells. Serialize and the row and column methods read its Columns, Rows and
    ''' reference row or column, so a CreateFromDeSerAbap or CreateFromDeSer call must run before
    ''' them.
    ''' </summary>
    Private pGrid As BExGrid
    Private pText As BExTexts
    Private pTextElement As BExTextElements
    Private pFormats As BExFormats
    Private pSymbols As BExSymbols
    ''' <summary>
    ''' Set once by the constructor. It is passed to each new grid and gives the application and
    ''' name used for the timing statistic.
    ''' </summary>
    Private pDataProvider As BExDataProvider

    Friend Sub New(ByVal iDataProvider As BExDataProvider)
        pDataProvider = iDataProvider
    End Sub

    ''' <summary>
    ''' Builds symbols, grid, formats, texts and text elements, in that order, from the RFC result.
    ''' Each part is replaced by a new, empty object even when its input is Nothing or has no rows,
    ''' so after this call none of the properties returns Nothing. MaxX and MaxY carry the sheet
    ''' size to symbols, grid and formats.
    ''' </summary>
    Friend Sub CreateFromDeSerAbap(ByRef iResult As BExDeSer_ResultABAP)
        Dim Rate As Double
        ' Start time in ticks, which are 100-nanosecond units, held in a Double so the later
        ' division keeps fractions.
        Rate = Now.Ticks

        pSymbols = New BExSymbols
        If Not iResult.Symbols Is Nothing Then
            If iResult.Symbols.Count > 0 Then
                pSymbols.CreateFromDeSerAbap(iResult.Symbols, iResult.MaxX, iResult.MaxY)
            End If
        End If


        pGrid = New BExGrid(pDataProvider)
        If Not iResult.Grid Is Nothing Then
            If iResult.Grid.Count > 0 Then
                pGrid.CreateFromDeSerAbap(iResult.Grid, iResult.MaxX, iResult.MaxY)
            End If
        End If

        pFormats = New BExFormats()
        If Not iResult.Ranges Is Nothing Then
            If iResult.Ranges.Count > 0 Then
                pFormats.CreateFromDeSerAbap(iResult.Ranges, iResult.MaxX, iResult.MaxY)
            End If
        End If

        pText = New BExTexts
        If Not iResult.Text Is Nothing Then
            If iResult.Text.Count > 0 Then
                pText.CreateFromDeSerAbap(iResult.Text)
            End If
        End If

        pTextElement = New BExTextElements
        If Not iResult.TextElements Is Nothing Then
            If iResult.TextElements.Count > 0 Then
                pTextElement.CreateFromDeSerAbap(iResult.TextElements)
            End If
        End If

        ' Elapsed ticks become seconds by dividing by 10,000,000. For example, 25,000,000 elapsed
        ' ticks give 2.5.
        Rate = Now.Ticks - Rate
        Rate = Rate / 10000000
        ' The seconds are recorded as an average-time statistic for result creation, under this
        ' data provider's name.
        Me.DataProvider.Application.AddStatisticInfo( _
                BExApplication.BExStatisticEventID.CreateResult, _
                BExApplication.BExStatisticHandleType.AverageTimeValue, CDec(Rate), Me.DataProvider.Name, 0)
    End Sub

    ''' <summary>
    ''' Same build order as CreateFromDeSerAbap, but it reads the local array form, tests the arrays
    ''' by Length, and hands the grid a reference to this result. No timing statistic is recorded
    ''' here.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iDeSer As BExDeSer_Result)
        pSymbols = New BExSymbols
        If Not iDeSer.Symbols Is Nothing Then
            If iDeSer.Symbols.Length > 0 Then
                pSymbols.CreateFromDeSer(iDeSer.Symbols, iDeSer.MAX_X, iDeSer.MAX_Y)
            End If
        End If


        pGrid = New BExGrid(pDataProvider)
        If Not iDeSer.Grid Is Nothing Then
            If iDeSer.Grid.Length > 0 Then
                pGrid.CreateFromDeSer(Me, iDeSer.Grid, iDeSer.MAX_X, iDeSer.MAX_Y)
            End If
        End If

        pFormats = New BExFormats()
        If Not iDeSer.Ranges Is Nothing Then
            If iDeSer.Ranges.Length > 0 Then
                pFormats.CreateFromDeSer(iDeSer.Ranges, iDeSer.MAX_X, iDeSer.MAX_Y)
            End If
        End If

        pText = New BExTexts
        If Not iDeSer.Text Is Nothing Then
            If iDeSer.Text.Length > 0 Then
                pText.CreateFromDeSer(iDeSer.Text)
            End If
        End If

        pTextElement = New BExTextElements
        If Not iDeSer.TextElements Is Nothing Then
            If iDeSer.TextElements.Length > 0 Then
                pTextElement.CreateFromDeSer(iDeSer.TextElements)
            End If
        End If

    End Sub

    ''' <summary>
    ''' MAX_X is taken from the grid's columns and MAX_Y from its rows, matching how CreateFromDeSer
    ''' reads them back.
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Result
        Dim myDeSer As BExDeSer_Result
        myDeSer.MAX_X = pGrid.Columns
        myDeSer.MAX_Y = pGrid.Rows
        myDeSer.Ranges = SerializeRanges()
        myDeSer.Symbols = SerializeSymbols()
        myDeSer.Grid = SerializeGrid()
        myDeSer.TextElements = SerializeTextElements()
        Serialize = myDeSer
    End Function

    ''' <summary>
    ''' Returns information about all grid elements.
    ''' </summary>
    Private Function SerializeGrid() As BExDeSer_Grid()
        Dim i As Integer
        Dim aGrid As BExDeSer_Grid
        Dim myResult As BExDeSer_Grid()
        Try
            ' The array has one slot per cell, so 3 rows by 4 columns give 12 slots. Cells are
            ' copied in the grid's enumeration order. The Rows test skips enumeration when the
            ' grid has no rows.
            myResult = CType(Array.CreateInstance(GetType(BExDeSer_Grid), Grid.Rows * Grid.Columns), BExDeSer_Grid())
            If Grid.Rows > 0 Then
                For Each aGrid In Grid
                    myResult(i) = aGrid
                    i = i + 1
                Next
            End If
        Catch ex As Exception
            ' The exception is passed to RaiseXMessage. If it came before the array was created,
            ' the function returns Nothing.
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return myResult

    End Function

    Private Function SerializeRanges() As BExDeSer_Ranges()
        Dim aF As BExFormat
        Dim i As Integer
        Dim myResult As BExDeSer_Ranges()
        Try
            ' One slot per format, each filled by that format's own Serialize, in enumeration
            ' order.
            myResult = CType(Array.CreateInstance(GetType(BExDeSer_Ranges), pFormats.Count), BExDeSer_Ranges())
            For Each aF In Formats
                myResult(i) = aF.Serialize()
                i = i + 1
            Next
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return myResult
    End Function

    Private Function SerializeSymbols() As BExDeSer_Symbols()
        Dim aSymb As BExSymbol
        Dim i As Integer
        Dim myResult As BExDeSer_Symbols()
        Try
            ' Sized from the symbol count rather than the sheet size, so a result with no symbols
            ' yields an empty array.
            myResult = CType( _
                Array.CreateInstance(GetType(BExDeSer_Symbols), pSymbols.Count), _
                BExDeSer_Symbols())
            For Each aSymb In Symbols
                myResult(i) = aSymb.Serialize()
                i = i + 1
            Next
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return myResult
    End Function

    Private Function SerializeText() As BExDeSer_Text()
        Dim aT As BExDeSer_Text
        Dim iT As Integer
        Dim myResult As BExDeSer_Text()
        Try
            myResult = CType( _
                Array.CreateInstance(GetType(BExDeSer_Text), Grid.Rows * Grid.Columns), _
                BExDeSer_Text())
            For Each aT In pText
                myResult(iT) = aT
                iT = iT + 1
            Next
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return myResult
    End Function

    Private Function SerializeTextElements() As BExDeSer_TextElements()
        Dim aT As BExTextElement
        Dim iT As Integer
        Dim myResult As BExDeSer_TextElements()
        Try
            ' One slot per text element, each filled by that element's own Serialize.
            myResult = CType( _
                Array.CreateInstance(GetType(BExDeSer_TextElements), pTextElement.Count), _
                BExDeSer_TextElements())
            For Each aT In TextElements
                myResult(iT) = aT.Serialize()
                iT = iT + 1
            Next
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return myResult
    End Function

    Public ReadOnly Property DataProvider() As BExDataProvider
        Get
            Return pDataProvider
        End Get
    End Property

    ''' <summary>
    ''' Represents the Formatting Information and provides access to the 
    ''' formatting information of the OLAP Result
    ''' </summary>
    Public ReadOnly Property Formats() As BExFormats
        Get
            Return pFormats
        End Get
    End Property

    Public ReadOnly Property Grid() As BExGrid
        Get
            Return pGrid
        End Get
    End Property

    Public ReadOnly Property Symbols() As BExSymbols
        Get
            Return pSymbols
        End Get
    End Property

    Public ReadOnly Property TextElements() As BExTextElements
        Get
            Return pTextElement
        End Get
    End Property


    Friend Sub AppendRows(ByVal iNumber As Integer)
        ' Formats are updated first, so they receive the grid's column count, row count and
        ' reference row as they are before the grid grows.
        pFormats.AppendRows(iNumber, pGrid.Columns, pGrid.Rows, pGrid.RefRow)
        pGrid.AppendRows(iNumber)
    End Sub

    Friend Sub InsertRows(ByVal iPos As Integer, ByVal iNumber As Integer)
        ' As in AppendRows, formats see the grid's dimensions before the grid inserts iNumber rows
        ' at iPos.
        pFormats.InsertRows(iPos, iNumber, pGrid.Columns, pGrid.Rows, pGrid.RefRow)
        pGrid.InsertRows(iPos, iNumber)
    End Sub

    Friend Sub AppendColumns(ByVal iNumber As Integer)
        ' Formats are given the current columns, rows and reference column before the grid appends
        ' the new columns.
        pFormats.AppendColumns(iNumber, pGrid.Columns, pGrid.Rows, pGrid.RefColumn)
        pGrid.AppendColumns(iNumber)
    End Sub

    Friend Sub InsertColumns(ByVal iPos As Integer, ByVal iNumber As Integer)
        ' Formats are shifted using the grid's current size and reference column, and only then
        ' does the grid insert the columns.
        pFormats.InsertColumns(iPos, iNumber, pGrid.Columns, pGrid.Rows, pGrid.RefColumn)
        pGrid.InsertColumns(iPos, iNumber)
    End Sub

End Class
