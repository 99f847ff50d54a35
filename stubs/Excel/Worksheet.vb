' Stand-in for the spreadsheet host (not the real program): a worksheet with its cells, shapes, controls and scripts.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

Namespace Excel

    Public Class Worksheet
        Friend Const cStandardWidth As Double = 8.43
        Friend ReadOnly Book As Workbook
        Friend ReadOnly CellMap As New Dictionary(Of Long, Cell)
        Friend ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)
        Friend ReadOnly HiddenColumns As New HashSet(Of Integer)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        Friend ReadOnly ShapeList As New List(Of Shape)
        Friend ReadOnly ControlList As New List(Of OLEObject)
        Friend ReadOnly ScriptList As New List(Of Script)
        Private pName As String

        Friend Sub New(ByVal iBook As Workbook, ByVal iName As String)
            Book = iBook
            pName = iName
        End Sub

        Public ReadOnly Property Application() As Application
            Get
                Return Book.App
            End Get
        End Property
        Public ReadOnly Property Parent() As Workbook
            Get
                Return Book
            End Get
        End Property
        Public Property Name() As String
            Get
                Return pName
            End Get
            Set(ByVal value As String)
                pName = value
                Book.App.Changed()
            End Set
        End Property
        Public Property CodeName() As String
        Private pVisible As Integer = -1
        ''' <summary>-1 visible, 0 hidden, 2 very hidden; a hidden active sheet hands activation to the first visible one.</summary>
        Public Property Visible() As Object
            Get
                Return pVisible
            End Get
            Set(ByVal value As Object)
                pVisible = If(TypeOf value Is Boolean, If(CBool(value), -1, 0), CInt(value))
                If pVisible <> -1 AndAlso Book.ActiveSheet Is Me Then
                    Dim lFirst As Worksheet = Book.SheetList.Find(Function(s) CInt(s.Visible) = -1)
                    ' When no sheet stays visible, the sheet is still hidden and stays active with
                    ' no error, unlike Excel, which refuses to hide the last visible sheet.
                    If lFirst IsNot Nothing Then Book.ActiveSheetIndex = Book.SheetList.IndexOf(lFirst)
                End If
                Changed()
            End Set
        End Property
        ''' <summary>Sheet protection is not enforced by this stand-in.</summary>
        Public Sub Protect(Optional ByVal Password As Object = Nothing, Optional ByVal DrawingObjects As Object = Nothing,
                           Optional ByVal Contents As Object = Nothing, Optional ByVal Scenarios As Object = Nothing,
                           Optional ByVal UserInterfaceOnly As Object = Nothing)
        End Sub
        ''' <summary>
        ''' The password is ignored, so any value unprotects the sheet, whereas Excel raises an
        ''' error when the sheet was protected with a different password.
        ''' </summary>
        Public Sub Unprotect(Optional ByVal Password As Object = Nothing)
        End Sub

        Public Sub Activate()
            Book.ActiveSheetIndex = Book.SheetList.IndexOf(Me)
            Book.App.ActivateBook(Book)
        End Sub

        ''' <summary>Range("A1:B2"), Range("Name"), Range(cell1, cell2): the rectangle spanning both.</summary>
        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Dim r1 As Range = ToRange(Cell1)
            If Cell2 Is Nothing Then Return r1
            Dim r2 As Range = ToRange(Cell2)
            Dim a As Rectangle = Rectangle.Union(r1.Areas_(0), r2.Areas_(0))
            Return New Range(Me, a)
        End Function

        Private Function ToRange(ByVal iCell As Object) As Range
            If TypeOf iCell Is Range Then Return DirectCast(iCell, Range)
            Dim lAreas As List(Of Rectangle) = Ref.Areas(CStr(iCell))
            If lAreas IsNot Nothing Then Return New Range(Me, lAreas)
            Dim r As Range = Book.App.ResolveRange(CStr(iCell), Book)
            If r Is Nothing Then Throw New COMException("Not a range: " & CStr(iCell))
            Return r
        End Function

        ''' <summary>All cells or one; a value assigned to a cell goes to its Value (the range's default member).</summary>
        Public Property Cells(Optional ByVal RowIndex As Object = Nothing, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim lAll As New Range(Me, New Rectangle(1, 1, Ref.cMaxColumns, Ref.cMaxRows))
                If RowIndex Is Nothing Then Return lAll
                Return lAll.Item(RowIndex, ColumnIndex)
            End Get
            Set(ByVal value As Object)
                Cells(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Public Function Columns(Optional ByVal Index As Object = Nothing) As Range
            Return Cells().Columns(Index)
        End Function

        Public ReadOnly Property Shapes() As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property
        Public ReadOnly Property Hyperlinks() As Hyperlinks
            Get
                Return New Hyperlinks()
            End Get
        End Property
        Public ReadOnly Property OLEObjects(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim o As New OLEObjects(Me)
                If Index Is Nothing Then Return o
                Return o(Index)
            End Get
        End Property
        Public ReadOnly Property ChartObjects(Optional ByVal Index As Object = Nothing) As Object
            Get
                ' No charts are ever held here: any index fails and the collection is always
                ' empty, whereas Excel returns the sheet's embedded charts.
                If Index IsNot Nothing Then Throw NotFound("Chart " & CStr(Index))
                Return New Collection(Of Object)(New List(Of Object))
            End Get
        End Property
        Public ReadOnly Property PageSetup() As PageSetup = New PageSetup()
        Public ReadOnly Property Scripts() As Scripts
            Get
                Return New Scripts(Me)
            End Get
        End Property

        ' ---- cells ----

        Private Shared Function Key(ByVal iRow As Integer, ByVal iColumn As Integer) As Long
            Return CLng(iRow) * 1000 + iColumn
        End Function

        Friend Function GetCell(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iCreate As Boolean) As Cell
            Dim c As Cell = Nothing
            If Not CellMap.TryGetValue(Key(iRow, iColumn), c) AndAlso iCreate Then
                c = New Cell()
                CellMap(Key(iRow, iColumn)) = c
            End If
            Return c
        End Function

        Friend Iterator Function UsedRowsOfColumn(ByVal iColumn As Integer) As IEnumerable(Of Integer)
            For Each k As Long In CellMap.Keys.ToArray()
                If k Mod 1000 = iColumn Then Yield CInt(k \ 1000)
            Next
        End Function

        ''' <summary>The value (a formula is worked out first), or with iFormula the formula text.</summary>
        Friend Function GetValue(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iFormula As Boolean) As Object
            Dim c As Cell = GetCell(iRow, iColumn, False)
            If c Is Nothing Then Return If(iFormula, CObj(""), Nothing)
            If c.Formula IsNot Nothing Then
                If iFormula Then Return c.Formula
                ' A formula is worked out once, on the first read after it is set, and not again
                ' when the cells it uses change, unlike Excel's automatic recalculation.
                If c.Dirty Then
                    c.Dirty = False
                    c.Value = Book.App.Evaluate(Me, c.Formula)
                End If
                Return c.Value
            End If
            If iFormula Then Return If(c.Value Is Nothing, "", Convert.ToString(c.Value, CultureInfo.InvariantCulture))
            Return c.Value
        End Function

        ''' <summary>Text starting with "=" is a formula; text that reads as a number becomes a number, unless the cell is formatted as text.</summary>
        Friend Sub SetValue(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iValue As Object)
            Dim c As Cell = GetCell(iRow, iColumn, True)
            Dim s As String = TryCast(iValue, String)
            Dim d As Double
            If s IsNot Nothing AndAlso s.StartsWith("=") AndAlso s.Length > 1 Then
                c.Formula = s
                c.Dirty = True
                c.Value = Nothing
            Else
                c.Formula = Nothing
                ' Only invariant-culture numbers are converted here, whereas Excel also turns text
                ' such as dates, percentages and currency into values, following the locale.
                If s IsNot Nothing AndAlso s <> "" AndAlso Not "@".Equals(GetFmt(iRow, iColumn, "NumberFormat")) AndAlso
                   Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                    c.Value = d
                ElseIf s IsNot Nothing AndAlso s = "" Then
                    c.Value = Nothing
                ElseIf s IsNot Nothing AndAlso s.StartsWith("'") Then
                    c.Value = s.Substring(1) ' the leading apostrophe keeps the rest as text
                Else
                    c.Value = iValue
                End If
            End If
        End Sub

        Friend Function GetText(ByVal iRow As Integer, ByVal iColumn As Integer) As String
            Dim v As Object = GetValue(iRow, iColumn, False)
            If v Is Nothing Then Return ""
            ' The number format is not applied and the value is shown in the current culture,
            ' whereas Excel's Text gives the cell as formatted and displayed.
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        Friend Sub ClearCell(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iContents As Boolean, ByVal iFormats As Boolean)
            Dim c As Cell = GetCell(iRow, iColumn, False)
            If c Is Nothing Then Return
            If iContents Then c.Value = Nothing : c.Formula = Nothing
            If iFormats Then c.Fmt = Nothing
            If c.Value Is Nothing AndAlso c.Formula Is Nothing AndAlso c.Fmt Is Nothing Then CellMap.Remove(Key(iRow, iColumn))
        End Sub

        ''' <summary>The cell's own format, else its style's, else the default.</summary>
        Friend Function GetFmt(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iKey As String) As Object
            Dim c As Cell = GetCell(iRow, iColumn, False)
            Dim v As Object = Nothing
            If c IsNot Nothing AndAlso c.Fmt IsNot Nothing AndAlso c.Fmt.TryGetValue(iKey, v) Then Return v
            If iKey = "Style" Then Return Nothing
            Dim lStyleName As Object = Nothing
            If c IsNot Nothing AndAlso c.Fmt IsNot Nothing Then c.Fmt.TryGetValue("Style", lStyleName)
            Dim s As Style = New Styles(Book).Find(If(CStr(lStyleName), "Normal"))
            If s IsNot Nothing Then Return s.GetFmt(iKey)
            Return Format.DefaultOf(iKey)
        End Function

        ''' <summary>Setting a style drops the cell's own formats, as the host does.</summary>
        Friend Sub SetAreaFmt(ByVal iArea As Rectangle, ByVal iKey As String, ByVal iValue As Object)
            For r As Integer = iArea.Top To iArea.Bottom - 1
                For c As Integer = iArea.Left To iArea.Right - 1
                    Dim lCell As Cell = GetCell(r, c, True)
                    If lCell.Fmt Is Nothing OrElse iKey = "Style" Then lCell.Fmt = New Dictionary(Of String, Object)
                    lCell.Fmt(iKey) = iValue
                Next
            Next
            Changed()
        End Sub

        Friend Function WidthOf(ByVal iColumn As Integer) As Double
            If HiddenColumns.Contains(iColumn) Then Return 0
            Dim w As Double
            If ColumnWidths.TryGetValue(iColumn, w) Then Return w
            Return cStandardWidth
        End Function

        Friend Sub Changed()
            Book.App.Changed()
        End Sub
    End Class

    Public Class PageSetup
        Public Property PrintArea() As String = ""
        Public Property PrintTitleRows() As String = ""
        Public Property PrintTitleColumns() As String = ""
    End Class

    Public Class Scripts
        Private ReadOnly pSheet As Worksheet
        Friend Sub New(ByVal iSheet As Worksheet)
            pSheet = iSheet
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return pSheet.ScriptList.Count
            End Get
        End Property
        Public Function Add(Optional ByVal Anchor As Object = Nothing, Optional ByVal Location As Object = Nothing,
                            Optional ByVal Language As Object = Nothing, Optional ByVal Id As Object = Nothing,
                            Optional ByVal Extended As Object = Nothing, Optional ByVal ScriptText As Object = Nothing) As Script
            Dim s As New Script With {.Id = CStr(Id), .ScriptText = If(CStr(ScriptText), "")}
            pSheet.ScriptList.Add(s)
            Return s
        End Function
        Default Public ReadOnly Property Item(ByVal Index As Object) As Script
            Get
                For Each s As Script In pSheet.ScriptList
                    If TypeOf Index Is String AndAlso s.Id = CStr(Index) Then Return s
                Next
                If Not TypeOf Index Is String AndAlso CInt(Index) >= 1 AndAlso CInt(Index) <= pSheet.ScriptList.Count Then Return pSheet.ScriptList(CInt(Index) - 1)
                Throw NotFound("Script " & CStr(Index))
            End Get
        End Property
    End Class

    Public Class Shapes
        Inherits NamedList(Of Shape)
        Private ReadOnly pSheet As Worksheet
        Friend Sub New(ByVal iSheet As Worksheet)
            MyBase.New(iSheet.ShapeList, Function(s) s.Name)
            pSheet = iSheet
        End Sub
        Public Function AddPicture(ByVal Filename As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object,
                                   ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            ' The picture file is only recorded and never read, so a missing file still adds the
            ' shape with no error, unlike Excel, which fails to insert it; LinkToFile and
            ' SaveWithDocument are ignored.
            Dim s As New Shape(pSheet) With {.FileName = Filename, .Left = Left, .Top = Top, .Width = Width, .Height = Height}
            s.Name = "Picture " & (pSheet.ShapeList.Count + 1)
            pSheet.ShapeList.Add(s)
            pSheet.Changed()
            Return s
        End Function
    End Class

    Public Class Shape
        Friend ReadOnly Sheet As Worksheet
        Private pVisible As Integer = -1
        Friend FileName As String
        Friend Sub New(ByVal iSheet As Worksheet)
            Sheet = iSheet
        End Sub
        Public Property Name() As String
        Public Property Left() As Single
        Public Property Top() As Single
        Public Property Width() As Single
        Public Property Height() As Single
        Public Property OnAction() As String = ""
        Public Property Placement() As Integer = 2
        Public Property AlternativeText() As String = ""
        Public Property LockAspectRatio() As Integer
        Public Property Locked() As Boolean = True
        Public Property Rotation() As Single
        Public ReadOnly Property ControlFormat() As ControlFormat = New ControlFormat()
        Public ReadOnly Property Hyperlink() As Hyperlink = New Hyperlink()
        Public ReadOnly Property Parent() As Worksheet
            Get
                Return Sheet
            End Get
        End Property
        ''' <summary>MsoTriState: msoTrue (-1) and msoCTrue (1) show the shape.</summary>
        Public Property Visible() As Integer
            Get
                Return pVisible
            End Get
            Set(ByVal value As Integer)
                pVisible = If(value = 0, 0, -1)
                Sheet.Changed()
            End Set
        End Property
        Public ReadOnly Property TopLeftCell() As Range
            Get
                Return CellAt(Left + 0.1, Top + 0.1)
            End Get
        End Property
        Public ReadOnly Property BottomRightCell() As Range
            Get
                Return CellAt(Left + Math.Max(Width, 0.2) - 0.1, Top + Math.Max(Height, 0.2) - 0.1)
            End Get
        End Property
        ''' <summary>The cell under a point given in points (see Range.Left and Range.Top).</summary>
        Private Function CellAt(ByVal x As Double, ByVal y As Double) As Range
            Dim c As Integer = 1
            Dim lLeft As Double = 0
            While c < Ref.cMaxColumns AndAlso lLeft + Sheet.WidthOf(c) * 6 <= x
                lLeft += Sheet.WidthOf(c) * 6
                c += 1
            End While
            ' Every row counts as 15 points and hidden rows are not skipped, unlike Excel, where
            ' the cell is found from each row's actual height.
            Return New Range(Sheet, New Rectangle(c, Math.Max(1, CInt(Math.Floor(y / 15.0)) + 1), 1, 1))
        End Function
        ''' <summary>
        ''' The shapes' stacking order is not kept, so this does nothing, whereas Excel moves the
        ''' shape forward or backward among the others.
        ''' </summary>
        Public Sub ZOrder(ByVal ZOrderCmd As Object)
        End Sub
        Public Sub [Select](Optional ByVal Replace As Object = Nothing)
            Sheet.Book.App.SelectedShape = Me
        End Sub
        Public Sub Delete()
            Sheet.ShapeList.Remove(Me)
            Sheet.Changed()
        End Sub
    End Class

    Public Class ControlFormat
        Public Property PrintObject() As Boolean = True
    End Class

    Public Class Hyperlink
        Public Property Address() As String = ""
        Public Property ScreenTip() As String = ""
    End Class

    Public Class Hyperlinks
        Public Function Add(ByVal Anchor As Object, ByVal Address As String, Optional ByVal SubAddress As Object = Nothing,
                            Optional ByVal ScreenTip As Object = Nothing, Optional ByVal TextToDisplay As Object = Nothing) As Hyperlink
            ' Only a shape anchor keeps its hyperlink; a range anchor gets one stored nowhere, and
            ' SubAddress and TextToDisplay are ignored, unlike Excel, which adds the link to the
            ' sheet's Hyperlinks collection.
            Dim h As Hyperlink = TryCast(Anchor, Shape)?.Hyperlink
            If h Is Nothing Then h = New Hyperlink()
            h.Address = Address
            If ScreenTip IsNot Nothing Then h.ScreenTip = CStr(ScreenTip)
            Return h
        End Function
    End Class

    Public Class OLEObjects
        Inherits NamedList(Of OLEObject)
        Private ReadOnly pSheet As Worksheet
        Friend Sub New(ByVal iSheet As Worksheet)
            MyBase.New(iSheet.ControlList, Function(o) o.Name)
            pSheet = iSheet
        End Sub
        ''' <summary>ClassType "Forms.CommandButton.1", "Forms.ComboBox.1", "Forms.CheckBox.1", "Forms.OptionButton.1".</summary>
        Public Function Add(Optional ByVal ClassType As Object = Nothing, Optional ByVal Filename As Object = Nothing,
                            Optional ByVal Link As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing,
                            Optional ByVal IconFileName As Object = Nothing, Optional ByVal IconIndex As Object = Nothing,
                            Optional ByVal IconLabel As Object = Nothing, Optional ByVal Left As Object = Nothing,
                            Optional ByVal Top As Object = Nothing, Optional ByVal Width As Object = Nothing,
                            Optional ByVal Height As Object = Nothing) As OLEObject
            Dim o As New OLEObject(pSheet, CStr(ClassType))
            o.Name = CStr(ClassType).Split("."c)(1) & (pSheet.ControlList.Count + 1)
            ' Width and Height are ignored, so the control keeps the 72 by 18 points set in
            ' FormsControl, whereas Excel sizes the new control from them.
            If Left IsNot Nothing Then o.Left = CSng(Left)
            If Top IsNot Nothing Then o.Top = CSng(Top)
            pSheet.ControlList.Add(o)
            pSheet.Changed()
            Return o
        End Function
    End Class

    ''' <summary>A form control on a sheet; Object is the control itself (caption, value, list).</summary>
    Public Class OLEObject
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly ClassType As String
        Private ReadOnly pObject As FormsControl
        Friend Sub New(ByVal iSheet As Worksheet, ByVal iClassType As String)
            Sheet = iSheet
            ClassType = iClassType
            pObject = New FormsControl(Me)
        End Sub
        Public Property Name() As String
        Public Property Visible() As Boolean = True
        Public Property Left() As Single
            Get
                Return pObject.Left
            End Get
            Set(ByVal value As Single)
                pObject.Left = value
            End Set
        End Property
        Public Property Top() As Single
            Get
                Return pObject.Top
            End Get
            Set(ByVal value As Single)
                pObject.Top = value
            End Set
        End Property
        Public Property Width() As Single
            Get
                Return pObject.Width
            End Get
            Set(ByVal value As Single)
                pObject.Width = value
            End Set
        End Property
        Public Property Height() As Single
            Get
                Return pObject.Height
            End Get
            Set(ByVal value As Single)
                pObject.Height = value
            End Set
        End Property
        Public ReadOnly Property [Object]() As FormsControl
            Get
                Return pObject
            End Get
        End Property
        Public Sub Activate()
        End Sub
        Public Sub Delete()
            Sheet.ControlList.Remove(Me)
            Sheet.Changed()
        End Sub
    End Class

    Public Class FormsControl
        Private ReadOnly pOwner As OLEObject
        Friend Items As New List(Of String)
        Friend Sub New(ByVal iOwner As OLEObject)
            pOwner = iOwner
        End Sub
        Public Property Left() As Single
        Public Property Top() As Single
        Public Property Width() As Single = 72
        Public Property Height() As Single = 18
        Public Property Caption() As String = ""
        Public Property Value() As Object = False
        Public Property BackColor() As Integer
        Public Property ColumnCount() As Integer = 1
        Public Property ListIndex() As Integer = -1
        Public Property Text() As String = ""
        Public Property List() As Object
            Get
                Return Items.ToArray()
            End Get
            Set(ByVal value As Object)
                Items.Clear()
                For Each o As Object In DirectCast(value, IEnumerable)
                    Items.Add(Convert.ToString(o, CultureInfo.InvariantCulture))
                Next
            End Set
        End Property
        Public Sub Clear()
            Items.Clear()
            ListIndex = -1
        End Sub
    End Class

End Namespace
