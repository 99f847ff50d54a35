' Creates, registers and closes the add-in instance that belongs to one workbook, and prepares
' Excel for rendering. The private constructor stores each instance in a shared dictionary keyed
' by workbook name. It makes sure a very hidden repository sheet with a script exists, then
' restores state from that script's text or, when the text is empty, from hidden sheets through
' the upgrade service. CloseWorkbook later disposes the registered instance and removes its entry.
' BeforeRender turns off alerts, interactivity, screen updating and events, saving the previous
' values in fields, and can apply theme styles first.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.Facade
Imports dramevel.bi.et.BExOpenSaveServices
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.designer4.lowlevel
Imports dramevel.bi.et.analyzer.api.variables

Partial Public Class BExExcelApplication
    Inherits dramevel.bi.et.analyzer.api.BExApplication

    Private pColumnWidth As New ArrayList

    ''' <summary>
    ''' Shared map from workbook name to its BExExcelApplication, so it spans all instances. The
    ''' constructor fills it with Hashtable.Add, which throws on a name that is already present, and
    ''' CloseWorkbook removes entries.
    ''' </summary>
    Private Shared psDic As IDictionary = New Hashtable

    Private pParentType As BExVariables.BExParentType = BExVariables.BExParentType.BExCUBE_BW
    Private Shared psDefaultWorkbook As OSObjectInformation = New OSObjectInformation

    ''' <summary>
    ''' Adds a sheet, sets it to VeryHidden so Excel's normal unhide commands cannot show it, and
    ''' attaches a script with id cRepositoryScript. The constructor reads that script's ScriptText
    ''' to restore serialized state.
    ''' </summary>
    Private Sub AttachRepositorySheet()
        Dim lSheet As Object
        lSheet = Workbook.Sheets.Add
        With lSheet
            .Visible = Visibility.VeryHidden
            .Scripts.Add( _
                , _
                Microsoft.Office.Core.MsoScriptLocation.msoScriptLocationInBody, _
                Microsoft.Office.Core.MsoScriptLanguage.msoScriptLanguageOther, _
                cRepositoryScript)
            ' The name is set last, and the constructor looks the sheet up by this name to decide
            ' whether to create it again.
            .Name = cRepositorySheet
        End With
    End Sub

    Public Sub AttachVBACode()

        Try
            ' A missing reference can raise a COMException instead of returning Nothing, so the
            ' COMException handler tries AddFromFile again. A second failure is then shown through
            ' RaiseXMessage.
            If Workbook.VBProject.References.Item(cBexApiTlbName) Is Nothing Then
                Trace.WriteLine("BExExcelApplication.AttachVBACode: Adding Reference to file: " & BExConnect.Location)
                Workbook.VBProject.References.AddFromFile(BExConnect.Location)
            End If
        Catch ex As COMException
            Trace.WriteLine("BExExcelApplication.AttachVBACode: Adding Reference to file: " & BExConnect.Location)
            Try
                Workbook.VBProject.References.AddFromFile(BExConnect.Location)
            Catch ex2 As COMException
                Trace.WriteLine("BExExcelApplication.AttachVBACode:" & ex.Message & " " & BExConnect.Location)
                BExXMessage.RaiseXMessage(ex2)
            End Try
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

        Dim [module] As Object
        Try
            ' If the module is absent, Item throws IndexOutOfRangeException. A standard module
            ' (component type 1) is then created with a BEx function that returns the object from
            ' the BExAnalyzer.xla GetBEx macro, so workbook VBA can reach the add-in.
            [module] = Workbook.VBProject.VBComponents.Item("BExInterfaceModule")
        Catch ex As IndexOutOfRangeException
            [module] = Workbook.VBProject.VBComponents.Add(1)
            [module].Name = "BExInterfaceModule"
            [module].CodeModule.InsertLines(1, "public Function BEx() As BExApplication")
            [module].CodeModule.InsertLines(2, "  Set BEx = Application.Run(""BExAnalyzer.xla!GetBEx"")")
            [module].CodeModule.InsertLines(3, "End Function")
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Private Sub AutofitRanges()
        Dim lDirtyRangesArray As New ArrayList
        Dim lSheetAddress As New SheetAddress
        Try
            ' Only items with AutoFitEnabled contribute. Their AutofitRangeAddress is used when
            ' set, otherwise their own RangeAddress.
            For Each lAddinItem As BExExcelItem In Items
                lSheetAddress.lWorksheetName = lAddinItem.Worksheet.Name
                If lAddinItem.AutoFitEnabled Then
                    If lAddinItem.AutofitRangeAddress = "" Then
                        lSheetAddress.RangeAddress = lAddinItem.RangeAddress
                    Else
                        lSheetAddress.RangeAddress = lAddinItem.AutofitRangeAddress
                    End If
                    lDirtyRangesArray.Add(lSheetAddress)
                End If
            Next

            For Each lSheet As Object In Workbook.Sheets
                Dim lSheetName As String = lSheet.Name
                Dim lRangeString As String = ""

                For Each lSheetAddress In lDirtyRangesArray
                    If lSheetAddress.lWorksheetName = lSheetName Then
                        ' Every match gets the list separator in front. For example, with "," and
                        ' ranges A1:B2 and D1 on Sheet1 the string becomes
                        ' ",Sheet1!A1:B2,Sheet1!D1", and Substring(1) removes the leading
                        ' separator. Sheets without matches keep an empty string and are skipped.
                        lRangeString += BExConnect.ListSeparator + lSheetAddress.lWorksheetName + "!" + lSheetAddress.RangeAddress
                    End If
                Next

                If lRangeString.Length > 1 Then
                    lRangeString = lRangeString.Substring(1)
                    Try
                        ' One AutoFitRanges call per sheet. A COMException is only traced, so the
                        ' remaining sheets are still processed.
                        BExConnect.AutoFitRanges(CType(Workbook.Name, String), lSheetName, lRangeString)
                    Catch ex As COMException
                        Trace.WriteLine("BexExcelApplication.AutofitRanges -> Exception " & ex.StackTrace)
                    End Try
                End If
            Next
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    Protected Overrides Sub BeforeRender()
        Try
            ' The loop retries a limited number of times while Excel rejects the
            ' DisplayAlerts assignment with a COMException, then rendering continues.
            Const cMaxDisplayAlertsAttempts As Integer = 10
            Dim lAttempts As Integer = 0
            ' Up to ten assignment attempts. The first that succeeds leaves the loop, and if all
            ' fail, rendering continues with alerts unchanged.
            Do While lAttempts < cMaxDisplayAlertsAttempts
                lAttempts += 1
                Try
                    BExConnect.ExcelApplication.DisplayAlerts = False
                    Trace.WriteLine("BExExcelApplication.BeforeRender: Trying to set Display Alerts to false")
                    Exit Do
                Catch ex As COMException
                    Trace.WriteLine("BExExcelApplication.BeforeRender: " & ex.Message)
                End Try
            Loop
            Unprotect(False)
            Try
                ' Current values are saved in fields before each setting is switched off, so the
                ' prior state stays available to other code.
                pInteractive = CBool(BExConnect.ExcelApplication.Interactive)
                BExConnect.ExcelApplication.Interactive = False

                pScreenUpdating = CBool(BExConnect.ExcelApplication.ScreenUpdating)
                BExConnect.ExcelApplication.ScreenUpdating = False

                pEnableEvents = CBool(BExConnect.ExcelApplication.EnableEvents)
                BExConnect.ExcelApplication.EnableEvents = False
                ' Theme styles are handled only while pThemeApplied is false. NoUpdate and
                ' UpdateMissing leave BeforeRender at once, UpdateAll runs to the end, and any
                ' other mode does nothing.
                If Not pThemeApplied Then
                    Select Case Properties.StyleUpdateMode
                        Case BExApplicationProperties.BExStyleUpdateMode.NoUpdate
                            Return
                        Case BExApplicationProperties.BExStyleUpdateMode.UpdateMissing
                            AddMissingStylesFromTheme()
                            Return
                        Case BExApplicationProperties.BExStyleUpdateMode.UpdateAll
                            UpdateStylesFromTheme()
                    End Select
                End If
            Catch ex As COMException
                Trace.WriteLine("BExExcelApplication.BeforeRender:" & ex.Message)
            End Try
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Shared Sub New()
        ' The chosen separator is the opposite of Excel's: a "." decimal separator gives Comma,
        ' and any other character gives Point. This shared constructor runs once before the type
        ' is first used.
        If BExConnect.ExcelApplication.DecimalSeparator = "."c Then
            DecimalSeparator = AllowedDecimalSeparators.Comma
        Else
            DecimalSeparator = AllowedDecimalSeparators.Point
        End If
        psHeuristicNames = New ArrayList()
    End Sub

    Friend Overloads Shared Sub CloseWorkbook(ByVal iWorkbook As Object)
        ' If there's an addin instance for this workbook we are closing we get it
        ' and dispose it
        If psDic.Contains(iWorkbook.Name) Then
            Dim bexapp As BExExcelApplication = BExApplication(iWorkbook.Name)
            If Not bexapp Is Nothing Then
                bexapp.Dispose()
            End If

            ' We remove the reference to the dispossed workbook 
            Try
                psDic.Remove(iWorkbook.Name)
            Catch ex As COMException
                Trace.WriteLine("BExExcelApplication.CloseWorkbook: " + ex.Message)
            End Try
        End If
    End Sub

    ' the workbook to attach to
    Private Sub New(ByVal iWorkbookName As String)
        MyBase.New()
        ' The counter grows for every construction, including the two add-in names that return
        ' early. Those instances are not put in psDic and get no handlers, repository sheet or
        ' restored state.
        psInstanceCounter = psInstanceCounter + 1
        pInstance = psInstanceCounter
        If iWorkbookName = "BExAnalyzer.xla" Then
            Return
            ' check workbook
        ElseIf iWorkbookName = "sapbex.xla" Then
            ' close it
            Try
                BExConnect.ExcelApplication.workbooks(iWorkbookName).close()
            Catch ex As COMException
                Trace.WriteLine("BExExcelApplication.New: " & ex.Message)
            End Try
            Return
        End If

        pWorkbookName = iWorkbookName
        ' Registration happens before any sheet work, so a second instance for a name still in the
        ' dictionary throws here.
        psDic.Add(iWorkbookName, Me)
        ' Handle tools -> refresh
        AddHandler BExTools.QueryDefinitionChanged, AddressOf QueryDefChanged

        ' Handle save event
        AddHandler BExConnect.Connect.BeforeSave, AddressOf RaiseWorkbookBeforeSave

        ' If sheet was already prepared, we should't do it again

        Dim lObject As Object
        Try
            ' Sheets(name) throws a COMException when the sheet is missing. lObject then stays
            ' Nothing and the repository sheet is created.
            lObject = Workbook.Sheets(cRepositorySheet)
        Catch ex As COMException
            Trace.WriteLine("BExExcelApplication.New: " & ex.Message)
        End Try
        If lObject Is Nothing Then
            AttachRepositorySheet()
        End If

        pDragAndDropProcessor = New BExDragAndDropProcessor(Me)

        Unprotect(False)

        Try
            Dim lScriptText As String
            lScriptText = _
            CType( _
            Workbook.Sheets(cRepositorySheet).Scripts.Item(cRepositoryScript).ScriptText, _
            String)

            ' Empty script text means no state is stored there yet. The application is rebuilt
            ' from hidden sheets and PersistApplication is called.
            If lScriptText = "" Then
                Try
                    Dim lDeSerPage As BExDeSer_Page
                    lDeSerPage = BExUpgradeService.GetDeserPageFromHiddenSheets(Workbook)
                    Me.CreateFromDeSer(lDeSerPage)

                    Me.PersistApplication()

                Catch ex As COMException
                    Trace.WriteLine("BExExcelApplication.New: Upgrade failed")
                End Try

                ' These defaults are applied even when the upgrade fails, because its COMException
                ' handler only traces.
                Description = CStr(Workbook.Windows(1).caption)
                Properties.AllowDragAndDrop = True
                Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.Maximal
            Else
                ' 0.85 SP6 patch
                CreateFromDeSer(DeSerializeApplication(lScriptText))

                ' if the workbook description is set, show it as the window caption
                If Description <> "" Then
                    ' The stored description becomes the first window's caption, and every window
                    ' of the workbook is made visible.
                    Workbook.Windows(1).caption = Description
                    Dim x As Integer
                    For x = 1 To Workbook.windows.count
                        Trace.WriteLine("BExExcelApplication - New 2---- Windows visible is set to true ")
                        Workbook.windows(x).Visible = True
                    Next
                End If
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

        ' set all addin ranges to unprotected 
        Protect(True, False, True)


        ' Workbook.UpdateLinks is changed only when restoration left no items.
        If Items.Count = 0 Then
            Workbook.UpdateLinks = 2
        End If

        ' set de DisplayProvider
        DisplayObject = New BExDisplay(Me)

        ' Registered last, after the display object exists.
        AddHandler CommunicationFactory.MainConnectionChanged, AddressOf MainConnectionChanged

        ' CalculateFull recalculates all formulas in every open workbook, not only this one.
        BExConnect.ExcelApplication.calculatefull()

    End Sub
End Class
