' Stand-in for the spreadsheet host (not the real program): Excel.exe's start, and the part of the missing
' macro workbook BExAnalyzer.xla: it creates the add-in's BExConnect, hands it the application, routes the
' command bar and shape macros to it, forwards the sheet events and answers the macros the add-in runs.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Core

Namespace Excel

    Public NotInheritable Class HostProgram
        Friend Const cMacroBook As String = "BExAnalyzer.xla"
        Private Shared psApp As Application
        Private Shared psWindow As HostWindow
        Private Shared psConnect As Object
        Private Shared psLaunched As LaunchedConnection
        ''' <summary>Name of the shape whose macro runs (Application.Caller of the macro workbook).</summary>
        Friend Shared Caller As String

        Private Sub New()
        End Sub

        <STAThread()>
        Public Shared Sub Main()
            System.Windows.Forms.Application.EnableVisualStyles()
            ' Mono's text layout keeps one table of kerning fonts for all threads, which two UI threads filling it at
            ' once break (the add-in's dialogs and status on their own threads): the default font goes in first, here.
            Using lBox As New TextBox
                lBox.CreateControl()
                lBox.Text = "AVAWTo testuser"
            End Using
            psApp = New Application()
            psWindow = New HostWindow(psApp)
            psApp.Host = psWindow
            psApp.HostHandle = psWindow.Handle.ToInt32()
            psWindow.ControlEventRunner = AddressOf RunControlEvent
            psApp.MacroRunner = AddressOf RunMacro
            psApp.FunctionResolver = AddressOf CallFunction
            CreateMacroBook()
            psApp.StartBook = DirectCast(psApp.Workbooks, Workbooks).Add()
            AddHandler psWindow.Shown, Sub(s, e) StartAddIn()
            psWindow.RefreshView()
            System.Windows.Forms.Application.Run(psWindow)
            If psConnect IsNot Nothing Then Guard(Sub() psConnect.Close())
        End Sub

        Friend Shared Sub Report(ByVal iException As Exception)
            If TypeOf iException Is TargetInvocationException AndAlso iException.InnerException IsNot Nothing Then iException = iException.InnerException
            Console.Error.WriteLine("Excel stand-in: " & iException.ToString())
        End Sub

        ''' <summary>
        ''' The macro workbook opened in an application that this program did not start (CreateObject, as a precalculation
        ''' does): the application takes its macros; RunAutoMacros(1) then starts the add-in. One host a process.
        ''' </summary>
        Friend Shared Function OpenMacroBook(ByVal iApp As Application) As Workbook
            If iApp.MacroBook Is Nothing Then
                psApp = iApp
                psApp.MacroRunner = AddressOf RunMacro
                psApp.FunctionResolver = AddressOf CallFunction
                CreateMacroBook()
            End If
            Return iApp.MacroBook
        End Function

        ''' <summary>The macro workbook: sheet "BEx" and the two template toolbars whose buttons the add-in wires up.</summary>
        Private Shared Sub CreateMacroBook()
            psApp.MacroBook = New Workbook(psApp, cMacroBook, psApp.Path)
            psApp.MacroBook.Custom.Value("Version") = GetType(HostProgram).Assembly.GetName().Version.ToString()
            Dim lSheet As Worksheet = New Sheets(psApp.MacroBook).Add()
            lSheet.Name = "BEx"
            Dim lBars As CommandBars = DirectCast(psApp.CommandBars, CommandBars)
            AddTemplateBar(lBars, "xxxBEx Analysis Toolboxxxx", "BExSplash", "BExOpen", "BExSave", "BExRefresh", "BExRefreshVariables",
                           "BExTools", "BExStatus", "BExConnectionConnected", "BExConnectionDisconnected", "BExAbout")
            AddTemplateBar(lBars, "xxxBEx Design Toolboxxxx", "BExDesignMode", "BExItemGrid", "BExItemNavBlock", "BExItemFilter",
                           "BExItemButton", "BExItemDropDown", "BExItemCheckBox", "BExItemRadio", "BExItemConditionList",
                           "BExItemExceptionList", "BExItemText", "BExItemMessageList", "BExWorkbookProperties")
        End Sub

        Private Shared Sub AddTemplateBar(ByVal iBars As CommandBars, ByVal iName As String, ByVal ParamArray iButtons() As String)
            Dim b As CommandBar = iBars.Add(iName, 1)
            For Each lTag As String In iButtons
                Dim c As CommandBarControl = b.Controls.Add(1)
                c.Caption = lTag
                c.Tag = lTag
            Next
        End Sub

        ''' <summary>Loads BExAddin.dll from this program's folder, creates BExConnect and calls SetExcel.</summary>
        Friend Shared Sub StartAddIn()
            If psConnect IsNot Nothing Then Return
            Try
                Dim lFile As String = IO.Path.Combine(psApp.Path, "BExAddin.dll")
                If Not IO.File.Exists(lFile) Then
                    Console.Error.WriteLine("Excel stand-in: no add-in " & lFile)
                    Return
                End If
                Dim lType As Type = Assembly.LoadFrom(lFile).GetType("dramevel.bi.et.analyzer.addin.BExConnect", True)
                psConnect = Activator.CreateInstance(lType)
                AddHandler psApp.WorkbookOpen, AddressOf OnWorkbookOpen
                AddHandler psApp.WorkbookActivate, AddressOf OnWorkbookActivate
                AddHandler psApp.WorkbookBeforeClose, AddressOf OnWorkbookBeforeClose
                AddHandler psApp.WorkbookBeforeSave, AddressOf OnWorkbookBeforeSave
                AddHandler psApp.SheetSelectionChange, AddressOf OnSelectionChange
                AddHandler psApp.SheetChange, AddressOf OnSheetChange
                AddHandler psApp.SheetBeforeDoubleClick, AddressOf OnDoubleClick
                AddHandler psApp.SheetBeforeRightClick, AddressOf OnRightClick
                psConnect.SetExcel(psApp)
            Catch ex As Exception
                Report(ex)
            End Try
        End Sub

        ' ---- macros ----

        ''' <summary>
        ''' The macros of the macro workbook. "BExAnalyzer.xla!X" and "X" are the same; a command bar macro
        ''' "MenuX" goes to BExConnect.MenuX. A macro of another workbook cannot run: there is no macro engine.
        ''' </summary>
        Private Shared Function RunMacro(ByVal iMacro As String, ByVal iArgs As Object()) As Object
            Dim lName As String = iMacro
            Dim lBang As Integer = iMacro.LastIndexOf("!"c)
            If lBang >= 0 Then
                If Not iMacro.Substring(0, lBang).Trim("'"c).Equals(cMacroBook, StringComparison.OrdinalIgnoreCase) Then
                    Throw New COMException("The macro '" & iMacro & "' cannot be found.", &H800A03EC)
                End If
                lName = iMacro.Substring(lBang + 1)
            End If
            Dim a As Object() = iArgs
            Select Case lName.ToLowerInvariant()
                Case "assignstyle"
                    Book(a(0)).Sheets(a(1)).Range(a(2)).Style = a(3)
                Case "autofitranges"
                    Book(a(0)).Sheets(a(1)).Range(a(2)).Columns.AutoFit()
                Case "closeworkbookvba"
                    Book(a(0)).Close(False)
                Case "createarray"
                    Dim lArray(CInt(a(0)) - 1) As Object
                    For i As Integer = 0 To lArray.Length - 1
                        lArray(i) = i + 1
                    Next
                    a(1) = lArray
                Case "formatranges"
                    FormatRanges(Book(a(0)).Sheets(a(1)).Range(a(2)), DirectCast(a(3), Array))
                Case "getshape"
                    ' A shape of a workbook that is not open is not found either (a freed shape of a closed workbook).
                    Dim lBook As Workbook = DirectCast(psApp.Workbooks, Workbooks).Find(CStr(a(1)))
                    If lBook Is Nothing Then Return Nothing
                    For Each s As Worksheet In lBook.SheetList
                        Dim lShape As Shape = New Shapes(s).Find(CStr(a(0)))
                        If lShape IsNot Nothing Then Return lShape
                    Next
                    Return Nothing
                Case "insertshape"
                    ' The shape is already on its sheet; its clicks come through its OnAction.
                Case "hookstatusbar"
                    psConnect.HookStatusBar()
                Case "renderborders"
                    Dim lSheet As Worksheet = Book(a(0)).Sheets(a(1))
                    For Each lAddress As Object In DirectCast(a(2), Array)
                        For lEdge As Integer = 7 To 10
                            lSheet.Range(lAddress).Borders(lEdge).LineStyle = 1
                        Next
                    Next
                Case "selectpicture"
                    Book(a(0)).Sheets(a(1)).Shapes(a(2)).Select()
                Case "setballoontext"
                    psWindow.ShowBalloon(String.Join(" ", From t In a.Take(4) Where t IsNot Nothing AndAlso CStr(t) <> "" Select CStr(t)))
                Case "setcolor"
                    Book(a(0)).Colors(CInt(a(1))) = CInt(a(2))
                Case "setrange"
                    a(0).Value = a(1)
                Case "setstatusbar"
                    psApp.StatusBar = a(0)
                Case "showform"
                    a(0).Show()
                Case "customizebutton"
                    a(0).Object.Caption = a(1)
                Case "getbex"
                    Return BExOf(psApp.ActiveWorkbook.Name)
                Case "getpid"
                    ' In another program's process (CreateObject) the host has no process of its own to end.
                    Return If(Assembly.GetEntryAssembly() Is GetType(HostProgram).Assembly, Process.GetCurrentProcess().Id, 0)
                Case "sapbex0serverlaunch"
                    ' (system number, user, gateway service, gateway host, session id, message): the add-in takes the
                    ' server session that started the precalculation; the handle is 0 when it is not connected.
                    psLaunched = New LaunchedConnection(CInt(a(4)))
                    psConnect.SetConnectionFromHandle(psLaunched)
                    If IsConnected() Then Return psLaunched.ConnectionHandle
                    a(5) = CStr(a(5)) & "no connection to session " & CStr(a(4))
                    Return 0
                Case "isconnected"
                    Return IsConnected()
                Case "menurefreshprecalc"
                    ' (variables, file name, trace, variant): 1 once the workbook is refreshed.
                    psConnect.MenuRefreshPrecalc(a(0), a(1))
                    Return 1
                Case "sapbexrefresh"
                    psConnect.MenuRefresh()
                    Return 0
                Case "designiconclicked"
                    psConnect.IconCLicked(Caller)
                Case "menuopenhistory"
                    psConnect.MenuOpenHistory(ActionControl.Index)
                Case "menuitem"
                    ' The position among the item entries of the same menu, counted from 1.
                    Dim n As Integer
                    For Each c As CommandBarControl In ActionControl.Parent
                        If c.OnAction = "MenuItem" Then n += 1
                        If c Is ActionControl Then Exit For
                    Next
                    psConnect.MenuItem(n)
                Case "rightclicksimulate"
                    psApp.RightClick(psApp.ActiveCell)
                Case "f4valuehelp"
                    psConnect.F4ValueHelp(psApp.ActiveWorkbook.Name, psApp.ActiveSheet.Name, psApp.ActiveCell.Address)
                Case Else
                    Dim m As MethodInfo = If(psConnect Is Nothing, Nothing, psConnect.GetType().GetMethod(lName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase))
                    If m Is Nothing OrElse Not lName.StartsWith("Menu", StringComparison.OrdinalIgnoreCase) Then
                        Throw New COMException("The macro '" & iMacro & "' cannot be found.", &H800A03EC)
                    End If
                    Return m.Invoke(psConnect, a.Take(m.GetParameters().Length).ToArray())
            End Select
            Return Nothing
        End Function

        ''' <summary>Whether the add-in holds a server connection (its CommunicationFactory.Connected).</summary>
        Private Shared Function IsConnected() As Boolean
            Dim lFactory As Type = Type.GetType("dramevel.bi.et.Communication.CommunicationFactory, BExCommunication")
            Return psLaunched IsNot Nothing AndAlso CBool(lFactory.GetProperty("Connected").GetValue(Nothing))
        End Function

        Private Shared Function Book(ByVal iName As Object) As Workbook
            Return DirectCast(psApp.Workbooks(CStr(iName)), Workbook)
        End Function

        Private Shared ReadOnly Property ActionControl() As CommandBarControl
            Get
                Return DirectCast(psApp.CommandBars, CommandBars).ActionControl
            End Get
        End Property

        ''' <summary>Each format gives the style and number format of cells X1..X2, Y1..Y2 of the range, counted from 1.</summary>
        Private Shared Sub FormatRanges(ByVal iRange As Range, ByVal iFormats As Array)
            For Each f As Object In iFormats
                Dim lCells As Range = iRange.Sheet.Range(iRange.Cells(CInt(f.Y1), CInt(f.X1)), iRange.Cells(CInt(f.Y2), CInt(f.X2)))
                lCells.Style = f.Style
                If CStr(f.VBFormat) <> "" Then lCells.NumberFormat = f.VBFormat
            Next
        End Sub

        ''' <summary>The add-in's object for a workbook (BExConnect.Application(name)).</summary>
        Private Shared Function BExOf(ByVal iWorkbookName As String) As Object
            Return psConnect.Application(iWorkbookName)
        End Function

        ''' <summary>Worksheet functions of the macro workbook: BExConnect's public Bex* and SAPBEX* functions (BexGetData(provider, cells...) and so on).</summary>
        Private Shared Function CallFunction(ByVal iName As String, ByVal iArgs As Object()) As Object
            If psConnect Is Nothing OrElse Not (iName.StartsWith("BEx", StringComparison.OrdinalIgnoreCase) OrElse iName.StartsWith("SAPBEX", StringComparison.OrdinalIgnoreCase)) Then Return Nothing
            Dim m As MethodInfo = psConnect.GetType().GetMethod(iName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If m Is Nothing OrElse m.ReturnType Is GetType(Void) Then Return Nothing
            Dim lParams As ParameterInfo() = m.GetParameters()
            Dim lArgs(lParams.Length - 1) As Object
            For i As Integer = 0 To lParams.Length - 1
                If i = lParams.Length - 1 AndAlso lParams(i).ParameterType Is GetType(Object) AndAlso Not lParams(i).IsOptional Then
                    ' The last Object parameter takes the remaining arguments as a list (the macro's ParamArray).
                    lArgs(i) = iArgs.Skip(i).ToArray()
                ElseIf i < iArgs.Length Then
                    Dim v As Object = iArgs(i)
                    If TypeOf v Is Range AndAlso lParams(i).ParameterType IsNot GetType(Object) Then v = DirectCast(v, Range).Value
                    lArgs(i) = If(lParams(i).ParameterType Is GetType(Object), v, Convert.ChangeType(v, lParams(i).ParameterType))
                ElseIf lParams(i).IsOptional Then
                    lArgs(i) = lParams(i).DefaultValue
                End If
            Next
            Return If(m.Invoke(psConnect, lArgs), "")
        End Function

        ' ---- events ----

        Private Shared Sub Guard(ByVal iAction As Action)
            Try
                iAction()
            Catch ex As Exception
                Report(ex)
            End Try
        End Sub

        Private Shared Sub OnWorkbookOpen(ByVal Wb As Workbook)
            Guard(Sub() psConnect.OnOpen(Wb))
        End Sub
        Private Shared Sub OnWorkbookActivate(ByVal Wb As Workbook)
            Guard(Sub() psConnect.AdjustToolbar(False))
        End Sub
        Private Shared Sub OnWorkbookBeforeClose(ByVal Wb As Workbook, ByRef Cancel As Boolean)
            Guard(Sub()
                      psConnect.AdjustToolbar(True)
                      psConnect.CloseWorkbook(Wb)
                  End Sub)
        End Sub
        Private Shared Sub OnWorkbookBeforeSave(ByVal Wb As Workbook, ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean)
            Guard(Sub() psConnect.RaiseWorkbookBeforeSave(Wb.Name))
        End Sub
        Private Shared Sub OnSelectionChange(ByVal Sh As Worksheet, ByVal Target As Range)
            Guard(Sub() BExOf(Sh.Book.Name).RaiseSelectionChange(Sh.Book.Name, Sh.Name, Target.Address))
        End Sub
        Private Shared Sub OnSheetChange(ByVal Sh As Worksheet, ByVal Target As Range)
            Guard(Sub() BExOf(Sh.Book.Name).RaiseSheetChange(Sh.Book.Name, Sh.Name, Target.Address))
        End Sub
        Private Shared Sub OnDoubleClick(ByVal Sh As Worksheet, ByVal Target As Range, ByRef Cancel As Boolean)
            Dim lCancel As Boolean = Cancel
            Guard(Sub() BExOf(Sh.Book.Name).RaiseDoubleClick(Sh.Book.Name, Sh.Name, Target.Address, lCancel))
            Cancel = lCancel
        End Sub
        Private Shared Sub OnRightClick(ByVal Sh As Worksheet, ByVal Target As Range, ByRef Cancel As Boolean)
            Dim lCancel As Boolean = Cancel
            Guard(Sub() BExOf(Sh.Book.Name).RaiseBeforeRightClick(Sh.Book.Name, Sh.Name, Target.Address, lCancel))
            Cancel = lCancel
        End Sub

        Private Shared ReadOnly psCallLine As New Regex("call\s+(\w+)\.(Raise\w+)\s*\((.*)\)", RegexOptions.IgnoreCase)
        Private Shared ReadOnly psAssignLine As New Regex("^\s*(?:set\s+)?(\w+)\s*=\s*(.*?)\s*$", RegexOptions.IgnoreCase)
        Private Shared ReadOnly psTerm As New Regex("^\s*(?:""(.*)""|(Parent\.Name)|Application\.Run\(""(.*)""\)|(\w+)\.Value|(\w+))\s*$", RegexOptions.IgnoreCase)

        ''' <summary>
        ''' Follows the event sub that the add-in wrote into the sheet's module for a control
        ''' ("Name_Click" or "Name_LostFocus"): "[set] x = term" keeps the term's value under x, and
        ''' "call x.RaiseX(terms)" is made on x's object. A term is a string, Parent.Name (the workbook's name),
        ''' Application.Run("macro"), Name.Value (the value of the sheet's control of that name) or a variable.
        ''' </summary>
        Private Shared Sub RunControlEvent(ByVal iSheet As Worksheet, ByVal iControl As OLEObject)
            Dim lModule As VBComponent = iSheet.Book.Project.Find(iSheet.CodeName)
            If lModule Is Nothing OrElse psConnect Is Nothing Then Return
            Dim lLines As List(Of String) = lModule.CodeModule.LineList
            Dim lStart As Integer = lLines.FindIndex(Function(l) Regex.IsMatch(l, "sub\s+" & Regex.Escape(iControl.Name) & "_(Click|LostFocus)\s*\(", RegexOptions.IgnoreCase))
            If lStart < 0 Then Return
            Dim lVariables As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim lValue As Func(Of String, Object) =
                Function(t)
                    Dim m As Match = psTerm.Match(t)
                    If m.Groups(2).Success Then Return iSheet.Book.Name
                    If m.Groups(3).Success Then Return psApp.Run(m.Groups(3).Value)
                    If m.Groups(4).Success Then Return iSheet.OLEObjects(m.Groups(4).Value).Object.Value
                    Return If(m.Groups(5).Success, lVariables(m.Groups(5).Value), m.Groups(1).Value)
                End Function
            For i As Integer = lStart + 1 To lLines.Count - 1
                If lLines(i).Trim().StartsWith("End sub", StringComparison.OrdinalIgnoreCase) Then Exit For
                Dim mc As Match = psCallLine.Match(lLines(i))
                Dim ma As Match = psAssignLine.Match(lLines(i))
                If mc.Success Then
                    Dim lArgs As Object() = mc.Groups(3).Value.Split(","c).Select(lValue).ToArray()
                    Guard(Sub() CallByName(lVariables(mc.Groups(1).Value), mc.Groups(2).Value, CallType.Method, lArgs))
                ElseIf ma.Success Then
                    lVariables(ma.Groups(1).Value) = lValue(ma.Groups(2).Value)
                End If
            Next
        End Sub
    End Class

    ''' <summary>The connection of a server launch: the logon control's connection to a server session opened by the caller.</summary>
    Friend Class LaunchedConnection
        Implements SAPLogonCtrl._CSAPLogonConnection
        Private ReadOnly pHandle As Integer
        Friend Sub New(ByVal iHandle As Integer)
            pHandle = iHandle
        End Sub
        Public ReadOnly Property ConnectionHandle() As Integer Implements SAPLogonCtrl._CSAPLogonConnection.ConnectionHandle
            Get
                Return pHandle
            End Get
        End Property
        ''' <summary>The session stays with the caller that opened it.</summary>
        Public Sub Logoff() Implements SAPLogonCtrl._CSAPLogonConnection.Logoff
        End Sub
    End Class

End Namespace
