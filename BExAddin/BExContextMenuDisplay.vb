Imports dramevel.bi.et.analyzer.api
Imports com.wellaria.ip.xmessage.api

''' <summary>
''' Settings panel listing each possible context menu entry of an item with an Always/Never choice.
''' The grid edits pData, and ApplySettings writes the choices back to the item.
''' </summary>
Public Class BExContextMenuDisplay
    Inherits System.Windows.Forms.UserControl

#Region "Private Member"
    ''' <summary>
    ''' Rows of Text, Entry and Visibility. It stays Nothing until FillMenus builds it, so
    ''' ApplySettings does nothing before then.
    ''' </summary>
    Private pData As DataTable
    Private pItem As BExExcelItem
#End Region

#Region "Constructor"
    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Text = BExAddInTexts.ItemProperties
        ' This item's ContextMenuVisibility is read by FillMenus and written by ApplySettings.
        pItem = iItem
    End Sub

    ''' <summary>
    ''' pItem stays Nothing until SetSettings is called with an item.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Text = BExAddInTexts.ItemProperties


    End Sub

#End Region

#Region ".NET Klasse"
    ''' <summary>
    ''' Pairs a visibility value with its display text. ToString returns the text, so a list shows
    ''' the text rather than the key.
    ''' </summary>
    Private Class ComboBoxEntry
        Private pKey As Object
        Private pText As String

        Public ReadOnly Property Key() As Object
            Get
                Return pKey
            End Get
        End Property

        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub
        Public Overrides Function ToString() As String
            Return pText
        End Function
    End Class
