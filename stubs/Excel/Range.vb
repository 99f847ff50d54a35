' Stand-in for the spreadsheet host (not the real program): cells, ranges and their formats, kept in memory.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Excel

    ''' <summary>One cell: value or formula, number format, style name and direct formats.</summary>
    Friend Class Cell
        Public Value As Object
        Public Formula As String
        Public Dirty As Boolean
        Public Fmt As Dictionary(Of String, Object)
    End Class

    ''' <summary>Something that holds formats: a range (its cells) or a named style.</summary>
    Public Interface IFormatHolder
        Function GetFmt(ByVal iKey As String) As Object
        Sub SetFmt(ByVal iKey As String, ByVal iValue As Object)
    End Interface

    ''' <summary>Font, Interior and Border of a range or a style; one property bag with a key prefix.</summary>
    Public Class Format
        Private ReadOnly pHolder As IFormatHolder
        Private ReadOnly pPrefix As String

        Friend Sub New(ByVal iHolder As IFormatHolder, ByVal iPrefix As String)
            pHolder = iHolder
            pPrefix = iPrefix
        End Sub

        Private Property P(ByVal iName As String) As Object
            Get
                Return pHolder.GetFmt(pPrefix & iName)
            End Get
            Set(ByVal value As Object)
                pHolder.SetFmt(pPrefix & iName, value)
            End Set
        End Property

        Public Property Bold() As Object
            Get
                Return P("Bold")
            End Get
            Set(ByVal value As Object)
                P("Bold") = value
            End Set
        End Property
        Public Property Italic() As Object
            Get
                Return P("Italic")
            End Get
            Set(ByVal value As Object)
                P("Italic") = value
            End Set
        End Property
        Public Property Size() As Object
            Get
                Return P("Size")
            End Get
            Set(ByVal value As Object)
                P("Size") = value
            End Set
        End Property
        Public Property Name() As Object
            Get
                Return P("Name")
            End Get
            Set(ByVal value As Object)
                P("Name") = value
            End Set
        End Property
        Public Property Color() As Object
            Get
                Return P("Color")
            End Get
            Set(ByVal value As Object)
                P("Color") = value
            End Set
        End Property
        Public Property ColorIndex() As Object
            Get
                Return P("ColorIndex")
            End Get
            Set(ByVal value As Object)
                P("ColorIndex") = value
            End Set
        End Property
        Public Property Underline() As Object
            Get
                Return P("Underline")
            End Get
            Set(ByVal value As Object)
                P("Underline") = value
            End Set
        End Property
        Public Property Subscript() As Object
            Get
                Return P("Subscript")
            End Get
            Set(ByVal value As Object)
                P("Subscript") = value
            End Set
        End Property
        Public Property Superscript() As Object
            Get
                Return P("Superscript")
            End Get
            Set(ByVal value As Object)
                P("Superscript") = value
            End Set
        End Property
        Public Property LineStyle() As Object
            Get
                Return P("LineStyle")
            End Get
            Set(ByVal value As Object)
                P("LineStyle") = value
            End Set
        End Property
        Public Property Weight() As Object
            Get
                Return P("Weight")
            End Get
            Set(ByVal value As Object)
                P("Weight") = value
            End Set
        End Property

        Private Shared ReadOnly psDefaults As New Dictionary(Of String, Object) From {
            {"Font.Name", "Arial"}, {"Font.Size", 10.0}, {"Font.Bold", False}, {"Font.Italic", False},
            {"Font.Color", 0}, {"Font.ColorIndex", -4105}, {"Font.Underline", -4142}, {"Font.Subscript", False},
            {"Font.Superscript", False}, {"Interior.Color", 16777215}, {"Interior.ColorIndex", -4142},
            {"LineStyle", -4142}, {"Weight", 2}, {"Color", 0}, {"ColorIndex", -4105},
            {"HorizontalAlignment", 1}, {"VerticalAlignment", -4107}, {"IndentLevel", 0}, {"AddIndent", False},
            {"WrapText", False}, {"NumberFormat", "General"}, {"Locked", True}}

        Friend Shared Function DefaultOf(ByVal iKey As String) As Object
            Dim lValue As Object = Nothing
            If psDefaults.TryGetValue(iKey, lValue) Then Return lValue
            ' Border keys are "BorderN.LineStyle" and so on.
            If iKey.StartsWith("Border") Then psDefaults.TryGetValue(iKey.Substring(iKey.IndexOf("."c) + 1), lValue)
            Return lValue
        End Function

        ''' <summary>xlLeft/xlTop/xlBottom/xlRight of a style are the same edges as xlEdge* of a range.</summary>
        Friend Shared Function BorderKey(ByVal iIndex As Object) As String
            Dim i As Integer = CInt(iIndex)
            Select Case i
                Case -4131 : i = 7
                Case -4160 : i = 8
                Case -4107 : i = 9
                Case -4152 : i = 10
            End Select
            Return "Border" & i & "."
        End Function
    End Class

    ''' <summary>
    ''' A range: one or more rectangular areas of a sheet. Kind tells whether Count and the index run over
    ''' cells, rows or columns (Range.Rows and Range.Columns).
    ''' </summary>
    Public Class Range
        Implements IFormatHolder, IEnumerable

        Friend Enum RangeKind
            Cells
            Rows
            Columns
        End Enum

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Areas_ As List(Of Rectangle)
        Friend ReadOnly Kind As RangeKind

        Friend Sub New(ByVal iSheet As Worksheet, ByVal iArea As Rectangle, Optional ByVal iKind As RangeKind = RangeKind.Cells)
            Me.New(iSheet, New List(Of Rectangle) From {iArea}, iKind)
        End Sub

        Friend Sub New(ByVal iSheet As Worksheet, ByVal iAreas As List(Of Rectangle), Optional ByVal iKind As RangeKind = RangeKind.Cells)
            Sheet = iSheet
            Areas_ = iAreas
            Kind = iKind
        End Sub

        Private ReadOnly Property First() As Rectangle
            Get
                Return Areas_(0)
            End Get
        End Property

        Friend Iterator Function CellPositions() As IEnumerable(Of Point)
            For Each a As Rectangle In Areas_
                For r As Integer = a.Top To a.Bottom - 1
                    For c As Integer = a.Left To a.Right - 1
                        Yield New Point(c, r)
                    Next
                Next
            Next
        End Function

        Public ReadOnly Property Application() As Application
            Get
                Return Sheet.Application
            End Get
        End Property
        Public ReadOnly Property Parent() As Worksheet
            Get
                Return Sheet
            End Get
        End Property
        Public ReadOnly Property Worksheet() As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Row() As Integer
            Get
                Return First.Top
            End Get
        End Property
        Public ReadOnly Property Column() As Integer
            Get
                Return First.Left
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Dim n As Integer
                For Each a As Rectangle In Areas_
                    Select Case Kind
                        Case RangeKind.Rows : n += a.Height
                        Case RangeKind.Columns : n += a.Width
                        Case Else : n += a.Width * a.Height
                    End Select
                Next
                Return n
            End Get
        End Property

        Public Function Rows(Optional ByVal Index As Object = Nothing) As Range
            If Index Is Nothing Then Return New Range(Sheet, Areas_, RangeKind.Rows)
            Return New Range(Sheet, New Rectangle(First.Left, First.Top + CInt(Index) - 1, First.Width, 1), RangeKind.Rows)
        End Function

        Public Function Columns(Optional ByVal Index As Object = Nothing) As Range
            If Index Is Nothing Then Return New Range(Sheet, Areas_, RangeKind.Columns)
            Return New Range(Sheet, New Rectangle(First.Left + CInt(Index) - 1, First.Top, 1, First.Height), RangeKind.Columns)
        End Function

        Public Function Cells(Optional ByVal RowIndex As Object = Nothing, Optional ByVal ColumnIndex As Object = Nothing) As Range
            If RowIndex Is Nothing Then Return New Range(Sheet, Areas_)
            Return Item(RowIndex, ColumnIndex)
        End Function

        ''' <summary>Item(row, column) relative to the top left cell; Item(n) alone counts along rows, columns or cells. A value set through it goes into that cell.</summary>
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim r As Integer, c As Integer
                If ColumnIndex IsNot Nothing Then
                    r = CInt(RowIndex) - 1
                    c = CInt(ColumnIndex) - 1
                ElseIf Kind = RangeKind.Rows Then
                    Return Rows(RowIndex)
                ElseIf Kind = RangeKind.Columns Then
                    Return Columns(RowIndex)
                Else
                    Dim n As Integer = CInt(RowIndex) - 1
                    r = n \ First.Width
                    c = n Mod First.Width
                End If
                Return New Range(Sheet, New Rectangle(First.Left + c, First.Top + r, 1, 1))
            End Get
            Set(ByVal value As Object)
                Item(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Public ReadOnly Property Areas(Optional ByVal Index As Object = Nothing) As Object
            Get
                If Index Is Nothing Then
                    Dim lList As New List(Of Range)
                    For Each a As Rectangle In Areas_
                        lList.Add(New Range(Sheet, a))
                    Next
                    Return New Collection(Of Range)(lList)
                End If
                Return New Range(Sheet, Areas_(CInt(Index) - 1))
            End Get
        End Property

        Public ReadOnly Property Address(Optional ByVal RowAbsolute As Object = Nothing, Optional ByVal ColumnAbsolute As Object = Nothing,
                                         Optional ByVal ReferenceStyle As Object = Nothing, Optional ByVal External As Object = Nothing) As String
            Get
                ' ReferenceStyle is never read, so the address is always in A1 form; the host
                ' gives R1C1 form when xlR1C1 is passed.
                Dim lRowAbs As Boolean = RowAbsolute Is Nothing OrElse CBool(RowAbsolute)
                Dim lColAbs As Boolean = ColumnAbsolute Is Nothing OrElse CBool(ColumnAbsolute)
                Dim lParts As New List(Of String)
                For Each a As Rectangle In Areas_
                    Dim s As String = Ref.CellName(a.Top, a.Left, lRowAbs, lColAbs)
                    If a.Width > 1 OrElse a.Height > 1 Then s &= ":" & Ref.CellName(a.Bottom - 1, a.Right - 1, lRowAbs, lColAbs)
                    lParts.Add(s)
                Next
                Dim lResult As String = String.Join(",", lParts)
                ' A sheet name with spaces is not quoted here, while the host wraps such an
                ' external reference in single quotes, as in '[Book1.xls]My sheet'!$A$1.
                If External IsNot Nothing AndAlso CBool(External) Then lResult = "[" & Sheet.Book.Name & "]" & Sheet.Name & "!" & lResult
                Return lResult
            End Get
        End Property

        Public ReadOnly Property AddressLocal(Optional ByVal RowAbsolute As Object = Nothing, Optional ByVal ColumnAbsolute As Object = Nothing) As String
            Get
                ' This returns exactly what Address does; the host builds AddressLocal in the
                ' user's language settings.
                Return Address(RowAbsolute, ColumnAbsolute)
            End Get
        End Property

        ''' <summary>One value, or a 1-based two-dimensional array for more than one cell.</summary>
        Public Property Value(Optional ByVal RangeValueDataType As Object = Nothing) As Object
            Get
                ' RangeValueDataType is ignored, so every data type argument gives the plain
                ' values; the host returns other forms, such as XML, for some of these arguments.
                Return Read(False)
            End Get
            Set(ByVal value As Object)
                Write(value, False)
            End Set
        End Property

        Public Property Formula() As Object
            Get
                Return Read(True)
            End Get
            Set(ByVal value As Object)
                Write(value, True)
            End Set
        End Property

        Private Function Read(ByVal iFormula As Boolean) As Object
            Dim a As Rectangle = First
            If a.Width = 1 AndAlso a.Height = 1 Then Return Sheet.GetValue(a.Top, a.Left, iFormula)
            Dim lArray As Array = Array.CreateInstance(GetType(Object), New Integer() {a.Height, a.Width}, New Integer() {1, 1})
            For r As Integer = 0 To a.Height - 1
                For c As Integer = 0 To a.Width - 1
                    lArray.SetValue(Sheet.GetValue(a.Top + r, a.Left + c, iFormula), r + 1, c + 1)
                Next
            Next
            Return lArray
        End Function

        ''' <summary>A single value fills every cell; an array is laid from the top left cell, a one-dimensional one along the row.</summary>
        Private Sub Write(ByVal iValue As Object, ByVal iFormula As Boolean)
            Dim lArray As Array = TryCast(iValue, Array)
            If lArray Is Nothing Then
                For Each p As Point In CellPositions()
                    Sheet.SetValue(p.Y, p.X, iValue)
                Next
            Else
                Dim a As Rectangle = First
                ' A one-dimensional array is written only into the first row. The host repeats it
                ' down every row of the range and puts #N/A in cells beyond the array's size,
                ' while this stub leaves those cells unchanged.
                If lArray.Rank = 1 Then
                    For c As Integer = 0 To Math.Min(a.Width, lArray.Length) - 1
                        Sheet.SetValue(a.Top, a.Left + c, lArray.GetValue(lArray.GetLowerBound(0) + c))
                    Next
                Else
                    For r As Integer = 0 To Math.Min(a.Height, lArray.GetLength(0)) - 1
                        For c As Integer = 0 To Math.Min(a.Width, lArray.GetLength(1)) - 1
                            Sheet.SetValue(a.Top + r, a.Left + c, lArray.GetValue(lArray.GetLowerBound(0) + r, lArray.GetLowerBound(1) + c))
                        Next
                    Next
                End If
            End If
            Sheet.Changed()
        End Sub

        Public Sub ClearContents()
            For Each p As Point In CellPositions()
                Sheet.ClearCell(p.Y, p.X, True, False)
            Next
            Sheet.Changed()
        End Sub

        Public Sub ClearFormats()
            For Each p As Point In CellPositions()
                Sheet.ClearCell(p.Y, p.X, False, True)
            Next
            Sheet.Changed()
        End Sub

        Public Sub Clear()
            For Each p As Point In CellPositions()
                Sheet.ClearCell(p.Y, p.X, True, True)
            Next
            Sheet.Changed()
        End Sub

        Public Sub [Select]()
            ' The selection is set even when the sheet is not the active one; the host raises an
            ' error when Select is called on a range of an inactive sheet.
            Sheet.Book.App.SetSelection(Me)
        End Sub

        ''' <summary>Merged cells are not drawn as one by this stand-in.</summary>
        Public Sub Merge(Optional ByVal Across As Object = Nothing)
        End Sub

        ''' <summary>Subtotals are not made by this stand-in; it refuses as the host does when it cannot.</summary>
        Public Sub Subtotal(ByVal GroupBy As Integer, ByVal [Function] As Integer, ByVal TotalList As Object, Optional ByVal Replace As Object = Nothing,
                            Optional ByVal PageBreaks As Object = Nothing, Optional ByVal SummaryBelowData As Object = Nothing)
            Throw New Runtime.InteropServices.COMException("Subtotal is not available in this host.")
        End Sub

        ''' <summary>Columns get the width of their longest text (in characters), at least the standard width.</summary>
        Public Sub AutoFit()
            ' Any range is fitted by its columns here. In the host, AutoFit works only on whole
            ' rows or columns: it fits row heights for rows and fails on a plain cell range.
            For Each a As Rectangle In Areas_
                For c As Integer = a.Left To a.Right - 1
                    Dim lWidth As Double = Worksheet.cStandardWidth
                    For Each r As Integer In Sheet.UsedRowsOfColumn(c)
                        lWidth = Math.Max(lWidth, Sheet.GetText(r, c).Length + 1)
                    Next
                    Sheet.ColumnWidths(c) = lWidth
                Next
            Next
            Sheet.Changed()
        End Sub

        Public Property ColumnWidth() As Object
            Get
                ' Only the first column's width is returned; the host returns Null when the
                ' columns of the range differ in width.
                Return Sheet.WidthOf(First.Left)
            End Get
            Set(ByVal value As Object)
                For Each a As Rectangle In Areas_
                    For c As Integer = a.Left To a.Right - 1
                        Sheet.ColumnWidths(c) = CDbl(value)
                    Next
                Next
                Sheet.Changed()
            End Set
        End Property

        Public Property Hidden() As Boolean
            Get
                If Kind = RangeKind.Columns Then Return Sheet.HiddenColumns.Contains(First.Left)
                ' Mixed rows or columns report the state of the first one only, where the host
                ' returns Null. A plain cell range is treated as rows, while the host raises an
                ' error unless the range covers whole rows or columns.
                Return Sheet.HiddenRows.Contains(First.Top)
            End Get
            Set(ByVal value As Boolean)
                Dim lColumns As Boolean = Kind = RangeKind.Columns
                For i As Integer = If(lColumns, First.Left, First.Top) To If(lColumns, First.Right, First.Bottom) - 1
                    Dim lSet As HashSet(Of Integer) = If(lColumns, Sheet.HiddenColumns, Sheet.HiddenRows)
                    If value Then lSet.Add(i) Else lSet.Remove(i)
                Next
                Sheet.Changed()
            End Set
        End Property

        ''' <summary>Position and size in points: a character of column width is 6 points wide, a row 15 points high.</summary>
        Public ReadOnly Property Left() As Double
            Get
                Dim x As Double
                For c As Integer = 1 To First.Left - 1
                    x += Sheet.WidthOf(c) * 6
                Next
                Return x
            End Get
        End Property
        Public ReadOnly Property Top() As Double
            Get
                Return (First.Top - 1) * 15.0
            End Get
        End Property
        Public ReadOnly Property Width() As Double
            Get
                Dim x As Double
                For c As Integer = First.Left To First.Right - 1
                    x += Sheet.WidthOf(c) * 6
                Next
                Return x
            End Get
        End Property
        Public ReadOnly Property Height() As Double
            Get
                Return First.Height * 15.0
            End Get
        End Property

        Public ReadOnly Property Font() As Format
            Get
                Return New Format(Me, "Font.")
            End Get
        End Property
        Public ReadOnly Property Interior() As Format
            Get
                Return New Format(Me, "Interior.")
            End Get
        End Property
        Public ReadOnly Property Borders(ByVal Index As Object) As Format
            Get
                Return New Format(Me, Format.BorderKey(Index))
            End Get
        End Property

        Public Sub BorderAround(Optional ByVal LineStyle As Object = Nothing, Optional ByVal Weight As Object = Nothing,
                                Optional ByVal ColorIndex As Object = Nothing, Optional ByVal Color As Object = Nothing)
            Dim a As Rectangle = First
            ' Weight, ColorIndex and Color are accepted but never applied, and only the first area
            ' gets a border; the host applies all of them to the edges.
            Dim lStyle As Object = If(LineStyle, 1)
            Sheet.SetAreaFmt(New Rectangle(a.Left, a.Top, 1, a.Height), "Border7.LineStyle", lStyle)
            Sheet.SetAreaFmt(New Rectangle(a.Left, a.Top, a.Width, 1), "Border8.LineStyle", lStyle)
            Sheet.SetAreaFmt(New Rectangle(a.Left, a.Bottom - 1, a.Width, 1), "Border9.LineStyle", lStyle)
            Sheet.SetAreaFmt(New Rectangle(a.Right - 1, a.Top, 1, a.Height), "Border10.LineStyle", lStyle)
        End Sub

        Public Property Style() As Object
            Get
                ' The style's name is returned as a string; the host's Range.Style returns a Style
                ' object.
                Return If(GetFmt("Style"), "Normal")
            End Get
            Set(ByVal value As Object)
                SetFmt("Style", If(TypeOf value Is Style, DirectCast(value, Style).Name, CStr(value)))
            End Set
        End Property

        Public Property NumberFormat() As Object
            Get
                Return GetFmt("NumberFormat")
            End Get
            Set(ByVal value As Object)
                SetFmt("NumberFormat", value)
            End Set
        End Property
        Public Property IndentLevel() As Object
            Get
                Return GetFmt("IndentLevel")
            End Get
            Set(ByVal value As Object)
                SetFmt("IndentLevel", value)
            End Set
        End Property
        Public Property WrapText() As Object
            Get
                Return GetFmt("WrapText")
            End Get
            Set(ByVal value As Object)
                SetFmt("WrapText", value)
            End Set
        End Property
        Public Property Locked() As Object
            Get
                Return GetFmt("Locked")
            End Get
            Set(ByVal value As Object)
                SetFmt("Locked", value)
            End Set
        End Property

        ''' <summary>The first cell's format, else its style's, else the default.</summary>
        Public Function GetFmt(ByVal iKey As String) As Object Implements IFormatHolder.GetFmt
            ' A format that differs across the range comes back as the first cell's value; the
            ' host returns Null for mixed formats such as Font.Bold.
            Return Sheet.GetFmt(First.Top, First.Left, iKey)
        End Function

        Public Sub SetFmt(ByVal iKey As String, ByVal iValue As Object) Implements IFormatHolder.SetFmt
            For Each a As Rectangle In Areas_
                Sheet.SetAreaFmt(a, iKey, iValue)
            Next
        End Sub

        ''' <summary>Enumerates rows, columns or cells according to Kind.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim lList As New List(Of Range)
            For Each a As Rectangle In Areas_
                If Kind = RangeKind.Rows Then
                    For r As Integer = a.Top To a.Bottom - 1
                        lList.Add(New Range(Sheet, New Rectangle(a.Left, r, a.Width, 1)))
                    Next
                ElseIf Kind = RangeKind.Columns Then
                    For c As Integer = a.Left To a.Right - 1
                        lList.Add(New Range(Sheet, New Rectangle(c, a.Top, 1, a.Height)))
                    Next
                Else
                    For r As Integer = a.Top To a.Bottom - 1
                        For c As Integer = a.Left To a.Right - 1
                            lList.Add(New Range(Sheet, New Rectangle(c, r, 1, 1)))
                        Next
                    Next
                End If
            Next
            Return lList.GetEnumerator()
        End Function
    End Class

    ''' <summary>A read-only list with Count, Item and For Each (Areas, Workbooks and so on).</summary>
    Public Class Collection(Of T)
        Implements IEnumerable
        Protected ReadOnly pItems As IList(Of T)
        Friend Sub New(ByVal iItems As IList(Of T))
            pItems = iItems
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return pItems.Count
            End Get
        End Property
        Default Public Overridable ReadOnly Property Item(ByVal Index As Object) As T
            Get
                Return pItems(CInt(Index) - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of T)(pItems).GetEnumerator()
        End Function
    End Class

    ''' <summary>A1 references: "A1", "$A$1:$B$2", "A:B", "1:2", "Sheet!A1", "'My sheet'!A1", "[Book]Sheet!A1", lists "A1,B2".</summary>
    Friend NotInheritable Class Ref
        Friend Const cMaxRows As Integer = 65536
        Friend Const cMaxColumns As Integer = 256

        Private Shared ReadOnly psPart As New Regex("^\$?([A-Za-z]{0,3})\$?(\d*)$")

        Friend Shared Function ColumnName(ByVal iColumn As Integer) As String
            Dim s As String = ""
            While iColumn > 0
                Dim m As Integer = (iColumn - 1) Mod 26
                s = ChrW(65 + m) & s
                iColumn = (iColumn - 1) \ 26
            End While
            Return s
        End Function

        Friend Shared Function CellName(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iRowAbs As Boolean, ByVal iColAbs As Boolean) As String
            Return If(iColAbs, "$", "") & ColumnName(iColumn) & If(iRowAbs, "$", "") & iRow
        End Function

        ''' <summary>Splits "[Book]Sheet!A1:B2" into book, sheet (Nothing when absent) and the address part.</summary>
        Friend Shared Sub Split(ByVal iText As String, ByRef oBook As String, ByRef oSheet As String, ByRef oAddress As String)
            Dim s As String = iText.Trim()
            If s.StartsWith("=") Then s = s.Substring(1)
            oBook = Nothing
            oSheet = Nothing
            ' a union of areas names the sheet in each (Sheet1!A1,Sheet1!B2)
            If s.IndexOf("!"c) > 0 Then s = s.Replace("," & s.Substring(0, s.IndexOf("!"c) + 1), ",")
            Dim lBang As Integer = s.LastIndexOf("!"c)
            If lBang >= 0 Then
                Dim lSheet As String = s.Substring(0, lBang).Trim("'"c)
                s = s.Substring(lBang + 1)
                If lSheet.StartsWith("[") AndAlso lSheet.Contains("]") Then
                    oBook = lSheet.Substring(1, lSheet.IndexOf("]"c) - 1)
                    lSheet = lSheet.Substring(lSheet.IndexOf("]"c) + 1)
                End If
                oSheet = lSheet
            End If
            oAddress = s
        End Sub

        ''' <summary>The areas of an address without sheet part; Nothing when it is no A1 reference.</summary>
        Friend Shared Function Areas(ByVal iAddress As String) As List(Of Rectangle)
            Dim lList As New List(Of Rectangle)
            For Each lPart As String In iAddress.Split(","c, ";"c)
                Dim lEnds As String() = lPart.Trim().Split(":"c)
                Dim r1, c1, r2, c2 As Integer
                If Not Corner(lEnds(0), r1, c1) Then Return Nothing
                If lEnds.Length > 1 Then
                    If Not Corner(lEnds(1), r2, c2) Then Return Nothing
                Else
                    r2 = r1 : c2 = c1
                End If
                If c1 = 0 Then c1 = 1 : c2 = cMaxColumns
                If r1 = 0 Then r1 = 1 : r2 = cMaxRows
                lList.Add(New Rectangle(Math.Min(c1, c2), Math.Min(r1, r2), Math.Abs(c2 - c1) + 1, Math.Abs(r2 - r1) + 1))
            Next
            Return lList
        End Function

        Private Shared Function Corner(ByVal iText As String, ByRef oRow As Integer, ByRef oColumn As Integer) As Boolean
            Dim m As Match = psPart.Match(iText.Trim())
            If Not m.Success OrElse (m.Groups(1).Value = "" AndAlso m.Groups(2).Value = "") Then Return False
            oColumn = 0
            For Each ch As Char In m.Groups(1).Value.ToUpperInvariant()
                oColumn = oColumn * 26 + (AscW(ch) - 64)
            Next
            oRow = If(m.Groups(2).Value = "", 0, Integer.Parse(m.Groups(2).Value, CultureInfo.InvariantCulture))
            Return oColumn <= cMaxColumns AndAlso oRow <= cMaxRows
        End Function
    End Class

End Namespace
