' Stand-in for the spreadsheet host (not the real program): the application object that
' CreateObject("Excel.Application") makes, with workbooks, selection, settings, macros and formulas.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Core

Namespace Excel

    ''' <summary>What the model needs of the window that shows it.</summary>
    Friend Interface IHostWindow
        Function CellAtScreenPoint(ByVal x As Integer, ByVal y As Integer, ByRef oCell As Point) As Boolean
        Sub ModelChanged()
        Sub CloseHost()
        Function RunOnHostThread(ByVal iCall As Func(Of Object)) As Object
    End Interface

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Friend ReadOnly BookList As New List(Of Workbook)
        Friend MacroBook As Workbook
        Friend BookCounter As Integer
        ''' <summary>The workbook the host started with, while the user has not changed it.</summary>
        Friend StartBook As Workbook
        Friend Host As IHostWindow
        Friend HostHandle As Integer
        Friend SelectedShape As Shape
        ''' <summary>Runs a macro by name with its arguments (the macro workbook's part, set by the host program).</summary>
        Friend MacroRunner As Func(Of String, Object(), Object)
        ''' <summary>Works out a worksheet function of the macro workbook; Nothing when there is no such function.</summary>
        Friend FunctionResolver As Func(Of String, Object(), Object)
        Private pActive As Workbook
        Private pSelection As Range
        Private pScreenUpdating As Boolean = True
        Private pStatusBar As Object = False
        Private ReadOnly pCommandBars As New CommandBars()
        Private ReadOnly pAddIns As New List(Of AddIn)

        Public Event WorkbookOpen(ByVal Wb As Workbook)
        Public Event WorkbookActivate(ByVal Wb As Workbook)
        Public Event WorkbookBeforeClose(ByVal Wb As Workbook, ByRef Cancel As Boolean)
        Public Event WorkbookBeforeSave(ByVal Wb As Workbook, ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean)
        Public Event SheetSelectionChange(ByVal Sh As Worksheet, ByVal Target As Range)
        Public Event SheetChange(ByVal Sh As Worksheet, ByVal Target As Range)
        Public Event SheetBeforeDoubleClick(ByVal Sh As Worksheet, ByVal Target As Range, ByRef Cancel As Boolean)
        Public Event SheetBeforeRightClick(ByVal Sh As Worksheet, ByVal Target As Range, ByRef Cancel As Boolean)

        ''' <summary>The worksheet menu bar is command bar 1; the installed add-ins are the BExAnalyzer.xla beside this program.</summary>
        Public Sub New()
            ' Only this one command bar exists in the stub, while Excel provides many built-in
            ' command bars.
            pCommandBars.Add("Worksheet Menu Bar", 6)
            Dim lFile As String = IO.Path.Combine(Path, "BExAddin.dll")
            If IO.File.Exists(lFile) Then pAddIns.Add(New AddIn With {.Name = HostProgram.cMacroBook, .Path = Path, .Installed = True})
        End Sub

        Public ReadOnly Property Application() As Application
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Version() As String
            Get
                ' Always gives "11.0" in this stub, while Excel reports the version that is
                ' actually running.
                Return "11.0"
            End Get
        End Property
        Public ReadOnly Property Path() As String
            Get
                ' Gives the folder of this assembly, while Excel gives the folder where Excel
                ' itself is installed.
                Return IO.Path.GetDirectoryName(GetType(Application).Assembly.Location)
            End Get
        End Property
        Friend ReadOnly Property DefaultFilePath() As String
            Get
                ' Always the temporary folder in this stub, while Excel gives the user's default
                ' folder for opening and saving files.
                Return IO.Path.GetTempPath()
            End Get
        End Property
        Public ReadOnly Property Hwnd() As Integer
            Get
                Return HostHandle
            End Get
        End Property
        Public ReadOnly Property Caption() As String
            Get
                Return "Microsoft Excel" & If(pActive Is Nothing, "", " - " & pActive.Name)
            End Get
        End Property
        Public Property Visible() As Boolean = True
        Public Property EnableEvents() As Boolean = True
        Public Property DisplayAlerts() As Boolean = True
        Public Property Interactive() As Boolean = True
        Public Property AlertBeforeOverwriting() As Boolean = True
        ''' <summary>1 is A1, -4150 is R1C1.</summary>
        Public Property ReferenceStyle() As Integer = 1
        Public ReadOnly Property DecimalSeparator() As String
            Get
                ' Read-only here and always taken from the current culture, while Excel lets this
                ' be set and can use its own separator instead of the system one.
                Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End Get
        End Property
        ''' <summary>-4143 default, 2 wait, 1 arrow, 3 I-beam.</summary>
        Public Property Cursor() As Integer = -4143

        Public Property ScreenUpdating() As Boolean
            Get
                Return pScreenUpdating
            End Get
            Set(ByVal value As Boolean)
                pScreenUpdating = value
                If value Then Changed()
            End Set
        End Property

        ''' <summary>Text of the status bar; False gives back the host's own text.</summary>
        Public Property StatusBar() As Object
            Get
                Return pStatusBar
            End Get
            Set(ByVal value As Object)
                pStatusBar = value
                Changed()
            End Set
        End Property

        ''' <summary>Index 5 is the list separator.</summary>
        Public ReadOnly Property International(ByVal Index As Object) As Object
            Get
                ' Only indexes 3 and 5 are answered and all other indexes give Nothing in this
                ' stub, while Excel returns a value for every international setting index.
                If CInt(Index) = 5 Then Return CultureInfo.CurrentCulture.TextInfo.ListSeparator
                If CInt(Index) = 3 Then Return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property CommandBars(Optional ByVal Index As Object = Nothing) As Object
            Get
                If Index Is Nothing Then Return pCommandBars
                Return pCommandBars(Index)
            End Get
        End Property

        Public ReadOnly Property AddIns(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim a As New AddIns(Me, pAddIns)
                If Index Is Nothing Then Return a
                Return a(Index)
            End Get
        End Property

        Public ReadOnly Property Workbooks(Optional ByVal Index As Object = Nothing) As Object
            Get
                Dim w As New Workbooks(Me)
                If Index Is Nothing Then Return w
                Return w(Index)
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook() As Workbook
            Get
                Return pActive
            End Get
        End Property
        Public ReadOnly Property ActiveSheet() As Worksheet
            Get
                Return pActive?.ActiveSheet
            End Get
        End Property
        Public ReadOnly Property Selection() As Object
            Get
                If SelectedShape IsNot Nothing Then Return SelectedShape
                Return CurrentSelection()
            End Get
        End Property
        Public ReadOnly Property ActiveCell() As Range
            Get
                Dim s As Range = CurrentSelection()
                If s Is Nothing Then Return Nothing
                Return New Range(s.Sheet, New Rectangle(s.Column, s.Row, 1, 1))
            End Get
        End Property

        Friend Function CurrentSelection() As Range
            Dim lSheet As Worksheet = ActiveSheet
            If lSheet Is Nothing Then Return Nothing
            If pSelection Is Nothing OrElse pSelection.Sheet IsNot lSheet Then pSelection = New Range(lSheet, New Rectangle(1, 1, 1, 1))
            Return pSelection
        End Function

        ''' <summary>Range("[Book]Sheet!A1:B2"), Range("Sheet!A1"), Range("A1") on the active sheet, or a defined name.</summary>
        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            If TypeOf Cell1 Is Range Then Return DirectCast(Cell1, Range).Sheet.Range(Cell1, Cell2)
            Dim r As Range = ResolveRange(CStr(Cell1), pActive)
            If r Is Nothing Then Throw New COMException("Not a range: " & CStr(Cell1))
            If Cell2 IsNot Nothing Then Return r.Sheet.Range(r, Cell2)
            Return r
        End Function

        Public Function Intersect(ByVal Arg1 As Object, ByVal Arg2 As Object) As Object
            Dim r1 As Range = TryCast(Arg1, Range), r2 As Range = TryCast(Arg2, Range)
            ' Only two ranges can be intersected here, while Excel's Intersect accepts up to
            ' thirty.
            If r1 Is Nothing OrElse r2 Is Nothing OrElse r1.Sheet IsNot r2.Sheet Then Return Nothing
            Dim lAreas As New List(Of Rectangle)
            For Each a As Rectangle In r1.Areas_
                For Each b As Rectangle In r2.Areas_
                    Dim i As Rectangle = Rectangle.Intersect(a, b)
                    If i.Width > 0 AndAlso i.Height > 0 Then lAreas.Add(i)
                Next
            Next
            If lAreas.Count = 0 Then Return Nothing
            Return New Range(r1.Sheet, lAreas)
        End Function

        ''' <summary>
        ''' Runs a macro: "BExAnalyzer.xla!Name" or "Name"; arguments passed by reference come back changed.
        ''' A call from another thread runs on the window thread, as the host marshals calls into its object model.
        ''' </summary>
        Public Function Run(ByVal Macro As Object, Optional ByRef Arg1 As Object = Nothing, Optional ByRef Arg2 As Object = Nothing,
                            Optional ByRef Arg3 As Object = Nothing, Optional ByRef Arg4 As Object = Nothing,
                            Optional ByRef Arg5 As Object = Nothing, Optional ByRef Arg6 As Object = Nothing) As Object
            ' Only six macro arguments are accepted here, while Excel's Run accepts up to thirty.
            Dim lArgs As Object() = {Arg1, Arg2, Arg3, Arg4, Arg5, Arg6}
            Dim lResult As Object
            If Host Is Nothing Then
                lResult = RunMacro(CStr(Macro), lArgs)
            Else
                lResult = Host.RunOnHostThread(Function() RunMacro(CStr(Macro), lArgs))
            End If
            Arg1 = lArgs(0) : Arg2 = lArgs(1) : Arg3 = lArgs(2)
            Arg4 = lArgs(3) : Arg5 = lArgs(4) : Arg6 = lArgs(5)
            Return lResult
        End Function

        Private Function RunMacro(ByVal iMacro As String, ByVal iArgs As Object()) As Object
            If MacroRunner Is Nothing Then Throw New COMException("The macro '" & iMacro & "' cannot be found.", &H800A03EC)
            Return MacroRunner(iMacro, iArgs)
        End Function

        ''' <summary>Marks every formula to be worked out again.</summary>
        Public Sub CalculateFull()
            ' Formulas are only marked dirty here, to be worked out later, while Excel
            ' recalculates every formula in all open workbooks during the call.
            For Each b As Workbook In BookList
                For Each s As Worksheet In b.SheetList
                    For Each c As Cell In s.CellMap.Values
                        If c.Formula IsNot Nothing Then c.Dirty = True
                    Next
                Next
            Next
            Changed()
        End Sub

        Public Sub Quit()
            For Each b As Workbook In BookList.ToArray()
                ' The host is closed even when a WorkbookBeforeClose handler cancels a close,
                ' while in Excel that cancel stops Quit.
                CloseBook(b)
            Next
            Host?.CloseHost()
        End Sub

        ' ---- host side ----

        ''' <summary>A new workbook raises no open event, an opened file does and takes the place of the untouched start workbook.</summary>
        Friend Sub OpenBook(ByVal iBook As Workbook, ByVal iFromFile As Boolean)
            Dim lStart As Workbook = If(iFromFile, StartBook, Nothing)
            StartBook = Nothing
            BookList.Add(iBook)
            If iFromFile AndAlso EnableEvents Then RaiseEvent WorkbookOpen(iBook)
            ActivateBook(iBook)
            If lStart IsNot Nothing AndAlso BookList.Contains(lStart) Then CloseBook(lStart)
        End Sub

        Friend Sub ActivateBook(ByVal iBook As Workbook)
            pActive = iBook
            SelectedShape = Nothing
            If EnableEvents Then RaiseEvent WorkbookActivate(iBook)
            Changed()
        End Sub

        Friend Sub CloseBook(ByVal iBook As Workbook)
            Dim lCancel As Boolean
            If EnableEvents Then RaiseEvent WorkbookBeforeClose(iBook, lCancel)
            If lCancel Then Return
            BookList.Remove(iBook)
            If pActive Is iBook Then
                pActive = Nothing
                If BookList.Count > 0 Then ActivateBook(BookList(BookList.Count - 1))
            End If
            Changed()
        End Sub

        Friend Sub RaiseBeforeSave(ByVal iBook As Workbook)
            ' Cancel is passed as a literal False, so a handler that sets it has no effect; in
            ' Excel, setting Cancel to True stops the save.
            If EnableEvents Then RaiseEvent WorkbookBeforeSave(iBook, False, False)
        End Sub

        Friend Sub SetSelection(ByVal iRange As Range)
            SelectedShape = Nothing
            If iRange.Sheet.Book IsNot pActive OrElse iRange.Sheet IsNot ActiveSheet Then iRange.Sheet.Activate()
            pSelection = iRange
            If EnableEvents Then RaiseEvent SheetSelectionChange(iRange.Sheet, iRange)
            Changed()
        End Sub

        ''' <summary>A value typed in the window: stored, then the sheet change event.</summary>
        Friend Sub EnterValue(ByVal iRange As Range, ByVal iText As String)
            If iRange.Sheet.Book Is StartBook Then StartBook = Nothing
            iRange.Value = iText
            If EnableEvents Then RaiseEvent SheetChange(iRange.Sheet, iRange)
        End Sub

        Friend Function DoubleClick(ByVal iRange As Range) As Boolean
            Dim lCancel As Boolean
            If EnableEvents Then RaiseEvent SheetBeforeDoubleClick(iRange.Sheet, iRange, lCancel)
            Return lCancel
        End Function

        Friend Function RightClick(ByVal iRange As Range) As Boolean
            Dim lCancel As Boolean
            If EnableEvents Then RaiseEvent SheetBeforeRightClick(iRange.Sheet, iRange, lCancel)
            Return lCancel
        End Function

        Friend Sub Changed()
            If pScreenUpdating Then Host?.ModelChanged()
        End Sub

        Friend Function ResolveRange(ByVal iText As String, ByVal iBook As Workbook) As Range
            Dim lBookName As String = Nothing, lSheetName As String = Nothing, lAddress As String = Nothing
            Ref.Split(iText, lBookName, lSheetName, lAddress)
            Dim lBook As Workbook = iBook
            If lBookName IsNot Nothing Then lBook = New Workbooks(Me).Item(lBookName)
            If lBook Is Nothing Then Return Nothing
            Dim lSheet As Worksheet = If(lSheetName Is Nothing, lBook.ActiveSheet, New Sheets(lBook).Item(lSheetName))
            Dim lAreas As List(Of Rectangle) = Ref.Areas(lAddress)
            If lAreas IsNot Nothing Then Return New Range(lSheet, lAreas)
            Dim n As Name = New Names(lBook).Find(lAddress)
            If n IsNot Nothing AndAlso n.Value IsNot Nothing Then Return ResolveRange(n.Value, lBook)
            Return Nothing
        End Function

        ' ---- formulas ----

        Private Shared ReadOnly psCall As New Regex("^\s*([A-Za-z_][A-Za-z0-9_.]*)\s*\((.*)\)\s*$", RegexOptions.Singleline)

        ''' <summary>
        ''' Works out "=reference", "=literal" and "=Function(arguments)" whose arguments are literals or references;
        ''' the functions are those of the macro workbook (FunctionResolver). Anything else gives "#NAME?".
        ''' </summary>
        Friend Function Evaluate(ByVal iSheet As Worksheet, ByVal iFormula As String) As Object
            Dim lBody As String = iFormula.Substring(1).Trim()
            Dim m As Match = psCall.Match(lBody)
            If m.Success Then
                Dim lArgs As New List(Of Object)
                For Each lArg As String In SplitArguments(m.Groups(2).Value)
                    lArgs.Add(Operand(iSheet, lArg))
                Next
                Try
                    If FunctionResolver IsNot Nothing Then Return If(FunctionResolver(m.Groups(1).Value, lArgs.ToArray()), "#NAME?")
                Catch ex As Exception
                    Return "#VALUE!"
                End Try
                Return "#NAME?"
            End If
            Dim v As Object = Operand(iSheet, lBody)
            If TypeOf v Is Range Then Return DirectCast(v, Range).Value
            Return v
        End Function

        Private Function Operand(ByVal iSheet As Worksheet, ByVal iText As String) As Object
            Dim s As String = iText.Trim()
            If s.StartsWith("""") AndAlso s.EndsWith("""") AndAlso s.Length >= 2 Then Return s.Substring(1, s.Length - 2).Replace("""""", """")
            Dim d As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            If s.Equals("TRUE", StringComparison.OrdinalIgnoreCase) Then Return True
            If s.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then Return False
            Dim r As Range = Nothing
            Try
                r = ResolveRange(If(s.Contains("!"), s, "'" & iSheet.Name & "'!" & s), iSheet.Book)
            Catch ex As COMException
            End Try
            If r Is Nothing Then Return "#NAME?"
            Return r
        End Function

        Private Shared Function SplitArguments(ByVal iText As String) As List(Of String)
            Dim lList As New List(Of String)
            If iText.Trim() = "" Then Return lList
            Dim lDepth As Integer, lQuoted As Boolean, lStart As Integer
            For i As Integer = 0 To iText.Length - 1
                Dim ch As Char = iText(i)
                If ch = """"c Then
                    lQuoted = Not lQuoted
                ElseIf Not lQuoted AndAlso ch = "("c Then
                    lDepth += 1
                ElseIf Not lQuoted AndAlso ch = ")"c Then
                    lDepth -= 1
                ElseIf Not lQuoted AndAlso lDepth = 0 AndAlso (ch = ","c OrElse ch = ";"c) Then
                    lList.Add(iText.Substring(lStart, i - lStart))
                    lStart = i + 1
                End If
            Next
            lList.Add(iText.Substring(lStart))
            Return lList
        End Function
    End Class

    Public Class AddIns
        Inherits NamedList(Of AddIn)
        Private ReadOnly pList As List(Of AddIn)
        Friend Sub New(ByVal iApp As Application, ByVal iList As List(Of AddIn))
            MyBase.New(iList, Function(a) a.Name)
            pList = iList
        End Sub
        Public Function Add(ByVal Filename As String, Optional ByVal CopyFile As Object = Nothing) As AddIn
            ' CopyFile is ignored and the file is not checked, while Excel raises an error when
            ' the file does not exist.
            Dim a As New AddIn With {.Name = IO.Path.GetFileName(Filename.Replace("\"c, "/"c)), .Path = Filename}
            pList.Add(a)
            Return a
        End Function
    End Class

    Public Class AddIn
        Public Property Name() As String
        Public Property Path() As String
        Public Property Installed() As Boolean
    End Class

End Namespace
