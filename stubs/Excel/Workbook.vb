' Stand-in for the spreadsheet host (not the real program): workbooks, sheets, names, styles, windows,
' document properties and the workbook file (an XML file of this stand-in's own).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Excel

    Friend Module Errors
        ''' <summary>What the host answers for an unknown item or a refused call.</summary>
        Friend Function NotFound(ByVal iWhat As String) As Exception
            Return New COMException(iWhat & " not found", &H8002000B)
        End Function
    End Module

    ''' <summary>Named list with lookup by name (case-insensitive) or 1-based index.</summary>
    Public Class NamedList(Of T)
        Inherits Collection(Of T)
        Private ReadOnly pNameOf As Func(Of T, String)
        Friend Sub New(ByVal iItems As IList(Of T), ByVal iNameOf As Func(Of T, String))
            MyBase.New(iItems)
            pNameOf = iNameOf
        End Sub
        Friend Function Find(ByVal iName As String) As T
            For Each x As T In pItems
                If String.Equals(pNameOf(x), iName, StringComparison.OrdinalIgnoreCase) Then Return x
            Next
            Return Nothing
        End Function
        Default Public Overrides ReadOnly Property Item(ByVal Index As Object) As T
            Get
                If TypeOf Index Is String Then
                    Dim x As T = Find(CStr(Index))
                    If x Is Nothing Then Throw NotFound(CStr(Index))
                    Return x
                End If
                If CInt(Index) < 1 OrElse CInt(Index) > pItems.Count Then Throw NotFound("Item " & CStr(Index))
                Return pItems(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Workbooks
        Inherits NamedList(Of Workbook)
        Private ReadOnly pApp As Application
        Friend Sub New(ByVal iApp As Application)
            MyBase.New(iApp.BookList, Function(b) b.Name)
            pApp = iApp
        End Sub

        ''' <summary>Open workbooks and, by name only, the macro workbook.</summary>
        Default Public Overrides ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                If TypeOf Index Is String AndAlso pApp.MacroBook IsNot Nothing AndAlso
                   String.Equals(CStr(Index), pApp.MacroBook.Name, StringComparison.OrdinalIgnoreCase) Then Return pApp.MacroBook
                Return MyBase.Item(Index)
            End Get
        End Property

        ''' <summary>
        ''' Template is ignored and every new workbook gets exactly three sheets, whereas Excel
        ''' builds the workbook from the template when one is given and otherwise uses its
        ''' SheetsInNewWorkbook setting.
        ''' </summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            pApp.BookCounter += 1
            Dim b As New Workbook(pApp, "Book" & pApp.BookCounter, "")
            Dim lSheets As New Sheets(b)
            For i As Integer = 1 To 3
                lSheets.Add(After:=If(i = 1, Nothing, b.SheetList(i - 2)))
            Next
            b.ActiveSheetIndex = 0
            pApp.OpenBook(b, False)
            Return b
        End Function

        ''' <summary>A workbook file; the macro workbook, by its file name in whatever folder, is the one this host holds.</summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Workbook
            ' UpdateLinks and ReadOnly are ignored and only this stub's own XML form is read;
            ' Excel honours both arguments and reads its own workbook formats.
            If String.Equals(IO.Path.GetFileName(Filename.Replace("\"c, "/"c)), HostProgram.cMacroBook, StringComparison.OrdinalIgnoreCase) Then
                Return HostProgram.OpenMacroBook(pApp)
            End If
            Dim lFull As String = IO.Path.GetFullPath(Filename.Replace("\"c, IO.Path.DirectorySeparatorChar))
            If Not File.Exists(lFull) Then Throw New COMException("File not found: " & Filename)
            Dim b As Workbook = WorkbookFile.Load(pApp, lFull)
            pApp.OpenBook(b, True)
            Return b
        End Function

        Public Sub Close()
            For Each b As Workbook In pApp.BookList.ToArray()
                b.Close()
            Next
        End Sub
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend SheetList As New List(Of Worksheet)
        Friend NameList As New List(Of Name)
        Friend StyleList As New List(Of Style)
        Friend ReadOnly Palette As Integer() = DefaultPalette()
        Friend ReadOnly Custom As New DocumentProperties()
        Friend ReadOnly BuiltIn As New DocumentProperties()
        Friend ReadOnly Project As VBProject
        Friend ReadOnly WindowList As List(Of Window)
        Friend ActiveSheetIndex As Integer
        Private pName As String
        Private pPath As String

        Friend Sub New(ByVal iApp As Application, ByVal iName As String, ByVal iPath As String)
            App = iApp
            pName = iName
            pPath = iPath
            Project = New VBProject(Me)
            WindowList = New List(Of Window) From {New Window(Me)}
            Project.Components.Add(New VBComponent("ThisWorkbook", 100))
            StyleList.Add(New Style(Me, "Normal"))
        End Sub

        Private Shared Function DefaultPalette() As Integer()
            Dim p(56) As Integer
            ' The default palette repeats these eight values across all 56 entries, unlike Excel,
            ' whose default palette holds different colours beyond the first eight.
            Dim lBase As Integer() = {0, 16777215, 255, 65280, 16711680, 65535, 16711935, 16776960}
            For i As Integer = 1 To 56
                p(i) = lBase((i - 1) Mod 8)
            Next
            Return p
        End Function

        Public ReadOnly Property Application() As Application
            Get
                Return App
            End Get
        End Property
        Public ReadOnly Property Name() As String
            Get
                Return pName
            End Get
        End Property
        Public ReadOnly Property Path() As String
            Get
                Return pPath
            End Get
        End Property
        Public Property Title() As Object
            Get
                Return BuiltIn.Value("Title")
            End Get
            Set(ByVal value As Object)
                BuiltIn.Value("Title") = value
            End Set
        End Property
        Public Property UpdateLinks() As Object
        ''' <summary>Whether the workbook counts as saved; this host asks about no unsaved workbook.</summary>
        Public Property Saved() As Boolean

        Public ReadOnly Property Sheets(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim s As New Sheets(Me)
                If Index Is Nothing Then Return s
                Return s(Index)
            End Get
        End Property
        Public ReadOnly Property Worksheets(Optional ByVal Index As Object = Nothing) As Object
            Get
                Return Sheets(Index)
            End Get
        End Property
        Public ReadOnly Property ActiveSheet() As Worksheet
            Get
                If SheetList.Count = 0 Then Return Nothing
                Return SheetList(Math.Min(ActiveSheetIndex, SheetList.Count - 1))
            End Get
        End Property
        Public ReadOnly Property Charts(Optional ByVal Index As Object = Nothing) As Object
            Get
                ' No workbook here has chart sheets, so any index fails and the collection is
                ' always empty; in Excel, Charts lists the workbook's chart sheets.
                If Index IsNot Nothing Then Throw NotFound("Chart " & CStr(Index))
                Return New Collection(Of Object)(New List(Of Object))
            End Get
        End Property
        Public ReadOnly Property Names() As Names
            Get
                Return New Names(Me)
            End Get
        End Property
        Public ReadOnly Property Styles() As Styles
            Get
                Return New Styles(Me)
            End Get
        End Property
        Public ReadOnly Property Windows(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim w As New Collection(Of Window)(WindowList)
                If Index Is Nothing Then Return w
                Return w(Index)
            End Get
        End Property
        Public ReadOnly Property CustomDocumentProperties() As DocumentProperties
            Get
                Return Custom
            End Get
        End Property
        Public Property BuiltinDocumentProperties(Optional ByVal Index As Object = Nothing) As Object
            Get
                If Index Is Nothing Then Return BuiltIn
                Return BuiltIn(Index)
            End Get
            Set(ByVal value As Object)
                BuiltIn.Value(CStr(Index)) = value
            End Set
        End Property
        Public ReadOnly Property VBProject() As VBProject
            Get
                Return Project
            End Get
        End Property

        ''' <summary>The 56-colour palette: Colors gives a 1-based array, Colors(i) one colour.</summary>
        Public Property Colors(Optional ByVal Index As Object = Nothing) As Object
            Get
                If Index IsNot Nothing Then Return Palette(CInt(Index))
                Dim a As Array = Array.CreateInstance(GetType(Object), New Integer() {56}, New Integer() {1})
                For i As Integer = 1 To 56
                    a.SetValue(Palette(i), i)
                Next
                Return a
            End Get
            Set(ByVal value As Object)
                If Index IsNot Nothing Then
                    Palette(CInt(Index)) = CInt(value)
                Else
                    Dim a As Array = DirectCast(value, Array)
                    For i As Integer = 0 To Math.Min(56, a.Length) - 1
                        Palette(i + 1) = CInt(a.GetValue(a.GetLowerBound(0) + i))
                    Next
                End If
                App.Changed()
            End Set
        End Property

        Public Sub Save()
            If pPath = "" Then pPath = App.DefaultFilePath
            App.RaiseBeforeSave(Me)
            WorkbookFile.Save(Me, IO.Path.Combine(pPath, pName))
        End Sub

        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing)
            ' FileFormat is ignored and the file is always written in this stub's XML form,
            ' whereas Excel saves in the format given.
            Dim lFull As String = IO.Path.GetFullPath(CStr(Filename).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Dim lOld As String = pName
            App.RaiseBeforeSave(Me)
            pPath = IO.Path.GetDirectoryName(lFull)
            pName = IO.Path.GetFileName(lFull)
            WorkbookFile.Save(Me, lFull)
            If lOld <> pName Then App.Changed()
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing)
            ' With SaveChanges omitted the workbook closes unsaved without asking; Excel asks the
            ' user whether to save when there are unsaved changes.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing Then SaveAs(Filename) Else Save()
            End If
            App.CloseBook(Me)
        End Sub

        ''' <summary>This host's workbooks hold no links to other files: there is none to break.</summary>
        Public Sub BreakLink(ByVal Name As String, ByVal Type As Integer)
        End Sub

        ''' <summary>1 runs the workbook's Auto_Open: the macro workbook's starts the add-in.</summary>
        Public Sub RunAutoMacros(ByVal Which As Integer)
            ' Auto_Open of any other workbook and every other Which value, such as Auto_Close, do
            ' nothing here; Excel runs the workbook's matching Auto_ macro.
            If Which = 1 AndAlso Me Is App.MacroBook Then HostProgram.StartAddIn()
        End Sub

        Friend Sub Rename(ByVal iName As String)
            pName = iName
        End Sub
    End Class

    Public Class Sheets
        Inherits NamedList(Of Worksheet)
        Private ReadOnly pBook As Workbook
        Friend Sub New(ByVal iBook As Workbook)
            MyBase.New(iBook.SheetList, Function(s) s.Name)
            pBook = iBook
        End Sub

        ''' <summary>A new sheet after the active one (or before/after the one given); it becomes active.</summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing,
                            Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Worksheet
            ' Count and Type are ignored, so each call adds one worksheet; Excel adds Count sheets
            ' of the given Type.
            Dim n As Integer = 1
            While Find("Sheet" & n) IsNot Nothing
                n += 1
            End While
            Dim s As New Worksheet(pBook, "Sheet" & n)
            Dim lAt As Integer
            If Before IsNot Nothing Then
                lAt = pBook.SheetList.IndexOf(DirectCast(Before, Worksheet))
            ElseIf After IsNot Nothing Then
                lAt = pBook.SheetList.IndexOf(DirectCast(After, Worksheet)) + 1
            Else
                lAt = If(pBook.SheetList.Count = 0, 0, Math.Min(pBook.ActiveSheetIndex, pBook.SheetList.Count - 1))
            End If
            pBook.SheetList.Insert(lAt, s)
            pBook.ActiveSheetIndex = lAt
            s.CodeName = "Sheet" & pBook.SheetList.Count
            While pBook.Project.Find(s.CodeName) IsNot Nothing
                s.CodeName &= "_"
            End While
            pBook.Project.Components.Add(New VBComponent(s.CodeName, 100))
            pBook.App.Changed()
            Return s
        End Function
    End Class

    Public Class Names
        Inherits NamedList(Of Name)
        Private ReadOnly pBook As Workbook
        Friend Sub New(ByVal iBook As Workbook)
            MyBase.New(iBook.NameList, Function(n) n.Name)
            pBook = iBook
        End Sub
        Public Function Add(Optional ByVal Name As Object = Nothing, Optional ByVal RefersTo As Object = Nothing,
                            Optional ByVal Visible As Object = Nothing) As Name
            Dim n As Name = Find(CStr(Name))
            If n Is Nothing Then
                n = New Name(pBook, CStr(Name))
                pBook.NameList.Add(n)
            End If
            n.Value = CStr(RefersTo)
            If Visible IsNot Nothing Then n.Visible = CBool(Visible)
            Return n
        End Function
    End Class

    Public Class Name
        Private ReadOnly pBook As Workbook
        Friend Sub New(ByVal iBook As Workbook, ByVal iName As String)
            pBook = iBook
            Name = iName
        End Sub
        Public Property Name() As String
        ''' <summary>The reference as text, "=Sheet1!$A$1:$B$2".</summary>
        Public Property Value() As String
        Public Property Visible() As Boolean = True
        Public Sub Delete()
            pBook.NameList.Remove(Me)
        End Sub
    End Class

    Public Class Styles
        Inherits NamedList(Of Style)
        Private ReadOnly pBook As Workbook
        Friend Sub New(ByVal iBook As Workbook)
            MyBase.New(iBook.StyleList, Function(s) s.Name)
            pBook = iBook
        End Sub
        ''' <summary>
        ''' BasedOn is ignored, so a new style starts with default formats, whereas Excel copies the
        ''' formatting of the BasedOn range.
        ''' </summary>
        Public Function Add(ByVal Name As String, Optional ByVal BasedOn As Object = Nothing) As Style
            If Find(Name) IsNot Nothing Then Throw New COMException("Style exists: " & Name)
            Dim s As New Style(pBook, Name)
            pBook.StyleList.Add(s)
            Return s
        End Function
        ''' <summary>Copies every style of the other workbook into this one, replacing styles of the same name.</summary>
        Public Sub Merge(ByVal Workbook As Object)
            For Each lOther As Style In DirectCast(Workbook, Workbook).StyleList
                Dim s As Style = Find(lOther.Name)
                If s Is Nothing Then
                    s = New Style(pBook, lOther.Name)
                    pBook.StyleList.Add(s)
                End If
                s.Bag.Clear()
                For Each kv As KeyValuePair(Of String, Object) In lOther.Bag
                    s.Bag(kv.Key) = kv.Value
                Next
            Next
            pBook.App.Changed()
        End Sub
    End Class

    Public Class Style
        Implements IFormatHolder
        Private ReadOnly pBook As Workbook
        Friend ReadOnly Bag As New Dictionary(Of String, Object)
        Friend Sub New(ByVal iBook As Workbook, ByVal iName As String)
            pBook = iBook
            Name = iName
        End Sub
        Public ReadOnly Property Name() As String
        Public Function GetFmt(ByVal iKey As String) As Object Implements IFormatHolder.GetFmt
            Dim v As Object = Nothing
            If Bag.TryGetValue(iKey, v) Then Return v
            Return Format.DefaultOf(iKey)
        End Function
        Public Sub SetFmt(ByVal iKey As String, ByVal iValue As Object) Implements IFormatHolder.SetFmt
            Bag(iKey) = iValue
            pBook.App.Changed()
        End Sub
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
        Public Property HorizontalAlignment() As Object
            Get
                Return GetFmt("HorizontalAlignment")
            End Get
            Set(ByVal value As Object)
                SetFmt("HorizontalAlignment", value)
            End Set
        End Property
        Public Property VerticalAlignment() As Object
            Get
                Return GetFmt("VerticalAlignment")
            End Get
            Set(ByVal value As Object)
                SetFmt("VerticalAlignment", value)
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
        Public Property AddIndent() As Object
            Get
                Return GetFmt("AddIndent")
            End Get
            Set(ByVal value As Object)
                SetFmt("AddIndent", value)
            End Set
        End Property
    End Class

    ''' <summary>A window of a workbook; the host window shows the active workbook's first window.</summary>
    Public Class Window
        Private ReadOnly pBook As Workbook
        Private pCaption As String
        Friend Sub New(ByVal iBook As Workbook)
            pBook = iBook
        End Sub
        Public Property Caption() As Object
            Get
                Return If(pCaption, pBook.Name)
            End Get
            Set(ByVal value As Object)
                pCaption = CStr(value)
                pBook.App.Changed()
            End Set
        End Property
        Public Property Visible() As Boolean = True
        Public Property DisplayGridlines() As Boolean = True
        Public Property ScrollRow() As Integer = 1
        ''' <summary>The cell under a screen point of the host window, or Nothing.</summary>
        Public Function RangeFromPoint(ByVal x As Integer, ByVal y As Integer) As Object
            Dim lCell As Point
            If pBook.App.Host IsNot Nothing AndAlso pBook.App.Host.CellAtScreenPoint(x, y, lCell) AndAlso pBook.ActiveSheet IsNot Nothing Then
                Return New Range(pBook.ActiveSheet, New Rectangle(lCell.X, lCell.Y, 1, 1))
            End If
            Return Nothing
        End Function
    End Class

    Public Class DocumentProperties
        Implements IEnumerable
        Friend ReadOnly List As New List(Of DocumentProperty)

        Friend Property Value(ByVal iName As String) As Object
            Get
                For Each p As DocumentProperty In List
                    If String.Equals(p.Name, iName, StringComparison.OrdinalIgnoreCase) Then Return p.Value
                Next
                Return Nothing
            End Get
            Set(ByVal value As Object)
                For Each p As DocumentProperty In List
                    If String.Equals(p.Name, iName, StringComparison.OrdinalIgnoreCase) Then p.Value = value : Return
                Next
                List.Add(New DocumentProperty With {.Name = iName, .Value = value})
            End Set
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>The property of that name; assigning a value to Item sets the property's value.</summary>
        Default Public Property Item(ByVal Index As Object) As Object
            Get
                For Each p As DocumentProperty In List
                    If TypeOf Index Is String AndAlso String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                If Not TypeOf Index Is String AndAlso CInt(Index) >= 1 AndAlso CInt(Index) <= List.Count Then Return List(CInt(Index) - 1)
                ' The host lists the usual built-in properties even when empty.
                If TypeOf Index Is String AndAlso Array.IndexOf(New String() {"Title", "Comments", "Author", "Subject"}, CStr(Index)) >= 0 Then
                    ' The same getter serves CustomDocumentProperties, so looking up one of these
                    ' four names there adds an empty custom property, where Excel raises an error
                    ' for a custom property that does not exist.
                    Dim p As New DocumentProperty With {.Name = CStr(Index), .Value = ""}
                    List.Add(p)
                    Return p
                End If
                ' Any other built-in name, such as Keywords, fails here, while Excel's built-in
                ' collection holds every built-in property.
                Throw NotFound("Property " & CStr(Index))
            End Get
            Set(ByVal value As Object)
                Me.Value(CStr(Index)) = value
            End Set
        End Property

        ''' <summary>
        ''' LinkToContent, Type and LinkSource are ignored and the value is stored as given; Excel
        ''' requires Type for an unlinked property.
        ''' </summary>
        Public Function Add(ByVal Name As String, ByVal LinkToContent As Boolean, Optional ByVal Type As Object = Nothing,
                            Optional ByVal Value As Object = Nothing, Optional ByVal LinkSource As Object = Nothing) As DocumentProperty
            For Each p As DocumentProperty In List
                If String.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase) Then Throw New COMException("Property exists: " & Name)
            Next
            Dim lNew As New DocumentProperty With {.Name = Name, .Value = Value}
            List.Add(lNew)
            Return lNew
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class DocumentProperty
        Public Property Name() As String
        Public Property Value() As Object
    End Class

    ''' <summary>
    ''' The macro project of a workbook: modules hold their code as lines. The host runs none of it; it only
    ''' follows the control event subs that call the add-in (see HostProgram.RunControlEvent).
    ''' </summary>
    Public Class VBProject
        Private ReadOnly pBook As Workbook
        Friend ReadOnly Components As New List(Of VBComponent)
        Friend ReadOnly RefList As New List(Of VBReference)
        Friend Sub New(ByVal iBook As Workbook)
            pBook = iBook
        End Sub
        Friend Function Find(ByVal iName As String) As VBComponent
            For Each c As VBComponent In Components
                If String.Equals(c.Name, iName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function
        Public ReadOnly Property VBComponents(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim c As New VBComponents(Me)
                If Index Is Nothing Then Return c
                Return c.Item(Index)
            End Get
        End Property
        Public ReadOnly Property References(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim r As New VBReferences(Me)
                If Index Is Nothing Then Return r
                Return r.Item(Index)
            End Get
        End Property
    End Class

    Public Class VBComponents
        Implements IEnumerable
        Private ReadOnly pProject As VBProject
        Friend Sub New(ByVal iProject As VBProject)
            pProject = iProject
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Object) As VBComponent
            Get
                Dim c As VBComponent = If(TypeOf Index Is String, pProject.Find(CStr(Index)), Nothing)
                If c Is Nothing AndAlso Not TypeOf Index Is String AndAlso CInt(Index) >= 1 AndAlso CInt(Index) <= pProject.Components.Count Then c = pProject.Components(CInt(Index) - 1)
                If c Is Nothing Then Throw New IndexOutOfRangeException("No component " & CStr(Index))
                Return c
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return pProject.Components.Count
            End Get
        End Property
        ''' <summary>Type 1 is a standard module.</summary>
        Public Function Add(ByVal ComponentType As Integer) As VBComponent
            ' Every component type gets a ModuleN name; Excel's editor names class modules Class1,
            ' Class2 and so on instead.
            Dim n As Integer = 1
            While pProject.Find("Module" & n) IsNot Nothing
                n += 1
            End While
            Dim c As New VBComponent("Module" & n, ComponentType)
            pProject.Components.Add(c)
            Return c
        End Function
        Public Sub Remove(ByVal VBComponent As Object)
            ' Any component is removed, including ThisWorkbook and sheet modules, which the Excel
            ' editor refuses to remove.
            pProject.Components.Remove(DirectCast(VBComponent, VBComponent))
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pProject.Components.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class VBComponent
        Friend Sub New(ByVal iName As String, ByVal iType As Integer)
            Name = iName
            Type = iType
            CodeModule = New CodeModule()
        End Sub
        Public Property Name() As String
        Public ReadOnly Property Type() As Integer
        Public ReadOnly Property CodeModule() As CodeModule
    End Class

    Public Class CodeModule
        Friend ReadOnly LineList As New List(Of String)
        Public ReadOnly Property CountOfLines() As Integer
            Get
                Return LineList.Count
            End Get
        End Property
        Public Sub InsertLines(ByVal Line As Integer, ByVal Code As String)
            ' Code is stored as one entry even when it holds line breaks, so CountOfLines counts
            ' it once; the editor splits inserted text into separate lines.
            LineList.Insert(Math.Max(0, Math.Min(Line - 1, LineList.Count)), Code)
        End Sub
        Public Sub ReplaceLine(ByVal Line As Integer, ByVal Code As String)
            LineList(Line - 1) = Code
        End Sub
        Public ReadOnly Property Lines(ByVal StartLine As Integer, ByVal Count As Integer) As String
            Get
                Return String.Join(vbCrLf, LineList.GetRange(StartLine - 1, Math.Min(Count, LineList.Count - StartLine + 1)))
            End Get
        End Property
        ''' <summary>Case-insensitive search for the text in lines StartLine..EndLine (-1 means to the end).</summary>
        Public Function Find(ByVal Target As String, ByVal StartLine As Integer, ByVal StartColumn As Integer,
                             ByVal EndLine As Integer, ByVal EndColumn As Integer, Optional ByVal WholeWord As Object = Nothing,
                             Optional ByVal MatchCase As Object = Nothing, Optional ByVal PatternSearch As Object = Nothing) As Boolean
            ' StartColumn, EndColumn, WholeWord, MatchCase and PatternSearch are ignored and no
            ' position is returned; the editor's Find honours them and sets its start and end
            ' arguments to the match.
            Dim lEnd As Integer = If(EndLine < 0, LineList.Count, Math.Min(EndLine, LineList.Count))
            For i As Integer = Math.Max(1, StartLine) To lEnd
                If LineList(i - 1).IndexOf(Target, StringComparison.OrdinalIgnoreCase) >= 0 Then Return True
            Next
            Return False
        End Function
    End Class

    Public Class VBReferences
        Implements IEnumerable
        Private ReadOnly pProject As VBProject
        Friend Sub New(ByVal iProject As VBProject)
            pProject = iProject
        End Sub
        ''' <summary>The reference of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As VBReference
            Get
                ' A number is matched as a name and a missing item gives Nothing, whereas the
                ' editor's References collection takes 1-based indexes and raises an error for a
                ' missing item.
                For Each r As VBReference In pProject.RefList
                    If String.Equals(r.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return r
                Next
                Return Nothing
            End Get
        End Property
        Public Function AddFromFile(ByVal FileName As String) As VBReference
            ' Name comes from the file name here, whereas the editor takes it from the type
            ' library inside the file.
            Dim r As New VBReference With {.FullPath = FileName, .Name = IO.Path.GetFileNameWithoutExtension(FileName.Replace("\"c, "/"c))}
            pProject.RefList.Add(r)
            Return r
        End Function
        Public Sub Remove(ByVal Reference As Object)
            pProject.RefList.Remove(DirectCast(Reference, VBReference))
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pProject.RefList.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class VBReference
        Public Property Name() As String
        Public Property FullPath() As String
    End Class

End Namespace
