''' <summary>
''' One hierarchy node symbol of the grid. Every property reads from the single stored record.
''' </summary>
Public Class BExSymbol
    ''' <summary>
    ''' Axis of Symbol
    ''' </summary>
    Public Enum SymbolType
        ''' <summary>
        ''' Expanded Node
        ''' </summary>
        ExpandedNode
        ''' <summary>
        ''' Collapsed Node
        ''' </summary>
        CollapsedNode
        ''' <summary>
        ''' Unimenu, Node
        ''' </summary>
        UniversalHierarchyNode
        ''' <summary>
        ''' A document link has now been defined for the hierarchy key
        ''' </summary>
        DocumentLink
        ''' <summary>
        ''' A link is defined to a BOR object for this hierarchy node
        ''' </summary>
        BorLink
        ''' <summary>
        ''' Standard sort when using the hierarchy
        ''' </summary>
        SortKey
        ''' <summary>
        ''' Alphabetical sorting when using the hierarchy
        ''' </summary>
        SortText
        ''' <summary>
        ''' Advanced sorting by attribute value in hierarchy. Sort is re-executed after the initial display
        ''' </summary>
        SortAttributeKey
        ''' <summary>
        ''' Advanced sorting by attribute text in hierarchy. Sort is re-executed after the initial display
        ''' </summary>
        SortAttributeText
        ''' <summary>
        ''' Advanced sorting by measure value. Sort is re-executed after the initial display
        '''  Available in BW 3.0
        ''' </summary>
        SortByValue
        Document
        Folder
        MemberFolder
        SortAttributeKeyAscending
        SortAttributeTextAscending
        SortAttributeTextDescending
        SortKeyDescending
        SortTextDescending
        SortValueAscending
        SortValueDescending
        TextFolder
        SortKeyAscending = SortKey
        SortTextAscending = SortText
    End Enum


    Private pSymbol As BExDeSer_Symbols


    ''' <summary>
    ''' Axis to which the symbol (hierarchy nodes) is to be assigned
    ''' </summary>
    Public ReadOnly Property Axis() As BExDimension.BExAxis
        Get
            ' "X" maps to Columns and "Y" to Rows. Any other value, including an empty one,
            ' maps to Slicer.
            Dim myString As String
            myString = pSymbol.AXIS
            If myString = "X" Then
                Axis = BExDimension.BExAxis.Columns
            ElseIf myString = "Y" Then
                Axis = BExDimension.BExAxis.Rows
            Else
                Axis = BExDimension.BExAxis.Slicer
            End If
        End Get
    End Property


    ''' <summary>
    ''' Column / Row Numbers
    ''' </summary>
    ''' <remarks>
    ''' Coordinates are stored beginning with 0
    ''' </remarks>
    Public ReadOnly Property Coordinate() As Point
        Get
            ' Stored X/Y start at 1 and are shifted to start at 0. For example, X=3, Y=1 gives
            ' Point(2,0); a stored 0 gives -1.
            Dim myP As Point
            myP.X = pSymbol.X - 1
            myP.Y = pSymbol.Y - 1
            Coordinate = myP
        End Get
    End Property

    ''' <summary>
    '''  Icon Shift (1 if '*' in heading ,2 if '**' in heading)
    ''' </summary>
    Public ReadOnly Property IconShift() As String
        Get
            IconShift = pSymbol.ICON_SHIFT
        End Get
    End Property

    ''' <summary>
    '''  Position sort value when using hierarchy ('&lt;SORT_POSIT&gt;_&lt;HIER_NODENAME&gt;')
    ''' </summary>
    Public ReadOnly Property Position() As Integer
        Get
            Position = pSymbol.POSITION
        End Get
    End Property

    ''' <summary>
    '''  Text belonging when documentation exists: &lt;Record_name&gt;_&lt;Record_number&gt;
    ''' </summary>
    Public ReadOnly Property SubText() As String
        Get
            SubText = pSymbol.TXTINDEX
        End Get
    End Property

    ''' <summary>
    '''  ID to identify text for node (see comment above)
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            Text = pSymbol.TXTID
        End Get
    End Property

    ''' <summary>
    '''  Currently displayed level for generically sorted hierarchy
    ''' </summary>
    Public ReadOnly Property TLevel() As String
        Get
            TLevel = pSymbol.TLEVEL
        End Get
    End Property

    ''' <summary>
    ''' Flag showing symbol-type / collapsed or expanded state (E,C,U etc.)
    ''' </summary>
    Public ReadOnly Property Type() As SymbolType
        Get
            ' Codes must match exactly and are case-sensitive. A code not listed leaves the
            ' result at the enum's first member, ExpandedNode.
            Dim myString As String
            myString = pSymbol.TYPE
            If myString = "E" Then
                Type = SymbolType.ExpandedNode
            ElseIf myString = "C" Then
                Type = SymbolType.CollapsedNode
            ElseIf myString = "U" Then
                Type = SymbolType.UniversalHierarchyNode
            ElseIf myString = "D" Then
                Type = SymbolType.DocumentLink
            ElseIf myString = "B" Then
                Type = SymbolType.BorLink
            ElseIf myString = "SK" Then
                Type = SymbolType.SortKey
            ElseIf myString = "ST" Then
                Type = SymbolType.SortText
            ElseIf myString = "SV" Then
                Type = SymbolType.SortByValue
            ElseIf myString = "SAK" Then
                Type = SymbolType.SortAttributeKey
            ElseIf myString = "SAT" Then
                Type = SymbolType.SortAttributeText
            End If
        End Get
    End Property

    ''' <summary>
    ''' URL address
    ''' </summary>
    Public ReadOnly Property URL() As String
        Get
            URL = pSymbol.URL
        End Get
    End Property


    ''' <summary>
    ''' X and Y are the stored 1-based values, not Coordinate. BExSymbols.Item compares against
    ''' these.
    ''' </summary>
    Public ReadOnly Property X() As Integer
        Get
            X = pSymbol.X
        End Get
    End Property

    Public ReadOnly Property Y() As Integer
        Get
            Y = pSymbol.Y
        End Get
    End Property


    Friend Sub New()

    End Sub

    Friend Sub CreateFromDeSer(ByVal iSymbRow As BExDeSer_Symbols)
        pSymbol = iSymbRow
    End Sub

    ''' <summary>
    ''' NODE_POSIT has no public property but is still copied, so Serialize returns it.
    ''' </summary>
    Friend Sub CreateFromDeSerAbap(ByVal iSymbolRow As dramevel.bi.et.Communication.RSR_XLS_RFC.RSR_XLS_SYMBOLS)
        pSymbol.AXIS = iSymbolRow.Axis
        pSymbol.ICON_SHIFT = iSymbolRow.Icon_Shift
        pSymbol.NODE_POSIT = iSymbolRow.Node_Posit
        pSymbol.POSITION = iSymbolRow.Position
        pSymbol.TLEVEL = iSymbolRow.Tlevel
        pSymbol.TXTID = iSymbolRow.Txtid
        pSymbol.TXTINDEX = iSymbolRow.Txtindex
        pSymbol.TYPE = iSymbolRow.Type
        pSymbol.URL = iSymbolRow.Url
        pSymbol.X = iSymbolRow.X
        pSymbol.Y = iSymbolRow.Y

    End Sub

    ''' <summary>
    ''' Returns the stored record as it was filled.
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Symbols
        Serialize = pSymbol
    End Function
End Class
