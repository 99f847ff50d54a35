'--------------------------------------------------------
' Summary:   	A collection of BExSymbol
' Description:  
' Date:  	Oct 24 16:48:51 2001
' <-- Start of Version History -->
' Oct 24 16:48:51 2001
'   Created
' <-- End of Version History -->
'--------------------------------------------------------
Public Class BExSymbols
    Implements IEnumerable
    ''' <summary>
    ''' Sheet size from the last CreateFrom call. It is reset to 0 when either incoming dimension is
    ''' not positive.
    ''' </summary>
    Private pRows As Integer
    Private pColumns As Integer

    Private pList As IList

    Friend Sub AddSymbol(ByVal iSymbol As BExDeSer_Symbols)
        Dim mySymb As BExSymbol
        mySymb = New BExSymbol
        mySymb.CreateFromDeSer(iSymbol)
        pList.Add(mySymb)
    End Sub

    Friend Sub New()
        pList = New ArrayList
    End Sub

    Friend Sub CreateFromDeSer(ByVal iSymbols() As BExDeSer_Symbols, _
        ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        ' Both dimensions must be positive. Otherwise the size becomes 0 and the existing list is
        ' kept unchanged, so no symbols are added.
        If iMaxY > 0 And iMaxX > 0 Then
            pColumns = iMaxX
            pRows = iMaxY
            pList = New ArrayList
            Dim aSymb As BExSymbol
            For Each mySymb As BExDeSer_Symbols In iSymbols
                aSymb = New BExSymbol
                aSymb.CreateFromDeSer(mySymb)
                pList.Add(aSymb)
            Next


        Else
            pRows = 0
            pColumns = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule as CreateFromDeSer. Each RFC row is copied field by field into a new symbol.
    ''' </summary>
    Friend Sub CreateFromDeSerAbap(ByRef iSymbols As dramevel.bi.et.Communication.RSR_XLS_RFC.RSR_XLS_SYMBOLSTable, _
        ByVal iMaxX As Integer, ByVal iMaxY As Integer)

        If iMaxY > 0 And iMaxX > 0 Then
            pColumns = iMaxX
            pRows = iMaxY
            pList = New ArrayList
            Dim aSymb As BExSymbol
            For Each mySymb As dramevel.bi.et.Communication.RSR_XLS_RFC.RSR_XLS_SYMBOLS In iSymbols
                aSymb = New BExSymbol
                aSymb.CreateFromDeSerAbap(mySymb)
                pList.Add(aSymb)
            Next


        Else
            pRows = 0
            pColumns = 0
        End If
    End Sub


    Public ReadOnly Property Columns() As Integer
        Get
            Columns = pColumns
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = pList.Count
        End Get
    End Property

    ''' <summary>
    ''' Linear search over the raw X and Y values stored on each symbol, not Coordinate, which is
    ''' one less on each axis. Item(3, 2) finds the symbol with X = 3 and Y = 2, whose Coordinate is
    ''' (2, 1). The first match wins, and Nothing is returned when none matches.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iX As Integer, ByVal iY As Integer) As BExSymbol
        Get
            Dim myS As BExSymbol
            For Each myS In pList
                If myS.X = iX And myS.Y = iY Then
                    Item = myS
                    Exit Property
                End If
            Next
            Item = Nothing
        End Get
    End Property

    Public ReadOnly Property Rows() As Integer
        Get
            Rows = pRows
        End Get
    End Property

    ''' <summary>
    ''' Yields BExSymbol objects in the order they were added.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = pList.GetEnumerator
    End Function

End Class
