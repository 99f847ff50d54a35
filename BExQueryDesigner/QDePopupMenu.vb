''' <exclude />
''' <remarks>
''' <seealso cref="QDcPopupMenu">List of regular Popup Menus</seealso>
''' </remarks>
<Flags()> Friend Enum QDePopupMenu

    ''' <summary>
    ''' Flags: menus combine with Or, for example Clipboard Or Filter = &amp;H9; Nil (0) means
    ''' no menu.
    ''' </summary>
    Nil = &H0

    Clipboard = &H1               ' paste and Subcommands in every area
    [Structure] = &H2               ' at rows/columns for flat structures in all DesignViews
    Variable = &H4              ' variable, changes in flat variable tree; new var intervals in variable tree in viewgroup Variables
    Filter = &H8                  ' (filters)
    Range = &H10             ' ranges in view group selection
    StructureMember = &H20             'if not range
    Message = &H40    ' messages at sheet
    RowsColsArea = &H80
    EditElement = &H100     ' edit condition and exceptions  At Report
    CellNew = &H200     ' different commands for defining cells
    CalculatedNew = &H400
    RestrictedNew = &H800
    View = &H2000
    InsertToken = &H1000   ' insert token in formula
    ''' <summary>
    ''' &amp;H2000 is skipped, so NewCondition follows InsertToken (&amp;H1000) at &amp;H4000.
    ''' </summary>
    NewCondition = &H4000
    NewException = &H8000
    SaveElement = &H10000
    DeleteToken = &H20000
    Document = &H40000

End Enum
