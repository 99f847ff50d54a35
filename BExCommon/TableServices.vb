' Moves rows of SAP connector tables between memory and files, and offers column lookups and a
' text dump for them. Each method builds a blank row with CreateNewRow to read the field schema,
' then maps a column name or file columns onto field positions in that schema. XML files pass
' through a DataSet, and text files are read as a four-line header followed by data lines, with
' both loaders adding rows through AddNew. Overloads without a path use FilePath, and the
' separator array is shared state that the methods here only read.
Imports System.Web
Imports System.ComponentModel
Imports System.IO
Imports System.Data
Imports System.Collections
Imports System.Diagnostics
Imports System.Windows.Forms

Imports SAP.Connector


''' <summary>
''' Every member is Shared and the constructor is private, so the class is used only through its
''' type name.
''' </summary>
Public Class TableServices

#Region "Constants"
   ''' <summary>
   ''' Folder used by the TableFromXML and TableToXML overloads that take no path.
   ''' </summary>
   Public Const FilePath As String = "P:\dev\dramevel.bi.et.QueryDesigner\_Test\DownloadedFiles"
#End Region


#Region "Private Attributes"

	'------------------------------
	'- TextFile Column Separator
	Private Shared mcSeparator() As Char = {ChrW(Keys.Tab), ChrW(&H900S)}

#End Region      '- Private Attributes


#Region "Constructor"

   '#############################################################################################
	Private Sub New()
		'--------------						Disables all instance methods of a class.
	End Sub

#End Region


#Region "Public Methods"

#Region "ColumnFunctions"

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Function GetTableColumn(ByVal iColumnName As String, _
                                         ByVal itTable As SAPTable) As System.ComponentModel.PropertyDescriptor
      '--------------------------------------------------------------------------------------------------------------------
      Dim nRowProperties As System.ComponentModel.PropertyDescriptorCollection

		' A fresh row is needed because the properties are read from a row instance, not from the
		' table itself.
		nRowProperties = TypeDescriptor.GetProperties(itTable.CreateNewRow)
      ' Find ignores case here and yields Nothing when no property matches.
      GetTableColumn = nRowProperties.Find(iColumnName, True)

	End Function


   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   ''' ------------------------------------------------------------------------------------------------------
	''' <name>					IsColumnName																					</name>
	''' <history>	16.01.2006 created
	'''				24.03.2006 Criteria = ( Abapname   or   Externalname   )													</history>
	''' <summary>	Is the table's column name </summary>
	''' <param name="iColumnName">	The column name </param>
	''' <param name="itTable">			The table </param>	
   ''' <returns></returns>
   ''' <remarks></remarks>
	Public Shared Function IsColumnName(ByVal iColumnName As String, _
                                      ByVal itTable As SAPTable) As Boolean
		'------------------------------------------------------------------------------------------------------

      Dim nRow As SAPStructure = itTable.CreateNewRow

      ' The schema lists the fields in positional order, which is the order that Item(index) on a
      ' row uses.
      Dim oSAPFields() As SAPField = SAPStructure.GetSAPFieldsSchema(nRow.GetType)
      Dim tSAPField As SAPField

      For Each tSAPField In oSAPFields
         ' Accepts either the ABAP name or the field name. The comparison is case-sensitive,
         ' unlike GetTableColumn.
         If (tSAPField.AbapName = iColumnName) Or (tSAPField.FieldName = iColumnName) Then Return True
      Next

      ' Also reached when the schema is empty.
      Return False
	End Function

	'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Function CreateHashIndex(ByVal iColumnName As String, _
														ByVal itTable As SAPTable) As Hashtable
      '---------------------------------------------------------------------------------------------------------------

      Dim nRow As SAPStructure = itTable.CreateNewRow

      ' Counts positions from 0, so the value left at the match equals the Item index of that
      ' field.
      Dim tiColumnIndex As Int32
      Dim zFoundColumnIndex As Boolean

      ' Search column index
      Dim oSAPFields() As SAPField = SAPStructure.GetSAPFieldsSchema(nRow.GetType)
      Dim tSAPField As SAPField

      For Each tSAPField In oSAPFields
         If (tSAPField.AbapName = iColumnName) Or (tSAPField.FieldName = iColumnName) Then
            zFoundColumnIndex = True
            Exit For
         End If

         ' Skipped for the matching field because of Exit For, which leaves the counter on that
         ' field's position.
         tiColumnIndex += 1
      Next

		' An unknown name gives Nothing, not an empty Hashtable, so callers must test for Nothing.
		If zFoundColumnIndex Then Return CreateHashIndex(tiColumnIndex, itTable)
      Return Nothing
	End Function


   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Function CreateHashIndex(ByVal iColumnIndex As Int32, _
														ByVal itTable As SAPTable) As Hashtable
      '---------------------------------------------------------------------------------------------------------------

      Dim nHash As New Hashtable(itTable.Count)

      Dim nRow As SAPStructure
      ' The table is walked through its enumerator, and each row is keyed by the value in the
      ' given column.
      Dim tEnum As System.Collections.IEnumerator = itTable.GetEnumerator
      Do While tEnum.MoveNext
         nRow = CType(tEnum.Current(), SAPStructure)
         ' Hashtable.Add throws if two rows share a key or a key is Nothing, so the column must
         ' hold unique, non-null values.
         nHash.Add(nRow.Item(iColumnIndex), nRow)
      Loop

      Return nHash
   End Function

