' Holds a workbook's application settings in two parallel forms: a keyed Hashtable that the read
' properties query, and a thirteen-slot array of ID/value pairs that Serialize hands out.
' SetProperties rebuilds both from a BExParameter. CreateFromDeSer rebuilds the table from a
' stored array and adopts that array. The ExitMacroOnRefresh and ApplicationMode setters each
' patch one key in the table and its fixed slot in the array. Flags are stored as strings, with
' "X" meaning on, and the drag-and-drop flag lives in its own field, which SetProperties copies
' into slot 5.
Option Explicit On 

Imports dramevel.bi.et.analyzer.common
Imports dramevel.bi.et.analyzer.xcelsius.[public]

''' -----------------------------------------------------------------------------
''' Project:	Client
''' Class:	BExApplicationProperties
''' -----------------------------------------------------------------------------
''' <summary>
'''     Represents properties of BExApplication, such as ProtectWB, HideWorkbook...
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public NotInheritable Class BExApplicationProperties

#Region "Methods - Constructors"

    ''' <summary>
    ''' Starts with the hide-workbook flag set to "X" and the two other keys empty, then fills both
    ''' stores through SetProperties.
    ''' </summary>
    Friend Sub New()
        Dim loInputParameter As New BExParameter
        loInputParameter.Add("HIDE_WORKBOOK", "X") ' constant value, always pass X
        loInputParameter.Add("PROCESS_VARIABLE", "")
        loInputParameter.Add("PROTECT_WORKBOOK", "")
        ' pTable must exist before SetProperties runs, because SetProperties first reads Theme,
        ' which calls pTable.Contains and would fail on Nothing.
        pTable = New Hashtable
        SetProperties(loInputParameter)
    End Sub

#End Region

