' Represents a command button item placed on a worksheet. SetAttributes loads its caption, a list
' of name/index/value commands and an optional sheet range holding more commands, and
' GetAttributes writes the same values back. Create and RenderData first make sure the sheet's
' code module holds a `<Name>_Click` macro that calls back into the add-in. RenderData then adds a
' Forms command button at the item's range, or refreshes the button if it already exists.
' OnButtonClick handles the resulting ButtonClick event and sends the stored commands followed by
' the command range's rows. In design mode the button is hidden and the design shape takes its
' size.
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

Public Class BExItemButton
    Inherits BExExcelItem
#Region "Class attributes"
    Private pButtonText As String
    ''' <summary>
    ''' Commands loaded by SetAttributes; on a click they are sent before the rows of the command
    ''' range.
    ''' </summary>
    Private pCommandAttributes() As NameIndexValue
    ''' <summary>
    ''' Range address on the item's own worksheet, such as "A1:C3"; Nothing or empty means there is
    ''' no command range.
    ''' </summary>
    Private pCommandRangeAddress As String

    Friend Property ButtonText() As String
        Get
            Return pButtonText
        End Get
        Set(ByVal Value As String)
            pButtonText = Value
        End Set
    End Property
    Public Property CommandAttributes() As NameIndexValue()
        Get
            Return pCommandAttributes
        End Get
        Set(ByVal Value As NameIndexValue())
            pCommandAttributes = Value
        End Set
    End Property
    Public Property CommandRangeAddress() As String
        Get
            Return pCommandRangeAddress
        End Get
        Set(ByVal Value As String)
            pCommandRangeAddress = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the sheet again on every access, one command per row from columns 1 to 3, keeping a
    ''' row only when both its name and its value are set. Returns Nothing when no address is set or
    ''' when any exception is caught; null and COM errors are only traced.
    ''' </summary>
    Private ReadOnly Property CommandRange() As NameIndexValue()
        Get
            Dim lRow As Integer
            Dim lList As New ArrayList

            Try
                If pCommandRangeAddress Is Nothing OrElse pCommandRangeAddress = "" _
                Then
                    Return Nothing
                End If

                ' Qualifying the address with workbook and sheet, e.g. "[Book1.xlsx]Sheet1!A1:C3",
                ' makes it resolve in this item's workbook whichever workbook is active.
                Dim lNamedRange As Object = BExConnect.ExcelApplication.Range("[" & Application.Workbook.Name & "]" & Me.Worksheet.Name & "!" & pCommandRangeAddress)

                For lRow = 1 To lNamedRange.Rows.Count
                    ' Get one name/value pair 
                    Dim lNameIndexValue As NameIndexValue

                    lNameIndexValue.Name = lNamedRange(lRow, 1).Value
                    lNameIndexValue.Index = lNamedRange(lRow, 2).Value
                    lNameIndexValue.Value = lNamedRange(lRow, 3).Value

                    ' Save only the name/value pair
                    ' The name of the value could help in the interpretation and translation of texts 
                    If Not lNameIndexValue.Name Is Nothing And Not lNameIndexValue.Value Is Nothing Then
                        lList.Add(lNameIndexValue)
                    End If
                Next

                Return lList.ToArray(GetType(NameIndexValue))

            Catch lNullReferenceException As NullReferenceException
                Trace.WriteLine("BExItemButton.CommandRange: " & lNullReferenceException.Message)
            Catch lComExceptioe As COMException
                Trace.WriteLine("BExItemButton.CommandRange: " & lComExceptioe.Message)
            Catch lException As Exception
                BExXMessage.RaiseXMessage(lException)

            End Try
        End Get
    End Property
#End Region

#Region "Implementation of BExExcelItem"
    ''' <summary>
    ''' Names the image file the design shape is built from in design mode.
    ''' </summary>
    Protected Overloads Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.ButtonTemplate)
        End Get
    End Property
    ''' <summary>
    ''' Nothing means the context menu offers no item entries for buttons.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Return Nothing
        End Get
    End Property
    Protected Overloads Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get
            Return New BExItemButtonProperties(Me)
        End Get
    End Property
#End Region

