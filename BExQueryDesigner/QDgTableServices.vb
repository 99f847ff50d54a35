' Loads SAPTable contents from XML or tab-separated text files, writes them back to XML, prints
' them as fixed-width text or HTML, and compares two XML exports table by table. XML import maps
' DataSet columns onto ABAP fields by name. The multi-table import produces a SortedList from
' table name to a SortedList of rows keyed by TableKey. TablesCompare walks those row lists with
' TableCompare, first rewriting UID key fields through the VIRTUAL to ACTUAL pairs of the
' RSZ_X_UID_SERVER table. Export sorts each table before writing, so two exports of equal content
' list rows in the same order. All members are Shared; the only shared state is DefaultPath and
' the separator array.
Imports System.IO
Imports System.ComponentModel
Imports System.Xml

Imports dramevel.bi.et.Communication.RZX0
Imports SAP.Connector

''' <summary>
''' This module provides services and utilities like printing or comparing
''' gateway tables.
''' </summary>
Friend Class QDgTableServices

    ''' <summary>
    ''' The constructor is private and does nothing, so the class cannot be instantiated and is used
    ''' only through its Shared members.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Default path for files (.\_Test)
    ''' </summary>
    Public Const FilePath As String = "P:\dev\dramevel.bi.et.QueryDesigner\_Test"
    ''' <summary>
    ''' Default path for files (.\_Test)
    ''' </summary>
    Public Shared DefaultPath As String = FilePath

#Region " Table Services "

    ''' <summary>
    ''' Any one of these three characters ends a token, both for TokenGet and for the header splits
    ''' in TableFromTXT, so a data value must not contain any of them.
    ''' </summary>
    Private Shared mcSeparator() As Char = {vbTab, ChrW(&H900), "?"c}

    ''' <summary>
    ''' The column is looked up on the property descriptors of a freshly created empty row, and Find
    ''' is called with ignoreCase True, so "eltuid" also matches "ELTUID"; the result is Nothing
    ''' when no property has that name, and the descriptor can then read that column from any row of
    ''' the same table.
    ''' </summary>
    Public Shared Function GetTableColumn(ByVal iColumnName As String, ByVal itTable As SAPTable) As PropertyDescriptor
        ' Get the Properties of SAPStructure, can be any row of the IRT
        Dim aPropertyDescriptorColl As PropertyDescriptorCollection = TypeDescriptor.GetProperties(itTable.CreateNewRow)
        ' Find the property description
        Return aPropertyDescriptorColl.Find(iColumnName, True)
    End Function

    ''' <summary>
    ''' Create a hash index for fast querying of rows in the table,
    ''' ICP table entries are taken as index
    ''' </summary>
    ''' <param name="iColumnName"></param>
    ''' <param name="itTable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateHashIndex(ByVal iColumnName As String, _
                                            ByVal itTable As SAPTable) As Collections.Hashtable
        ' Get the Properties of SAPStructure, can be any row of the IRT
        Dim lEmptyRow As SAPStructure = itTable.CreateNewRow
        ' The schema order is the positional order used by SAPStructure.Item, which is why the
        ' loop below counts positions instead of keeping the field itself.
        Dim laAbapInfo As SAPField() = SAPStructure.GetSAPFieldsSchema(lEmptyRow.GetType())
        Dim liIndex As Integer
        Dim lFound As Boolean
        Dim Collection As Collections.Hashtable
        Dim Item As SAPField
        ' Find the property description
        For Each Item In laAbapInfo
            ' Either the ABAP name or the .NET field name is accepted; liIndex is raised only for
            ' fields passed over, so a match on the third schema field leaves it at 2.
            If Item.AbapName = iColumnName Or Item.FieldName = iColumnName Then
                lFound = True
                Exit For
            End If
            liIndex += 1
        Next
        If lFound Then
            ' The integer overload does the actual work with the position just found.
            Collection = CreateHashIndex(liIndex, itTable)
        Else
            ' An unknown column raises an exception instead of returning Nothing, so callers must
            ' pass a name that exists in the row schema.
            Throw New Exception("Column not found!")
        End If
        Return Collection
    End Function

    ''' <summary>
    ''' Create a hash index for fast querying of rows in the table,
    ''' columns index is used as index
    ''' </summary>
    ''' <param name="iColumnIndex"></param>
    ''' <param name="itTable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateHashIndex(ByVal iColumnIndex As Integer, _
                                            ByVal itTable As SAPTable) As Collections.Hashtable
        ' Capacity is set to the row count. Hashtable.Add throws on a repeated key and on a null
        ' key, so every row must hold a distinct, non-null value in the chosen column; the value
        ' stored is the row object itself, so a lookup returns the whole row.
        Dim lCollection As New Collections.Hashtable(itTable.Count)
        Dim lStructure As SAPStructure

        For Each lStructure In itTable
            lCollection.Add(lStructure.Item(iColumnIndex), lStructure)
        Next
        Return lCollection
    End Function


    ' ---------- Table <-> XML Operations ----------

    ''' <summary>
    ''' Creates a table from a file, file may be XML or TXT
    ''' </summary>
    ''' <param name="iFileIsXML"></param>
    ''' <param name="iPath"></param>
    ''' <param name="iFileName"></param>
    ''' <param name="iAbapStructureName"></param>
    ''' <param name="cTable"></param>
    ''' <remarks></remarks>
    Public Shared Sub TableFromFile(ByVal iFileIsXML As Boolean, ByVal iPath As String, ByVal iFileName As String, _
                                    ByVal iAbapStructureName As String, ByVal cTable As SAPTable)
        ' Only the XML branch uses iAbapStructureName, because an XML DataSet can hold several
        ' tables while a text file holds one.
        If iFileIsXML Then
            TableFromXML(iPath, iFileName, iAbapStructureName, cTable)
        Else
            TableFromTXT(iPath, iFileName, cTable)
        End If
    End Sub

    ''' <summary>
    ''' Reads from the FilePath constant, not from DefaultPath.
    ''' </summary>
    Public Shared Sub TableFromXML(ByVal iFileName As String, ByVal iAbapStructureName As String, ByVal cTable As SAPTable)
        TableFromXML(FilePath, iFileName, iAbapStructureName, cTable)
    End Sub

    ''' <summary>
    ''' Appends the rows of the DataSet table named iAbapStructureName to cTable; rows already in
    ''' cTable are kept, because the table is not cleared first.
    ''' </summary>
    Public Shared Sub TableFromXML(ByVal iPath As String, ByVal iFileName As String, ByVal iAbapStructureName As String, ByVal cTable As SAPTable)
        Dim aDataSet As New DataSet("Table")
        Dim lDataTable As DataTable
        Dim lDataColumn As DataColumn
        Dim lDataRow As DataRow
        Dim lColumn As Integer
        Dim lRow As SAPStructure
        Dim lFileName As String
        Dim laColumn2Abap() As Integer
        Dim laAbapInfo() As SAPField
        Dim i As Integer
        Dim j As Integer

        ' Build file name
        lFileName = Path.Combine(iPath, iFileName)
        ' When the combined name does not exist, the same name with an .xml extension is tried, so
        ' "Input" becomes "Input.xml" and "data.txt" becomes "data.xml"; ReadXml throws when
        ' neither file exists.
        If Not File.Exists(lFileName) Then
            lFileName = Path.ChangeExtension(lFileName, ".xml")
        End If
        ' Load file into DataSet
        aDataSet.ReadXml(lFileName)
        ' iAbapStructureName must equal a table element name in the file, as TableToXML writes it
        ' with the same argument.
        lDataTable = aDataSet.Tables(iAbapStructureName)
        ' Initialize abap table
        lRow = cTable.CreateNewRow()
        ' The new row serves only to obtain the structure type for its field schema.
        laAbapInfo = SAPStructure.GetSAPFieldsSchema(lRow.GetType())
        ' Columns may be in different order
        '		Create array to map dataset columns to abap table columns
        ReDim laColumn2Abap(lDataTable.Columns.Count)
        For lColumn = 0 To lDataTable.Columns.Count - 1
            lDataColumn = lDataTable.Columns.Item(lColumn)
            laColumn2Abap(lColumn) = -1
            For i = 0 To laAbapInfo.GetLength(0) - 1
                If laAbapInfo(i).AbapName = lDataColumn.ColumnName Then
                    laColumn2Abap(lColumn) = i
                    Exit For
                End If
            Next
        Next

        ' --- Import ---
        ' Run through all rows and insert them into the table
        For Each lDataRow In lDataTable.Rows
            ' AddNew appends a row to cTable and returns it, so each DataRow yields exactly one
            ' new SAP row, even when none of its columns map.
            lRow = cTable.AddNew()
            For lColumn = 0 To lDataTable.Columns.Count - 1
                ' If the source structure contains not the abap table then ignore all columns
                If laColumn2Abap(lColumn) >= 0 Then
                    ' Cells are copied as the DataRow holds them; TablesFromXML instead turns
                    ' DBNull cells into empty strings before assigning.
                    lRow.Item(laColumn2Abap(lColumn)) = lDataRow.Item(lColumn)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' gets a abap structure by its name
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TableCreate(ByVal iName As String) As SAPTable
        ' Accepts a structure name with or without the "Table" suffix, so "RSZ_X_VAR" and
        ' "RSZ_X_VARTable" both return a new RSZ_X_VARTable; the Select Case lists thirteen table
        ' types.
        Dim lTableName As String
        If iName.EndsWith("Table") Then
            lTableName = iName
        Else
            lTableName = iName & "Table"
        End If
        Select Case lTableName
            Case "RSZ_X_ELTDIRTable"
                Return New RSZ_X_ELTDIRTable()
            Case "RSZ_X_ELTPROPTable"
                Return New RSZ_X_ELTPROPTable()
            Case "RSZ_X_ELTPRIOTable"
                Return New RSZ_X_ELTPRIOTable()
            Case "RSZ_X_ELTATTRTable"
                Return New RSZ_X_ELTATTRTable()
            Case "RSZ_X_ELTXREFTable"
                Return New RSZ_X_ELTXREFTable()

            Case "RSZ_X_COMPDIRTable"
                Return New RSZ_X_COMPDIRTable()
            Case "RSZ_X_COMPICTable"
                Return New RSZ_X_COMPICTable()

            Case "RSZ_X_SELECTTable"
                Return New RSZ_X_SELECTTable()
            Case "RSZ_X_RANGETable"
                Return New RSZ_X_RANGETable()
            Case "RSZ_X_CALCTable"
                Return New RSZ_X_CALCTable()

            Case "RSZ_X_VARTable"
                Return New RSZ_X_VARTable()
            Case "RSZ_X_CELTable"
                Return New RSZ_X_CELTable()

            Case "RSZ_X_UID_SERVERTable"
                Return New RSZ_X_UID_SERVERTable()
            ' filler fields not supported yet

            Case Else
                ' Names not listed return Nothing, which TablesFromXML uses to skip DataSet tables
                ' it cannot map.
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' retrieves all tables from the XML file 
    ''' the hash keys are the table names
    ''' the hash values are again hashes, containing key-ordered tables, where
    ''' the hash keys are the sort keys of the table rows
    ''' </summary>
    ''' <param name="iFileName"></param>
    ''' <param name="cTables"></param>
    ''' <remarks></remarks>
    Public Shared Sub TablesFromXML(ByVal iFileName As String, ByRef cTables As SortedList)
        ' Reads from DefaultPath.
        TablesFromXML(DefaultPath, iFileName, cTables)
    End Sub

    ''' <summary>
    ''' Reads every table of one XML file, fills a typed SAPTable for each recognised name, and
    ''' stores the sorted row list under the DataTable name. Compared with TableFromXML, each table
    ''' type comes from its name instead of from the caller, and DBNull cells become empty strings.
    ''' </summary>
    Public Shared Sub TablesFromXML(ByVal iPath As String, ByVal iFileName As String, ByRef cTables As SortedList)
        Dim aDataSet As New DataSet("Tables")
        Dim lDataTable As DataTable
        Dim lDataColumn As DataColumn
        Dim lDataRow As DataRow
        Dim lColumn As Integer
        Dim lRow As SAPStructure
        Dim lFileName As String
        Dim laColumn2Abap() As Integer
        Dim laAbapInfo() As SAPField
        Dim i As Integer
        Dim j As Integer
        Dim lKey As String
        Dim lTable2 As SAPTable
        Dim lSortedTable As SortedList

        ' cTables is ByRef, so a caller passing Nothing receives a new list; a list passed in is
        ' emptied, so earlier entries never mix with this file.
        If cTables Is Nothing Then cTables = New SortedList()
        ' DATASET AND SORTEDLIST
        cTables.Clear()

        ' Build file name
        lFileName = Path.Combine(iPath, iFileName)
        ' Same .xml fallback as in TableFromXML.
        If Not File.Exists(lFileName) Then
            lFileName = Path.ChangeExtension(lFileName, ".xml")
        End If

        ' Load file into DataSet
        aDataSet.ReadXml(lFileName)

        ' Tables are processed independently, so an unrecognised table is simply left out of
        ' cTables.
        For Each lDataTable In aDataSet.Tables

            ' get name of table and instantiate imports table
            lKey = lDataTable.TableName
            ' The DataTable name is both the lookup for TableCreate and the key in cTables, for
            ' example "RSZ_X_VARTable" or "RSZ_X_VAR".
            lTable2 = TableCreate(lKey)

            If Not lTable2 Is Nothing Then

                ' Initialize abap table
                lRow = lTable2.CreateNewRow()
                laAbapInfo = SAPStructure.GetSAPFieldsSchema(lRow.GetType())

                ' Columns may be in different order
                '		Create array to map dataset columns to abap table columns
                ReDim laColumn2Abap(lDataTable.Columns.Count)
                For lColumn = 0 To lDataTable.Columns.Count - 1
                    lDataColumn = lDataTable.Columns.Item(lColumn)
                    laColumn2Abap(lColumn) = -1
                    For i = 0 To laAbapInfo.GetLength(0) - 1
                        If laAbapInfo(i).AbapName = lDataColumn.ColumnName Then
                            laColumn2Abap(lColumn) = i
                            Exit For
                        End If
                    Next
                Next

                ' --- Import ---
                ' Run through all rows and insert them into the table
                For Each lDataRow In lDataTable.Rows
                    lRow = lTable2.AddNew()
                    For lColumn = 0 To lDataTable.Columns.Count - 1
                        ' If the source structure contains not the abap table then ignore all columns
                        If laColumn2Abap(lColumn) >= 0 Then
                            ' An element missing from a row in the XML reads back as DBNull;
                            ' storing "" keeps the field a string, so TableKey and the comparison
                            ' can call ToString on it later.
                            If IsDBNull(lDataRow.Item(lColumn)) Then
                                lRow.Item(laColumn2Abap(lColumn)) = ""
                            Else
                                lRow.Item(laColumn2Abap(lColumn)) = lDataRow.Item(lColumn)
                            End If
                        End If
                    Next
                Next

                ' --- Sort table ---
                lSortedTable = TableSort(lTable2)
                ' SortedList keeps table names in order, so TablesCompare later visits tables
                ' alphabetically; a repeated table name would make Add throw.
                cTables.Add(lKey, lSortedTable)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes to the FilePath constant, not to DefaultPath.
    ''' </summary>
    Public Shared Sub TableToXML(ByVal iFileName As String, ByVal iAbapStructureName As String, ByVal iTable As SAPTable)
        TableToXML(FilePath, iFileName, iAbapStructureName, iTable)
    End Sub

    ''' <summary>
    ''' Writes one table so that TableFromXML, given the same structure name, can read it back.
    ''' </summary>
    Public Shared Sub TableToXML(ByVal iPath As String, ByVal iFileName As String, ByVal iAbapStructureName As String, ByVal iTable As SAPTable)
        Dim lDataSet As New DataSet("Table")
        Dim lDataTable As DataTable
        Dim lFileName As String

        ' Build filename
        lFileName = Path.Combine(iPath, iFileName)
        ' An .xml extension is added only when the combined name has none, so "Out" becomes
        ' "Out.xml" while "Out.dat" is kept.
        If Path.GetExtension(lFileName) = String.Empty Then
            lFileName = Path.ChangeExtension(lFileName, ".xml")
        End If

        ' Obtain DateTable
        lDataTable = iTable.ToADODataTable()
        ' Clearing the namespace and naming the DataTable after the structure makes the row
        ' elements plain elements named iAbapStructureName under the "Table" root, which is the
        ' name TableFromXML looks up.
        lDataTable.Namespace = String.Empty
        lDataTable.TableName = iAbapStructureName
        lDataSet.Tables.Add(lDataTable)

        ' Any existing file is removed first, so the output holds only this table.
        If File.Exists(lFileName) Then
            File.Delete(lFileName)
        End If
        lDataSet.WriteXml(lFileName)
    End Sub

    ''' <summary>
    ''' writes TABLES to XML files SEPARATOR is given by the value of the hash!!!
    ''' not abap table names
    ''' </summary>
    ''' <param name="iTables">Hashtable containing SAP tables</param>
    Public Shared Sub TablesToXML(ByVal iFileName As String, ByVal iTables As Collections.Hashtable)
        ' Writes to DefaultPath.
        TablesToXML(DefaultPath, iFileName, iTables)
    End Sub

    ''' <summary>
    ''' Each table is sorted in place on its type's ordering field before conversion, so exports of
    ''' equal content list rows in the same order. The caller's SAPTable objects therefore come back
    ''' reordered. DataTable names come from ToADODataTable; the Hashtable keys are used only to
    ''' recognise the WhereUsed entry.
    ''' </summary>
    Public Shared Sub TablesToXML(ByVal iPath As String, ByVal iFileName As String, ByVal iTables As Collections.Hashtable)
        Dim lDataSet As New DataSet("Tables")
        Dim lDataTable As DataTable
        Dim lFileName As String
        Dim lEntry As DictionaryEntry
        Dim lTable As SAPTable
        Dim lRow As SAPStructure
        Dim lHash As String
        Dim i As Integer
        Dim lTable2 As RSZ_X_ELTXREFTable
        Dim lSortedRanges As System.Collections.SortedList
        Dim lRangeEntry As DictionaryEntry
        Dim lRange As RSZ_X_RANGE
        Dim lRangeTable As RSZ_X_RANGETable

        ' Build filename
        lFileName = Path.Combine(iPath, iFileName)
        If Path.GetExtension(lFileName) = String.Empty Then
            lFileName = Path.ChangeExtension(lFileName, ".xml")
        End If

        For Each lEntry In iTables
            lTable = lEntry.Value
            ' SortBy takes a field name and the direction flag "A"; UID_SERVER rows are ordered by
            ' VIRTUAL and VAR rows by VARUNIID.
            If TypeOf lTable Is RSZ_X_UID_SERVERTable Then
                lTable.SortBy("VIRTUAL", "A")
            ElseIf TypeOf lTable Is RSZ_X_VARTable Then
                lTable.SortBy("VARUNIID", "A")
            ElseIf TypeOf lTable Is RSZ_X_ELTXREFTable Then
                lTable2 = lTable
                ' An ELTXREF table stored under the WhereUsed key is left out: setting lTable to
                ' Nothing makes the check before conversion skip it. Any other ELTXREF table is
                ' ordered by SELTUID.
                If lEntry.Key.ToString = QDeTableName.WhereUsed.ToString Then
                    lTable = Nothing

                    ' the table is not exported because the content of the 
                    ' where used entry is not exported because of granularity
                Else
                    lTable.SortBy("SELTUID", "A")
                End If
            Else
                ' COMPDIR and COMPIC rows are ordered by COMPUID.
                If TypeOf lTable Is RSZ_X_COMPDIRTable Or TypeOf lTable Is RSZ_X_COMPICTable Then
                    lTable.SortBy("COMPUID", "A")
                ElseIf TypeOf lTable Is RSZ_X_RANGETable Then
                    ' RANGEs are sorted by ELTUID, IOBJNM, ENUM, since many entries only differ by ENUM
                    lSortedRanges = New SortedList
                    lRangeTable = lTable
                    For Each lRange In lRangeTable
                        lSortedRanges.Add(lRange.ELTUID & lRange.IOBJNM & lRange.ENUM, lRange)
                    Next
                    ' The same row objects are cleared and added back in key order, so the table
                    ' is rebuilt in place instead of replaced.
                    lRangeTable.Clear()
                    For Each lRangeEntry In lSortedRanges
                        lRangeTable.Add(lRangeEntry.Value)
                    Next
                Else
                    ' Every other table type is ordered by ELTUID.
                    lTable.SortBy("ELTUID", "A")
                End If
            End If
            ' transform into datatable to be converted into XML
            If Not lTable Is Nothing Then
                ' Unlike TableToXML, the DataTable keeps the name given by ToADODataTable; that
                ' name is what TablesFromXML later passes to TableCreate.
                lDataTable = lTable.ToADODataTable()
                lDataTable.Namespace = String.Empty
                lDataSet.Tables.Add(lDataTable)
            End If
        Next

        ' Any existing file is removed first, so tables from an earlier export do not remain.
        If File.Exists(lFileName) Then
            File.Delete(lFileName)
        End If
        ' The root element is "Tables", matching the DataSet name TablesFromXML uses when reading.
        lDataSet.WriteXml(lFileName)
    End Sub