#End Region

    Friend Sub ApplySettings(ByVal iParameter As BExParameter)
        If pData Is Nothing Then
            Return
        End If

        Dim lRow As DataRow
        Dim lEntry As BExItemContextMenu.BExEntries
        Dim lValue As BExItemContextMenu.BExVisibility
        Dim lVisibility As String

        For Each lRow In pData.Rows
            lVisibility = CType(lRow("Visibility"), String)
            ' Visibility holds the display text, so it is compared with BExAddInTexts to map it
            ' back to the enum value.
            If lVisibility = BExAddInTexts.Always Then
                lValue = BExItemContextMenu.BExVisibility.Always
            ElseIf lVisibility = BExAddInTexts.Never Then
                lValue = BExItemContextMenu.BExVisibility.Never
            End If
            ' The Entry column holds the entry's numeric value, as FillMenus writes it with CInt.
            lEntry = CType(lRow("Entry"), BExItemContextMenu.BExEntries)
            pItem.ContextMenuEntryVisibility(lEntry) = lValue
        Next
    End Sub

    Private Sub BuildDataTable()
        pData = New DataTable

        pData.Columns.Add("Text")
        pData.Columns.Add("Visibility")
        pData.Columns.Add("Entry")
        pData.Columns("Text").ReadOnly = True

        'Prevent the user from adding and deleting entries
        pData.DefaultView.AllowNew = False
        pData.DefaultView.AllowDelete = False

        'Sort by the 1st column
        pData.DefaultView.Sort = "Text"
    End Sub

    Private Sub BuildListStructure()
        Dim lGridSource As DataTable
        Dim lTable As DataGridTableStyle
        Dim lCol0 As DataGridTextBoxColumn
        Dim lCol1 As DataGridComboBoxColumnStyle

        lGridSource = New DataTable
        lTable = New DataGridTableStyle
        lCol0 = New DataGridTextBoxColumn

        BuildDataTable()

        listContextMenu.RowHeadersVisible = False

        lGridSource.Columns.Add("Combo")

        'Add the values for the combo list

        lGridSource.Rows.Add( _
        New Object() {New ComboBoxEntry(BExItemContextMenu.BExVisibility.Always, BExAddInTexts.Always)})
        lGridSource.Rows.Add( _
        New Object() {New ComboBoxEntry(BExItemContextMenu.BExVisibility.Never, BExAddInTexts.Never)})

        lCol1 = New DataGridComboBoxColumnStyle(lGridSource, 0, 0, True)
        lCol1.MappingName = "Visibility"
        lCol1.HeaderText = "Visibility"
        lCol1.NullText = ""

        lCol0.MappingName = "Text"
        lCol0.HeaderText = "Text"

        lTable.GridColumnStyles.Add(lCol0)
        lTable.GridColumnStyles.Add(lCol1)

        'Set the width of the columns
        lCol0.Width = 400
        lCol1.Width = 120

        listContextMenu.TableStyles.Add(lTable)

        listContextMenu.PreferredRowHeight = 10
        listContextMenu.RowHeaderWidth = 10
        listContextMenu.CaptionVisible = False
        listContextMenu.RowHeadersVisible = False
        listContextMenu.DataSource = pData

    End Sub

    'create the context menu and add them to the List
    Private Sub FillMenus()
        Dim lTextColumn As DataGridTextBoxColumn
        Dim lCombo As DataGridComboBoxColumnStyle
        Dim lPossibleMenus As DataTable
        Dim lCaptionBox As DataTable
        Dim lTableStyle As DataGridTableStyle
        Dim lEntry As BExItemContextMenu.BExEntries

        lPossibleMenus = New DataTable
        lCaptionBox = New DataTable
        lTableStyle = New DataGridTableStyle
        'prevent to sort the table!
        lTableStyle.AllowSorting = False
        Try
            'if there a no possible contextmenu return
            If pItem.PossibleContextMenuEntries.Length = 0 Then
                Return
            End If

            lTextColumn = New DataGridTextBoxColumn()
            lTextColumn.MappingName = "Text"
            lTextColumn.HeaderText = "Text"

            lTableStyle.GridColumnStyles.Add(lTextColumn)

            'insert the entry key as a normal column
            'but with zero width, otherwise the datagrid cannot retrieve the BExEntry value
            lTextColumn = New DataGridTextBoxColumn()
            lTextColumn.MappingName = "Entry"
            lTextColumn.HeaderText = BExAddInTexts.Name
            lTextColumn.Width = 0  'to hide the column

            lTableStyle.GridColumnStyles.Add(lTextColumn)

            'building the datasource for the combobox. It contains the text and the
            'possible values for the combobox
            lCaptionBox.Columns.Add("Visibility")
            lCaptionBox.Columns.Add("Text")
            lCaptionBox.Rows.Add(New Object() {New ComboBoxEntry(BExItemContextMenu.BExVisibility.Always, BExAddInTexts.Always), BExAddInTexts.Always})
            lCaptionBox.Rows.Add(New Object() {New ComboBoxEntry(BExItemContextMenu.BExVisibility.Never, BExAddInTexts.Never), BExAddInTexts.Never})

            lCombo = New DataGridComboBoxColumnStyle(lCaptionBox, "Text", "Visibility", True)
            lCombo.MappingName = "Visibility"
            lCombo.HeaderText = "Visibility"

            lTableStyle.GridColumnStyles.Add(lCombo)

            ' A new table is built on every call, replacing any earlier rows and edits that were
            ' not applied.
            pData = New DataTable
            pData.DefaultView.AllowDelete = False
            pData.DefaultView.AllowEdit = True
            pData.DefaultView.AllowNew = False

            pData.Columns.Add("Text")
            pData.Columns.Add("Entry")
            pData.Columns.Add("Visibility")
            For Each lEntry In pItem.PossibleContextMenuEntries
                ' Values must follow the column order added above: Text, Entry, Visibility.
                pData.Rows.Add(New Object() {BExItemContextMenu.Text(lEntry), CInt(lEntry), pItem.ContextMenuEntryVisibility(lEntry)})
            Next

            listContextMenu.DataSource = pData
            listContextMenu.TableStyles.Add(lTableStyle)

        Catch ex As Exception
            ' Any failure while building the grid is reported through BExXMessage instead of
            ' reaching the caller.
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing item leaves both the current item and the grid unchanged.
    ''' </summary>
    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As BExParameter)

        'the item will be set only when a context menu is used
        If Not iItem Is Nothing Then
            pItem = iItem
            'used for Context Menu - WAG01107
            FillMenus()
        End If

    End Sub
End Class