#Region "Public functions"
    ' callback-Macro for dialog BExCustomizeButtonDialog
    ' returns True: VBProject of Rsrconnect opened in front end
    '         False: VBProject of Rsrconnect can not be opened in front end (password proteced)
    Private Function CallbackCode() As Boolean
        Dim lTestOk As Boolean = True
        Dim lVBCodeModule As Object
        Try
            ' Cleared first so a failure message from an earlier call does not stay once access
            ' works.
            Me.Application.Messages.ClearFEMessages()

            ' The sheet's code module is looked up by the worksheet's CodeName, not by its tab
            ' name.
            lVBCodeModule = Application.Workbook.VBProject.VBComponents.Item(Me.Worksheet.CodeName)

            ' Searches the whole module, columns 1 to 1000, for "<Name>_Click()"; the six lines go
            ' in at the top only when the text is absent, so repeated calls never add the macro
            ' twice.
            If Not lVBCodeModule.CodeModule.Find(Me.Name & "_Click()", 1, 1, lVBCodeModule.CodeModule.CountOfLines, 1000) Then
                With lVBCodeModule.CodeModule
                    .InsertLines(1, "public sub " & Me.Name & "_Click()")
                    .InsertLines(2, "  Dim lButtonName as string")
                    .InsertLines(3, "  lButtonName = """ & Me.Name & """")
                    ' The generated macro gets the add-in object through GetBEx in BExAnalyzer.xla
                    ' and raises ButtonClick with the sheet name and the button's name.
                    .InsertLines(4, "  set BEx1 = Application.Run(""BExAnalyzer.xla!GetBEx"")")
                    .InsertLines(5, "  call BEx1.RaiseButtonClick(Parent.Name, lButtonName)")
                    .InsertLines(6, "End sub")
                End With
            End If
        Catch lComException As COMException
            ' A COM error here is reported to the user as failed access to the Visual Basic
            ' project, and False tells RenderData to draw nothing.
            lTestOk = False
            Me.Application.Messages.ClearFEMessages()
            Me.Application.Messages.AddFrontEndMessage("AVB", BExAddInTexts.AccesstoVisualbasicprojectfailed, BExMessage.MessageType.Error, "BExItemButton - " & Me.Name, _
                           "102", "RSR_EXCEL_RUNTIME", True)

        Catch lException As Exception
            lTestOk = False
            BExXMessage.RaiseXMessage(lException)

        End Try
        Return lTestOk
    End Function
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Protected functions"
    ''' <summary>
    ''' The macro is installed right after the base creates the item; the result is ignored here
    ''' because RenderData checks it again.
    ''' </summary>
    Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
        CallbackCode()
    End Sub
    Protected Overloads Overrides Sub CreateStandardContextMenu()
    End Sub
    ''' <summary>
    ''' Uses the last "_digits" match, e.g. "Cmd_2_15" matches "_2" and "_15", and "_15" without its
    ''' underscore gives 15. Returns 0 when there is no match.
    ''' </summary>
    Private Shared Function ExtractIndex(ByVal iString As String) As Integer
        Dim lReturnIndex As Integer = 0

        Dim lRegEx As New System.Text.RegularExpressions.Regex("_(\d+)")

        If lRegEx.IsMatch(iString) Then
            ' ok it matches, extract the string
            Dim lMatchCollection As System.Text.RegularExpressions.MatchCollection = lRegEx.Matches(iString)

            lReturnIndex = Integer.Parse(lMatchCollection(lMatchCollection.Count - 1).Captures(0).Value.Substring(1))

        End If

        Return lReturnIndex
    End Function
    'Must receive something like:   MyName_1
    'Returns the name string without the index 
    Private Shared Function ExtractName(ByVal iString As String) As String
        Dim lReturnName As String = iString

        Dim lRegEx As New System.Text.RegularExpressions.Regex("_(\d+)")

        If lRegEx.IsMatch(iString) Then
            ' ok it matches, extract the string
            Dim lMatchCollection As System.Text.RegularExpressions.MatchCollection = lRegEx.Matches(iString)
            lReturnName = iString.Substring(0, lMatchCollection(lMatchCollection.Count - 1).Captures(0).Index)

        End If

        Return lReturnName
    End Function
    ''' <summary>
    ''' Base attributes come first, then the range address and caption, then three entries per
    ''' command sharing a 1-based index. For example, the second command gives COMMAND_NAME,
    ''' COMMAND_INDEX and COMMAND_VALUE, each with Index 2. SetAttributes reads these same keys
    ''' back.
    ''' </summary>
    Protected Overloads Overrides Function GetAttributes() As BExDeSer_ItemProp()
        Dim lList As New ArrayList
        Dim lIndex As Integer
        Dim lAttribute As BExDeSer_ItemProp

        lList.AddRange(MyBase.GetAttributes())
        lAttribute.Name = "COMMAND_RANGE_ADDRESS"
        lAttribute.Value = pCommandRangeAddress
        ' The structure is a value type, so each Add stores a copy and reusing lAttribute does not
        ' change entries already added.
        lList.Add(lAttribute)

        lAttribute.Name = "BUTTONTEXT"
        lAttribute.Value = pButtonText
        lList.Add(lAttribute)

        For Each lNameIndexValue As NameIndexValue In pCommandAttributes
            lIndex += 1

            lAttribute.Name = "COMMAND_NAME"
            lAttribute.Index = lIndex
            lAttribute.Value = lNameIndexValue.Name
            lList.Add(lAttribute)

            lAttribute.Name = "COMMAND_INDEX"
            lAttribute.Index = lIndex
            lAttribute.Value = lNameIndexValue.Index.ToString()
            lList.Add(lAttribute)

            lAttribute.Name = "COMMAND_VALUE"
            lAttribute.Index = lIndex
            lAttribute.Value = lNameIndexValue.Value
            lList.Add(lAttribute)
        Next

        Return lList.ToArray(GetType(BExDeSer_ItemProp))
    End Function
    ''' <summary>
    ''' Deletes the sheet control that bears the item's name; a COM error, such as for a control
    ''' that does not exist, is only traced.
    ''' </summary>
    Protected Overloads Overrides Sub RenderClearOldRange()
        Try
            Worksheet.OLEObjects(Me.Name).Delete()

        Catch lComException As COMException
            Trace.WriteLine("BExItemButton.RenderClearOldRange 01: " & lComException.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When the code module cannot be opened, the failure text goes into the first cell of the
    ''' range instead of a button. In design mode nothing is drawn here.
    ''' </summary>
    Protected Overloads Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        Dim lDesignerFormsButton As Object

        ' CallbackCode return True if VBProject can open in Frontend
        '                  False if VBProject is protected by password
        If CallbackCode() = False Then
            Range.Cells(1, 1).Value = BExAddInTexts.AccesstoVisualbasicprojectfailed
            Exit Sub
        End If

        Try
            Trace.WriteLine("Rendering of Button :" & Name)

            If Not BExMenu.DesignMode Then
                Dim lRange As Object = Range
                If lRange Is Nothing Then
                    Exit Sub
                End If

                Try
                    ' Item throws a COMException for an unknown name; catching it leaves
                    ' lDesignerFormsButton Nothing, so a new button is created below.
                    lDesignerFormsButton = Worksheet.OLEObjects.Item(Name)
                Catch lComExceptionGetItem As COMException
                    Trace.WriteLine("BExItemButton.RenderData01: " & lComExceptionGetItem.Message & "Err: " & Err.Description)
                End Try

                ' In case that the button already exists, customize it
                If Not lDesignerFormsButton Is Nothing Then
                    ' Customize me
                    BExConnect.ExcelApplication.Run("BExAnalyzer.xla!CustomizeButton", lDesignerFormsButton, pButtonText)
                    ' An existing button gets its caption refreshed and is shown again, as design
                    ' mode hides it. It is not moved to the range.
                    lDesignerFormsButton.Visible = True
                    Exit Sub
                End If

                Try
                    ' The new control keeps its default size and gets the item's name, so the
                    ' `<Name>_Click` macro and later lookups by Name find it. It is placed at the
                    ' top-left corner of the range.
                    lDesignerFormsButton = Worksheet.OLEObjects.Add(ClassType:="Forms.CommandButton.1", Link:=False, DisplayAsIcon:=False)

                    ' set my button name
                    lDesignerFormsButton.Name = Name
                    BExConnect.ExcelApplication.Run("BExAnalyzer.xla!CustomizeButton", lDesignerFormsButton, pButtonText)

                    lDesignerFormsButton.Left = lRange.Left
                    lDesignerFormsButton.Top = lRange.Top
                    lDesignerFormsButton.Visible = True
                Catch lComExceptionAddControl As COMException

                    Trace.WriteLine("BExItemButton.RenderData02: " & lComExceptionAddControl.Message & "Err: " & Err.Description)
                End Try
            End If

        Catch lException As Exception
            BExXMessage.RaiseXMessage(lException)

        End Try
    End Sub
    ''' <summary>
    ''' The base attributes are set first. A blank caption falls back to "Button".
    ''' </summary>
    Protected Overloads Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        MyBase.SetAttributes(iParameter)

        Dim lIndex As Integer
        Dim tempList As New ArrayList
        Dim tempIdict As IDictionary
        Dim tempNameIndexValue As NameIndexValue


        'Get the COMMAND_RANGE_ADDRESS attributes
        pCommandRangeAddress = iParameter.Item("COMMAND_RANGE_ADDRESS")

        pButtonText = iParameter.Item("BUTTONTEXT")
        If pButtonText Is Nothing Or pButtonText = "" Then
            pButtonText = "Button"
        End If

        ' The keys of the COMMAND_NAME list are the command indexes, and each index fetches the
        ' matching COMMAND_INDEX and COMMAND_VALUE, pairing the triples written by GetAttributes.
        tempIdict = iParameter.ItemList("COMMAND_NAME")

        For Each lIndex In tempIdict.Keys
            tempNameIndexValue.Name = iParameter.Item("COMMAND_NAME", lIndex)
            tempNameIndexValue.Index = iParameter.Item("COMMAND_INDEX", lIndex)
            tempNameIndexValue.Value = iParameter.Item("COMMAND_VALUE", lIndex)
            tempList.Add(tempNameIndexValue)
        Next

        pCommandAttributes = tempList.ToArray(GetType(NameIndexValue))

    End Sub

    ''' <summary>
    ''' Every button item receives each right-click; only a click inside this item's range is
    ''' handled. Inside that range Excel's own menu is cancelled even outside design mode.
    ''' </summary>
    Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
        If IsSubSet(Range, Range(iSheetName, iRangeAddress)) Then

            Dim lMenu As BExItemButtonContextMenu

            ' Gives the clicked cell's 1-based position in the item's range: for a range starting
            ' at B2, a click on C4 gives column 2 and row 3.
            Dim lColumn As Integer = Range(iSheetName, iRangeAddress).Column - Range.Column + 1
            Dim lRow As Integer = Range(iSheetName, iRangeAddress).Row - Range.Row + 1

            Dim lX As Integer = Cursor.Position.X
            Dim lY As Integer = Cursor.Position.Y

            lMenu = New BExItemButtonContextMenu(Me)
            If BExMenu.DesignMode Then
                lMenu.ShowDesignContextMenu(Range(iSheetName, iRangeAddress).Areas, lX, lY)
            End If

            cCancel = True

        End If
    End Sub
    ''' <summary>
    ''' A click on this button sends its commands, those of its properties and then those of its
    ''' command range, as one command of its workbook, and renders the workbook again.
    ''' </summary>
    Private Sub OnButtonClick(ByVal iButtonName As String) Handles oBExApplication.ButtonClick
        ' Every button item gets this event, so only the one whose name matches reacts.
        If iButtonName <> Name Then Exit Sub
        Dim lParameter As New api.BExParameter
        lParameter.Add("WORKBOOK_NAME", Application.Name)
        Dim lCommands As New ArrayList(pCommandAttributes)
        ' CommandRange returns Nothing when there is no range or reading it fails, so an empty
        ' array is used in that case.
        lCommands.AddRange(If(CommandRange, New NameIndexValue() {}))
        For Each lCommand As NameIndexValue In lCommands
            ' Index is text; Val then CInt turn "3" into 3 and non-numeric text into 0.
            lParameter.Add(lCommand.Name, CInt(Val(lCommand.Index)), lCommand.Value)
        Next
        BExThreads.Process(lParameter)
    End Sub
    Private Sub SwitchToDesignMode() Handles oBExApplication.SwitchToDesignMode
        ' Runs the base switch first, then hides this button and makes the design shape the same
        ' size as the button.
        MyBase.SwitchToDesignMode()
        Dim lButton As Object
        Try
            ' As in the base, only items of the active workbook react; the event reaches all.
            If Application.WorkbookName <> BExConnect.ActiveWorkbookName Then Exit Sub
            lButton = Worksheet.OLEObjects.Item(Name)
            If Not lButton Is Nothing Then
                lButton.Visible = False
                DesignShape.Control.Height = lButton.Height
                DesignShape.Control.Width = lButton.Width
            End If
        Catch lComException As COMException
            Trace.WriteLine("BExItemButton.SwitchToDesignMode: " & lComException.Message)
        End Try
    End Sub
#End Region

#Region "Hidden public functions"
    ''' <summary>
    ''' Index is kept as text as read from parameters or cells, and is converted to a number only
    ''' when the click sends it.
    ''' </summary>
    Public Structure NameIndexValue
        Dim Name As String
        Dim Index As String
        Dim Value As String
    End Structure
#End Region

End Class
