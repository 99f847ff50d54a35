' Builds the Excel command-bar interface of the analyzer add-in and keeps it in step with the
' session. That interface is two toolbars made by renaming template bars, a popup on the first
' command bar with Tools and design-toolbox sub-popups, and popups built on each click.
' AttachToolbar must run first: it renames the templates, creates the menu popup once and wires
' toolbar buttons to ClickHandler, which dispatches on the Tag part before the first slash. Most
' actions check for running background work, log on, and pass a parameter set or delegate to
' BExThreads.Process. AdjustToolbars re-derives enabled, pressed, caption and visibility state
' from the active workbook, its mode and the connection, all kept in Shared fields.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports stdole
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExSharedImageList
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExTools
Imports Office = Microsoft.Office.Core
Imports dramevel.bi.et.common.BExObjects
Imports BExCommunication = dramevel.bi.et.Communication


''' <summary>
''' Represents the main Menu of BEx Analyzer
''' </summary>
''' <remarks></remarks>
Partial Friend NotInheritable Class BExMenu
#Region "Constants"
    Private Const cCommandBarBexControls As String = "BEx Controls"
    ''' <summary>
    ''' These strings are the tags that tie controls to actions: AttachButton looks each one up on a
    ''' toolbar through Controls.Item, and ClickHandler compares the part of a clicked control's Tag
    ''' before the first slash against them, so a template toolbar control must answer to each of
    ''' these strings.
    ''' </summary>
    Private Const cButtonOpenQuery As String = "BExOpenQuery"
    Private Const cButtonOpenWorkbook As String = "BExOpenWorkbook"
    Private Const cButtonOpenView As String = "BExOpenView"
    Private Const cButtonTools As String = "BExTools"
    Private Const cButtonOpenException As String = "BExOpenException"
    Private Const cButtonRefreshQuery As String = "BExRefresh"
    Private Const cButtonConnectionDisconnected As String = "BExConnectionDisconnected"
    Private Const cButtonConnectionConnected As String = "BExConnectionConnected"
    Private Const cButtonStatus As String = "BExStatus"
    Private Const cButtonSplash As String = "BExSplash"
    ''' <summary>
    ''' Prefix for the tags of the per-item entries in the design toolbox popup, written as this
    ''' word, a slash and the item name; AdjustToolbarSubMenuControls deletes every entry whose tag
    ''' starts with the prefix and slash before adding the current items again.
    ''' </summary>
    Private Const cButtonItem As String = "Item"
    Private Const cButtonSave As String = "BExSave"
    Private Const cButtonRefreshVariables As String = "BExRefreshVariables"
    Private Const cButtonOpen As String = "BExOpen"
    Private Const cButtonNew As String = "BExNew"
    Private Const cButtonDesignMode As String = "BExDesignMode"
    Private Const cButtonGrid As String = "BExItemGrid"
    Private Const cButtonNavBlock As String = "BExItemNavBlock"
    Private Const cButtonChart As String = "BExItemChart"
    Private Const cButtonFilter As String = "BExItemFilter"
    Private Const cButtonRadio As String = "BExItemRadio"
    Private Const cButtonCheckBox As String = "BExItemCheckBox"
    Private Const cButtonDropDown As String = "BExItemDropDown"
    Private Const cButtonText As String = "BExItemText"
    Private Const cButtonWorkbookProperties As String = "BExWorkbookProperties"
    Private Const cButtonHierDD As String = "BExItemHierDD"
    Private Const cButtonAbout As String = "BExAbout"
    Private Const cButtonCondition As String = "BExItemConditionList"
    Private Const cButtonException As String = "BExItemExceptionList"
    Private Const cButtonMessage As String = "BExItemMessageList"
    Private Const cButtonButton As String = "BExItemButton"
    Private Const cButtonMap As String = "BExItemMap"
    Private Const cButtonMapLayer As String = "BExItemMapLayer"
    Private Const cButtonDoc As String = "BExItemDocument"
    Private Const cButtonDocumentList As String = "BExItemDocumentList"
    Private Const cButtonLabel As String = "BExItemLabel"
    Private Const cButtonInsertQuery As String = "BExInsertQuery"
    'the local functions
    Private Const cOpenQueryHandler As String = "BExAnalyzer.xla!MenuOpenQuery"
    ''' <summary>
    ''' These OnAction values name macros in the add-in workbook in the workbook!macro form, which
    ''' Excel runs when the entry is clicked; several also serve as tags of main-menu entries, and
    ''' AdjustToolbarsSubMenu compares tags against them.
    ''' </summary>
    Private Const cNewWorkbookHandler As String = "BExAnalyzer.xla!MenuNewBlankWorkbook"
    Private Const cOpenInfoProviderHandler As String = "BExAnalyzer.xla!MenuOpenInfoProvider"
    Private Const cOpenWorkbookHandler As String = "BExAnalyzer.xla!MenuOpenWorkbook"
    Private Const cOpenViewHandler As String = "BExAnalyzer.xla!MenuOpenView"
    Private Const cOpenExceptionHandler As String = "BExAnalyzer.xla!MenuOpenException"
    Private Const cToolsQueryDesigner As String = "BExAnalyzer.xla!MenuToolsQueryDesigner"
    Private Const cToolsBroadcaster As String = "BExAnalyzer.xla!MenuToolsBroadcaster"
    Private Const cToolsWebApplicationDesigner As String = "BExAnalyzer.xla!MenuToolsWebApplicationDesigner"
    Private Const cToolsPlanningWorkbench As String = "BExAnalyzer.xla!MenuToolsPlanningWorkbench"
    Private Const cToolsReportDesigner As String = "BExAnalyzer.xla!MenuToolsReportDesigner"
    Private Const cSaveNewWorkbook As String = "BExAnalyzer.xla!MenuSaveNewWorkbook"
    Private Const cSaveExistingWorkbook As String = "BExAnalyzer.xla!MenuSaveExistingWorkbook"
    Private Const cSaveView As String = "BExAnalyzer.xla!MenuSaveView"
    Private Const cAbout As String = "BExAnalyzer.xla!MenuAbout"
    Private Const cHelp As String = "BExAnalyzer.xla!MenuHelp"
    Private Const cToolsWebAnalyzer As String = "BExAnalyzer.xla!MenuToolsWebAnalyzer"
    Private Const cDisplayTraceHandler As String = "BExAnalyzer.xla!MenuDisplayTrace"
    Private Const cDefaultWorkbookHandler As String = "BExAnalyzer.xla!MenuDefaultWorkbook"
    Private Const cPauseRefreshHandler As String = "BExAnalyzer.xla!MenuPauseRefresh"
    Private Const cServerInformationHandler As String = "BExAnalyzer.xla!MenuServerInformation"
    Private Const cServerConnectionHandler As String = "BExAnalyzer.xla!MenuServerConnection"
    Private Const cTraceHandler As String = "BExAnalyzer.xla!MenuTrace"
    'the local pictures
    Private Const cPictureConnected As String = "connected.bmp"
    Private Const cPictureNotConnected As String = "disconnected.bmp"
    Private Const cControlToolBarPosition As String = "\Position"
    Private Const cControlToolBarLeft As String = "\Left"
    Private Const cControlToolBarTop As String = "\Top"
    Private Const cControlToolBarRows As String = "\Rows"
    Private Const cControlToolBarVisibility As String = "\Visibility"
    ''' <summary>
    ''' Live names of the two toolbars; ControlToolbar and NavigationToolbar look the bars up by
    ''' these names, and SaveToolbarSettings stores their layout under them.
    ''' </summary>
    Private Const cCommandBarNameControls As String = "BEx Design Toolbox"
    Private Const cCommandBarNameNavigation As String = "BEx Analysis Toolbox"
    ''' <summary>
    ''' Names of the template bars that CopyTemplateToolbars renames to the live names above, after
    ''' deleting any bar that already carries a live name, so these templates must exist when
    ''' AttachToolbar runs.
    ''' </summary>
    Private Const cCommandBarTemplateNameControls = "xxxBEx Design Toolboxxxx"
    Private Const cCommandBarTemplateNameNavigation = "xxxBEx Analysis Toolboxxxx"
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Numbered like the Office MsoBarPosition values, from 0 for Left to 6 for MenuBar; the click
    ''' popups pass Popup as the Position of CommandBars.Add.
    ''' </summary>
    Private Enum BarPosition
        Left
        Top
        Right
        Bottom
        Floating
        Popup
        MenuBar
    End Enum
    ''' <summary>
    ''' Numbered like the Office MsoControlType values so a member can be passed as the Type of
    ''' Controls.Add; the popups in CreateSubMenu use the literal type 10, the Office value for a
    ''' popup control, which is why those results are cast to CommandBarPopup.
    ''' </summary>
    Private Enum ControlType
        ' The button
        Button = 1
        DropDown = 3
        ComboBox = 4
    End Enum
    ''' <summary>
    ''' Matches the Office MsoButtonState values, Up being 0 by default numbering, so a member can
    ''' be assigned to CommandBarButton.State; Down shows a toggle button as pressed, as done for
    ''' the design-mode and auto-refresh buttons.
    ''' </summary>
    Private Enum ButtonState
        Up
        Down = -1
        Mixed = 2
    End Enum
#End Region

#Region "Members"
    'The COM commandbar
    Private Shared WithEvents psButtonQueryRefresh As Office.CommandBarButton
    ''' <summary>
    ''' The About, Save and Tools popups are created anew as temporary bars on every click, so their
    ''' enabled entries reflect the state at that moment; psOpen is built on its first click only
    ''' and then reused, so it lists the history read at that time.
    ''' </summary>
    Private Shared psAbout As Office.CommandBar
    Private Shared psOpen As Office.CommandBar
    Private Shared psNew As Office.CommandBar
    Private Shared psTools As Office.CommandBar
    Private Shared psSave As Office.CommandBar
    Private Shared psStatus As Office.CommandBar
    ''' <summary>
    ''' Created once in CreateSubMenu and used by AdjustToolbarsSubMenu, AddQueryDesignerMenuBar and
    ''' AdjustToolbarSubMenuControls without null checks, so those methods depend on AttachToolbar
    ''' having run first.
    ''' </summary>
    Private Shared psSubMenu As Office.CommandBarPopup
    Private Shared psSubMenuControls As Office.CommandBarPopup
    Private Shared psSubMenuTools As Office.CommandBarPopup
    ''' <summary>
    ''' Keyed by tag and replaced by a new Hashtable on each AttachButtons call.
    ''' </summary>
    Private Shared psButtonMap As IDictionary
    Private Shared psIds As IList = New ArrayList
    ''' <summary>
    ''' Last number tried by InsertItemGrid for GRID_ names; it is Shared and never reset, so
    ''' numbering continues across workbooks for as long as the process runs.
    ''' </summary>
    Private Shared psCounter As Integer
    ''' <summary>
    ''' Maps a zero-based position to an item name for the per-item entries of the design toolbox
    ''' popup; MenuItem reads it with a one-based index, and the table is replaced each time the
    ''' entries are rebuilt.
    ''' </summary>
    Private Shared psItemList As IDictionary
    ''' <summary>
    ''' Set only by the private instance constructor; picture conversion goes through the Shared
    ''' BExAxHost.IPictureDisp and does not use this instance.
    ''' </summary>
    Private Shared psax As BExAxHost
#End Region

#Region "Properties"
    ''' <summary>
    ''' Looked up by name on every access instead of being cached. A missing bar makes the
    ''' CommandBars indexer throw, which is caught and turned into Nothing, and Nothing is also
    ''' returned when no Excel application is attached, so callers have to test the result.
    ''' </summary>
    Private Shared ReadOnly Property ControlToolbar() As Office.CommandBar
        Get
            If BExConnect.ExcelApplication IsNot Nothing Then
                Try
                    Return BExConnect.ExcelApplication.commandbars(cCommandBarNameControls)
                Catch ex As ArgumentException
                    Return Nothing
                Catch ex As COMException
                    Return Nothing
                End Try
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' True only when Excel, an active workbook with a non-empty name and its BExApplication all
    ''' exist and the mode is anything other than AnalysisMode; each missing piece yields False, so
    ''' callers can read it without checks of their own.
    ''' </summary>
    Public Shared ReadOnly Property DesignMode() As Boolean
        Get
            If BExConnect.ExcelApplication Is Nothing Then Return False
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then
                Return False
            ElseIf BExConnect.ExcelApplication.ActiveWorkbook.Name = "" Then
                Return False
            Else
                Dim mapp As BExApplication = BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name)
                If mapp Is Nothing Then
                    Return False
                ElseIf (mapp.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.AnalysisMode) Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caches the bar in a Static local that survives across calls. Reading Name on the cached COM
    ''' object validates it: when the underlying bar is gone, the call throws COMException and the
    ''' handler looks the bar up again by name, returning Nothing if that lookup also fails. Any
    ''' other exception is reported through RaiseXMessage and the getter then returns Nothing.
    ''' </summary>
    Private Shared ReadOnly Property NavigationToolbar() As Office.CommandBar
        Get
            Static lToolbar As Office.CommandBar
            Try
                If lToolbar Is Nothing AndAlso BExConnect.ExcelApplication IsNot Nothing Then
                    lToolbar = BExConnect.ExcelApplication.commandbars(cCommandBarNameNavigation)
                End If
                If lToolbar.Name = cCommandBarNameNavigation Then Return lToolbar
            Catch ex As COMException
                Try
                    If BExConnect.ExcelApplication IsNot Nothing Then
                        lToolbar = BExConnect.ExcelApplication.commandbars(cCommandBarNameNavigation)
                        If lToolbar.Name = cCommandBarNameNavigation Then Return lToolbar
                    End If
                Catch ex2 As ArgumentException
                    Return Nothing
                Catch ex2 As COMException
                    Return Nothing
                End Try
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Get
    End Property
#End Region
#Region "Functions"
    ''' <summary>
    ''' Reads the file version of the assembly that contains BExConnect and passes it to the about
    ''' box. If the assembly is not found an error message is raised, yet the box is still shown
    ''' with a Nothing version info.
    ''' </summary>
    Friend Shared Sub About()
        Dim lAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(BExConnect))
        Dim CAVersionInfo As System.Diagnostics.FileVersionInfo = Nothing
        If Not lAssembly Is Nothing Then
            CAVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(lAssembly.Location)
        Else
            BExXMessage.RaiseXMessage(New Exception("BExMenu.About: 01"))
        End If
        BExControls.BExSplashScreen.ShowAboutBox(BExControls.BExApps.eBExDesktop, CAVersionInfo, "", Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Fills the Tools click popup with query designer entries. The create-new entry is always
    ''' added; when the active workbook has an active data provider, a second entry with the same
    ''' macro is added, captioned to edit that provider's query, or to create a new query based on
    ''' it when the query starts with "!", the prefix OpenHistory puts before an InfoCube name.
    ''' Without a data provider Text stays empty and no second entry appears.
    ''' </summary>
    Private Shared Sub AddQueryDesignerMenu()
        SetSubMenu(psTools, cToolsQueryDesigner, BExAddInTexts.CreateNewQuery)
        Dim wb As BExExcelApplication
        Dim Id As String = ""
        Dim Text As String
        Dim Query As String = ""
        If BExConnect.ActiveWorkbookName <> "" Then wb = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        If wb IsNot Nothing AndAlso wb.ActiveDataProvider IsNot Nothing AndAlso wb.ActiveDataProvider IsNot Nothing Then
            Text = BExAddInTexts.EditQuery(wb.ActiveDataProvider.Query)
            Query = wb.ActiveDataProvider.Query
            Id = wb.ActiveDataProvider.GenUniId
            If Query IsNot Nothing AndAlso Query.StartsWith("!") Then
                Text = BExAddInTexts.CreateNewQueryBasedOn(wb.ActiveDataProvider.Query)
            End If
        End If
        If Text <> "" Then
            SetSubMenu(psTools, cToolsQueryDesigner, Text)
        End If
    End Sub

    ''' <summary>
    ''' Same entries as AddQueryDesignerMenu, but added as temporary controls to the Tools sub-popup
    ''' of the main menu, tagged with the macro name; here the second entry also needs an active
    ''' item.
    ''' </summary>
    Private Shared Sub AddQueryDesignerMenuBar()
        SetSubMenuEntry(psSubMenuTools, BExAddInTexts.CreateNewQuery, cToolsQueryDesigner, cToolsQueryDesigner, False)
        Dim wb As BExExcelApplication
        Dim Id As String = ""
        Dim Text As String
        Dim Query As String = ""
        If BExConnect.ActiveWorkbookName <> "" Then wb = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        If wb IsNot Nothing AndAlso wb.ActiveItem IsNot Nothing AndAlso wb.ActiveDataProvider IsNot Nothing Then
            Text = BExAddInTexts.EditQuery(wb.ActiveDataProvider.Query)
            Query = wb.ActiveDataProvider.Query
            Id = wb.ActiveDataProvider.GenUniId
            If Query.StartsWith("!") Then
                Text = BExAddInTexts.CreateNewQueryBasedOn(wb.ActiveDataProvider.Query)
            End If
        End If
        If Text <> "" Then
            SetSubMenuEntry(psSubMenuTools, Text, cToolsQueryDesigner, cToolsQueryDesigner, False)
        End If
    End Sub

    ''' <summary>
    ''' Central refresh of all four surfaces, called after clicks, mode switches and connection
    ''' changes, and skipped while background work runs. The toolbars are disabled when no workbook
    ''' is active, when the add-in workbook itself is active, or during a close with at most one
    ''' workbook open: closing the only workbook passes True with Count 1 and disables them. In the
    ''' close case the item entries of the design toolbox are not rebuilt either.
    ''' </summary>
    Friend Shared Sub AdjustToolbars(ByVal iCloseOperation As Boolean)
        If BExThreads.IsBusy(False) Then Exit Sub
        Dim EnableToolbar As Boolean
        ' Or and And evaluate every operand, so the workbook count is read even when
        ' iCloseOperation is False.
        If BExConnect.ActiveWorkbookName = "" Or BExConnect.ActiveWorkbookName = "BExAnalyzer.xla" Or _
            (iCloseOperation And (BExConnect.ExcelApplication.Workbooks.Count <= 1)) Then
            EnableToolbar = False
        Else
            EnableToolbar = True
        End If

        AdjustToolbarsControls(EnableToolbar)
        AdjustToolbarsNavigation(EnableToolbar)
        AdjustToolbarsSubMenu(EnableToolbar)
        AdjustToolbarSubMenuControls(iCloseOperation, EnableToolbar)
    End Sub

    ''' <summary>
    ''' Enables or disables every design toolbox control and mirrors the workbook mode on the
    ''' design-mode button: pressed with the exit tooltip in DesignMode, raised with the enter
    ''' tooltip otherwise. A NullReferenceException, such as from a workbook name without a
    ''' BExApplication, is traced for that control and the loop goes on with the next one.
    ''' </summary>
    Private Shared Sub AdjustToolbarsControls(ByVal iEnable As Boolean)
        Dim lCtrl As Office.CommandBar = ControlToolbar
        If lCtrl Is Nothing Then
        Else
            Dim lKey As String
            ' Office command bar collections are one-based, hence the loop from 1 to Count.
            For lCount As Integer = 1 To lCtrl.Controls.Count
                Try
                    lCtrl.Controls.Item(lCount).Enabled = iEnable
                    lKey = lCtrl.Controls.Item(lCount).Tag
                    If lKey = cButtonDesignMode Then
                        If BExConnect.ActiveWorkbookName <> "" Then
                            Dim oApp As BExApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
                            If oApp.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.DesignMode Then
                                CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).State = ButtonState.Down
                                CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).TooltipText = BExAddInTexts.ExitDesignMode
                            Else
                                CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).State = ButtonState.Up
                                CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).TooltipText = BExAddInTexts.DesignMode
                            End If
                        End If
                    End If
                Catch e As NullReferenceException
                    Trace.WriteLine("BExMenu.AdjustToolbarsNavigation: " & e.Message)
                End Try
            Next lCount
        End If
    End Sub

    ''' <summary>
    ''' Touches only the refresh, save and variable-refresh buttons; all other navigation controls
    ''' keep their state. The refresh button acts as a toggle: pressed while the workbook's
    ''' Synchronize flag is set, with a tooltip offering to pause, and raised with the plain refresh
    ''' text otherwise; without an active workbook name it is disabled whatever iEnable says.
    ''' </summary>
    Private Shared Sub AdjustToolbarsNavigation(ByVal iEnable As Boolean)
        Dim lCtrl As Office.CommandBar = NavigationToolbar
        If lCtrl Is Nothing Then Exit Sub
        Dim lKey As String
        For lCount As Integer = 1 To lCtrl.Controls.Count
            Try
                lKey = lCtrl.Controls.Item(lCount).Tag
                If lKey = cButtonRefreshQuery Then
                    If BExConnect.ActiveWorkbookName <> "" Then
                        Dim oApp As BExApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
                        If oApp.Synchronize Then
                            CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).State = ButtonState.Down
                            CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).TooltipText = BExAddInTexts.PauseAutomaticRefresh
                        Else
                            CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).State = ButtonState.Up
                            CType(lCtrl.Controls.Item(lCount), Office.CommandBarButton).TooltipText = BExAddInTexts.Refresh
                        End If
                        lCtrl.Controls.Item(lCount).Enabled = iEnable
                    Else
                        lCtrl.Controls.Item(lCount).Enabled = False
                    End If

                ElseIf lKey = cButtonSave Then
                    lCtrl.Controls.Item(lCount).Enabled = iEnable
                ElseIf lKey = cButtonRefreshVariables Then
                    lCtrl.Controls.Item(lCount).Enabled = iEnable
                End If
            Catch e As NullReferenceException
                Trace.WriteLine("BExMenu.AdjustToolbarsNavigation: " & e.Message)
            End Try
        Next lCount
    End Sub

    ''' <summary>
    ''' Updates the main-menu popup entries by tag. Save As follows iEnable but is disabled while
    ''' disconnected, and also while the connection reports CTODlgActive without an attached GUI;
    ''' the entry for saving an existing workbook is left as it was created. Exactly one of the two
    ''' connection entries is visible, matching the connection state.
    ''' </summary>
    Private Shared Sub AdjustToolbarsSubMenu(ByVal iEnable As Boolean)
        For lCount As Integer = 1 To psSubMenu.Controls.Count
            Dim lKey As String = psSubMenu.Controls.Item(lCount).Tag
            ' Tags identify entries here, not captions. The "save workbook as" entry carries this
            ' tag in CreateSubMenu.
            If lKey = cSaveNewWorkbook Then
                psSubMenu.Controls.Item(lCount).Enabled = iEnable
                If BExCommunication.CommunicationFactory.Connected Then
                    psSubMenu.Controls.Item(lCount).Enabled = iEnable
                    ' The same CTODlgActive and IsGUIAttached condition is checked by SaveView
                    ' before it offers to reconnect with the GUI attached.
                    If BExCommunication.CommunicationFactory.SAPConnection.CTODlgActive AndAlso _
                        Not BExCommunication.CommunicationFactory.SAPConnection.IsGUIAttached Then
                        psSubMenu.Controls.Item(lCount).Enabled = False
                    End If
                Else
                    psSubMenu.Controls.Item(lCount).Enabled = False
                End If
            ElseIf lKey = cSaveExistingWorkbook Then
            ElseIf lKey = cSaveNewWorkbook Then
                psSubMenu.Controls.Item(lCount).Enabled = iEnable
                If BExCommunication.CommunicationFactory.Connected Then
                    psSubMenu.Controls.Item(lCount).Enabled = iEnable
                    If BExCommunication.CommunicationFactory.SAPConnection.CTODlgActive AndAlso _
                        Not BExCommunication.CommunicationFactory.SAPConnection.IsGUIAttached Then
                        psSubMenu.Controls.Item(lCount).Enabled = False
                    End If
                Else
                    psSubMenu.Controls.Item(lCount).Enabled = False
                End If
            ElseIf lKey = cButtonRefreshVariables Then
                psSubMenu.Controls.Item(lCount).Enabled = iEnable
            ElseIf lKey = cButtonRefreshQuery Then
                ' For a menu entry the caption, not a tooltip, switches between the pause and
                ' refresh texts. When the active workbook name has no BExApplication, Exit For
                ' ends the whole loop, so entries created after this one in CreateSubMenu, such as
                ' the connection entries, keep their previous state.
                If BExConnect.ActiveWorkbookName <> "" Then
                    Dim oApp As BExApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
                    If oApp Is Nothing Then
                        Trace.WriteLine("BExMenu.AdjustToolbarsSubMenu: lApplication is nothing")
                        Trace.Flush()
                        Exit For
                    Else
                        If oApp.Synchronize Then
                            CType(psSubMenu.Controls.Item(lCount), Office.CommandBarButton).State = ButtonState.Down
                            CType(psSubMenu.Controls.Item(lCount), Office.CommandBarButton).Caption = BExAddInTexts.PauseAutomaticRefresh
                        Else
                            CType(psSubMenu.Controls.Item(lCount), Office.CommandBarButton).State = ButtonState.Up
                            CType(psSubMenu.Controls.Item(lCount), Office.CommandBarButton).Caption = BExAddInTexts.Refresh
                        End If
                        psSubMenu.Controls.Item(lCount).Enabled = iEnable
                    End If
                End If

            ElseIf lKey = cButtonConnectionConnected Then
                If BExCommunication.CommunicationFactory.Connected Then
                    psSubMenu.Controls.Item(lCount).Visible = True
                Else
                    psSubMenu.Controls.Item(lCount).Visible = False
                End If
            ElseIf lKey = cButtonConnectionDisconnected Then
                If BExCommunication.CommunicationFactory.Connected Then
                    psSubMenu.Controls.Item(lCount).Visible = False
                Else
                    psSubMenu.Controls.Item(lCount).Visible = True
                End If
            End If

        Next lCount
    End Sub

    ''' <summary>
    ''' Rebuilds the design toolbox popup. The design-mode entry's state and caption follow
    ''' DesignMode, every entry takes iEnable, and the per-item entries are replaced by one per item
    ''' of the active workbook, each enabled only in design mode and running the MenuItem macro.
    ''' Each control here is cast to CommandBarButton, which holds because CreateSubMenu and this
    ''' method add only buttons to this popup.
    ''' </summary>
    Private Shared Sub AdjustToolbarSubMenuControls(ByVal iCloseOperation As Boolean, ByVal iEnable As Boolean)
        Dim lCtrl As Office.CommandBarControl
        Dim lBarButton As Office.CommandBarButton
        Dim lBarIndex As Integer
        Dim lItemCount As Integer
        Dim lDesignMode As Boolean = DesignMode()
        Dim lFirstControl As Boolean

        ' Entries are collected first and deleted afterwards, because deleting inside the indexed
        ' loop would shift the later indexes and skip controls.
        Dim lControlsToBeDeleted As IList = New ArrayList
        For i As Integer = 1 To psSubMenuControls.Controls.Count
            lCtrl = psSubMenuControls.Controls.Item(i)
            lBarButton = CType(lCtrl, Office.CommandBarButton)
            If lBarButton.Tag.StartsWith(cButtonItem & "/") Then
                lControlsToBeDeleted.Add(lCtrl)
            End If
            If lBarButton.Tag = cButtonDesignMode Then
                If lDesignMode Then
                    lBarButton.State = ButtonState.Down
                    lBarButton.Caption = BExAddInTexts.ExitDesignMode
                Else
                    lBarButton.State = ButtonState.Up
                    lBarButton.Caption = BExAddInTexts.DesignMode
                End If
            End If
        Next i
        ' A COMException from Delete is ignored and that entry stays in the popup.
        For Each lCtrl In lControlsToBeDeleted
            lBarButton = CType(lCtrl, Office.CommandBarButton)
            Try
                lBarButton.Delete()
            Catch ex As COMException
            End Try
        Next
        For lBarIndex = 1 To psSubMenuControls.Controls.Count
            psSubMenuControls.Controls.Item(lBarIndex).Enabled = iEnable
        Next

        ' During a close no item entries are added and psItemList keeps its previous contents.
        If Not iCloseOperation AndAlso BExConnect.ActiveWorkbookName <> "" Then
            Dim ActiveApp As BExApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
            If ActiveApp IsNot Nothing Then
                psItemList = New Hashtable()
                For Each lItem As BExItem In ActiveApp.Items
                    ' Positions in psItemList follow the order of the new entries: with items A
                    ' and B the table maps 0 to A and 1 to B, and MenuItem(2) then opens B.
                    lBarButton = SetSubMenuEntry(psSubMenuControls, lItem.Name, CType(0, BExImage), "MenuItem", cButtonItem & "/" & lItem.Name, lFirstControl)
                    lBarButton.Enabled = lDesignMode
                    lFirstControl = False
                    psItemList.Add(lItemCount, lItem.Name)
                    lItemCount += 1
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of SetRegistrySettingsOfToolbar: the pair stores and restores the same five
    ''' layout properties keyed by the toolbar's live name.
    ''' </summary>
    Private Shared Sub ApplyRegistrySettingsToToolbar(ByVal iToolbar As Office.CommandBar, ByVal iName As String)
        iToolbar.Position = BExUserSettings.Postion(iName)
        iToolbar.Left = BExUserSettings.Left(iName)
        iToolbar.Top = BExUserSettings.Top(iName)
        iToolbar.RowIndex = BExUserSettings.Rows(iName)
        iToolbar.Visible = BExUserSettings.Visibility(iName)
    End Sub

    ''' <summary>
    ''' Prepares both toolbars: hides the splash control, wires each named control through
    ''' AttachButton with caption, tooltip, picture and mask, then sets connection visibility and
    ''' the design-mode state. Each name must exist on its toolbar, as Controls.Item throws
    ''' otherwise and the exception leaves this method.
    ''' </summary>
    Private Shared Sub AttachButtons()
        Dim ctrl As Office.CommandBarButton

        psButtonMap = New Hashtable
        ' 1. Splash Image
        Try
            'the button does not exist in the designers
            ctrl = NavigationToolbar.Controls.Item(cButtonSplash)
            ctrl.Visible = False
        Catch ex As Exception
            ' A missing splash control is traced and rethrown, which stops AttachToolbar before
            ' any button is wired.
            Trace.WriteLine("BExMenu.AttachButtons: 01")
            Throw ex
        End Try
        AttachButton(cButtonConnectionConnected, BExAddInTexts.SystemInformation, NavigationToolbar, BExImage.Communication)
        AttachButton(cButtonConnectionDisconnected, BExAddInTexts.Connect, NavigationToolbar, BExImage.WWWRemote)
        AttachButton(cButtonRefreshQuery, BExAddInTexts.Refresh, NavigationToolbar, BExImage.ImportRefresh)
        AttachButton(cButtonRefreshVariables, BExAddInTexts.ChangeVariableValues, NavigationToolbar, BExImage.AddEstimatedPlaning)
        AttachButton(cButtonOpen, BExAddInTexts.Open, NavigationToolbar, BExImage.Open)
        AttachButton(cButtonTools, BExAddInTexts.Tools, NavigationToolbar, BExImage.Data)
        AttachButton(cButtonSave, BExAddInTexts.Save, NavigationToolbar, BExImage.FileSave)
        AttachButton(cButtonStatus, BExAddInTexts.GlobalSettings, NavigationToolbar, BExImage.ConfigurationWindow)
        AttachButton(cButtonAbout, BExAddInTexts.Help, NavigationToolbar, BExImage.Docu)

        'the design mode buttons 1
        AttachButton(cButtonDesignMode, BExAddInTexts.DesignMode, ControlToolbar, BExImage.SelectionMode)
        AttachButton(cButtonGrid, BExAddInTexts.InsertAnAnalysisGrid, ControlToolbar, BExImage.AnalysisItemGrid)
        AttachButton(cButtonNavBlock, BExAddInTexts.InsertNavigationPane, ControlToolbar, BExImage.AnalysisItemNavigationPane)
        AttachButton(cButtonFilter, BExAddInTexts.InsertListOfFilters, ControlToolbar, BExImage.AnalysisItemFilter)
        AttachButton(cButtonCheckBox, BExAddInTexts.InsertCheckboxGroup, ControlToolbar, BExImage.AnalysisItemCheckboxGroup)
        AttachButton(cButtonRadio, BExAddInTexts.InsertRadioButtonGroup, ControlToolbar, BExImage.AnalysisItemRadioButtonGroup)
        AttachButton(cButtonDropDown, BExAddInTexts.InsertDropDownBox, ControlToolbar, BExImage.AnalysisItemDropdowbox)
        AttachButton(cButtonCondition, BExAddInTexts.InsertListOfConditions, ControlToolbar, BExImage.AnalysisItemListofConditions)
        AttachButton(cButtonException, BExAddInTexts.InsertListofExceptions, ControlToolbar, BExImage.AnalysisItemListofExceptions)
        AttachButton(cButtonMessage, BExAddInTexts.InsertMessages, ControlToolbar, BExImage.MessageBar)
        AttachButton(cButtonButton, BExAddInTexts.InsertButton, ControlToolbar, BExImage.AnalysisItemButton)
        AttachButton(cButtonText, BExAddInTexts.InsertText, ControlToolbar, BExImage.AnalysisItemTextElement)
        AttachButton(cButtonWorkbookProperties, BExAddInTexts.WorkbookSettings, ControlToolbar, BExImage.ConfigurationWindow)

        ' SetConnectionButton ends with a full AdjustToolbars, so every surface is brought in line
        ' once the wiring is done.
        SetConnectionButton()
        SetDesignModeButton()
    End Sub

    ''' <summary>
    ''' Wires the toolbar button with the tag to ClickHandler and gives it its text and picture;
    ''' psButtonMap holds the button so that its Click stays wired.
    ''' </summary>
    Private Shared Sub AttachButton(ByVal iTag As String, ByVal iText As String, ByVal iToolbar As Office.CommandBar, ByVal iImage As BExImage)
        Dim lButton As Office.CommandBarButton = CType(iToolbar.Controls.Item(iTag), Office.CommandBarButton)
        lButton.Caption = iText
        lButton.TooltipText = iText
        lButton.Picture = SetPicture(iImage)
        lButton.Mask = SetPictureMask(iImage)
        ' Every wired button reports to the one Shared ClickHandler, which tells the buttons apart
        ' by their tag.
        AddHandler lButton.Click, AddressOf ClickHandler
        psButtonMap(iTag) = lButton
    End Sub

    ''' <summary>
    ''' Entry point for setting up the interface, and the order matters: CopyTemplateToolbars gives
    ''' the toolbars the names that ControlToolbar and NavigationToolbar look up, and AttachButtons
    ''' ends in AdjustToolbars, which needs the popups made by CreateSubMenu. The main-menu popup is
    ''' created only on the first call.
    ''' </summary>
    Friend Shared Sub AttachToolbar()

        Dim lStart As Long = DateTime.Now.Ticks
        ' The primary terms are copied in order to avoid that the objects in the BEx Design Toolbox are turned English by Excel
        CopyTemplateToolbars()

        If psSubMenu Is Nothing Then
            CreateSubMenu()
        End If

        'Attach the actions to the buttonns
        AttachButtons()

    End Sub

    ''' <summary>
    ''' Builds a fresh temporary popup with the help and about entries and shows it just below the
    ''' clicked control, at its Left and at Top plus Height. Nothing opens while background work
    ''' runs.
    ''' </summary>
    Private Shared Sub BuildAboutSubMenu(ByVal iControl As Office.CommandBarControl)
        If BExThreads.IsBusy(True) Then Exit Sub
        psAbout = BExConnect.ExcelApplication.CommandBars.Add(Position:=BarPosition.Popup, Temporary:=True)
        SetSubMenu(psAbout, cHelp, BExAddInTexts.Help, ButtonState.Up)
        SetSubMenu(psAbout, cAbout, BExAddInTexts.About)
        psAbout.ShowPopup(iControl.Left, iControl.Top + iControl.Height)
    End Sub

    ''' <summary>
    ''' lCommand is the clicked tag split at slashes; only a tag without a slash, which gives one
    ''' element, opens the popup. The popup is made once with the workbook and query entries
    ''' followed by the stored history, then reused on later clicks.
    ''' </summary>
    Private Shared Sub BuildOpenSubMenu(ByVal iControl As Office.CommandBarControl, ByVal lCommand() As String)
        If BExThreads.IsBusy(True) Then Exit Sub
        Dim lQD As QueryDescription
        If lCommand.Length <> 1 Then Exit Sub
        If psOpen Is Nothing Then
            psOpen = BExConnect.ExcelApplication.CommandBars.Add(Position:=BarPosition.Popup, Temporary:=True)
            SetSubMenu(psOpen, cOpenWorkbookHandler, BExAddInTexts.OpenWorkbook, BExImage.FileOpen)
            SetSubMenu(psOpen, cOpenQueryHandler, BExAddInTexts.OpenQuery, BExImage.OpenQuery)

            ' Each history entry goes through the QueryDescription overload of SetSubMenu, which
            ' starts a group only at the first entry it ever adds.
            For Each lQD In BExUserSettings.QueryHistory
                SetSubMenu(psOpen, lQD)
            Next
        End If
        psOpen.ShowPopup(iControl.Left, iControl.Top + iControl.Height)
    End Sub

    ''' <summary>
    ''' Builds the save popup with three entries whose enabled state is computed in turn in lRes:
    ''' save as needs an active workbook; save also needs that workbook to have been loaded from the
    ''' server; save view, set off by a separator, needs a BExApplication for the active workbook
    ''' name with server state and an active data provider.
    ''' </summary>
    Private Shared Sub BuildSaveSubMenu(ByVal iControl As Office.CommandBarControl)
        Dim mapp As BExExcelApplication
        Dim mdp As BExDataProvider

        Dim lRes As Boolean

        If BExThreads.IsBusy(True) Then Exit Sub
        psSave = BExConnect.ExcelApplication.CommandBars.Add(Position:=BarPosition.Popup, Temporary:=True)

        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then
            lRes = False
        Else
            lRes = True
        End If
        SetSubMenu(psSave, cSaveNewWorkbook, BExAddInTexts.SaveWorkbookAs, ButtonState.Up, False, lRes)
        ' Evaluated only when a workbook is active, so the lookup by name has a workbook to use.
        If lRes Then lRes = BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).LoadedFromServer

        SetSubMenu(psSave, cSaveExistingWorkbook, BExAddInTexts.SaveWorkbook, ButtonState.Up, False, lRes)
        mapp = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        If mapp Is Nothing Then
            lRes = False
        ElseIf Not mapp.ServerStateExists Then
            lRes = False
        Else
            mdp = mapp.ActiveDataProvider
            If mdp Is Nothing Then
                lRes = False
            Else
                lRes = True
            End If
        End If
        SetSubMenu(psSave, cSaveView, BExAddInTexts.SaveView, ButtonState.Up, True, lRes)
        psSave.ShowPopup(iControl.Left, iControl.Top + iControl.Height)
    End Sub

    ''' <summary>
    ''' Shows the global settings dialog modally instead of a popup; the clicked control is not
    ''' used.
    ''' </summary>
    Private Shared Sub BuildStatusSubMenu(ByVal iControl As Office.CommandBarControl)
        Dim d As New BEXHWindGlobalSettings
        d.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the tools popup: the query designer entries from AddQueryDesignerMenu, then
    ''' broadcaster, planning workbench, report designer and web analyzer. The broadcaster is
    ''' disabled when no workbook is active or the connection is down and otherwise follows
    ''' LoadedFromServer of the active workbook; the other three are created enabled.
    ''' </summary>
    Private Shared Sub BuildToolsMenu(ByVal iControl As Office.CommandBarControl)
        Dim ma As BExExcelApplication
        Dim ms As BExExcelItem

        If BExThreads.IsBusy(True) Then Exit Sub
        Dim lEnable As Boolean

        psTools = BExConnect.ExcelApplication.CommandBars.Add(Position:=BarPosition.Popup, Temporary:=True)
        AddQueryDesignerMenu()

        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing OrElse Not BExCommunication.CommunicationFactory.Connected Then
            SetSubMenu(psTools, cToolsBroadcaster, BExAddInTexts.Broadcaster, ButtonState.Up, False, False)
        Else
            ma = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
            SetSubMenu(psTools, cToolsBroadcaster, BExAddInTexts.Broadcaster, ButtonState.Up, False, ma.LoadedFromServer)
        End If
        SetSubMenu(psTools, cToolsPlanningWorkbench, BExAddInTexts.PlanningWorkbench, ButtonState.Up, False, True)
        SetSubMenu(psTools, cToolsReportDesigner, BExAddInTexts.ReportDesigner, ButtonState.Up, False, True)
        If BExConnect.ActiveWorkbookName <> "" Then
            ma = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        End If
        If ma Is Nothing Then
            lEnable = False
        ElseIf Not ma.ServerStateExists Then
            lEnable = False
        Else
            ms = ma.ActiveItem
            If ms Is Nothing Then
                lEnable = False
            Else
                lEnable = True
            End If
        End If

        SetSubMenu(psTools, cToolsWebAnalyzer, BExAddInTexts.WebAnalyzer, ButtonState.Up, False, True)
        psTools.ShowPopup(iControl.Left, iControl.Top + iControl.Height)
    End Sub

    ''' <summary>
    ''' Toggles tracing. Turning it on also calls AddListener, while turning it off only clears the
    ''' flag and removes no listener here.
    ''' </summary>
    Friend Shared Sub EnableTrace()
        If BExExcelTraceListener.TraceActive Then
            BExExcelTraceListener.TraceActive = False
            Exit Sub
        Else
            BExExcelTraceListener.TraceActive = True
            BExExcelTraceListener.AddListener()
        End If
    End Sub

    ''' <summary>
    ''' Inserts a button item at the selection. All insert methods share this sequence: refuse while
    ''' busy or without a workbook, refuse an occupied active cell, read the selection address,
    ''' switch to design mode, log on, derive a name, unprotect the sheet, and send a SET_ITEM
    ''' request naming the renderer assembly and class with workbook, sheet, range and item name to
    ''' BExThreads.Process.
    ''' </summary>
    Private Shared Sub InsertItemButton()
        Dim lName As String, lPara As api.BExParameter
        Dim lRange As String
        If BExThreads.IsBusy(False) Then Exit Sub
        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
        If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
            MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End If
        ' Selection is late bound; when it has no usable Address, reading it fails with
        ' COMException or MissingMemberException and the user gets the occupied-cell message.
        Try
            lRange = BExConnect.ExcelApplication.Selection.address
        Catch comExc As COMException
            MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        Catch mExc As MissingMemberException
            MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End Try
        Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            ' Names are the item count plus one, so with three items the new one is BUTTON_4.
            ' Logon runs again right before sending, and the request goes out only while the
            ' connection is still up.
            lName = "BUTTON_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter
                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemButton")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Checkbox group variant: it differs from the button insert by the renderer class, the
    ''' CHECKBOX_ prefix and the extra NAVIGATION flag, and its whole body sits in one Try so any
    ''' failure goes to RaiseXMessage.
    ''' </summary>
    Private Shared Sub InsertItemCheckBox()
        Try
            Dim lName As String, lPara As api.BExParameter
            Dim lRange As String
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "CHECKBOX_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter
                Trace.WriteLine("Inserting itemCheckbox :" & lName)
                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemCheckbox")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("NAVIGATION", "X")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub
#Region "Insert Item Elements"

    ''' <summary>
    ''' Condition list variant with the CONDLIST_ prefix. A workbook with five items gets
    ''' CONDLIST_6; the count covers items of every type, so prefixes do not have their own
    ''' sequences.
    ''' </summary>
    Private Shared Sub InsertItemConditionList()
        Dim lRangeString As String, lName As String, lPara As api.BExParameter
        Dim lRange As String
        Try
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "CONDLIST_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemConditionList")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Drop-down box variant with the DROPDOWN_ prefix; the busy and workbook checks sit outside
    ''' the Try, so exceptions there reach the handler in ClickHandler instead.
    ''' </summary>
    Private Shared Sub InsertItemDropDownBox()
        If BExThreads.IsBusy(False) Then Exit Sub
        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
        Try
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Dim lRange As String
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            Dim lName As String = "DROPDOWN_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                Dim lPara As New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemDropDownBox")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Exception list variant with the EXCPLIST_ prefix; it follows the shared insert sequence
    ''' without extra flags.
    ''' </summary>
    Private Shared Sub InsertItemExceptionList()
        Dim lRangeString As String, lName As String, lPara As api.BExParameter
        Dim lRange As String
        Try
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Default
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "EXCPLIST_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemExceptionList")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Analysis grid variant. It switches to design mode before the occupied-cell check, sends the
    ''' address read earlier instead of reading Selection again, and asks for navigation, hierarchy
    ''' icons and sort icons. Names come from psCounter rather than the item count, probing until a
    ''' free one is found.
    ''' </summary>
    Private Shared Sub InsertItemGrid()
        Dim lRangeString As Object, lName As String, lPara As api.BExParameter

        Try
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            ToggleDesignMode()
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRangeString = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            Try
                lRangeString = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            ' With psCounter at 0 and GRID_1 already present, the loop tries GRID_1, then GRID_2,
            ' which is free, leaving psCounter at 2 so the next grid starts probing at GRID_3.
            Do
                psCounter += 1
                lName = "GRID_" & CType(psCounter, String)
                If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Item(lName) Is Nothing Then Exit Do
            Loop
            lPara = New api.BExParameter
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemGrid")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("NAVIGATION", "X")
                lPara.Add("HIERARCHY_ICONS", "X")
                lPara.Add("SORT_ICONS", "X")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, CStr(lRangeString))
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' List-of-filters variant with the FILTER_ prefix; it follows the shared insert sequence
    ''' without extra flags.
    ''' </summary>
    Private Shared Sub InsertItemFilter()
        Try
            Dim lRangeString As String, lName As String, lPara As api.BExParameter
            Dim lRange As String
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "FILTER_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemFilter")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Message list variant with the MESSAGELIST_ prefix; as in the button insert, the early checks
    ''' run outside the Try.
    ''' </summary>
    Private Shared Sub InsertItemMessageList()
        Dim lRangeString As String, lName As String, lPara As api.BExParameter
        Dim lRange As String
        If BExThreads.IsBusy(False) Then Exit Sub
        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
        If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
            MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End If
        Try
            lRange = BExConnect.ExcelApplication.Selection.address
        Catch comExc As COMException
            MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        Catch mExc As MissingMemberException
            MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End Try
        Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "MESSAGELIST_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemMessageList")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Navigation pane variant with the NAVPANEL_ prefix; it logs on once, so its second connection
    ''' test repeats the first.
    ''' </summary>
    Private Shared Sub InsertItemNavBlock()
        Dim lRangeString As String, lName As String, lPara As api.BExParameter
        Dim lRange As String
        Try
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "NAVPANEL_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemNavBlock")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Radio button group variant with the RADIO_ prefix and the NAVIGATION flag. The name is
    ''' derived before logon, no wait cursor is set, and the request is sent as soon as the
    ''' connection is up.
    ''' </summary>
    Private Shared Sub InsertItemRadio()
        Try
            Dim lName As String, lPara As api.BExParameter
            Dim lRange As String
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRange = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            ToggleDesignMode()
            lName = "RADIO_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            BExConnect.ExcelApplication.ActiveSheet.Unprotect()
            lPara = New api.BExParameter

            lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
            lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemRadio")
            lPara.Add("CMD", 0, "SET_ITEM")
            lPara.Add("NAVIGATION", "X")
            lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
            lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
            lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
            lPara.Add("ITEM_NAME", 0, lName)
            lPara.Add("FORMAT", 0, "X")
            BExThreads.Process(lPara, True, "", True)
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Text element variant with the TEXTELEMENT_ prefix; the address read into lRangeString only
    ''' serves as a check, and the request reads Selection.Address again.
    ''' </summary>
    Private Shared Sub InsertTextElement()
        Try
            Dim lRangeString As String, lName As String, lPara As api.BExParameter
            If BExThreads.IsBusy(False) Then Exit Sub
            If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
            If BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).IsOccupied(BExConnect.ExcelApplication.ActiveCell) Then
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End If
            Try
                lRangeString = BExConnect.ExcelApplication.Selection.address
            Catch comExc As COMException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            Catch mExc As MissingMemberException
                MsgBox(BExAddInTexts.TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try
            BExConnect.Cursor = BExConnect.MousePointer.Wait
            ToggleDesignMode()
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            lName = "TEXTELEMENT_" & CType(BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name).Items.Count + 1, String)
            BExConnect.Logon()
            If BExCommunication.CommunicationFactory.Connected Then
                BExConnect.ExcelApplication.ActiveSheet.Unprotect()
                lPara = New api.BExParameter

                lPara.Add("RENDER_ASSEMBLY", 0, "BExAddin")
                lPara.Add("RENDER_CLASS", 0, "dramevel.bi.et.analyzer.addin.BExItemTextElement")
                lPara.Add("CMD", 0, "SET_ITEM")
                lPara.Add("WORKBOOK", 0, BExConnect.ExcelApplication.ActiveWorkbook.Name)
                lPara.Add("SHEET", 0, BExConnect.ExcelApplication.ActiveSheet.Name)
                lPara.Add("RANGE", 0, BExConnect.ExcelApplication.Selection.Address)
                lPara.Add("ITEM_NAME", 0, lName)
                lPara.Add("FORMAT", 0, "X")
                BExThreads.Process(lPara, True, "", True)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        BExConnect.Cursor = BExConnect.MousePointer.Default
    End Sub