#Region "Constants"
    ''' <summary>
    ''' Each alias carries the value of the member it names, so Analysis and AnalysisMode both equal
    ''' 1, and Design, DesignMode and eDesignMode all equal 0; a Select Case on one name therefore
    ''' also matches its aliases.
    ''' </summary>
    Public Enum BExApplicationMode
        Design
        Analysis
        FrontendAnalysis
        Maximal
        SaveMode
        AnalysisMode = Analysis
        DesignMode = Design
        eDesignMode = Design
    End Enum

    ''' <summary>
    ''' Always is 0, Add 1, Never 2 and StyleOff 3; each alias takes one of these values, so
    ''' UpdateAll, UpdateAlways and Always are the same value.
    ''' </summary>
    Public Enum BExStyleUpdateMode
        Always
        Add
        Never
        StyleOff
        AddNewStyles = Add
        Inactive = StyleOff
        NoUpdate = Never
        UpdateAll = Always
        UpdateAlways = Always
        UpdateMissing = Add
    End Enum

#End Region

#Region "Member Variables"

    ''' <summary>
    ''' Keyed lookup read by every property getter; SetProperties replaces it whole, and
    ''' CreateFromDeSer does too when given an array.
    ''' </summary>
    Private pTable As IDictionary
    ''' <summary>
    ''' Indices 0 to 12. SetProperties fills slots 0 to 11 in a fixed order that the setters rely
    ''' on: 9 holds WORKBOOK_MODE and 11 holds REFRESH_EXIT_MACRO. No member here writes slot 12.
    ''' </summary>
    Private pProperties(12) As BExDeSer_Properties
    ''' <summary>
    ''' Defaults to True; CreateFromDeSer overwrites it from an ALLOW_DRAG_AND_DROP entry, and
    ''' SetProperties writes it into slot 5.
    ''' </summary>
    Private pAllowDragAndDrop As Boolean = True
#End Region

#Region "Properties"

    ' -----------------------------------------------------------------------------
    '	Property:	AllowDragAndDrop()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for Allow drag and drop
    ''' </summary>
    ''' <returns>Returns Boolean value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public Property AllowDragAndDrop() As Boolean
        Get
            Return pAllowDragAndDrop
        End Get
        Set(ByVal Value As Boolean)
            ' Changes only the field; slot 5 of the array shows the new value after the next
            ' SetProperties call.
            pAllowDragAndDrop = Value
        End Set
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	AttachMacro()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for AttachMacro
    ''' </summary>
    ''' <returns>Returns Boolean value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property AttachMacro() As Boolean
        Get
            ' When the key is missing, the Get ends without a Return, so Visual Basic yields the
            ' Boolean default, False; the other flag getters behave the same way.
            If pTable.Contains("ATTACH_MACRO") Then
                ' Only the exact text "X" reads as True; any other stored value, such as "x", "1"
                ' or "", gives False.
                If pTable.Item("ATTACH_MACRO").ToString = "X" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	ExitMacroOnRefresh()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for ExitMacroOnRefresh
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns string value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public Property ExitMacroOnRefresh() As String
        Get
            If pTable.Contains("REFRESH_EXIT_MACRO") Then
                Return pTable.Item("REFRESH_EXIT_MACRO").ToString
            Else
                Return "" ' command does not exist
            End If
        End Get
        Set(ByVal iValue As String)
            ' Hashtable.Add throws on a key that is already present, so the old entry is removed
            ' first.
            If pTable.Contains("REFRESH_EXIT_MACRO") Then pTable.Remove("REFRESH_EXIT_MACRO")
            Dim loNew As BExDeSer_Properties
            loNew.ID = "REFRESH_EXIT_MACRO"
            loNew.VALUE = iValue
            pTable.Add(loNew.ID, loNew.VALUE)
            ' An array taken over by CreateFromDeSer can be shorter than 13. One with fewer
            ' than 12 entries, or no array, is grown to 13, keeping its existing entries.
            If pProperties Is Nothing OrElse pProperties.Length < 12 Then
                ReDim Preserve pProperties(12)
            End If
            ' Slot 11 is the REFRESH_EXIT_MACRO slot that SetProperties also fills, so the array
            ' and the table carry the same value after this setter.
            pProperties(11).ID = loNew.ID
            pProperties(11).Value = iValue
        End Set
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	HideWorkbookDuringRender_Deprecated() 
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for HideWorkbookDuringRender_Deprecated
    ''' </summary>
    ''' <returns>Returns Boolean value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property HideWorkbookDuringRender_Deprecated() As Boolean
        Get
            If pTable.Contains("HIDE_WORKBOOK") Then
                If pTable.Item("HIDE_WORKBOOK").ToString = "X" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	ProcessVariableOnRefresh()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for ProcessVariableOnRefresh
    ''' </summary>
    ''' <returns>Returns Boolean value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property ProcessVariableOnRefresh() As Boolean
        Get
            If pTable.Contains("PROCESS_VARIABLE") Then
                If pTable.Item("PROCESS_VARIABLE").ToString = "X" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	ProtectWB()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for ProtectWB
    ''' </summary>
    ''' <returns>Returns Boolean value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property ProtectWB() As Boolean
        Get
            If pTable.Contains("PROTECT_WORKBOOK") Then
                If pTable.Item("PROTECT_WORKBOOK").ToString = "X" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	RefreshWBOnOpen()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for RefreshWBOnOpen
    ''' </summary>
    ''' <returns>Returns Boolean value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property RefreshWBOnOpen() As Boolean
        Get
            If pTable.Contains("REFRESH_WB_ON_OPEN") Then
                If pTable.Item("REFRESH_WB_ON_OPEN").ToString = "X" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	StyleUpdateMode()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for StyleUpdateMode
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns enum with StyleUpdateMode</returns>
    ''' <remarks></remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property StyleUpdateMode() As BExStyleUpdateMode
        Get
            Try
                If pTable.Contains("STYLE_UPDATE_MODE") Then
                    ' The Object-to-Integer conversion parses numeric text, so a stored "2" gives
                    ' 2, which is Never. Non-numeric text such as "" raises InvalidCastException,
                    ' which the Catch turns into Always. A stored Nothing converts to 0, which is
                    ' also Always.
                    Return CType(pTable("STYLE_UPDATE_MODE"), Integer)
                Else
                    Return BExStyleUpdateMode.Always
                End If
            Catch loEx As InvalidCastException
                Return BExStyleUpdateMode.Always
            End Try
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	Theme()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for the current theme
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns string with theme</returns>
    ''' <remarks></remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property Theme() As String
        Get
            If pTable.Contains("THEME") Then
                ' CType of a stored Nothing gives Nothing rather than "", so callers can receive
                ' Nothing here.
                Return CType(pTable("THEME"), String)
            Else
                Return ""
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	TransferMode()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for TransferMode
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns enum with TransferMode</returns>
    ''' <remarks></remarks>
    '''  -----------------------------------------------------------------------------
    Public ReadOnly Property TransferMode() As BExApplication.BExTransferMode
        Get
            If pTable.Contains("TRANSFER_MODE") Then
                ' A present but empty value maps to ConfirmTransferBeforeNavigation. A missing key
                ' maps to TransferBeforeNavigation instead. Any other text is converted to an
                ' Integer and returned as that enum value.
                Select Case pTable.Item("TRANSFER_MODE").ToString()
                    Case ""
                        Return BExApplication.BExTransferMode.ConfirmTransferBeforeNavigation
                    Case Else
                        Return CType(pTable("TRANSFER_MODE"), Integer)
                End Select
            Else
                Return BExApplication.BExTransferMode.TransferBeforeNavigation
            End If
        End Get
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	ApplicationMode()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for WorkbookMode
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns enum with Design/Analysis mode</returns>
    ''' <remarks></remarks>
    '''  -----------------------------------------------------------------------------
    Public Property ApplicationMode() As BExApplicationMode
        Get
            If pTable.Contains("WORKBOOK_MODE") Then
                ' "" gives Analysis and "X" gives Design. A missing key also gives Analysis. Any
                ' other stored value is passed to BExXMessage.RaiseXMessage as an exception naming
                ' that value.
                Select Case pTable.Item("WORKBOOK_MODE")
                    Case ""
                        Return BExApplicationMode.Analysis
                    Case "X"
                        Return BExApplicationMode.Design
                    Case Else
                        BExXMessage.RaiseXMessage(New Exception("BExApplication.ApplicationMode: Invalid ApplicationMode: " & pTable.Item("WORKBOOK_MODE").ToString))
                End Select
            Else
                Return BExApplicationMode.Analysis
            End If
        End Get
        Set(ByVal iMode As BExApplicationMode)
            Dim lWB_MODE As String
            ' Only Analysis and Design, and the aliases that share their values, are mapped to the
            ' stored flag: Design becomes "X" and Analysis becomes "".
            Select Case iMode
                Case BExApplicationMode.Analysis
                    lWB_MODE = ""
                Case BExApplicationMode.Design
                    lWB_MODE = "X"
            End Select
            If pTable.Contains("WORKBOOK_MODE") Then pTable.Remove("WORKBOOK_MODE")
            Dim loNew As BExDeSer_Properties
            loNew.ID = "WORKBOOK_MODE"
            loNew.VALUE = lWB_MODE
            pTable.Add(loNew.ID, loNew.VALUE)
            ' Writing slot 9 needs a length of at least 10, so a missing or shorter array is grown
            ' to 13 slots with its existing entries kept.
            If pProperties Is Nothing OrElse pProperties.Length < 10 Then
                ReDim Preserve pProperties(12)
            End If
            pProperties(9).ID = loNew.ID
            pProperties(9).Value = lWB_MODE
        End Set
    End Property

    ' -----------------------------------------------------------------------------
    '	Property:	Password()
    ' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Accessor function for Password
    ''' </summary>
    ''' <returns>Returns String value</returns>
''' <remarks/>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Password() As String
        Get
            If pTable.Contains("WORKBOOK_PASSWORD") Then
                Return pTable.Item("WORKBOOK_PASSWORD").ToString
            Else
                Return "" ' command does not exist
            End If
        End Get
    End Property

    ''' <summary>
    ''' Raised by SetProperties when the THEME value it writes into slot 7 differs from the
    ''' theme held before the call.
    ''' </summary>
    Friend Event ThemeChanged()

