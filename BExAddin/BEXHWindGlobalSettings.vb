' A Windows Forms dialog that loads the add-in's global settings into its controls, lets the user
' change them, and writes them back to BExUserSettings, the trace listener and the default
' workbook only when OK is pressed. The constructor runs InitializeComponent and then Init, which
' copies current values into the controls, enables or disables buttons by connection and
' active-workbook state, and sets the localized texts. The default-workbook buttons all edit the
' shared pWorkbookDescription and may set pDefaultWorkbookChanged, which OK checks before storing
' a new default. Each of them rebuilds the textbox text from pTechnicalNames and calls
' SetTooltips. A separate button exports OLAP and data manager statistics into a new Excel
' workbook and closes the dialog with Cancel.
Imports System

Imports System.Runtime.CompilerServices


Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSBOLAP_BICS
Imports dramevel.bi.et.Communication.CommunicationFactory
Imports dramevel.bi.et.Communication.BExURLServices
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExSharedImageList
Imports dramevel.bi.et.common.BExThemes

''' <summary>
''' Callers can tell the outcome from DialogResult: OK after btnOkay has stored the settings, Cancel
''' after the statistics export.
''' </summary>
Friend Class BEXHWindGlobalSettings
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

	''' <summary>
	''' Init must run after InitializeComponent, because it writes to controls that only exist once
	''' InitializeComponent has built them.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

     Me.Init()
	End Sub

#End Region

	#Region " Eigene Deklarationen"

	'BExOpenSaveServices.OSObjectInformation-Eigenschaft, die die aktuelle Arbeitsmappe beschreibt
	Private pWorkbookDescription As BExOpenSaveServices.OSObjectInformation

	'Eigenschaft, die contnrolliert, ob die technischen Namen angezeigt werden sollen.
	Private pTechnicalNames As Boolean

   ' Eigenschaft, die kontrolliert, ob die Standardarbeitsmappe geändert wurde
   Private pDefaultWorkbookChanged As Boolean

	#End Region

#Region " Steuerelemente"

   ''' <summary>
   ''' Init disables this button when there is no active workbook, when it is BExAnalyzer.xla, or
   ''' when its WorkbookID is empty, so the lookup here can expect a workbook with an ID.
   ''' </summary>
   Private Sub btnCurrentDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrentDefault.Click
     'die Arbeitsmappe wird der Standardarbeitsmappe zugewiesen
     Dim lExcelWorkbook As BExExcelApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
     pWorkbookDescription.ObjTechName = lExcelWorkbook.WorkbookID
     pWorkbookDescription.ObjText = BExConnect.ActiveWorkbookName
     ' Without this flag, btnOkay would not pass the new tech name to SetDefaultWorkbook.
     pDefaultWorkbookChanged = True

     ' With technical names on, the text reads like "Book1 [ID1]", the name followed by the
     ' WorkbookID in brackets.
     If pTechnicalNames Then
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText & " [" & pWorkbookDescription.ObjTechName & "]"
     Else
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText
     End If
     'Anpassung der Tooltipps
     SetTooltips()
   End Sub

   ''' <summary>
   ''' Fetches both statistic tables, writes OLAP rows to sheet 1 and data manager rows to sheet 2
   ''' of a new workbook, then closes the dialog so the workbook is visible.
   ''' </summary>
   Private Sub btnDisplayStatInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayStatInfo.Click
     'Ausgabe der Statistikinfos
     'bics_Prov_get_olap_statistic ziehen
     Dim i As Integer
     Dim dStatistic As RSSTA_S_STATOLAP
     Dim hstatistic As RSSTA_S_STATOLAP
     Dim lStatIntern As New RSSTA_S_STATOLAPTable
     Dim lStatdm As New RSDDSTATDMTable
     Dim lStepList As New ArrayList
     Dim dTotalExecutionTime As Double

     Dim dStat As New RSDDSTATDM

     Me.Cursor = Cursors.WaitCursor
     ' A single call fills both lStatdm and lStatIntern; the wait cursor covers only this call.
     CommunicationFactory.RSBOLAP_BICS.RSBOLAP_BICS_GET_OLAP_STATISTI(Nothing, lStatdm, lStatIntern)
     Me.Cursor = Cursors.Default

     ' The current ScreenUpdating value is saved and restored at the end, so Excel does not redraw
     ' after every cell write in between.
     Dim bStatusBarStorage As Boolean = CType(BExConnect.ExcelApplication().ScreenUpdating, Boolean)
     BExConnect.ExcelApplication().ScreenUpdating = False

     'Add a new workbook
     Dim WB As Object = BExConnect.ExcelApplication.workbooks.add
     ' Gridlines are turned off for sheet 1 here; sheet 2 gets the same treatment at the end,
     ' because the setting applies to the sheet shown in the window.
     WB.Windows(1).caption = "Statistic" : WB.Windows(1).DisplayGridlines = False

     'Give a name to the first sheet
     Dim XLSheet As Object
     XLSheet = WB.Worksheets(1)
     XLSheet.Name = "E_T_OLAP"

     'Fill column headers in sheet
     XLSheet.Cells(1, 1).value = "STEPCNT"
     XLSheet.Cells(1, 2).value = "TXTSH"
     XLSheet.Cells(1, 3).value = "PERCENTSHARE"
     XLSheet.Cells(1, 4).value = "EVTIME"
     XLSheet.Cells(1, 5).value = "EVCOUNT"
     XLSheet.Cells(1, 6).value = "HANDLEID"
     XLSheet.Cells(1, 7).value = "HANDLETP"
     XLSheet.Cells(1, 8).value = "INFOPROV"
     XLSheet.Cells(1, 9).value = "OBJNAME"
     XLSheet.Cells(1, 10).value = "STATLEVEL"
     XLSheet.Cells(1, 11).value = "EVENTID"
     XLSheet.Cells(1, 12).value = "EVENTIDCNT"
     XLSheet.Cells(1, 13).value = "STEPUID"
     XLSheet.Cells(1, 14).value = "UNAME"
     XLSheet.Cells(1, 15).value = "SESSIONUID"

     XLSheet.Range("A1:O1").Font.Bold = True
     XLSheet.Range("A1:O1").BorderAround

     'Fill in data rows
     i = 0

     If Not lStatIntern Is Nothing Then
       ' The first time a STEPUID is seen, the EVTIME of every row with that STEPUID is summed.
       ' Later rows reuse the total last computed, so the share is per step only while rows of one
       ' step follow each other. Example: a step with rows of 2 and 6 gives a total of 8 and
       ' shares of 25% and 75%.
       For Each hstatistic In lStatIntern
         If lStepList.Contains(hstatistic.STEPUID) = False Then
           lStepList.Add(hstatistic.STEPUID)
           'totaltime berechnen und dann die prozente hin
           dTotalExecutionTime = 0
           For Each dStatistic In lStatIntern
             If dStatistic.STEPUID = hstatistic.STEPUID Then
               dTotalExecutionTime += CDbl(dStatistic.EVTIME)
             End If
           Next

         End If
         ' i counts the data rows written; row 1 holds the headers, so data starts at row 2.
         i += 1

         XLSheet.Cells(1 + i, 1).value = hstatistic.STEPCNT
         XLSheet.Cells(1 + i, 2).value = hstatistic.TXTSH
         XLSheet.Cells(1 + i, 3).value = CDbl(hstatistic.EVTIME) / dTotalExecutionTime
         XLSheet.Cells(1 + i, 3).NumberFormat = "0%"
         ' Dividing by 86400 turns seconds into a fraction of a day, Excel's time unit, so the
         ' "[s].000" format shows elapsed seconds: 1.5 displays as 1.500.
         XLSheet.Cells(1 + i, 4).value = hstatistic.EVTIME / 86400
         XLSheet.Cells(1 + i, 4).NumberFormat = "[s].000"
         XLSheet.Cells(1 + i, 5).value = hstatistic.EVCOUNT
         XLSheet.Cells(1 + i, 6).value = hstatistic.HANDLEID
         XLSheet.Cells(1 + i, 7).value = hstatistic.HANDLETP
         XLSheet.Cells(1 + i, 8).value = hstatistic.INFOPROV
         XLSheet.Cells(1 + i, 9).value = hstatistic.OBJNAME
         XLSheet.Cells(1 + i, 10).value = hstatistic.STATLEVEL
         XLSheet.Cells(1 + i, 11).value = hstatistic.EVENTID
         XLSheet.Cells(1 + i, 12).value = hstatistic.EVENTIDCNT
         XLSheet.Cells(1 + i, 13).value = hstatistic.STEPUID
         XLSheet.Cells(1 + i, 14).value = hstatistic.UNAME
         XLSheet.Cells(1 + i, 15).value = hstatistic.SESSIONUID
       Next

       ' When no rows were written, i is still 0 and the border encloses only the header row.
       XLSheet.range(XLSheet.Cells(1, 1), XLSheet.cells(1 + i, 15)).BorderAround()

     End If

     Try
       ' Builds subtotals grouped on column 1, replacing any existing ones, with the summary rows
       ' placed below each group. A COMException is only traced, so the rest of the export still
       ' runs.
       XLSheet.Range("A2").Subtotal(GroupBy:=1, [Function]:=-4157, TotalList:=BExConnect.CreateArray(4), Replace:=True, PageBreaks:=False, SummaryBelowData:=True)
     Catch ex As System.Runtime.InteropServices.COMException
       Trace.WriteLine("BExHwindGlobalSettings.btnDisplayStatInfo: " & ex.Message)
     End Try

     'Spaltenbreite anpassen an Inhalt und Spalten G bis R verstecken
     XLSheet.Range("A1:R1").Columns.AutoFit()
     ' After autofitting, only columns A to F stay visible; the remaining OLAP columns and the
     ' unused ones up to R are hidden.
     XLSheet.Range("G1:R1").Columns.Hidden = True

     'Add table headers going cell by cell
     XLSheet = WB.Worksheets(2)
     XLSheet.Name = "E_T_DATAMANAGER"
     XLSheet.Cells(1, 1).value = "STEPUID"
     XLSheet.Cells(1, 2).value = "HANDLEID"
     XLSheet.Cells(1, 3).value = "HANDLETP"
     XLSheet.Cells(1, 4).value = "DMUID"
     XLSheet.Cells(1, 5).value = "ACCESSCNT"
     XLSheet.Cells(1, 6).value = "AGGREGATE"
     XLSheet.Cells(1, 7).value = "DBSEL"
     XLSheet.Cells(1, 8).value = "DBTRANS"
     XLSheet.Cells(1, 9).value = "INFOPROV"
     XLSheet.Cells(1, 10).value = "PARTPROV"
     XLSheet.Cells(1, 11).value = "TABLTP"
     XLSheet.Cells(1, 12).value = "TIMEDMPOST"
     XLSheet.Cells(1, 13).value = "TIMEDMPREP"
     XLSheet.Cells(1, 14).value = "TIMEHIERARCHY"
     XLSheet.Cells(1, 15).value = "TIMENAVATTR"
     XLSheet.Cells(1, 16).value = "TIMEREAD"
     XLSheet.Cells(1, 17).value = "TIMESID"
     XLSheet.Cells(1, 18).value = "WP_ID"

     XLSheet.Range("A1:R1").Font.Bold = True
     XLSheet.Range("A1:R1").BorderAround

     'Fill data rows with the values of the data manager statistic
     i = 0
     ' The step list is restarted so STEPUIDs from the OLAP sheet don't count as already seen
     ' here.
     lStepList = New ArrayList
     Dim iQueryCount As Integer = 0
     Dim dQueryDuration As Double = 0

     If Not lStatdm Is Nothing Then
       For Each dStat In lStatdm
         If lStepList.Contains(dStat.STEPUID) = False Then
           lStepList.Add(dStat.STEPUID)
           dQueryDuration = 0
         End If

         i += 1

         XLSheet.Cells(1 + i, 1).value = dStat.STEPUID
         XLSheet.Cells(1 + i, 2).value = dStat.HANDLEID
         XLSheet.Cells(1 + i, 3).value = dStat.HANDLETP
         XLSheet.Cells(1 + i, 4).value = dStat.DMUID
         XLSheet.Cells(1 + i, 5).value = dStat.ACCESSCNT
         XLSheet.Cells(1 + i, 6).value = dStat.AGGREGATE
         XLSheet.Cells(1 + i, 7).value = dStat.DBSEL
         XLSheet.Cells(1 + i, 8).value = dStat.DBTRANS
         XLSheet.Cells(1 + i, 9).value = dStat.INFOPROV
         XLSheet.Cells(1 + i, 10).value = dStat.PARTPROV
         XLSheet.Cells(1 + i, 11).value = dStat.TABLTP
         XLSheet.Cells(1 + i, 12).value = dStat.TIMEDMPOST
         XLSheet.Cells(1 + i, 13).value = dStat.TIMEDMPREP
         XLSheet.Cells(1 + i, 14).value = dStat.TIMEHIERARCHY
         XLSheet.Cells(1 + i, 15).value = dStat.TIMENAVATTR
         XLSheet.Cells(1 + i, 16).value = dStat.TIMEREAD
         XLSheet.Cells(1 + i, 17).value = dStat.TIMESID
         XLSheet.Cells(1 + i, 18).value = dStat.WP_ID

       Next

       XLSheet.range(XLSheet.Cells(1, 1), XLSheet.cells(1 + i, 18)).BorderAround()
     End If

     ' Sheet 2 is activated only so the window's gridline setting applies to it, then sheet 1 is
     ' activated again so the workbook opens on the OLAP sheet.
     WB.Sheets(2).activate()
     WB.Windows(1).DisplayGridlines = False
     WB.Sheets(1).activate()

     ' The dialog ends so the new workbook can be seen. No settings are applied here.
     Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
     ' Restores the ScreenUpdating value saved before the export.
     BExConnect.ExcelApplication().ScreenUpdating = bStatusBarStorage
	End Sub

   Private Sub btnDisplayTrace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayTrace.Click
     ' Flushing first writes buffered trace entries before the trace is displayed.
     Trace.Flush()
     BExExcelTraceListener.DisplayTrace()
   End Sub

   ''' <summary>
   ''' Settings are written back only here; closing the dialog any other way leaves the stored
   ''' values as they were.
   ''' </summary>
   Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
     'einige globale Settings übernehmen
     BExUserSettings.TraceActive = cbxRecordTrace.Checked
     BExUserSettings.LogOnWithGUIAttached = cbxLogOnWithGuiAttached.Checked
     BExUserSettings.DisplaySystemNameInLocalHistory = cbxShowSystemName.Checked
     BExUserSettings.MaximumHistoryEntries = CType(nudObjectsInHistory.Value, Integer)
     BExUserSettings.LaunchLegacyVersion = cbxLaunchLegacyVersion.Checked
     ' The default workbook is stored only if a button handler set the flag, with cbxGlobal passed
     ' through as the global choice.
     If pDefaultWorkbookChanged Then
       BExExcelApplication.SetDefaultWorkbook(pWorkbookDescription.ObjTechName, cbxGlobal.Checked)
     End If
     ' The trace choice goes to both BExUserSettings and the listener, so tracing switches at once
     ' as well as being kept.
     BExExcelTraceListener.TraceActive = cbxRecordTrace.Checked
     BExUserSettings.CollectStatisticInformation = cbxKeepStatistic.Checked
     Me.DialogResult = System.Windows.Forms.DialogResult.OK
   End Sub

   ''' <summary>
   ''' Clears the tech name and text of the chosen default and marks it changed, so OK stores an
   ''' empty default.
   ''' </summary>
   Private Sub btnSAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSAP.Click

     If CommunicationFactory.Connected Then
       pWorkbookDescription.ObjTechName = ""
       pWorkbookDescription.ObjText = ""
       tbxCurrentDefaultWorkbook.Text = ""
     Else
       pWorkbookDescription.ObjTechName = ""
       pWorkbookDescription.ObjText = ""
       tbxCurrentDefaultWorkbook.Text = ""
     End If
     pDefaultWorkbookChanged = True

     If pTechnicalNames Then
       ' In technical view this handler shows AttributeText, not ObjText, before the bracketed
       ' tech name.
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.AttributeText & " [" & pWorkbookDescription.ObjTechName & "]"
     Else
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText
     End If
     SetTooltips()

   End Sub

   Private Sub btnTechnicalNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTechnicalNames.Click
     'technische Namen anzeigen
     SetTechnicalNames()

   End Sub

   ''' <summary>
   ''' When connected, the connection's DefaultWorkbook is copied in and pDefaultWorkbookChanged is
   ''' left as it was. When not connected, the description is reloaded from
   ''' BExExcelApplication.DefaultWorkbook and marked changed.
   ''' </summary>
   Private Sub btnUseDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseDefault.Click

     If CommunicationFactory.Connected Then
       pWorkbookDescription.ObjTechName = CommunicationFactory.SAPConnection.DefaultWorkbook
       ' Chr(34) wraps the name in double quotes, so X becomes "X".
       pWorkbookDescription.ObjText = Chr(34) & CommunicationFactory.SAPConnection.DefaultWorkbook & Chr(34)
       tbxCurrentDefaultWorkbook.Text = CommunicationFactory.SAPConnection.DefaultWorkbook
     Else
       pWorkbookDescription = BExExcelApplication.DefaultWorkbook
       pDefaultWorkbookChanged = True
     End If
     If pTechnicalNames Then
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.AttributeText & " [" & pWorkbookDescription.ObjTechName & "]"
     Else
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText
     End If
     SetTooltips()
   End Sub

	Private Sub cbxIsAddin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxIsAddin.CheckedChanged
		' The value is read back right after writing it, so the checkbox shows what BExConnect
		' actually holds.
		BExConnect.IsAddinCurrently = cbxIsAddin.Checked
		cbxIsAddin.Checked = BExConnect.IsAddinCurrently
	End Sub