#End Region

#Region " Utilities "

    ''' <summary>
    ''' extracts a token from a tab seperated line
    ''' </summary>
    ''' <param name="cLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function TokenGet(ByRef cLine As String) As String
        ' Splits off the text before the first separator character and leaves the rest in cLine.
        ' For example, "A<tab>B<tab>C" returns "A" and leaves "B<tab>C". When no separator
        ' remains, the whole line is returned and cLine is left unchanged, so further calls keep
        ' returning that last token.
        Dim laToken(1) As String
        Dim lToken As String
        laToken = cLine.Split(mcSeparator, 2)
        If laToken.Length > 1 Then
            cLine = laToken(1)
        End If
        Return laToken(0)
    End Function

    ''' <summary>
    ''' reads a table from a TXT file
    ''' </summary>
    ''' <param name="iPath"></param>
    ''' <param name="iFileName"></param>
    ''' <param name="ctTable"></param>
    ''' <remarks></remarks>
    Public Shared Sub TableFromTXT(ByVal iPath As String, ByVal iFileName As String, ByVal ctTable As SAPTable)
        ' Reads a text export. Line one is a header; lines two and three are read past; line four
        ' holds the column names; every later line is one data row. Unlike TableFromXML, the
        ' target table is emptied before loading.
        Dim aDataSet As New DataSet("Table")
        Dim lDataTable As DataTable
        Dim lDataColumn As DataColumn
        Dim lDataRow As DataRow
        Dim lColumn As Integer
        Dim lRow As SAPStructure
        Dim lColumnName As String
        Dim lFileName As String
        Dim laColumn2Abap() As Integer
        Dim laAbapInfo() As SAPField
        Dim lField As SAPField
        Dim i As Integer
        Dim j As Integer

        Dim lLine As String
        Dim lText As String
        Dim lName As String

        Dim lVersion As String
        Dim lDateTime As String
        Dim lTarget As String
        Dim lSource As String
        Dim lToken As String
        Dim laHeader() As String
        Dim lColumnCount As Integer
        Dim lFieldCount As Integer

        ' Build file name
        lFileName = Path.Combine(iPath, iFileName)
        ' When the name as given does not exist, the same name with a .txt extension is tried.
        If Not File.Exists(lFileName) Then
            lFileName = Path.ChangeExtension(lFileName, ".txt")
        End If

        ' The Finally block closes the reader on every path, including the early Exit Sub and any
        ' exception.
        Dim lStreamReader As StreamReader = File.OpenText(lFileName)
        Try

        ' read a first line
        lLine = lStreamReader.ReadLine()
        lText = lStreamReader.ReadLine()
        lName = lStreamReader.ReadLine()
        lToken = lStreamReader.ReadLine()
        ' A file with fewer than four lines leaves ctTable untouched, because the Clear further
        ' down is never reached.
        If lToken Is Nothing Then Exit Sub

        ' Separate file information part
        laHeader = lLine.Split(mcSeparator)
        ' Header values are read only when the first token is the marker; then tokens 1 to 4 give
        ' version, source, field count and column count. Val converts "12" to 12 and non-numeric
        ' text to 0. Without the marker lColumnCount stays 0, no column is mapped, and each data
        ' line adds an empty row.
        If laHeader(0) = "=*-*-*-*=" Then
            lVersion = laHeader(1)
            lSource = laHeader(2)
            lFieldCount = Val(laHeader(3))
            lColumnCount = Val(laHeader(4))
        End If

        ' Initialize abap table
        ctTable.Clear()
        lRow = ctTable.CreateNewRow()
        laAbapInfo = SAPStructure.GetSAPFieldsSchema(lRow.GetType())

        ' Columns may be in different order
        '		Create array to map dataset columns to abap table columns
        ReDim laColumn2Abap(lColumnCount)
        ' The column-name line must hold at least lColumnCount tokens; each name is matched
        ' against the ABAP names exactly as in TableFromXML.
        laHeader = lToken.Split(mcSeparator)
        For lColumn = 0 To lColumnCount - 1
            lColumnName = laHeader(lColumn)
            laColumn2Abap(lColumn) = -1
            For i = 0 To laAbapInfo.GetLength(0) - 1
                If laAbapInfo(i).AbapName = lColumnName Then
                    laColumn2Abap(lColumn) = i
                    Exit For
                End If
            Next
        Next

        ' check for columns which are contained in the table but not present in the file
        ' e.g. old XREF tables did not contain CHANGED which is needed now
        For i = 0 To lColumnCount - 1
            If laColumn2Abap(i) > -1 Then
            End If
        Next

        ' --- Import ---
        ' Run through all rows and insert them into the table
        lLine = lStreamReader.ReadLine()
        ' The loop runs until ReadLine returns Nothing at end of file; every line, blank ones
        ' included, adds a row.
        While Not lLine Is Nothing

            ' read a line from file
            lRow = ctTable.AddNew()
            For lColumn = 0 To lColumnCount - 1
                ' A token is consumed for every column, including unmapped ones, so later values
                ' stay aligned with their header positions; values are assigned as strings.
                lText = TokenGet(lLine)
                If laColumn2Abap(lColumn) >= 0 Then
                    lRow.Item(laColumn2Abap(lColumn)) = lText
                End If
            Next
            lLine = lStreamReader.ReadLine()
        End While
        ' A table left with a single row whose second field is empty is treated as an empty table
        ' and cleared. A file whose only data line is blank therefore loads as zero rows. CStr of
        ' Nothing gives "", so a missing value counts as empty.
        If ctTable.Count = 1 Then
            Dim lEmptyLine As Boolean = True
            For Each lRow In ctTable
                If CStr(lRow.Item(1)) <> "" Then
                    lEmptyLine = False
                    Exit For
                End If
            Next
            If lEmptyLine Then
                ctTable.Clear()
            End If
        End If
        Finally
            ' Closing here releases the file for callers that rewrite it next.
            lStreamReader.Close()
        End Try

    End Sub

    ' ---------- Output ----------

    ''' <summary>
    ''' Prints all tables of a hashtable
    ''' </summary>
    ''' <param name="iTables"></param>
    ''' <remarks></remarks>
    Public Shared Sub TablesOutput(ByVal iTables As Collections.Hashtable)
        Dim lEntry As DictionaryEntry
        Dim lTable As SAPTable

        ' Each value must be a SAPTable; tables are visited in the Hashtable's enumeration order.
        For Each lEntry In iTables
            lTable = lEntry.Value
            TableOutput(lTable)
        Next
    End Sub

    Public Shared Sub TablesOutput(ByVal iTables As SortedList)
        Dim lEntry As DictionaryEntry
        Dim lTable As SAPTable

        ' Same as the Hashtable overload, but the tables are visited in key order.
        For Each lEntry In iTables
            lTable = lEntry.Value
            TableOutput(lTable)
        Next
    End Sub

    ''' <summary>
    ''' Prints a SAPTable to a new text writer
    ''' </summary>
    ''' <param name="itTable">table to print</param>
    ''' <remarks></remarks>
    Public Shared Sub TableOutput(ByVal itTable As SAPTable)
        ' Passing Nothing makes the two-argument overload create its own writer.
        TableOutput(itTable, Nothing)
    End Sub

    ''' <summary>
    ''' Prints a SAPTable to a string
    ''' </summary>
    ''' <param name="itTable">table to print</param>
    ''' <param name="cTextWriter">text writer to print to, if empty, a new text writer is created</param>
    ''' <remarks></remarks>
    Public Shared Sub TableOutput(ByVal itTable As SAPTable, ByRef cTextWriter As StringWriter)
        ' Prints a title line, a header of field names and one line per row in fixed-width
        ' columns. Each width is the larger of FieldLength and the name length, plus one: a
        ' length-3 field named ELTUID gets width 7. Longer values are cut to FieldLength: NUM
        ' fields keep the rightmost characters, so "000123" in a length-4 field prints "0123",
        ' while other fields keep the leftmost, so "ABCDEFG" in a length-3 field prints "ABC".
        Dim lRow As SAPStructure
        Dim lIndex As Integer
        Dim lText As String
        Dim lWidth As Integer
        Dim lLength As Integer
        Dim i As Integer
        Dim isf As SAPField
        Dim laSapField As SAPField()
        Dim lTableRow As SAPStructure

        ' cTextWriter is ByRef, so the writer created here is returned to the caller.
        If cTextWriter Is Nothing Then cTextWriter = New StringWriter()
        If itTable Is Nothing Then
            cTextWriter.WriteLine("Table is Nothing!")
        Else

            ' initialize table information
            cTextWriter.WriteLine(itTable.ToString)
            ' The empty row serves only to fetch the field schema used for the headers and the
            ' column widths.
            lRow = itTable.CreateNewRow()
            laSapField = SAPStructure.GetSAPFieldsSchema(lRow.GetType())

            ' print column headers
            For Each isf In laSapField
                With isf
                    lWidth = Math.Max(.FieldLength, .FieldName.Length) + 1
                    cTextWriter.Write(.FieldName.PadRight(lWidth))
                End With
            Next

            For Each lTableRow In itTable
                ' A new line is started before each row, which also ends the header line; the
                ' final WriteLine ends the last row.
                cTextWriter.WriteLine("")

                lIndex = 0
                For Each isf In laSapField
                    With isf
                        lWidth = Math.Max(.FieldLength, .FieldName.Length) + 1
                        ' A Nothing value is printed as blanks of the column width, which keeps
                        ' later columns aligned.
                        If Not lTableRow.Item(lIndex) Is Nothing Then
                            lText = lTableRow.Item(lIndex).ToString
                            lLength = Math.Min(.FieldLength, lText.Length)

                            ' The cut length was taken before this replacement; swapping the
                            ' two-character line break for "//" keeps the length the same.
                            lText = lText.Replace(vbCrLf, "//")
                            If isf.RfcType = RFCTYPE.RFCTYPE_NUM Then
                                lText = lText.Substring(Math.Max(0, lText.Length - lLength))
                            Else
                                lText = lText.Substring(0, lLength)
                            End If
                            cTextWriter.Write(lText.PadRight(lWidth))
                        Else
                            cTextWriter.Write("".PadRight(lWidth))
                        End If
                    End With
                    lIndex = lIndex + 1
                Next
            Next
        End If

        cTextWriter.WriteLine("")

    End Sub

    ''' <summary>
    ''' Converts the Internal Representation to table for better inspection
    ''' </summary>
    ''' <param name="itTable"></param>
    ''' <remarks></remarks>
    Public Shared Function GetTableAsHTML(ByVal itTable As SAPTable) As String
        ' Returns only the table markup, without the page header and footer, and "" for Nothing.
        If itTable Is Nothing Then Return ""

        Return Table2HTML_int(itTable)
    End Function

    ''' <summary>
    ''' Converts the Internal Representation to table for better inspection
    ''' </summary>
    ''' <param name="iCollection"></param>
    ''' <remarks></remarks>
    Public Shared Sub Table2HTML(ByVal iCollection As ICollection)
        Dim lItem As Object
        Dim lTable As SAPTable

        ' Tables are keyed by type name, so two tables of the same type in iCollection make Add
        ' throw; items that are not SAPTables are skipped, and nothing is written when none
        ' remain.
        Dim lCollection As New Hashtable
        For Each lItem In iCollection
            If TypeOf lItem Is SAPTable Then
                lTable = lItem
                lCollection.Add(lTable.GetType().Name, lTable)
            End If
        Next
        If lCollection.Count > 0 Then
            Table2HTML(lCollection)
        End If
    End Sub

    ''' <summary>
    ''' Converts the Internal Representation to table for better inspection
    ''' </summary>
    ''' <param name="itTable"></param>
    ''' <remarks></remarks>
    Public Shared Sub Table2HTML(ByVal itTable As SAPTable)
        Dim itSRW As StreamWriter
        Dim iUrl As String

        If itTable Is Nothing Then
            Return
        End If

        ' The page is written to Export.html in the application base folder, replacing any earlier
        ' export, and is then handed to QDbLateBinding.CallUrl.
        iUrl = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Export.html")
        itSRW = File.CreateText(iUrl)
        itSRW.WriteLine(Table2HTML_GetHeader())
        itSRW.WriteLine(Table2HTML_int(itTable))
        itSRW.WriteLine("<br><br>")
        itSRW.WriteLine(Table2HTML_GetFooter())
        ' The writer is closed before CallUrl, so the complete file is on disk when it is passed
        ' on.
        itSRW.Close()
        ' Any apostrophe in the path is replaced by a backslash followed by a double quote before
        ' the path is passed on.
        iUrl = Replace(iUrl, "'", "\""")
        QDbLateBinding.CallUrl(iUrl)
    End Sub

    ''' <summary>
    ''' Writes every SAPTable value as its own titled section, using the key as the title, into one
    ''' Export.html page; other values are skipped.
    ''' </summary>
    Public Shared Sub Table2HTML(ByVal iTables As Collections.Hashtable)
        Dim itSRW As StreamWriter
        Dim iUrl As String
        Dim lEntry As DictionaryEntry
        Dim lTable As SAPTable
        Dim lTableName As String

        If iTables Is Nothing Then
            Return
        End If

        iUrl = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Export.html")
        itSRW = File.CreateText(iUrl)
        itSRW.WriteLine(Table2HTML_GetHeader())

        For Each lEntry In iTables
            If TypeOf lEntry.Value Is SAPTable Then
                lTable = lEntry.Value
                lTableName = lEntry.Key.ToString()
                itSRW.WriteLine(Table2HTML_int(lTable, lTableName))
            End If
        Next

        itSRW.WriteLine(Table2HTML_GetFooter())
        itSRW.Close()
        iUrl = Replace(iUrl, "'", "\""")
        QDbLateBinding.CallUrl(iUrl)
    End Sub

    ''' <summary>
    ''' The style sheet defines the description, lightrow and darkrow classes that Table2HTML_int
    ''' writes; the BODY and font elements opened here are closed by Table2HTML_GetFooter.
    ''' </summary>
    Private Shared Function Table2HTML_GetHeader() As String
        Dim istrOutput As String = "<HTML>" & vbCrLf
        istrOutput += "<HEAD>" & vbCrLf
        istrOutput += "<STYLE TYPE=""Text/css"">" & vbCrLf
        istrOutput += "<!--" & vbCrLf
        istrOutput += "body {font-family:tahoma,helvetica,sans-serif; font-size:70%; color:#333333; background-color:#FFFFFF}" & vbCrLf
        istrOutput += "td {font-size:70%; white-space:nowrap; vertical-align:top;" & vbCrLf
        istrOutput += "    padding-top:2px; padding-bottom:2px; padding-right:4px; padding-left:4px}" & vbCrLf
        istrOutput += "th {font-size:70%; color:#FFFFFF;" & vbCrLf
        istrOutput += "    padding-top:3px; padding-bottom:3px; padding-right:4px; padding-left:4px;" & vbCrLf
        istrOutput += "    font-weight:bold; text-align:middle; background-color:#336699;" & vbCrLf
        istrOutput += "    Border-right: #FFFFFF 1px solid}" & vbCrLf
        istrOutput += ".darkrow {color:#333333; background-color:#C8E3FF}" & vbCrLf
        istrOutput += ".lightrow {color:#333333; background-color:#E3F1FF}" & vbCrLf
        istrOutput += ".title {color:#336699; font-size:180%; white-space:nowrap}" & vbCrLf
        istrOutput += ".description {color:#336699; font-size:120%; font-weight:bold}" & vbCrLf
        istrOutput += "-->" & vbCrLf
        istrOutput += "</STYLE>"

        istrOutput += "</HEAD>" & vbCrLf
        istrOutput += "<BODY><font size='1' face='Verdana'>" & vbCrLf
        Return istrOutput
    End Function

    ''' <summary>
    ''' Gets the standard footer of a HTML table
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function Table2HTML_GetFooter() As String

        Dim lFooter As String

        ' A time stamp of the export is printed below the tables before the closing tags.
        lFooter = "<br>" & Format(Now(), "dd.MM.yyyy hh:mm.ss") & "</font>" & vbCrLf
        lFooter += "</font></BODY>" & vbCrLf
        lFooter += "</HTML>" & vbCrLf

        Return lFooter
    End Function

    ''' <summary>
    ''' Builds one HTML table with a header row of field names and one row per table row. With a
    ''' name, a description line comes first, and an empty table returns only "is empty." without
    ''' any table markup.
    ''' </summary>
    Private Shared Function Table2HTML_int(ByVal itTable As SAPTable, _
            Optional ByVal iTableName As String = Nothing) As String
        Dim ItSAP As SAPTable
        Dim lItSAPRow As SAPStructure
        Dim istrOutput As String = ""
        Dim istrHead As String
        Dim istrLine As String
        Dim lCount As Integer
        Dim lCountLine As Integer
        Dim lLength As Integer
        Dim laSapField() As SAPField
        Dim iItem As SAPField
        Dim lRow As SAPStructure
        Dim lRows As String = ""
        Dim lValue As String

        ItSAP = itTable

        ' In Visual Basic a string compared with Nothing is compared with "", so an empty name
        ' also counts as no name and an empty table then still gets its header row.
        If Not iTableName = Nothing Then
            istrOutput = "<span class=description>" & iTableName

            If ItSAP.Count = 0 Then
                istrOutput += " is empty.</span></p>"
                Return istrOutput
            Else
                istrOutput += "</span>"
            End If
        End If

        istrOutput += "<TABLE cellspacing=0 border=1 bordercolor='#FFFFFF' style='border-collapse: collapse'>" & vbCrLf
        istrHead = "<TR><TH nowrap>"

        lRow = ItSAP.CreateNewRow()
        laSapField = SAPStructure.GetSAPFieldsSchema(lRow.GetType())

        For Each iItem In laSapField
            istrHead += iItem.FieldName & "</TH><TH nowrap>"
        Next

        ' The trailing "</TH><TH nowrap>" left by the loop is cut off before the row is closed, so
        ' fields A and B give "<TR><TH nowrap>A</TH><TH nowrap>B</TH></TR>".
        istrHead = Left(istrHead, Len(istrHead) - Len("</TH><TH nowrap>")) & "</TH></TR>" & vbCrLf
        istrOutput += istrHead

        For Each lItSAPRow In ItSAP
            lCount = 0

            ' lCountLine starts at 0, and Visual Basic Mod keeps the sign of the dividend. So
            ' (0-1) Mod 2 is -1 and the first row is dark; the second row gives 0 and is light,
            ' and the rows alternate from there.
            lRows += "<TR" & IIf((lCountLine - 1) Mod 2 = 0, " class=lightrow", " class=darkrow").ToString & ">"
            For Each iItem In laSapField
                If Not lItSAPRow.Item(lCount) Is Nothing Then
                    lValue = lItSAPRow.Item(lCount).ToString()
                    ' Line breaks become <br> so multi-line values stay inside one cell; an empty
                    ' or all-blank value prints as &nbsp;.
                    lValue = lValue.Replace(vbCrLf, "<br>")
                    ' Trim(lValue) = Nothing is True for an empty or all-blank value, which
                    ' then prints as &nbsp; so the cell keeps its border.
                    lRows += "<TD nowrap>" & IIf(Trim(lValue) = Nothing, "&nbsp;", lValue).ToString() & "</TD>"
                Else
                    lRows += "<TD nowrap>&nbsp;</TD>"
                End If

                lCount += 1
            Next
            lRows += "</TR>" & vbCrLf

            lCountLine += 1
        Next
        ' Rows are gathered in lRows and appended after the header in a single step.
        istrOutput += lRows & vbCrLf & "</TABLE><br><br>"

        Table2HTML_int = istrOutput
    End Function

    ''' <summary>
    ''' creates an ordered list for an unsorted table
    ''' the key is the KEYED sort key which makes sorting independent on the origin
    ''' </summary>
    ''' <param name="itTable"></param>
    ''' <returns></returns>
    Public Shared Function TableSort(ByVal itTable As SAPTable) As SortedList
        ' The rows are keyed by TableKey, so the order depends on key field contents rather than
        ' on row order in the source; a repeated key makes Add throw.
        Dim lRow As SAPStructure
        Dim lTable As New SortedList

        For Each lRow In itTable
            lTable.Add(TableKey(lRow), lRow)
        Next
        Return lTable
    End Function

    ''' <summary>
    ''' Returns the positions of the fields that form a row's sort key, chosen by the row's type
    ''' name; RSZ_X_RANGE rows, for example, are keyed on fields 0, 1 and 2. TableKey and
    ''' TableKeyChange both depend on these positions.
    ''' </summary>
    Public Shared Function TableKeyIndex(ByVal isRow As SAPStructure) As Integer()
        Select Case isRow.GetType().Name
            Case "RSZ_X_ELTDIR"
                Return New Integer() {0}
            Case "RSZ_X_ELTPROP"
                Return New Integer() {0}
            Case "RSZ_X_ELTPRIO"
                Return New Integer() {0, 1}
            Case "RSZ_X_ELTATTR"
                Return New Integer() {0, 1, 2}
            Case "RSZ_X_ELTXREF"
                Return New Integer() {0, 1}
            Case "RSZ_X_COMPDIR"
                Return New Integer() {0}
            Case "RSZ_X_COMPIC"
                Return New Integer() {0}
            Case "RSZ_X_SELECT"
                Return New Integer() {0, 1}
            Case "RSZ_X_RANGE"
                Return New Integer() {0, 1, 2}
            Case "RSZ_X_CALC"
                Return New Integer() {0, 1}
            Case "RSZ_X_VAR"
                Return New Integer() {0}
            Case "RSZ_X_CEL"
                Return New Integer() {0}
            Case "RSZ_X_UID_SERVER"
                Return New Integer() {0, 1}
            Case Else
                Stop
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Each key field is padded to its FieldLength plus one, so fields sit at fixed offsets and a
    ''' string comparison compares them field by field. For lengths 3 and 2 with values "AB" and
    ''' "X", the parts "AB  " and "X  " join to "AB  X  ", which is trimmed to "AB  X". A value
    ''' longer than its FieldLength is not cut, so it shifts the later fields.
    ''' </summary>
    Public Shared Function TableKey(ByVal isRow As SAPStructure) As String
        Dim lFieldDescriptions() As SAPField
        Dim lIndex As Integer
        Dim lKey As String

        lKey = ""
        ' enhance sort performance by keying 
        lFieldDescriptions = SAPStructure.GetSAPFieldsSchema(isRow.GetType())
        ' determine ICP table key, clone
        Dim laiIndex() As Integer = TableKeyIndex(isRow)
        For Each lIndex In laiIndex
            lKey += isRow.Item(lIndex).ToString().PadRight(lFieldDescriptions(lIndex).FieldLength + 1)
        Next
        ' Trim removes the padding of the last field and any leading spaces of the first value.
        TableKey = lKey.Trim()

    End Function

    ''' <summary>
    ''' creates a sort list from another sort list where key of the list has the internal technical elements UIDs replaced by
    ''' the external UIDs, according to the conversions table of RSZ_X_UID_SERVER
    ''' </summary>
    ''' <param name="itTable"></param>
    ''' <param name="iUidConversions"></param>
    ''' <returns></returns>
    Public Shared Function TableKeyChange(ByVal itTable As SortedList, ByVal iUidConversions As Hashtable) As SortedList
        ' Rows are changed in place, so they are shared with and also altered in itTable, and are
        ' then keyed again by the rewritten values. Two rows that map to the same new key make Add
        ' throw.
        Dim iEntry As DictionaryEntry
        Dim lNewKey As String
        Dim lRow As SAPStructure
        Dim iTable As New SortedList

        For Each iEntry In itTable
            lRow = iEntry.Value
            TableKeyChange(lRow, iUidConversions)
            lNewKey = TableKey(lRow)
            iTable.Add(lNewKey, lRow)
        Next
        Return iTable
    End Function

    ''' <summary>
    ''' Only key fields whose value is a key of iUidConversions are replaced by the mapped value, so
    ''' with the pair "V1" to "A1" a key field "V1" becomes "A1" and every other field stays as it
    ''' was.
    ''' </summary>
    Public Shared Sub TableKeyChange(ByVal csRow As SAPStructure, ByVal iUidConversions As Hashtable)
        Dim lIndex As Integer

        For Each lIndex In TableKeyIndex(csRow)
            If iUidConversions.Contains(csRow.Item(lIndex)) Then
                csRow.Item(lIndex) = iUidConversions.Item(csRow.Item(lIndex))
            End If
        Next
    End Sub
#End Region

    ' ---------- Comparing ----------

    Private Shared Function TableCompareSpecial(ByVal iFieldName As String, ByVal iTableName As String, Optional ByVal iSourceItem As String = "", _
    Optional ByVal iTargetItem As String = "", Optional ByVal iUidConversions As Collections.Hashtable = Nothing) As Boolean
        ' Ignore changes to CONTTIMESTMP field contained in ELTDIR and ELTXREF table and TIMESTMP field in UID_SERVER table
        ' Ignore changes in INSTANCE_ORDER field contained in ELTDIR table
        ' Ignore changes to LOWTXTLG and HIGHTXTLG field contained in DICTTEXT table
        ' Ignore changes to TXTSH field in XTEXTT table since fields filled with blanks by a char35 converson are shorter
        ' Ignore changes in CONTREL fields
        ' the time created might change 
        ' application component was dropped from infocubes
        ' strange conversion problem in 940
        ' nozero flag changed to 0/blank
        ' 000000 changed to blank
        ' 00000000 changed to blank
        ' server node position changed to 0
        ' S_TYP in RSZ_X_ELTDIR and RSZ_X_COMPDIR from I to blank
        ' transition from blank to space, ignore transition from zero to blank
        ' ignore transition from "X" to space
        Select Case iFieldName
            ' Returns True when a difference in the named field is to be ignored, and otherwise
            ' reaches the end of the function and returns False. The fields in the cases that
            ' return True without testing values are ignored whatever they hold; TableCompare
            ' checks them first with empty values and skips them. iTableName is not consulted, so
            ' each rule applies to that field name in every table.
            Case "CONTTIMESTMP"
                Return True

            Case "TIMESTMP"
                Return True

            Case "INSTANCE_ORDER"
                Return True

            Case "LOWTXTLG"
                Return True

            Case "HIGHTXTLG"
                Return True
            Case "TXTSH"
                Return True

            Case "CONTREL"
                Return True

            Case "DATETO"
                Return True

            Case "NOZERO"
                ' "" and "0" are accepted in either direction, and so are "X" and "8"; any other
                ' pair is reported.
                If iSourceItem = "" And iTargetItem = "0" Then
                    Return True
                ElseIf iSourceItem = "0" And iTargetItem = "" Then
                    Return True
                ElseIf iSourceItem = "X" And iTargetItem = "8" Then
                    Return True
                ElseIf iSourceItem = "8" And iTargetItem = "X" Then
                    Return True
                End If

            ' Only a change between "" and "0", in either direction, is accepted for these fields.
            Case "HRY_NODE_POSIT", "ALEAFNODSP", "MWKZ"
                If iSourceItem = "" And iTargetItem = "0" Then
                    Return True
                ElseIf iSourceItem = "0" And iTargetItem = "" Then
                    Return True
                End If

            Case "SPOC"
                ' A change from "" to "0" is accepted, and so is any non-empty source against an
                ' empty target; an empty source against a non-empty target is still reported.
                If iSourceItem = "" And iTargetItem = "0" Then
                    Return True
                ElseIf iSourceItem <> "" And iTargetItem = "" Then
                    Return True
                End If

            Case "S_TYP", "HS_TYP", "CONIOBJNM", "EXCABSREL", "ACTIVE"
                ' Only a value that became empty in the target is accepted; the reverse change is
                ' reported.
                If iSourceItem <> "" And iTargetItem = "" Then
                    Return True
                End If

            Case "IOBJPRSNT"
                ' A numeric source against an empty target is accepted.
                If IsNumeric(iSourceItem) And iTargetItem = "" Then
                    Return True
                End If
            Case "LAYTP"
                ' Only the change from "CEL" to "NIL" is accepted.
                If iSourceItem = "CEL" And iTargetItem = "NIL" Then
                    Return True
                End If

            Case "MEMUID1", "MEMUID2", "OPER1", "OPER2", "HIENM", "ATTRUID"
                ' compares external UIDs with internal with the help of the uid conversion
                ' external are source, internal are target
                If iUidConversions Is Nothing Then Exit Select
                ' OK if UID was translated
                If iUidConversions.Contains(iTargetItem) Then
                    ' The target value is looked up in the map and its mapped value is compared
                    ' with the source. With the pair "V9" to "E9", source "E9" against target "V9"
                    ' is accepted. Without a map these fields are always reported.
                    If iSourceItem = iUidConversions.Item(iTargetItem).ToString() Then
                        Return True
                    End If
                End If

            Case "COMPID"
                ' suppress if not all ELTDIR objects are exported
                If Not iUidConversions Is Nothing Then
                    If iUidConversions.Count > 0 Then
                        ' Visual Basic applies Not after "=" and before And, so this reads as a
                        ' non-empty source combined with an empty target; the test runs only when
                        ' the map holds pairs.
                        If Not iSourceItem = "" And iTargetItem = "" Then
                            Return True
                        End If
                        If Not iSourceItem = "" And iTargetItem = "AUTOMATIC_TEST" Then
                            Return True
                        End If
                    End If
                End If

            Case "GENUNIID"
                ' suppress if not all TEXTs are exported
                If Not iUidConversions Is Nothing Then
                    If iUidConversions.Count > 0 Then
                        ' Same rule as for COMPID, without the AUTOMATIC_TEST case.
                        If Not iSourceItem = "" And iTargetItem = "" Then
                            Return True
                        End If
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Walks two key-sorted row lists in step, like a merge, reporting rows missing on either side
    ''' and field differences for rows with equal keys. Keys are recomputed with TableKey rather
    ''' than read from the list keys. The result is True when anything was reported: in compact mode
    ''' that means a difference, and otherwise every compared row counts. The result is also True
    ''' when either list is Nothing or empty.
    ''' </summary>
    Public Shared Function TableCompare(ByVal itSourceTable As SortedList, ByVal itTargetTable As SortedList, ByRef cTextWriter As StringWriter, _
            Optional ByVal iUidConversions As Collections.Hashtable = Nothing, Optional ByVal iCompact As Boolean = False) As Boolean
        Dim lTextWriter As New StringWriter
        Dim lHeaderWriter As StringWriter
        Dim lSourceRow As SAPStructure
        Dim lTargetRow As SAPStructure
        Dim lSourceDesc As SAPField
        Dim lSourceKey As String
        Dim lTargetKey As String
        Dim lFieldCount As Integer
        Dim lSourceItem As Object
        Dim lTargetItem As Object
        Dim ltRowLine As StringWriter
        Dim lIndex As Integer
        Dim laSapField() As SAPField
        Dim lCount As Integer
        Dim lEqual As Boolean
        Dim lDifference As Integer
        Dim lSourceIndex As Integer
        Dim lTargetIndex As Integer
        Dim lTableName As String
        Dim lIsDifferent As Boolean
        Dim lLastPair As Boolean

        TableCompare = True
        lHeaderWriter = New StringWriter()
        ' cTextWriter is ByRef, so a caller passing Nothing receives the new writer.
        If cTextWriter Is Nothing Then cTextWriter = New StringWriter()
        lHeaderWriter.WriteLine("----------------------------------------")
        ' A list that is Nothing or empty leaves the result True with a single message, so
        ' TablesCompare counts it as a difference.
        If itSourceTable Is Nothing Then
            lTextWriter.WriteLine("SourceTable is Nothing!")
        ElseIf itTargetTable Is Nothing Then
            lTextWriter.WriteLine("TargetTable is Nothing!")
        ElseIf itSourceTable.Count = 0 Then
            lTextWriter.WriteLine("SourceTable contains no entries!")
        ElseIf itTargetTable.Count = 0 Then
            lTextWriter.WriteLine("TargetTable contains no entries!")
        Else
            lSourceIndex = 0
            lTargetIndex = 0
            ' The field schema and the table name come from the first source row, and target rows
            ' are read by the same field positions.
            lSourceRow = itSourceTable.GetByIndex(lSourceIndex)
            laSapField = SAPStructure.GetSAPFieldsSchema(lSourceRow.GetType())
            lTableName = lSourceRow.GetType().Name

            lHeaderWriter.Write("{0}Table: ", lTableName)
            TableCompare = False
            lDifference = 0
            Do
                ltRowLine = New StringWriter()
                lIsDifferent = False
                ' lLastPair is taken before the indexes move, so the pass in which both indexes
                ' sit on their last rows is the final one.
                lLastPair = lSourceIndex >= itSourceTable.Count - 1 And lTargetIndex >= itTargetTable.Count - 1
                lSourceRow = itSourceTable.GetByIndex(lSourceIndex)
                lTargetRow = itTargetTable.GetByIndex(lTargetIndex)
                lSourceKey = TableKey(lSourceRow)
                lTargetKey = TableKey(lTargetRow)

                ' check if we have a row in target which is not contained in source
                If lSourceKey < lTargetKey Then
                    ltRowLine.WriteLine("{0}[{1}]({2}) is missing in Target!", lSourceRow.GetType().Name, lSourceIndex, lSourceKey)
                    ' When the source is already at its last row, the target advances instead, so
                    ' the walk still reaches the end of the longer list.
                    If lSourceIndex < itSourceTable.Count - 1 Then
                        lSourceIndex += 1
                    Else
                        lTargetIndex += 1
                    End If
                    lIsDifferent = True
                ElseIf lSourceKey > lTargetKey Then
                    ltRowLine.WriteLine("{0}[{1}]({2}) is missing in Source!", lTargetRow.GetType().Name, lTargetIndex, lTargetKey)
                    If lTargetIndex < itTargetTable.Count - 1 Then
                        lTargetIndex += 1
                    Else
                        lSourceIndex += 1
                    End If
                    lIsDifferent = True
                Else
                    ltRowLine.WriteLine("{0}[{1}]({2}):", lSourceRow.GetType().Name, lSourceIndex, lSourceKey)
                    ' Both indexes advance but never past their last row, which keeps GetByIndex
                    ' in range until lLastPair ends the loop.
                    If lSourceIndex < itSourceTable.Count - 1 Then lSourceIndex += 1
                    If lTargetIndex < itTargetTable.Count - 1 Then lTargetIndex += 1

                    lFieldCount = 0
                    For lCount = 0 To laSapField.Length - 1
                        lIndex = lCount
                        lSourceDesc = laSapField(lIndex)
                        ' The first call with empty values drops the fields that are always
                        ' ignored before any value is read.
                        If Not TableCompareSpecial(lSourceDesc.AbapName, lTableName, "", "", Nothing) Then
                            lSourceItem = lSourceRow.Item(lIndex)
                            lTargetItem = lTargetRow.Item(lIndex)
                            If Not lSourceItem Is Nothing Then lSourceItem = lSourceItem.ToString().Trim()
                            If Not lTargetItem Is Nothing Then lTargetItem = lTargetItem.ToString().Trim()
                            ' lEqual is set True when the two values differ, so True here means a
                            ' difference to report.
                            lEqual = False
                            ' NUM fields compare through Val, so "00012" and "12" count as the
                            ' same value.
                            If lSourceDesc.RfcType = RFCTYPE.RFCTYPE_NUM Then
                                If Val(lSourceItem) <> Val(lTargetItem) Then
                                    lEqual = True
                                End If
                            Else
                                If CStr(lSourceItem) <> CStr(lTargetItem) Then
                                    lEqual = True
                                End If
                            End If

                            If lEqual Then
                                ' A difference is checked again with the real values, and a
                                ' tolerated change clears it.
                                lEqual = Not TableCompareSpecial(lSourceDesc.AbapName, lTableName, CStr(lSourceItem), CStr(lTargetItem), iUidConversions)
                            End If

                            If lEqual Then
                                ltRowLine.WriteLine("{0,-15}: ""{1}"" - ""{2}""", lSourceDesc.AbapName, CStr(lSourceItem), CStr(lTargetItem))
                                lFieldCount += 1
                                lIsDifferent = True
                            ElseIf Not iCompact Then
                                ltRowLine.WriteLine("{0,-15}: ""{1}"" - Equal", lSourceDesc.AbapName, CStr(lSourceItem))
                            End If
                        End If
                    Next
                End If

                ' write information about the row difference
                If lIsDifferent Or Not iCompact Then
                    ' lDifference counts the row blocks written; outside compact mode this
                    ' includes rows whose fields all match.
                    If lFieldCount > 0 Then
                        ltRowLine.WriteLine("{0} field difference(s) found", lFieldCount)
                    Else
                        ltRowLine.WriteLine()
                    End If

                    lTextWriter.WriteLine(ltRowLine.ToString())
                    lDifference += 1
                    TableCompare = True
                End If

            Loop Until lLastPair
        End If

        ' The header with table name and row count is written in front of the details; in compact
        ' mode a table with no differences writes nothing at all.
        If TableCompare Or Not iCompact Then
            If lDifference > 0 Then
                lHeaderWriter.WriteLine("{0} row difference(s) found", lDifference)
            End If

            cTextWriter.WriteLine(lHeaderWriter.ToString() & lTextWriter.ToString())
        End If
    End Function

    Public Shared Function TablesCompare(ByVal iFileName1 As String, ByVal iFileName2 As String, ByRef cTextWriter As QDbProtocolWriter, _
                                            Optional ByVal iCompact As Boolean = False) As Boolean
        ' Reads both files from DefaultPath.
        Return TablesCompare(DefaultPath, iFileName1, iFileName2, cTextWriter, iCompact)
    End Function

    ''' <summary>
    ''' Loads both files and compares every table of the first file with the table of the same name
    ''' in the second file, in compact mode. Key fields of the second file are first rewritten from
    ''' VIRTUAL to ACTUAL using that file's RSZ_X_UID_SERVER rows. Tables found only in the second
    ''' file are not mentioned. A table found only in the first file adds a note but does not set
    ''' lDifferences.
    ''' </summary>
    Public Shared Function TablesCompare(ByVal iPath As String, ByVal iFileName1 As String, ByVal iFileName2 As String, ByRef cProtocolWriter As QDbProtocolWriter, _
            Optional ByVal iCompact As Boolean = False) As Boolean
        Dim laTable1 As SortedList = Nothing
        Dim laTable2 As SortedList = Nothing
        Dim laUIDConversion As SortedList = Nothing
        Dim lEntry As DictionaryEntry
        Dim i As Integer
        Dim lKey As String
        Dim lTable1 As SortedList
        Dim lTable2 As SortedList
        Dim lRow As RSZ_X_UID_SERVER
        Dim lUidConversions As Collections.Hashtable = Nothing
        Dim lStringWriter As New StringWriter()
        Dim lDifferences As Boolean

        If cProtocolWriter Is Nothing Then
            cProtocolWriter = New QDbProtocolWriter()
        End If

        TablesFromXML(iPath, iFileName1, laTable1)
        TablesFromXML(iPath, iFileName2, laTable2)

        ' Prepare UID_SERVER for UID conversions
        If laTable2.ContainsKey("RSZ_X_UID_SERVERTable") Then
            lUidConversions = New Collections.Hashtable()
            laUIDConversion = laTable2.Item("RSZ_X_UID_SERVERTable")
            For Each lEntry In laUIDConversion
                lRow = lEntry.Value
                ' Hashtable.Add throws when two UID_SERVER rows share a VIRTUAL value.
                lUidConversions.Add(lRow.VIRTUAL, lRow.ACTUAL)
            Next
        End If

        For i = 0 To laTable1.Count - 1
            lKey = laTable1.GetKey(i)
            lTable1 = laTable1.GetByIndex(i)

            If laTable2.ContainsKey(lKey) Then

                lTable2 = laTable2.Item(lKey)

                ' Convert keys in Table by UIDs converted in UID_SERVER tables
                If Not lUidConversions Is Nothing Then
                    ' The rows of the second file are changed in place and keyed again, so they
                    ' carry ACTUAL values in their key fields when compared.
                    lTable2 = TableKeyChange(lTable2, lUidConversions)
                End If

                ' Or, unlike OrElse, evaluates TableCompare for every table, so all tables are
                ' written to lStringWriter even after the first difference.
                lDifferences = lDifferences Or TableCompare(lTable1, lTable2, lStringWriter, lUidConversions, True)
            Else
                lStringWriter.WriteLine("----------------------------------------")
                lStringWriter.WriteLine("{0} not contained in target!", lKey)
                lStringWriter.WriteLine()
            End If
        Next

        ' The collected text reaches the protocol only when some table reported a difference;
        ' otherwise just the success line is written.
        If lDifferences Then
            cProtocolWriter.WriteLine(lStringWriter.ToString())
        Else
            cProtocolWriter.WriteLine(QDeProtocolEntryType.Success, "No differences found!")
        End If
        ' True means no table reported a difference.
        Return Not lDifferences
    End Function

    ''' <summary>
    ''' runs a self test of the module
    ''' </summary>
    Public Shared Function SelfTest(ByVal cProtocol As QDbProtocolWriter) As Boolean
        ' Round-trips one sample table: loads Input_E_T_COB_PRO.xml, prints it, writes it as
        ' Output_E_T_COB_PRO.xml and compares the two file texts. Each step has its own Try, so
        ' later steps still run after an earlier step throws; a failure to read either file for
        ' the comparison is caught by the outer Try.
        Dim lPath As String
        Dim lSuccess As Boolean = True
        Dim lFileName As String
        Dim lResult As Integer
        Dim lFile1 As String
        Dim lTextWriter As StringWriter = Nothing
        Dim lResultText As String
        Dim laCobProTable As New RSZ_X_COBPROTable()
        Dim laEltDirTable As New RSZ_X_ELTDIRTable()
        Dim lContent1 As String
        Dim lContent2 As String

        ' PopErrorState runs in the Finally block, so every Push is matched even when a step
        ' throws.
        cProtocol.PushErrorState()
        cProtocol.WriteLine(QDeProtocolEntryType.TestClass, "*** QDgTableServices ***")
        Try
            QDgDebug.AutomaticTestInit("QDgTableServices", True)

            lPath = DefaultPath

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "QDgTableServices::TableFromXML")
            cProtocol.WriteLine(QDeProtocolEntryType.Info, "Source Path: " & lPath)
            Try
                TableFromXML(lPath, "Input_E_T_COB_PRO.xml", "RSZ_X_COBPRO", laCobProTable)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Loading from XML file succeeded")
            Catch lException As Exception
                cProtocol.WriteException(lException)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "QDgTableServices::TableOutput")
            Try
                ' lTextWriter is Nothing, so TableOutput creates the writer; only the absence of
                ' an exception is checked, not the printed text.
                TableOutput(laCobProTable, lTextWriter)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Table output had no runtime errors")
            Catch lException As Exception
                cProtocol.WriteException(lException)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "QDgTableServices::TableToXML")
            cProtocol.WriteLine(QDeProtocolEntryType.Info, "Target Path: " & lPath)
            Try
                TableToXML(lPath, "Output_E_T_COB_PRO.xml", "RSZ_X_COBPRO", laCobProTable)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Writing to XML file succeeded")
            Catch lException As Exception
                cProtocol.WriteException(lException)
            End Try

            ' Compare input and output files
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Comparing input and output XML files")
            lFileName = Path.Combine(lPath, "Input_E_T_COB_PRO.xml")
            lContent1 = File.ReadAllText(lFileName)
            lFileName = Path.Combine(lPath, "Output_E_T_COB_PRO.xml")
            lContent2 = File.ReadAllText(lFileName)
            ' String.Compare with ignoreCase True returns 0 only when the texts differ at most in
            ' letter case, so any other formatting difference between input and output counts as a
            ' failure.
            lResult = String.Compare(lContent1, lContent2, True)
            If lResult = 0 Then
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Comparing TableToXML output succeeded")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Output of TableToXML does not match source file")
                cProtocol.WriteLine(QDeProtocolEntryType.Info, "Outputfile: " & lFileName)
            End If

            ' The overall result also turns False when any Failed entry was written to the
            ' protocol during the steps.
            If cProtocol.ContainsFailed Then lSuccess = False
        Catch lException As Exception
            cProtocol.WriteException(lException)
            lSuccess = False
        Finally
            cProtocol.PopErrorState()
        End Try

        If lSuccess Then
            lResultText = "was successful"
        Else
            lResultText = "failed"
        End If
        ' A summary line is written after PopErrorState whether the test passed or failed.
        cProtocol.WriteLine(QDeProtocolEntryType.TestSummary, String.Format("Test of {0} {1}!", "QDgTableServices", lResultText))
        Return lSuccess
    End Function

End Class