#End Region


#Region "FunctionsFile"

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableFromFile(ByVal iFileIsXML As Boolean, ByVal iPath As String, _
                                     ByVal iFileName As String, ByVal iAbapStructureName As String, _
                                     ByVal cTable As SAPTable)
      '---------------------------------------------------------------------------------------------------------------
      If iFileIsXML Then
         ' The XML route needs the structure name to pick the DataTable, while the text route
         ' finds its column names in the file header.
         TableFromXML(iPath, iFileName, iAbapStructureName, cTable)
      Else
         TableFromTXT(iPath, iFileName, cTable)
      End If
   End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableFromXML(ByVal iFileName As String, ByVal iAbapStructureName As String, _
                                  ByVal cTable As SAPTable)
      '---------------------------------------------------------------------------------------------------------------
      TableFromXML(TableServices.FilePath, iFileName, iAbapStructureName, cTable)
   End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableFromXML(ByVal iPath As String, ByVal iFileName As String, _
                                  ByVal iAbapStructureName As String, ByVal cTable As SAPTable)
      '---------------------------------------------------------------------------------------------------------------
		Dim tPath As String = IO.Path.Combine(iPath, iFileName)
      ' ChangeExtension replaces any existing extension, so "rows.dat" is retried as "rows.xml",
      ' and "rows" becomes "rows.xml".
      If Not IO.File.Exists(tPath) Then tPath = IO.Path.ChangeExtension(tPath, ".xml")

      ' A missing file is not an error, and the table is left as it was.
      If Not IO.File.Exists(tPath) Then Exit Sub

      Dim cDataSet As New DataSet("Table")

      Dim tXmlReader As New System.Xml.XmlTextReader(tPath)
      ' With no resolver, external references in the file are not fetched while reading.
      tXmlReader.XmlResolver = Nothing
      Try
         cDataSet.ReadXml(tXmlReader)
      Finally
         ' The reader is closed even if ReadXml throws, and the exception still propagates.
         tXmlReader.Close()
      End Try

      Dim cDataTable As DataTable = cDataSet.Tables(iAbapStructureName)
      ' The table name must match the one that TableToXML wrote; otherwise nothing is loaded.
      If cDataTable Is Nothing Then Exit Sub

      Dim cRow As SAPStructure = cTable.CreateNewRow
      Dim oSAPFields() As SAPField = SAPStructure.GetSAPFieldsSchema(cRow.GetType)

      Dim tDataColumn As DataColumn
      Dim tDataRow As DataRow

      ' A VB array bound is the upper index, so this holds one more slot than there are columns,
      ' and the extra slot is unused.
      Dim tColumnToSAPFieldIndex(cDataTable.Columns.Count) As Int32

      Dim tiColumn As Int32
      For tiColumn = 0 To cDataTable.Columns.Count - 1
         tDataColumn = cDataTable.Columns(tiColumn)

         tColumnToSAPFieldIndex(tiColumn) = -1
			For tiField As Int32 = 0 To oSAPFields.GetLength(0) - 1
            ' Columns are matched only by ABAP name. For XML columns A, B, C and schema fields B,
            ' A, the map becomes 1, 0, -1, so C is dropped.
            If oSAPFields(tiField).AbapName = tDataColumn.ColumnName Then
               tColumnToSAPFieldIndex(tiColumn) = tiField
               Exit For
            End If
         Next

      Next

      For Each tDataRow In cDataTable.Rows
         ' Rows are appended and the table is not cleared first, unlike TableFromTXT.
         cRow = cTable.AddNew
         For tiColumn = 0 To cDataTable.Columns.Count - 1
            If tColumnToSAPFieldIndex(tiColumn) >= 0 Then cRow.Item(tColumnToSAPFieldIndex(tiColumn)) = tDataRow.Item(tiColumn)
         Next
      Next

	End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableToXML(ByVal iFileName As String, ByVal iAbapStructureName As String, ByVal iTable As SAPTable)
      '---------------------------------------------------------------------------------------------------------------
		TableToXML(TableServices.FilePath, iFileName, iAbapStructureName, iTable)
	End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableToXML(ByVal iPath As String, ByVal iFileName As String, _
                               ByVal iAbapStructureName As String, ByVal iTable As SAPTable)
      '---------------------------------------------------------------------------------------------------------------
      Dim cDataSet As New DataSet("Table")

		Dim tPath As String = IO.Path.Combine(iPath, iFileName)
      ' An extension is added only when the name has none, so an existing extension is kept.
      If System.IO.Path.GetExtension(tPath) = String.Empty Then tPath = IO.Path.ChangeExtension(tPath, ".xml")

		Dim cDataTable As DataTable = iTable.ToADODataTable

      ' An empty namespace keeps the element names unqualified, so TableFromXML finds the table by
      ' its plain name.
      cDataTable.Namespace = String.Empty

      cDataTable.TableName = iAbapStructureName
      cDataSet.Tables.Add(cDataTable)

      ' Any existing file is removed first, so the output always replaces it rather than merging
      ' with it.
      If IO.File.Exists(tPath) Then IO.File.Delete(tPath)
      cDataSet.WriteXml(tPath)
	End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Private Shared Function TokenGet(ByRef cLine As String) As String
		'--------------------------------------------------------
		Dim nSplitLine(1) As String
		' Splits at most once, on whichever separator character comes first, leaving the rest of
		' the line in one piece.
		nSplitLine = cLine.Split(mcSeparator, 2)

		' With no separator left, cLine is unchanged. For "a<tab>b", the calls return "a", then
		' "b", then "b" again, so missing trailing columns repeat the last value.
		If nSplitLine.Length > 1 Then cLine = nSplitLine(1)
		Return nSplitLine(0)
	End Function

	'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableFromTXT(ByVal iPath As String, ByVal iFileName As String, ByVal ctTable As SAPTable)
		'----------------------------------------------------------------------------------------------------------

      Dim tPath As String = IO.Path.Combine(iPath, iFileName)
		' Same fallback as in TableFromXML, but with the ".txt" extension.
		If Not IO.File.Exists(tPath) Then tPath = IO.Path.ChangeExtension(tPath, ".txt")

      If Not IO.File.Exists(tPath) Then Exit Sub

		Dim tStreamTextFile As StreamReader = IO.File.OpenText(tPath)
		Try

		Dim tLine, tLineCol, tLineText, tLineAbap, tLineData As String

		' Header order: a marker line with type and counts, two further lines, then the line of
		' ABAP column names.
		tLine = tStreamTextFile.ReadLine
		tLineCol = tStreamTextFile.ReadLine
		tLineText = tStreamTextFile.ReadLine
		tLineAbap = tStreamTextFile.ReadLine
		' A file with fewer than four lines leaves the table untouched, and the Finally block
		' still closes the reader.
		If tLineAbap Is Nothing Then Exit Sub


		Dim nSplitLine() As String
		nSplitLine = tLine.Split(mcSeparator)

		Dim tType, tNoCol As String
		Dim tiRows As Int32
		Dim tiColumnCount As Int32
		' Without this marker the column count stays 0, so data lines still add rows but no field
		' is filled.
		If nSplitLine(0) = "=*-*-*-*=" Then
			tType = nSplitLine(1)
         tNoCol = nSplitLine(2)

         tiRows = CType(Val(nSplitLine(3)), Int32)
         ' Val reads leading digits and returns 0 for non-numeric text, which would also leave
         ' every row empty.
         tiColumnCount = CType(Val(nSplitLine(4)), Int32)
		End If

		' Unlike the XML loader, text loading replaces the whole table contents.
		ctTable.Clear()

		Dim cRow As SAPStructure = ctTable.CreateNewRow
      Dim oSAPFields() As SAPField = SAPStructure.GetSAPFieldsSchema(cRow.GetType)

      Dim tColumnToSAPFieldIndex(tiColumnCount) As Int32

      ' The ABAP-name line must hold at least tiColumnCount tokens, or indexing nSplitLine throws.
      nSplitLine = tLineAbap.Split(mcSeparator)

      Dim tColumn, tColumnAbap As String
      Dim tiColumn As Int32
      For tiColumn = 0 To tiColumnCount - 1
         tColumnAbap = nSplitLine(tiColumn)

         tColumnToSAPFieldIndex(tiColumn) = -1
         For tiField As Int32 = 0 To oSAPFields.GetLength(0) - 1
            If oSAPFields(tiField).AbapName = tColumnAbap Then
               tColumnToSAPFieldIndex(tiColumn) = tiField
               Exit For
            End If
         Next
      Next

		tLineData = tStreamTextFile.ReadLine
		Do While tLineData IsNot Nothing
			cRow = ctTable.AddNew

         For tiColumn = 0 To tiColumnCount - 1
            ' TokenGet consumes the line from the left, so tokens are taken in column order
            ' whether or not a column is mapped.
            tColumn = TokenGet(tLineData)
            If tColumnToSAPFieldIndex(tiColumn) >= 0 Then
               cRow.Item(tColumnToSAPFieldIndex(tiColumn)) = tColumn
            End If
         Next

			tLineData = tStreamTextFile.ReadLine
      Loop

      ' Only when exactly one row was read, it is dropped if the field at position 1 is empty. A
      ' Nothing value also compares equal to "" in VB.
      If ctTable.Count = 1 Then
         ' Ist nur Structure bekannt, mit der TableLogik aber geladen

         Dim fIsEmptyTable As Boolean = True

         For Each cRow In ctTable
            If CType(cRow.Item(1), String) <> "" Then
               fIsEmptyTable = False
               Exit For
            End If
         Next

         If fIsEmptyTable Then ctTable.Clear()
      End If

		Finally
      ' Runs on every exit, including the early Exit Sub calls above.
      tStreamTextFile.Close()
		End Try
   End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableOutput(ByVal itTable As SAPTable)
      '------------------------------------------------------------------------------------
      Dim tTextWriter As System.IO.StringWriter

		' The writer is passed as Nothing and comes back filled, because the overload below
		' creates it ByRef.
		TableOutput(itTable, tTextWriter)
      System.Diagnostics.Trace.WriteLine(tTextWriter.ToString)
   End Sub

   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
	Public Shared Sub TableOutput(ByVal itTable As SAPTable, ByRef cTextWriter As System.IO.StringWriter)
      '------------------------------------------------------------------------------------

      If cTextWriter Is Nothing Then
         ' A caller that passes Nothing receives the new writer through the ByRef parameter.
         cTextWriter = New System.IO.StringWriter
      End If

      If itTable Is Nothing Then
         cTextWriter.WriteLine("Table is Nothing!")
      Else

         cTextWriter.WriteLine(itTable.ToString)

         Dim nSAPStructure As SAPStructure = CType(itTable.CreateNewRow, SAPStructure)

         Dim tSAPField As SAPField
         Dim oSAPFields() As SAPField = SAPStructure.GetSAPFieldsSchema(nSAPStructure.GetType)

         For Each tSAPField In oSAPFields
            With tSAPField
               ' The column width is the larger of the field length and the name length, plus one
               ' space. For FieldLength 3 and name "MATNR", the width is 6.
               Dim tiWidth As Int32 = Math.Max(.FieldLength, .FieldName.Length) + 1
               cTextWriter.Write(.FieldName.PadRight(tiWidth))
            End With
         Next

         Dim tiColumn As Int32
         For Each nSAPStructure In itTable
            cTextWriter.WriteLine("")

            tiColumn = 0
            For Each tSAPField In oSAPFields
               With tSAPField
                  Dim tiWidth As Int32 = Math.Max(.FieldLength, .FieldName.Length) + 1

                  If nSAPStructure.Item(tiColumn) IsNot Nothing Then

                     Dim tString As String = nSAPStructure.Item(tiColumn).ToString
                     ' Values are cut to the field length, so "ABCDEF" in a 3-character field
                     ' prints as "ABC" padded to 6.
                     Dim tWidth As Int32 = Math.Min(.FieldLength, tString.Length)
                     cTextWriter.Write(tString.Substring(0, tWidth).PadRight(tiWidth))
                  Else
                     ' A Nothing value prints as blanks, which keeps the later columns aligned.
                     cTextWriter.Write("".PadRight(tiWidth))
                  End If
               End With
               ' Tracks the schema position alongside For Each, because Item is read by index.
               tiColumn += 1
            Next

         Next
      End If

      ' Ends the last data row, or the header when the table has no rows.
      cTextWriter.WriteLine("")

   End Sub


#End Region      'TxtFilefunctions
#End Region      'Public functions

End Class