#End Region

#Region "Methods"
   ''' <summary>
   ''' Loads current values before SetTooltips runs, so the tooltips repeat the loaded texts. The
   ''' labels are localized afterwards.
   ''' </summary>
   Private Sub Init()
     pWorkbookDescription = BExExcelApplication.DefaultWorkbook
     tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText
     btnTechnicalNames.ImageList = BExSharedImageList.SmallImageList
     btnTechnicalNames.ImageIndex = 419

     ' Without a connection, neither the current workbook nor the default button can be used.
     If CommunicationFactory.Connected = False Then
       btnCurrentDefault.Enabled = False
       btnUseDefault.Enabled = False
     End If

     ' OrElse stops the WorkbookID lookup from running when the active workbook is
     ' BExAnalyzer.xla.
     If BExConnect.ActiveWorkbookName = "" Then
       btnCurrentDefault.Enabled = False
     ElseIf BExConnect.ActiveWorkbookName = "BExAnalyzer.xla" _
     OrElse BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName).WorkbookID = "" Then
       btnCurrentDefault.Enabled = False
     End If

     cbxRecordTrace.Checked = BExExcelTraceListener.TraceActive
     tbxTraceFileName.Text = BExExcelTraceListener.TraceFileName
     nudObjectsInHistory.Value = BExUserSettings.MaximumHistoryEntries
     cbxLogOnWithGuiAttached.Checked = BExUserSettings.LogOnWithGUIAttached
     cbxLaunchLegacyVersion.Checked = BExUserSettings.LaunchLegacyVersion
     cbxShowSystemName.Checked = BExUserSettings.DisplaySystemNameInLocalHistory

     ' Must follow the textbox assignments above, because the tooltips copy whatever text the
     ' boxes hold at this moment.
     SetTooltips()

     lblCurrentDefaultWorkbook.Text = BExAddInTexts.CurrentDefaultWorkbook
     lblMaxNumber.Text = BExAddInTexts.MaximumNumberofObjectsinLocalHistory
     lblTraceFileName.Text = BExAddInTexts.TraceFileName
     btnCancel.Text = BExAddInTexts.Cancel
     cbxGlobal.Text = BExAddInTexts.GLobalDefaultWorkbook
     btnOkay.Text = BExAddInTexts.Ok
     btnDisplayTrace.Text = BExAddInTexts.DisplayTrace
     btnUseDefault.Text = BExAddInTexts.UseDefault
     btnSAP.Text = BExAddInTexts.UseSAPStandard
     btnCurrentDefault.Text = BExAddInTexts.UseCurrent

     Me.Text = BExAddInTexts.GlobalSettings
     cbxLogOnWithGuiAttached.Text = BExAddInTexts.LogonwithAttachedSAPGUI
     cbxLaunchLegacyVersion.Text = BExAddInTexts.LaunchLegacyVersion
     cbxShowSystemName.Text = BExAddInTexts.DisplaySystemNameInLocalHistory
     cbxRecordTrace.Text = BExAddInTexts.RecordTrace
     cbxKeepStatistic.Text = BExAddInTexts.CollectStatisticInformation
     cbxKeepStatistic.Checked = BExUserSettings.CollectStatisticInformation
     btnDisplayStatInfo.Text = BExAddInTexts.DisplayStatisticInformation
     ' The statistics button needs both statistic collection and a live connection; And evaluates
     ' both operands here.
     If CommunicationFactory.KeepStatisticInfo And CommunicationFactory.Connected Then
       btnDisplayStatInfo.Enabled = True
     Else
       btnDisplayStatInfo.Enabled = False
     End If
     ' Without authorization, the default workbook can only be set locally.
     If Not BExThemes.Authorized() Then cbxGlobal.Enabled = False

     ' Neue Tabelbschriftungen       
     tbpBehaviour.Text = BExAddInTexts.Behaviour
     cbxIsAddin.Text = BExAddInTexts.LaunchAnalyerWheneverExcelStarts
     tbpStatistic.Text = BExAddInTexts.Statistic
     tbpDefaultWorkbook.Text = BExAddInTexts.DefaultWorkbook
     tbpTrace.Text = BExAddInTexts.Trace

     ' The help namespace is set only when connected, since GetDocuUrl is called only on that
     ' path.
     If CommunicationFactory.Connected Then
       hlpGlobalSettings.HelpNamespace = BExURLServices.GetDocuUrl(BExTopic.CustomizeBEx, "", Nothing)
       hlpGlobalSettings.SetHelpNavigator(Me, HelpNavigator.Index)
     End If
     cbxIsAddin.Checked = BExConnect.IsAddinCurrently

     ' A nonempty LAUNCH_VERSION registry value overrides the user setting loaded above and locks
     ' the checkbox. "legacy" in any case checks it, and any other value unchecks it. An empty
     ' value leaves the checkbox as loaded and editable.
     Dim lReadLaunchVersion As String = BExConnect.RegistryGet("LAUNCH_VERSION")
     If Not lReadLaunchVersion = "" Then
       cbxLaunchLegacyVersion.Enabled = False
       If lReadLaunchVersion.ToUpper = "LEGACY" Then
         cbxLaunchLegacyVersion.Checked = True
       Else
         cbxLaunchLegacyVersion.Checked = False
       End If
     End If


   End Sub

   ''' <summary>
   ''' Only a right-click toggles the technical-name view; other buttons are ignored.
   ''' </summary>
   Private Sub pcbTechnicalNAmes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
     If e.Button = MouseButtons.Right Then
       SetTechnicalNames()
     End If
   End Sub

   ''' <summary>
   ''' Each call flips the view, so two calls restore the original display; the text is rebuilt from
   ''' pWorkbookDescription, not from the textbox.
   ''' </summary>
   Private Sub SetTechnicalNames()
     'technische Namen anzeigen
     pTechnicalNames = Not pTechnicalNames
     If pTechnicalNames Then
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText & " [" & pWorkbookDescription.ObjTechName & "]"
     Else
       tbxCurrentDefaultWorkbook.Text = pWorkbookDescription.ObjText
     End If
     'ToolTips neu setzen
     SetTooltips()


   End Sub

   ''' <summary>
   ''' The textbox tooltips repeat the full text, which may not fit in the box. The small button's
   ''' tooltip and AccessibleName describe what its next click will do.
   ''' </summary>
   Private Sub SetTooltips()
     'Informative ToolTips für die Textfelder (enthalten zu lange Strings)
     ttpGlobalSetting.SetToolTip(tbxCurrentDefaultWorkbook, tbxCurrentDefaultWorkbook.Text)
     ttpGlobalSetting.SetToolTip(tbxTraceFileName, tbxTraceFileName.Text)

     'Tooltip für den kleinen Button
     If pTechnicalNames Then
       ttpGlobalSetting.SetToolTip(btnTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
       btnTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
     Else
       ttpGlobalSetting.SetToolTip(btnTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
       btnTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
     End If
   End Sub

#End Region

End Class