#End Region

    ''' <summary>
    ''' Reopens a local history entry according to its type. For an InfoCube entry the query id is
    ''' the InfoCube name with "!" in front, so an entry for cube X opens query "!X"; any other type
    ''' raises an error message that shows the numeric type.
    ''' </summary>
    Friend Shared Sub OpenHistory(ByVal iQueryDescription As QueryDescription)
        Select Case iQueryDescription.QueryType
            Case QueryType.QueryView
                BExThreads.ProcessOpenQuery(iQueryDescription.CompId, iQueryDescription.InfoCube, "")
            Case QueryType.Workbook
                OpenWorkbook(iQueryDescription.WorkbookId)
            Case QueryType.InfoCube
                BExThreads.ProcessOpenQuery("!" & iQueryDescription.InfoCube, iQueryDescription.InfoCube, "")
            Case QueryType.ViewContainer
                BExThreads.ProcessOpenView(iQueryDescription.ViewName)
            Case Else
                BExXMessage.RaiseXMessage(New Exception("Invalid Object type: " & CInt(iQueryDescription.QueryType)))
        End Select
    End Sub

    ''' <summary>
    ''' Both arguments default to empty strings and go unchanged to ProcessOpenQuery together with
    ''' an empty third argument.
    ''' </summary>
    Friend Shared Sub OpenQuery(Optional ByVal iCompId As String = "", Optional ByVal iInfoCube As String = "")
        BExThreads.ProcessOpenQuery(iCompId, iInfoCube, "")
    End Sub

    ''' <summary>
    ''' Does nothing while background work runs; an empty id is handed on as it is.
    ''' </summary>
    Friend Shared Sub OpenWorkbook(Optional ByVal iWorkbookId As String = "")
        If BExThreads.IsBusy(False) Then Exit Sub
        BExThreads.ProcessOpenWorkbook(iWorkbookId)
    End Sub

    ''' <summary>
    ''' Toggles automatic refresh for the named workbook: Synchronize is inverted, the workbook
    ''' renders again when Precalculation is set, and AdjustToolbars then presses or releases the
    ''' refresh controls. Synchronize False becomes True, so the toolbar button shows pressed with
    ''' the pause tooltip. An unknown name raises an error message first.
    ''' </summary>
    Friend Shared Sub Refresh(ByVal iName As String)
        If BExThreads.IsBusy(True) Then Exit Sub
        BExConnect.Logon()
        If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
        Dim ba As BExApplication = BExExcelApplication.BExApplication(iName)
        If ba Is Nothing Then BExXMessage.RaiseXMessage(New Exception("BExMenu.Refresh(iName): Application " & iName & " is not supposed to be nothing"))
        ba.Synchronize = Not ba.Synchronize
        If ba.Precalculation Then
            ba.Render()
        End If
        AdjustToolbars(False)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Parameterless form that ClickHandler hands to BExThreads.Process as a delegate; it takes the
    ''' active workbook name and exits quietly when there is none.
    ''' </summary>
    Friend Shared Sub Refresh()
        Dim lName As String
        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
        If BExConnect.ActiveWorkbookName = "" Then Exit Sub
        lName = BExConnect.ActiveWorkbookName
        If lName <> "" Then
            Refresh(lName)
        End If
    End Sub

    ''' <summary>
    ''' Logs on without a parent form when needed, then asks BExThreads to refresh the variables of
    ''' the active workbook; it stops when still disconnected, when no workbook name is set or while
    ''' other work runs.
    ''' </summary>
    Private Shared Sub RefreshVariables_Click()
        If Not BExCommunication.CommunicationFactory.Connected Then BExCommunication.CommunicationFactory.LogOn(CType(Nothing, Form), False)
        If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
        If BExConnect.ActiveWorkbookName Is Nothing Then Exit Sub
        If BExConnect.ActiveWorkbookName = "" Then Exit Sub
        If BExThreads.IsBusy(False) Then Exit Sub
        BExThreads.ProcessRefreshVariables(BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
    End Sub

    ''' <summary>
    ''' Serves both connection buttons: when disconnected it logs on, otherwise it shows the system
    ''' information.
    ''' </summary>
    Friend Shared Sub ServerConnection()
        Try
            If Not BExCommunication.CommunicationFactory.Connected Then
                'establish the connection
                BExConnect.Logon()
            Else
                'Show the Information
                BExControls.BExSystemProperties.ShowSystemInformation(True, BExUserSettings.LogOnWithGUIAttached)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the active workbook unless background work runs or the add-in workbook itself is
    ''' active.
    ''' </summary>
    Friend Shared Sub SaveExistingWorkbook()

        If BExThreads.IsBusy(False) Then Exit Sub
        If BExConnect.ActiveWorkbookName = "BExAnalyzer.xla" Then Exit Sub
        BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName).SaveWorkbook()

    End Sub

    Friend Shared Sub SaveNewWorkbook()
        If BExThreads.IsBusy(False) Then Exit Sub
        SaveNewWorkbookInternal()
    End Sub

    ''' <summary>
    ''' A lost connection while saving gets the server error box; any other failure goes through
    ''' RaiseXMessage.
    ''' </summary>
    Private Shared Sub SaveNewWorkbookInternal()
        Try
            'establish the connection
            BExConnect.Logon()
            If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
            BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName).SaveNewWorkbook()
        Catch e As BExApplication.BExConnectionLostException
            BExTools.ShowServerErrorBox(e)
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub

    ''' <summary>
    ''' While CTODlgActive is set and no GUI is attached, saving is refused; if the user agrees, the
    ''' method logs off, turns on logon with the GUI attached, logs on again and calls itself. That
    ''' call saves only when the new connection has the GUI attached; otherwise the question is
    ''' asked again.
    ''' </summary>
    Friend Shared Sub SaveView()
        If BExCommunication.CommunicationFactory.SAPConnection.CTODlgActive And Not BExCommunication.CommunicationFactory.SAPConnection.IsGUIAttached Then
            If (MsgBox(BExAddInTexts.TheStandardTransportSystemIsActive + vbCr + _
                BExAddInTexts.AndYouAreNotConnectedWithAttachedSapgui + vbCr + _
                BExAddInTexts.DoYouWantToReconnectWithSapGuiAttached, MsgBoxStyle.YesNo, BExAddInTexts.BusinessExplorer) = MsgBoxResult.Yes) Then
                BExCommunication.CommunicationFactory.LogOff()
                BExUserSettings.LogOnWithGUIAttached() = True
                BExConnect.Logon()
                If BExCommunication.CommunicationFactory.Connected() Then
                    SaveView()
                End If
            End If
            Exit Sub
        End If
        ' Saving runs through the view dialog, which calls DoSaving of a BEXSaveView made for the
        ' active data provider; the Excel cursor is changed for the dialog and set back after it.
        Dim lApp As BExExcelApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        Dim lSaveView As New BEXSaveView(lApp.ActiveDataProvider)
        BExConnect.ExcelApplication.Cursor = 2
        BExHelpWindows.SaveView("", AddressOf lSaveView.DoSaving)
        BExConnect.ExcelApplication.Cursor = -4143
    End Sub

    Friend Shared Sub ServerInformation()
        BExControls.BExSystemProperties.ShowSystemInformation(True, False)
    End Sub

    ''' <summary>
    ''' Saves the active data provider's state as a view with a unique PDF_ name and opens that view
    ''' in the browser with export commands requesting PDF output; an active workbook with an active
    ''' data provider is needed.
    ''' </summary>
    Friend Shared Sub ViewToPDF()
        Dim lViewName As String
        Dim lResult As String
        lViewName = "PDF_" & dramevel.bi.et.common.BExGUID.GetGuid25()
        BExConnect.ExcelApplication.Cursor = 2
        Dim lApp As BExExcelApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        lApp.ActiveDataProvider.SaveView(lViewName, lApp.ActiveDataProvider.Request.Properties.QueryDescription, False)
        lResult = CStr(BExCommunication.BExURLServices.LaunchObjectInBrowser(BExObjects.BExObjectType.Bookmark, lViewName, "BI_COMMAND_1-BI_COMMAND_TYPE=EXPORT&BI_COMMAND_1-SHOW_EXPORT_DIALOG=&BI_COMMAND_1-EXPORT_FORMAT=PDF", 0, "", Nothing))
        BExConnect.ExcelApplication.Cursor = -4143
    End Sub

    ''' <summary>
    ''' A Shared constructor runs once before the class is first used, so ConnectionChanged is
    ''' subscribed once for the process.
    ''' </summary>
    Shared Sub New()
        AddHandler BExCommunication.CommunicationFactory.MainConnectionChanged, AddressOf ConnectionChanged
    End Sub

    ''' <summary>
    ''' Private, so instances can only be made inside this class; a failure to create the host is
    ''' traced and leaves psax unset.
    ''' </summary>
    Private Sub New()
        Try
            psax = New BExAxHost()
        Catch e As Exception
            Trace.WriteLine("BExAxHost.New: " & e.Message)
            Trace.Flush()
        End Try
    End Sub
