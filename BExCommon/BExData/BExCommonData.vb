' Dataset helpers built around an ORIGIN column that separates user rows from system rows. The
' file overload reads an overlay XML into a clone of the base schema, returns a copy of the base
' if reading fails, and otherwise passes on to the dataset overload. That overload removes rows
' whose ORIGIN is set to anything but USER from a copy of the base, stamps every overlay row
' SYSTEM, and merges the overlay in. The result is that system rows are replaced while user rows
' and rows without an ORIGIN survive.
Namespace BExData
<Flags()> Public Enum EnumDataSetMergingOptions
    OrderBaseFirst = 1
    OrderBaseLast = 2
    OrderByDisplayOrder = 4
    PriorityMaster = 22
End Enum

Public Class BExCommonData


    ''' <summary>
    ''' Returns the first row in the order Select yields, or Nothing when no row matches; any
    ''' further matches are ignored.
    ''' </summary>
    Public Shared Function SelectSingleRow(ByVal iDataTable As DataTable, ByVal iFilterString As String) As DataRow
        Dim lDVarray() As DataRow = iDataTable.Select(iFilterString)
        If lDVarray Is Nothing OrElse lDVarray.Length < 1 Then
            Return Nothing
        End If
        Return lDVarray(0)
    End Function

    Public Shared Function MergeDataSet(ByVal iDTS As DataSet, ByVal iSrcOverwriteFN As String, _
                                        Optional ByVal iMergeOption As EnumDataSetMergingOptions = EnumDataSetMergingOptions.OrderBaseFirst _
    ) As DataSet

        ' The clone carries the base's tables and columns but no rows, so the file's rows are read
        ' into the same schema as the base.
        Dim lDTSsystemLay As DataSet = iDTS.Clone
        Try
            Dim lSettings As New System.Xml.XmlReaderSettings()
            ' With DTD processing prohibited and no resolver, the file cannot pull in external
            ' entities or documents.
            lSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            lSettings.XmlResolver = Nothing
            Using lReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(iSrcOverwriteFN, lSettings)
                lDTSsystemLay.ReadXml(lReader)
            End Using
        Catch ex As Exception
            ' Any failure to open or parse the file lands here, not only a missing file, and the
            ' caller gets an untouched copy of the base.
            BExTrace.WriteLine("$ Dataset at ", iSrcOverwriteFN, "not found")
            Return iDTS.Copy
        End Try
        Return MergeDataSet(iDTS, lDTSsystemLay, iMergeOption)

    End Function


    Public Const cColumnNameORIGIN As String = "ORIGIN"

    Public Const cORIGINValueUSER As String = "USER"
    Public Const cORIGINValueSYSTEM As String = "SYSTEM"


    Public Shared Function MergeDataSet(ByVal iDTSBaseUser As DataSet, ByVal iDTSMergeSystem As DataSet, _
                                        ByVal iMergeOption As EnumDataSetMergingOptions, Optional ByVal KeyColumns() As String = Nothing) As DataSet

        ' All work is done on a copy, so the caller's base dataset is not changed.
        Dim lDataSet As DataSet = iDTSBaseUser.Copy
        Dim lDataTable As DataTable
        For Each lDataTable In lDataSet.Tables
            Dim lColumnIndexORIGIN As Integer = lDataTable.Columns.IndexOf(cColumnNameORIGIN)
            If lColumnIndexORIGIN >= 0 Then
                Try
                    ' Example: a base with one USER row, one row with NULL ORIGIN and one SYSTEM
                    ' row, merged with an overlay of two rows, ends with the USER row, the NULL
                    ' row and two SYSTEM rows if no keys collide. Delete only marks unchanged
                    ' rows; the AcceptChanges after the merge removes them for good.
                    Dim lDRs() As DataRow = lDataTable.Select("not( ORIGIN is NULL  or ORIGIN = 'USER')")
                    'ORIGIN = 'SYSTEM' for delivery level data
                    'ORIGIN = NULL for old instance data as downloaded
                    'ORIGIN = 'USER' for user instance
                    'This way SYSTEM data can be replaced by a new version on upgrade
                    'and USER instance data can be protected. (column may not exist)
                    Dim lDr As DataRow
                    For Each lDr In lDRs
                        lDr.Delete()
                    Next
                Catch ex As Exception
                    MsgBox("so nicht: " + ex.Message)
                End Try
                ' This pass still removes SYSTEM rows if the first pass failed; otherwise Select
                ' skips rows that are already deleted.
                Dim lDRs1() As DataRow = lDataTable.Select("ORIGIN='SYSTEM'")
                Dim lDr1 As DataRow
                For Each lDr1 In lDRs1
                    lDr1.Delete()

                Next

            End If
            lDataTable.Select()
        Next

        Dim lDTSlay As DataSet = iDTSMergeSystem.Copy
        lDTSlay.BeginInit()
        Dim lIdx As Integer
        For Each lDataTable In lDTSlay.Tables
            lIdx = lDataTable.Columns.IndexOf(cColumnNameORIGIN)
            If lIdx >= 0 Then
                For Each lDR As DataRow In lDataTable.Rows
                    ' Stamping every overlay row SYSTEM lets the next merge recognise these rows
                    ' and replace them.
                    lDR.Item(lIdx) = cORIGINValueSYSTEM
                Next
                ' Accepting right after stamping keeps the ORIGIN change from appearing as a
                ' pending modification.
                lDataTable.AcceptChanges()
            End If
        Next
        lDTSlay.EndInit()
        lDataSet.BeginInit()
        ' Merge matches incoming rows to existing rows by primary key where a table has one, and
        ' otherwise appends them.
        lDataSet.Merge(lDTSlay)
        ' This commits the earlier deletions together with the merged rows and leaves the result
        ' with no pending changes.
        lDataSet.AcceptChanges()
        lDataSet.EndInit()
        Return lDataSet

    End Function

End Class
End Namespace