#End Region

#Region "Methods - Public"

    ''' <summary>
    ''' The array is adopted by reference, so Serialize later returns this same array and the
    ''' setters write into it. When Nothing is passed, pProperties becomes Nothing while pTable
    ''' keeps its previous contents; the setters regrow the array on their next write.
    ''' </summary>
    Public Sub CreateFromDeSer(ByVal iPropties As BExDeSer_Properties())
        pProperties = iPropties

        If Not iPropties Is Nothing Then
            pTable = New Hashtable()

            Dim loP As BExDeSer_Properties
            For Each loP In iPropties
                ' Visual Basic string comparison treats a Nothing ID as "", so such entries are
                ' skipped. Duplicate non-empty IDs make Hashtable.Add throw ArgumentException
                ' partway through, leaving the new table partly filled.
                If loP.ID <> "" Then
                    pTable.Add(loP.ID, loP.VALUE)
                End If

                ' This is the only entry that is also mirrored into a field. "X" gives True and
                ' any other value gives False; if the array has no such entry, the field keeps its
                ' previous value.
                If loP.ID = "ALLOW_DRAG_AND_DROP" Then
                    If loP.VALUE = "X" Then
                        pAllowDragAndDrop = True
                    Else
                        pAllowDragAndDrop = False
                    End If
                End If
            Next loP
        End If
    End Sub

    ''' <summary>
    ''' Hands out the internal array itself, not a copy, so a caller that edits it changes this
    ''' object's serialized state. After CreateFromDeSer(Nothing) the result is Nothing until one of
    ''' the setters regrows the array.
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Properties()
        Return pProperties
    End Function

    Public Sub SetProperties(ByVal iParameter As BExParameter)
        ' The previous theme must be captured before pTable is replaced, because Theme reads from
        ' pTable; it is compared with the new value once slot 7 is written.
        Dim lTheme As String = Theme
        'make sure that the dictionary is empty
        pTable = New Hashtable()

        'nulls the array
        pProperties = New BExDeSer_Properties(12) {}

        ' Every key is read from the same parameter item at index 0 for both stores, so the table
        ' and the array agree once this method ends. The table receives eleven keys and never
        ' ALLOW_DRAG_AND_DROP.
        pTable.Add("HIDE_WORKBOOK", iParameter.Item("HIDE_WORKBOOK", 0))
        pTable.Add("PROCESS_VARIABLE", iParameter.Item("PROCESS_VARIABLE", 0))
        pTable.Add("PROTECT_WORKBOOK", iParameter.Item("PROTECT_WORKBOOK", 0))
        pTable.Add("REFRESH_WB_ON_OPEN", iParameter.Item("REFRESH_WB_ON_OPEN", 0))
        pTable.Add("ATTACH_MACRO", iParameter.Item("ATTACH_MACRO", 0))
        pTable.Add("WORKBOOK_PASSWORD", iParameter.Item("WORKBOOK_PASSWORD", 0))
        pTable.Add("THEME", iParameter.Item("THEME", 0))
        pTable.Add("STYLE_UPDATE_MODE", iParameter.Item("STYLE_UPDATE_MODE", 0))
        pTable.Add("WORKBOOK_MODE", iParameter.Item("WORKBOOK_MODE", 0))
        pTable.Add("TRANSFER_MODE", iParameter.Item("TRANSFER_MODE", 0))
        pTable.Add("REFRESH_EXIT_MACRO", iParameter.Item("REFRESH_EXIT_MACRO", 0))
        pProperties(0).ID = "HIDE_WORKBOOK"
        pProperties(0).VALUE = iParameter.Item("HIDE_WORKBOOK", 0)
        pProperties(1).ID = "PROCESS_VARIABLE"
        pProperties(1).VALUE = iParameter.Item("PROCESS_VARIABLE", 0)
        pProperties(2).ID = "PROTECT_WORKBOOK"
        pProperties(2).VALUE = iParameter.Item("PROTECT_WORKBOOK", 0)
        pProperties(3).ID = "REFRESH_WB_ON_OPEN"
        pProperties(3).VALUE = iParameter.Item("REFRESH_WB_ON_OPEN", 0)
        pProperties(4).ID = "ATTACH_MACRO"
        pProperties(4).VALUE = iParameter.Item("ATTACH_MACRO", 0)
        ' Slot 5 comes from the field, not from the parameter: a False field stores "" and a True
        ' field stores "X".
        pProperties(5).ID = "ALLOW_DRAG_AND_DROP"
        If pAllowDragAndDrop Then
            pProperties(5).VALUE = "X"
        Else
            pProperties(5).VALUE = ""
        End If
        pProperties(6).ID = "WORKBOOK_PASSWORD"
        pProperties(6).VALUE = iParameter.Item("WORKBOOK_PASSWORD", 0)
        pProperties(7).ID = "THEME"
        pProperties(7).VALUE = iParameter.Item("THEME", 0)
        ' Visual Basic string equality treats Nothing and "" as equal, so a change between those
        ' two raises no event. Handlers run before the rest of the method finishes: they see the
        ' full table, but slots 8 to 11 of the array are still empty.
        If lTheme <> pProperties(7).VALUE Then RaiseEvent ThemeChanged()
        pProperties(8).ID = "STYLE_UPDATE_MODE"
        pProperties(8).VALUE = iParameter.Item("STYLE_UPDATE_MODE", 0)
        ' Slot 9 gets only its ID here. Its value is written by the ApplicationMode setter, while
        ' the table entry for WORKBOOK_MODE is taken from the parameter.
        pProperties(9).ID = "WORKBOOK_MODE"
        pProperties(10).ID = "TRANSFER_MODE"
        pProperties(10).VALUE = iParameter.Item("TRANSFER_MODE", 0)
        ' Slot 11 is the last one this method fills; slot 12 keeps its default, empty ID and
        ' value.
        pProperties(11).ID = "REFRESH_EXIT_MACRO"
        pProperties(11).VALUE = iParameter.Item("REFRESH_EXIT_MACRO", 0)
    End Sub

#End Region

End Class