#End Region

#Region "Eventhandler"
    ''' <summary>
    ''' Single Click handler for all wired toolbar buttons; the first part of the slash-split tag
    ''' selects the action. Setting cCancelDefault True marks the click as handled, and only an
    ''' unknown tag sets it back to False so that Office runs the control's default action. Item
    ''' inserts run only after PassWordCheck succeeds and are followed by AdjustToolbars so mode and
    ''' item entries are current.
    ''' </summary>
    Private Shared Sub ClickHandler(ByVal iCtrl As Office.CommandBarButton, ByRef cCancelDefault As Boolean)
        Dim lCommand() As String

        Try
            lCommand = iCtrl.Tag.Split("/"c)
            cCancelDefault = True
            Select Case lCommand(0)
                Case cButtonChart
                    MsgBox(BExAddInTexts.NotImplemented)
                Case cButtonCheckBox
                    If PassWordCheck() Then
                        InsertItemCheckBox()
                        AdjustToolbars(False)
                    End If
                Case cButtonCondition
                    If PassWordCheck() Then
                        InsertItemConditionList()
                        AdjustToolbars(False)
                    End If
                Case cButtonConnectionConnected, cButtonConnectionDisconnected
                    ServerConnection()
                Case cButtonDropDown
                    If PassWordCheck() Then
                        InsertItemDropDownBox()
                        AdjustToolbars(False)
                    End If
                Case cButtonException
                    If PassWordCheck() Then
                        InsertItemExceptionList()
                        AdjustToolbars(False)
                    End If
                Case cButtonFilter
                    If PassWordCheck() Then
                        InsertItemFilter()
                        AdjustToolbars(False)
                    End If
                Case cButtonGrid
                    If PassWordCheck() Then
                        InsertItemGrid()
                        AdjustToolbars(False)
                    End If
                Case cButtonButton
                    If PassWordCheck() Then
                        InsertItemButton()
                        AdjustToolbars(False)
                    End If
                Case cButtonMessage
                    If PassWordCheck() Then
                        InsertItemMessageList()
                        AdjustToolbars(False)
                    End If
                Case cButtonNavBlock
                    If PassWordCheck() Then
                        InsertItemNavBlock()
                        AdjustToolbars(False)
                    End If
                Case cButtonRadio
                    If PassWordCheck() Then
                        InsertItemRadio()
                        AdjustToolbars(False)
                    End If
                ' Refresh and variable refresh log on here and then hand the actual work to
                ' BExThreads.Process as a delegate.
                Case cButtonRefreshQuery
                    BExConnect.Logon()
                    If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
                    BExThreads.Process(New BExThreads.Sub(AddressOf Refresh))
                Case cButtonRefreshVariables
                    BExConnect.Logon()
                    If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
                    BExThreads.Process(New BExThreads.Sub(AddressOf RefreshVariables_Click))
                Case cButtonText
                    If PassWordCheck() Then
                        InsertTextElement()
                        AdjustToolbars(False)
                    End If
                Case cButtonOpen
                    BuildOpenSubMenu(iCtrl, lCommand)
                Case cButtonStatus
                    BuildStatusSubMenu(iCtrl)
                Case cButtonSave
                    BuildSaveSubMenu(iCtrl)
                Case cButtonAbout
                    BuildAboutSubMenu(iCtrl)
                Case cButtonTools
                    BuildToolsMenu(iCtrl)
                Case cButtonSplash
                    BExTools.ShowAboutBox()
                Case cButtonWorkbookProperties
                    DisplayWorkbookProperties()
                ' While busy the click is swallowed; otherwise the button switches to whichever
                ' mode DesignMode says the workbook is not in.
                Case cButtonDesignMode
                    If BExThreads.IsBusy(True) Then
                        cCancelDefault = True
                        Exit Sub
                    End If
                    If DesignMode Then
                        ToggleRuntimeMode()
                    Else
                        ToggleDesignMode()
                    End If
                Case Else
                    Trace.WriteLine("No Button Handler found for:" & iCtrl.Caption)
                    cCancelDefault = False
            End Select
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the communication layer when the main connection changes; SetConnectionButton
    ''' already ends in AdjustToolbars, so the surfaces are adjusted twice.
    ''' </summary>
    Private Shared Sub ConnectionChanged(ByVal iArguments As BExCommunication.BExCommunicationEventArgs)
        SetConnectionButton()
        If DesignMode AndAlso BExCommunication.CommunicationFactory.Connected Then
        End If
        AdjustToolbars(False)
    End Sub
#End Region

#Region "Control- Handling"
    ''' <summary>
    ''' For each toolbar, any bar already carrying the live name is deleted, with the
    ''' ArgumentException for a missing bar ignored, then the template is renamed to the live name
    ''' and the saved layout applied. The two toolbars sit in separate Try blocks, so a failure on
    ''' one is reported and the other is still processed.
    ''' </summary>
    Private Shared Sub CopyTemplateToolbars()
        ' The primary terms are copied in order to avoid that the objects in the BEx Design Toolbox are turned English by Excel
        Try
            Try
                BExConnect.ExcelApplication.CommandBars(cCommandBarNameControls).Delete()
            Catch e As ArgumentException
            End Try
            BExConnect.ExcelApplication.CommandBars(cCommandBarTemplateNameControls).Name = cCommandBarNameControls
            If ControlToolbar IsNot Nothing Then
                ApplyRegistrySettingsToToolbar(ControlToolbar, cCommandBarNameControls)
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        Try
            Try
                BExConnect.ExcelApplication.CommandBars(cCommandBarNameNavigation).Delete()
            Catch e As ArgumentException
            End Try
            BExConnect.ExcelApplication.CommandBars(cCommandBarTemplateNameNavigation).Name = cCommandBarNameNavigation
            ApplyRegistrySettingsToToolbar(NavigationToolbar, cCommandBarNameNavigation)
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the main-menu popup on the first command bar, before its last control. Entries carry
    ''' tags that AdjustToolbarsSubMenu reads, and those with an empty macro share their tag with a
    ''' toolbar button from AttachButtons. Both connection entries are added, and
    ''' AdjustToolbarsSubMenu keeps only one visible.
    ''' </summary>
    Private Shared Sub CreateSubMenu()

        Dim lText As String
        ' Before is the control count, so with 10 controls the popup is inserted at position 10,
        ' ahead of the control that was last.
        psSubMenu = CType(BExConnect.ExcelApplication.CommandBars(1).Controls.Add(Type:=10, Before:=BExConnect.ExcelApplication.CommandBars(1).Controls.count, temporary:=True), Office.CommandBarPopup)
        Dim lMilliSeconds As Object = DateTime.Now.Ticks
        lText = BExAddInTexts.BExAnalyzer
        ' Ticks are 100-nanosecond units, so dividing the difference by 1,000,000 logs tenths of a
        ' second: 2,500,000 ticks is logged as 2.5, which is 250 ms.
        System.Diagnostics.Trace.WriteLine("BExMenu.CreateSubMenu1: " & ((DateTime.Now.Ticks - lMilliSeconds) / 1000000).ToString)
        ' A leading & makes the first letter of the caption its keyboard accelerator.
        psSubMenu.Caption = lText.Insert(0, "&")
        SetSubMenuEntry(psSubMenu, BExAddInTexts.OpenQuery, BExImage.OpenQuery, cOpenQueryHandler, cOpenQueryHandler, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.OpenWorkbook, BExImage.FileOpen, cOpenWorkbookHandler, cOpenWorkbookHandler, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.SaveWorkbook, BExImage.FileSave, cSaveExistingWorkbook, cSaveExistingWorkbook, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.SaveWorkbookAs, BExImage.FileSaveAs, cSaveNewWorkbook, cSaveNewWorkbook, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.Refresh, BExImage.ImportRefresh, "", cButtonRefreshQuery, True)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.ChangeVariableValues, BExImage.AddEstimatedPlaning, "", cButtonRefreshVariables, False)
        ' Type 10 adds a popup control, hence the cast; Temporary means Office does not keep the
        ' control once Excel closes.
        psSubMenuTools = CType(psSubMenu.Controls.Add(Type:=10, Temporary:=True), Office.CommandBarPopup)
        psSubMenuTools.Caption = BExAddInTexts.Tools.Insert(0, "&")
        System.Diagnostics.Trace.WriteLine("BExMenu.CreateSubMenu2: " & ((DateTime.Now.Ticks - lMilliSeconds) / 1000000).ToString)
        AddQueryDesignerMenuBar()
        ' When no workbook is active or the connection is down, the broadcaster entry is created
        ' disabled; AdjustToolbarsSubMenu only walks the top popup, so this entry keeps that
        ' state.
        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing OrElse Not BExCommunication.CommunicationFactory.Connected Then
            SetSubMenuEntry(psSubMenuTools, BExAddInTexts.Broadcaster, cToolsBroadcaster, cToolsBroadcaster, False, , False)
        Else
            Dim ma As BExExcelApplication
            ma = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
            SetSubMenuEntry(psSubMenuTools, BExAddInTexts.Broadcaster, cToolsBroadcaster, cToolsBroadcaster, False)
        End If

        SetSubMenuEntry(psSubMenuTools, BExAddInTexts.PlanningWorkbench, cToolsPlanningWorkbench, cToolsPlanningWorkbench, False)
        SetSubMenuEntry(psSubMenuTools, BExAddInTexts.ReportDesigner, cToolsReportDesigner, cToolsReportDesigner, False)
        SetSubMenuEntry(psSubMenuTools, BExAddInTexts.WebAnalyzer, cToolsWebAnalyzer, cToolsWebAnalyzer, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.GlobalSettings, BExImage.ConfigurationWindow, "", cButtonStatus, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.ContextMenuforSelectedCell, "RightClickSimulate", "RightClickSimulate", False, , True)
        psSubMenuControls = CType(psSubMenu.Controls.Add(Type:=10, Temporary:=True), Office.CommandBarPopup)
        psSubMenuControls.Caption = BExAddInTexts.DesignToolbox.Insert(0, "&")
        SetSubMenuEntry(psSubMenu, BExAddInTexts.SystemInformation, BExImage.Communication, "", cButtonConnectionConnected, True)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.Connect, BExImage.WWWRemote, "", cButtonConnectionDisconnected, True)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.Help, BExImage.Docu, cHelp, cHelp, False)
        SetSubMenuEntry(psSubMenu, BExAddInTexts.About, cAbout, cAbout, True)

        ' The design-mode entry is created pressed or raised for the current mode, and
        ' AdjustToolbarSubMenuControls updates it later; in the raised case the zero image value
        ' means no picture is set.
        If DesignMode Then
            CType(SetSubMenuEntry(psSubMenuControls, BExAddInTexts.ExitDesignMode, BExImage.SelectionMode, "", cButtonDesignMode, False), Office.CommandBarButton).State = ButtonState.Down
        Else
            CType(SetSubMenuEntry(psSubMenuControls, BExAddInTexts.DesignMode, CType(0, BExImage), "", cButtonDesignMode, False), Office.CommandBarButton).State = ButtonState.Up
        End If

        System.Diagnostics.Trace.WriteLine("BExMenu.CreateSubMenu3: " & ((DateTime.Now.Ticks - lMilliSeconds) / 1000000).ToString)
        'the design modes
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertAnAnalysisGrid, BExImage.AnalysisItemGrid, "", cButtonGrid, True)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertNavigationPane, BExImage.AnalysisItemNavigationPane, "", cButtonNavBlock, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertListOfFilters, BExImage.AnalysisItemFilter, "", cButtonFilter, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertButton, BExImage.AnalysisItemButton, "", cButtonButton, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertDropDownBox, BExImage.AnalysisItemDropdowbox, "", cButtonDropDown, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertCheckboxGroup, BExImage.AnalysisItemCheckboxGroup, "", cButtonCheckBox, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertRadioButtonGroup, BExImage.AnalysisItemRadioButtonGroup, "", cButtonRadio, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertListOfConditions, BExImage.AnalysisItemListofConditions, "", cButtonCondition, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertListofExceptions, BExImage.AnalysisItemListofExceptions, "", cButtonException, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertText, BExImage.AnalysisItemTextElement, "", cButtonText, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.InsertMessages, BExImage.MessageBar, "", cButtonMessage, False)
        SetSubMenuEntry(psSubMenuControls, BExAddInTexts.WorkbookSettings, BExImage.ConfigurationWindow, "", cButtonWorkbookProperties, False)
    End Sub

    ''' <summary>
    ''' Opens the workbook settings dialog: logs on if needed, asks for the password when the
    ''' workbook is protected and not yet validated, and stops if the dialog did not validate it;
    ''' the workbook is switched to design mode before the settings dialog opens.
    ''' </summary>
    Private Shared Sub DisplayWorkbookProperties()
        Dim wb As BExExcelApplication
        If BExConnect.ActiveWorkbookName = "" Then Exit Sub
        If BExConnect.ActiveWorkbookName Is Nothing Then Exit Sub
        Try
            If Not BExCommunication.CommunicationFactory.Connected Then BExCommunication.CommunicationFactory.LogOn(CType(Nothing, Form), False)
            If BExCommunication.CommunicationFactory.Connected Then
                wb = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
                If wb.Properties.ProtectWB AndAlso Not wb.PasswordValidated Then
                    Dim d As New BExPassword(wb)
                    d.ShowDialog()
                    If Not wb.PasswordValidated Then Exit Sub
                End If
                ToggleDesignMode()
                Dim l As New BExWBProperties(wb)
                l.ShowDialog()
            End If
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Enabled on every control of both toolbars. On the design toolbox a COMException is
    ''' traced per control and the loop goes on; on the navigation toolbar the Try wraps the loop,
    ''' so the first COMException ends it and later controls keep their state.
    ''' </summary>
    Friend Shared Sub EnableDisableCommandBarButtons(ByVal iEnable As Boolean)
        Dim lCtrl As Office.CommandBar = ControlToolbar
        If lCtrl IsNot Nothing Then
            For lCount As Integer = 1 To lCtrl.Controls.Count
                Try
                    lCtrl.Controls.Item(lCount).Enabled = iEnable
                Catch e As COMException
                    Trace.WriteLine("BExMenu.EnableDisableCommandBarButtons: " + e.Message)
                End Try
            Next
        End If
        lCtrl = NavigationToolbar
        If lCtrl IsNot Nothing Then
            Try
                For lCount As Integer = 1 To lCtrl.Controls.Count
                    lCtrl.Controls.Item(lCount).Enabled = iEnable
                Next
            Catch e As COMException
                Trace.WriteLine("BExMenu.EnableDisableCommandBarButtons: " + e.Message)
                Trace.Flush()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Logs on, then asks the server for the documentation URL. Messages returned in lMsg are shown
    ''' in a popup and nothing is opened; otherwise a non-empty URL is opened through the shell. A
    ''' communication error shows that the documentation is not available.
    ''' </summary>
    Friend Shared Sub Help()
        Dim lMsg As BExCommunication.RSR_XLS_RFC.BICS_PROV_T_MESSAGE = New BExCommunication.RSR_XLS_RFC.BICS_PROV_T_MESSAGE
        BExConnect.Logon()
        If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
        Try
            Dim lTopic As String = BExCommunication.BExURLServices.GetDocuUrl(BExCommunication.BExURLServices.BExTopic.BExA, "", lMsg)
            If lMsg.Count > 0 Then
                Dim lForm As Form = New BExMessagePopup(New BExMessages(lMsg))
                lForm.ShowDialog()
                Exit Sub
            End If
            If lTopic <> "" Then System.Diagnostics.Process.Start(lTopic)
        Catch e As BExCommunication.BExURLServices.CommunicationError
            Trace.WriteLine("BExMenu.Help: " & e.Message)
            Trace.Flush()
            MsgBox(BExAddInTexts.DocumentationNotAvailablePleaseContactYourAdmin, MsgBoxStyle.Critical, BExAddInTexts.BusinessExplorer)
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Target of the per-item entries in the design toolbox. iIndex is one-based while psItemList
    ''' is keyed from zero, hence iIndex - 1; the item's worksheet is activated before its
    ''' properties dialog opens.
    ''' </summary>
    Friend Shared Sub MenuItem(ByVal iIndex As Integer)
        Dim mApp As BExApplication


        mApp = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
        If mApp IsNot Nothing Then
            CType(mApp.Items.Item(CStr(psItemList(iIndex - 1))), BExExcelItem).Worksheet.activate()
            mApp.Items.Item(CStr(psItemList(iIndex - 1))).PropertiesDialog()
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Needs a connection; adds a workbook, switches it to design mode and shows the design
    ''' toolbox.
    ''' </summary>
    Friend Shared Sub NewBlankWorkbook()
        BExConnect.Logon()
        If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
        BExConnect.ExcelApplication.Workbooks.Add()
        ToggleDesignMode()
        ControlToolbar.Visible = True
    End Sub

    ''' <summary>
    ''' Returns True when no workbook is active, or when the workbook is unprotected or already
    ''' validated. Otherwise the password dialog is shown once and the result is the validation
    ''' state it leaves behind.
    ''' </summary>
    Private Shared Function PassWordCheck() As Boolean
        Dim ma As BExExcelApplication
        Dim md As BExPassword

        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Return True
        ma = BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name)
        If ma.Properties.ProtectWB AndAlso Not ma.PasswordValidated Then
            md = New BExPassword(ma)
            md.ShowDialog()
        End If
        If ma.Properties.ProtectWB AndAlso Not ma.PasswordValidated Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens the planning workbench URL through the shell after logging on.
    ''' </summary>
    Friend Shared Sub OpenPlanningWorkbench()
        BExConnect.Logon()
        If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
        System.Diagnostics.Process.Start(BExCommunication.BExURLServices.PlanningWorkbenchUrl)
    End Sub

    ''' <summary>
    ''' Counterpart of the restore in CopyTemplateToolbars: stores the current layout of both
    ''' toolbars under their live names.
    ''' </summary>
    Friend Shared Sub SaveToolbarSettings()
        SetRegistrySettingsOfToolbar(NavigationToolbar, cCommandBarNameNavigation)
        SetRegistrySettingsOfToolbar(ControlToolbar, cCommandBarNameControls)
    End Sub

    ''' <summary>
    ''' Shows exactly one of the two connection buttons according to the connection state, then
    ''' refreshes all surfaces.
    ''' </summary>
    Private Shared Sub SetConnectionButton()
        Dim ctrl As Office.CommandBarButton
        ctrl = CType(NavigationToolbar.Controls.Item(cButtonConnectionConnected), Office.CommandBarButton)
        ctrl.Visible = BExCommunication.CommunicationFactory.Connected
        ctrl = CType(NavigationToolbar.Controls.Item(cButtonConnectionDisconnected), Office.CommandBarButton)
        ctrl.Visible = Not BExCommunication.CommunicationFactory.Connected
        AdjustToolbars(False)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Pressed state and tooltip of the toolbar's design-mode button follow DesignMode.
    ''' </summary>
    Private Shared Sub SetDesignModeButton()
        Dim lCtrl As Office.CommandBarButton
        lCtrl = CType(ControlToolbar.Controls.Item(cButtonDesignMode), Office.CommandBarButton)
        If DesignMode Then
            lCtrl.State = ButtonState.Down
            lCtrl.TooltipText = BExAddInTexts.ExitDesignMode
        Else
            lCtrl.State = ButtonState.Up
            lCtrl.TooltipText = BExAddInTexts.DesignMode
        End If
    End Sub

    ''' <summary>
    ''' Loads the image from the shared image list stream and converts it to an OLE picture; a
    ''' ThreadStateException is traced and the function returns Nothing.
    ''' </summary>
    Private Shared Function SetPicture(ByVal iImage As BExImage) As IPictureDisp
        Try
            Return BExAxHost.IPictureDisp(System.Drawing.Image.FromStream(ImageStream(iImage)))
        Catch e As Threading.ThreadStateException
            Trace.WriteLine("BExMenu.SetPicture1: " + e.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the Mask picture for a button, where Office treats white mask pixels as transparent
    ''' and black ones as visible. Pure white (255,255,255) and fuchsia (255,0,255) give white and
    ''' so disappear; black (0,0,0) or light grey (200,200,200) give black and show. Alpha is
    ''' ignored, and GetPixel and SetPixel run once per pixel.
    ''' </summary>
    Private Shared Function SetPictureMask(ByVal iImage As BExImage) As IPictureDisp
        ' Hier wird eine Maske gebildet. Die Maske soll schwarz sein, 
        ' der Hintergrund dagegen als weiß erscheinen. Dies wird mit Hilfe einer fuchsienfarbigen Bitmap erreicht.
        ' Standard sieht eine Bitmap so aus dass die Farbe FUCHSIA den transparenten Bereich markiert. 
        ' Anstelle einer Bitmap soll jedoch eine Maske entstehen die anstelle der fuchsienfarbigen Bereiche weiß zurückgibt.
        Dim lBitmap As System.Drawing.Bitmap
        Dim pictureDisp As IPictureDisp
        Dim fch As System.Drawing.Color = System.Drawing.Color.Fuchsia

        lBitmap = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(ImageStream(iImage)))
        Dim lMask As System.Drawing.Bitmap
        ' Muster für die Maske erzeugen!!! 

        ' Bitmap mit derselben Groesse wie die Bitmap erzeugen 
        lMask = New System.Drawing.Bitmap(lBitmap.Width, lBitmap.Height)


        For i As Integer = 0 To lBitmap.Width - 1
            For k As Integer = 0 To lBitmap.Height - 1
                ' Einmal die Bitmap zur Gänze durchmustern, für jeden Pixel
                Dim iPixel As System.Drawing.Color = lBitmap.GetPixel(i, k)
                ' Weiße Pixel werden in der Maske weiß, alle anderen schwarz.
                If Not ((iPixel.R = System.Drawing.Color.White.R) And (iPixel.G = System.Drawing.Color.White.G) And _
                   (iPixel.B = System.Drawing.Color.White.B)) Then
                    lMask.SetPixel(i, k, System.Drawing.Color.Black)
                Else
                    lMask.SetPixel(i, k, System.Drawing.Color.White)
                End If
                ' Alle fuchsienfarbigen (unsichtbaren) Pixel in der Maske weiß anzeigen. 
                If (iPixel.R = System.Drawing.Color.Fuchsia.R) And (iPixel.G = System.Drawing.Color.Fuchsia.G) And _
                   (iPixel.B = System.Drawing.Color.Fuchsia.B) Then
                    lMask.SetPixel(i, k, System.Drawing.Color.White)
                End If
            Next
        Next
        pictureDisp = BExAxHost.IPictureDisp(lMask)

        Return pictureDisp
    End Function

    ''' <summary>
    ''' Writes the five layout values under the toolbar name, storing Position as an Integer.
    ''' </summary>
    Private Shared Sub SetRegistrySettingsOfToolbar(ByVal iToolbar As Office.CommandBar, ByVal iName As String)
        BExUserSettings.Postion(iName) = CType(iToolbar.Position, Integer)
        BExUserSettings.Left(iName) = iToolbar.Left
        BExUserSettings.Top(iName) = iToolbar.Top
        BExUserSettings.Rows(iName) = iToolbar.RowIndex
        BExUserSettings.Visibility(iName) = iToolbar.Visible
    End Sub

    ''' <summary>
    ''' Adds a button to a click popup with caption, macro, pressed state, group separator and
    ''' enabled state, plus picture and mask from the shared image list.
    ''' </summary>
    Private Shared Sub SetSubMenu(ByVal iToolbar As Office.CommandBar, ByVal iOnAction As String, ByVal iCaption As String, _
    ByVal iIcon As BExImage, Optional ByVal iPressed As ButtonState = ButtonState.Up, _
    Optional ByVal iBeginGroup As Boolean = False, Optional ByVal iEnabled As Boolean = True)
        Dim lBarButton As Office.CommandBarButton
        lBarButton = CType(iToolbar.Controls.Add(Type:=ControlType.Button), Office.CommandBarButton)
        lBarButton.Enabled = iEnabled 'enabled
        lBarButton.BeginGroup = iBeginGroup
        lBarButton.Caption = iCaption
        lBarButton.OnAction = iOnAction
        lBarButton.State = iPressed
        lBarButton.OnAction = iOnAction
        lBarButton.Picture = SetPicture(iIcon)
        lBarButton.Mask = SetPictureMask(iIcon)
    End Sub

    ''' <summary>
    ''' Same as the image overload but sets no picture.
    ''' </summary>
    Private Shared Sub SetSubMenu(ByVal iToolbar As Office.CommandBar, ByVal iOnAction As String, ByVal iCaption As String, _
    Optional ByVal iPressed As ButtonState = ButtonState.Up, Optional ByVal iBeginGroup As Boolean = False, _
    Optional ByVal iEnabled As Boolean = True)
        Dim lBarButton As Office.CommandBarButton
        lBarButton = CType(iToolbar.Controls.Add(Type:=ControlType.Button), Office.CommandBarButton)

        lBarButton.Enabled = iEnabled
        lBarButton.BeginGroup = iBeginGroup
        lBarButton.Caption = iCaption
        lBarButton.OnAction = iOnAction
        lBarButton.State = iPressed
        lBarButton.OnAction = iOnAction
    End Sub

    ''' <summary>
    ''' Adds one history entry that runs the MenuOpenHistory macro. The caption appends the system
    ''' id in parentheses when the setting asks for it and an id exists. The Static pFirst is True
    ''' only on the first call in the process, so only that entry starts a group; since psOpen is
    ''' built once, this sets a separator before the history.
    ''' </summary>
    Private Shared Sub SetSubMenu(ByVal iToolbar As Office.CommandBar, ByVal iQueryDescription As QueryDescription)
        Static pFirst As Boolean = True
        Dim lBarButton As Office.CommandBarButton
        lBarButton = CType(iToolbar.Controls.Add(Type:=ControlType.Button), Office.CommandBarButton)
        lBarButton.Enabled = True
        lBarButton.BeginGroup = False
        If BExUserSettings.DisplaySystemNameInLocalHistory Then
            If iQueryDescription.SystemID IsNot Nothing Then
                lBarButton.Caption = iQueryDescription.Text + " (" + iQueryDescription.SystemID + ")"
            Else
                lBarButton.Caption = iQueryDescription.Text
            End If
        Else
            lBarButton.Caption = iQueryDescription.Text
        End If
        If pFirst Then
            lBarButton.BeginGroup = True
            pFirst = False
        End If
        lBarButton.OnAction = "MenuOpenHistory"
        ' The icon reflects the entry type; a type outside these four cases gets no picture.
        Select Case iQueryDescription.QueryType
            Case QueryType.QueryView
                lBarButton.Picture = SetPicture(BExImage.OpenQuery)
                lBarButton.Mask = SetPictureMask(BExImage.OpenQuery)
            Case QueryType.Workbook
                lBarButton.Picture = SetPicture(BExImage.FileOpen)
                lBarButton.Mask = SetPictureMask(BExImage.FileOpen)
            Case QueryType.InfoCube
                lBarButton.Picture = SetPicture(BExImage.OpenQueryNewQuery)
                lBarButton.Mask = SetPictureMask(BExImage.OpenQueryNewQuery)
            Case QueryType.ViewContainer
                lBarButton.Picture = SetPicture(BExImage.View)
                lBarButton.Mask = SetPictureMask(BExImage.View)
        End Select

    End Sub

    ''' <summary>
    ''' Adds a temporary entry to a popup with macro, accelerator caption, group flag and tag; an
    ''' image value of 0 skips the picture, as used for the item entries and the raised design-mode
    ''' entry.
    ''' </summary>
    Private Shared Function SetSubMenuEntry(ByVal iCommandBarPopup As Office.CommandBarPopup, ByVal iText As String, _
                        ByVal iImage As BExImage, ByVal iMacro As String, ByVal iTag As String, ByVal iBeginGroup As Boolean, _
                        Optional ByVal iType As Integer = 1) As Office.CommandBarButton
        ' Beschriftung ist notwendig, da sonst kein korrektes Icon gezeichnet wird
        Dim lCommandBarButton As Office.CommandBarButton
        Dim msecs As Long = DateTime.Now.Ticks
        lCommandBarButton = CType(iCommandBarPopup.Controls.Add(Type:=ControlType.Button, Temporary:=True), Office.CommandBarButton)
        lCommandBarButton.OnAction = iMacro
        lCommandBarButton.Caption = iText.Insert(0, "&")
        lCommandBarButton.BeginGroup = iBeginGroup
        lCommandBarButton.Tag = iTag
        If iImage <> 0 Then
            lCommandBarButton.Picture = SetPicture(iImage)
            lCommandBarButton.Mask = SetPictureMask(iImage)
        End If
        Return lCommandBarButton
    End Function

    ''' <summary>
    ''' Overload without a picture that also sets Enabled; the Tools entries and the per-item
    ''' entries use it.
    ''' </summary>
    Private Shared Function SetSubMenuEntry(ByVal iCommandBarPopup As Office.CommandBarPopup, ByVal iText As String, _
                    ByVal iMacro As String, ByVal iTag As String, ByVal iBeginGroup As Boolean, _
                    Optional ByVal iType As Integer = 1, Optional ByVal iEnable As Boolean = True) As Office.CommandBarButton
        Dim lCommandBarButton As Office.CommandBarButton
        lCommandBarButton = CType(iCommandBarPopup.Controls.Add(Type:=ControlType.Button, Temporary:=True), Office.CommandBarButton)
        lCommandBarButton.OnAction = iMacro
        lCommandBarButton.Caption = iText.Insert(0, "&")
        lCommandBarButton.BeginGroup = iBeginGroup
        lCommandBarButton.Tag = iTag
        lCommandBarButton.Enabled = iEnable
        Return lCommandBarButton
    End Function

    ''' <summary>
    ''' Only switches into design mode: it returns at once when already in design mode, and
    ''' refreshes the design-mode button and every surface only when SwitchModeToDesignMode reports
    ''' success. ToggleRuntimeMode covers the opposite direction.
    ''' </summary>
    Friend Shared Sub ToggleDesignMode()
        If DesignMode() Then Exit Sub
        If BExConnect.ExcelApplication.ActiveWorkbook Is Nothing Then Exit Sub
        BExConnect.ExcelApplication.cursor = BExConnect.MousePointer.Wait
        Dim ma As BExExcelApplication = BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name)
        If ma.SwitchModeToDesignMode Then
            SetDesignModeButton()
            AdjustToolbars(False)
        End If
        BExConnect.ExcelApplication.cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Leaves design mode for the active workbook and does nothing when not in design mode; the
    ''' Excel cursor shows waiting for the duration.
    ''' </summary>
    Friend Shared Sub ToggleRuntimeMode()
        If Not DesignMode Then Exit Sub
        BExConnect.ExcelApplication.cursor = BExConnect.MousePointer.Wait
        SetDesignModeButton()
        Dim lApp As BExExcelApplication
        lApp = BExExcelApplication.BExApplication(BExConnect.ExcelApplication.ActiveWorkbook.Name)
        If Not lApp Is Nothing Then
            lApp.SwitchModeToAnalysisMode()
        End If
        BExConnect.ExcelApplication.cursor = BExConnect.MousePointer.Default
    End Sub

    ''' <summary>
    ''' Opens the web analyzer in the browser. With an active data provider its state is first saved
    ''' as a view under a unique PDF_ name and that view is opened; in every other case the name is
    ''' emptied and the launch receives an empty view name.
    ''' </summary>
    Friend Shared Sub WebAnalyzer()
        Dim mViewName As String
        Dim ma As BExExcelApplication
        mViewName = "PDF_" & dramevel.bi.et.common.BExGUID.GetGuid25()
        BExConnect.Logon()
        If Not BExCommunication.CommunicationFactory.Connected Then Exit Sub
        If BExConnect.ActiveWorkbookName <> "" Then
            ma = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
            If Not ma Is Nothing Then
                If Not ma.ActiveDataProvider Is Nothing Then
                    ma.ActiveDataProvider.SaveView(mViewName, ma.ActiveDataProvider.Request.Properties.QueryDescription, False)
                Else
                    mViewName = ""
                End If
            Else
                mViewName = ""
            End If
        Else
            mViewName = ""
        End If
        BExCommunication.BExURLServices.LaunchObjectInBrowser(BExObjects.BExObjectType.Bookmark, mViewName, "", 0, "", Nothing)
    End Sub

    ''' <summary>
    ''' Subclass of AxHost used for its protected shared GetIPictureDispFromPicture, which turns a
    ''' System.Drawing image into the OLE IPictureDisp that CommandBarButton.Picture and Mask
    ''' accept; subclassing is how that protected member is reached.
    ''' </summary>
    Private Class BExAxHost
        Inherits System.Windows.Forms.AxHost
        'Example: http://support.microsoft.com/default.aspx?scid=kb;EN-US;Q310627
        Public Sub New()
            ' The AxHost constructor takes the control's clsid. This can be 
            ' retrieved from the registry in the HKEY_CLASS_ROOT\CLSID\{guid}
            ' key. The guid is the value contained within, and it must be 
            ' formatted to include the surrounding brackets.
            MyBase.New("59EE46BA-677D-4d20-BF10-8D8067CB8B33")
        End Sub

        ' Create a method that will expose the underlying activex control's
        ' IPictureDisp for an image.
        Public Shared Function IPictureDisp(ByVal Image As System.Drawing.Image) _
                              As stdole.IPictureDisp

            ' Without COM (off Windows) there is no OLE picture and the button gets none.
            Try
                Return CType(GetIPictureDispFromPicture(Image), stdole.IPictureDisp)
            Catch e As NotImplementedException
                ' The exception is only traced; the function then ends without a Return and yields
                ' Nothing.
                Trace.WriteLine("BExMenu.IPictureDisp: " + e.Message)
            End Try

        End Function

    End Class
#End Region
End Class
