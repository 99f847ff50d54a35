' Launches the add-in's companion tools from Excel: the About box, a server-error dialog, the
' Query Designer, the Report Designer, the Broadcaster and the Web Application Designer. Most
' launchers first call BExConnect.Logon and return quietly if CommunicationFactory still reports
' no connection. The Query Designer path checks the transport settings, prepares the designer,
' runs it, and reports the outcome to BExExcelApplication. The Broadcaster path checks the
' connection without logging on.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports dramevel.bi.et.analyzer.addin.exception.BExRFCException
Imports System.Windows.Forms
Imports dramevel.bi.et.Communication.RSWAD
Imports dramevel.bi.et.Communication.RSCOMP_QUERY
Imports System.IO
Imports System.Reflection

''' <summary>
''' Holds only Shared helpers; the private constructor below keeps it from being instantiated.
''' </summary>
Friend NotInheritable Class BExTools

    Private Shared psQueryDesigner As Object
    Private Shared psGlobal As Object
    Private Shared psForm As Form

    Private Sub New()

    End Sub

#Region " About Dialog "
    'Declare the API functions
    Private Declare Function FindWindow Lib "user32.dll" _
            (ByVal strClassName As String, ByVal strWindowName As String) As Integer

    Friend Shared Sub ShowAboutBox()
        Dim iAssembly As System.Reflection.Assembly = Assembly.GetAssembly(GetType(BExConnect))
        Dim iFileInfo As FileVersionInfo = Nothing
        ' If the assembly can't be found, a message is raised and the About box is still shown,
        ' with iFileInfo left as Nothing.
        If Not iAssembly Is Nothing Then
            iFileInfo = FileVersionInfo.GetVersionInfo(iAssembly.Location)
        Else
            BExXMessage.RaiseXMessage(New Exception("BExTools.ShowAboutBox: 01"))
        End If

        common.BExControls.BExSplashScreen.ShowAboutBox(common.BExControls.BExApps.BEx_Addin, iFileInfo)

        Exit Sub
    End Sub
#End Region

#Region " Server Error "
    Friend Shared Sub ShowServerErrorBox(ByVal lException As api.BExApplication.BExConnectionLostException)
        Dim lForm As Form
        Dim lInvoker As BExInvoker = New BExInvoker


        ' The dialog is shown through BExConnect.ShowForm via the invoker and disposed once that
        ' call returns. The toolbars are adjusted and the session is logged off only after the
        ' dialog closes.
        lForm = New BExServerError(lException)
        lInvoker.SetForm(lForm)
        BExConnect.ShowForm(lInvoker)
        BExMenu.AdjustToolbars(False)
        lForm.Dispose()
        Communication.CommunicationFactory.LogOff()
    End Sub
#End Region

#Region " Query Designer "

    Public Delegate Sub QueryDefinitionChangedEventHandler(ByVal iNewQueryName As String, ByVal iOldQueryName As String, ByVal iInfoCube As String)

    Public Shared Event QueryDefinitionChanged As QueryDefinitionChangedEventHandler

    Public Delegate Sub QueryDeletedEventHandler(ByVal iNewQueryName As String, ByVal iOldQueryName As String, ByVal iInfoCube As String)

    Public Shared Event QueryDeleted As QueryDeletedEventHandler

    Friend Shared Sub StartQueryDesigner(ByVal iQueryName As String, Optional ByVal iGenUniId As String = "")
        Dim lInfoCubeName As String
        Dim lQueryName As String
        Dim lOldQueryName As String
        Dim lPath As String
        Dim lQueryDesigner As common.BExTools.IQueryDesigner

        BExConnect.Logon()

        If Not Communication.CommunicationFactory.Connected Then
            Exit Sub
        End If

        ' When the transport dialog is active but no SAP GUI is attached, the user may reconnect
        ' with a GUI. Yes logs off, sets the user setting (it is not reset here), and logs on
        ' again. No returns without opening the designer.
        If Communication.CommunicationFactory.SAPConnection.CTODlgActive And (Not Communication.CommunicationFactory.SAPConnection.IsGUIAttached) Then
            If MsgBox(BExAddInTexts.TheStandardTransportSystemIsActive & vbCr & BExAddInTexts.AndYouAreNotConnectedWithAttachedSapgui & vbCr & BExAddInTexts.DoYouWantToReconnectWithSapGuiAttached, MsgBoxStyle.YesNo, BExAddInTexts.BusinessExplorer) = MsgBoxResult.Yes Then
                Communication.CommunicationFactory.LogOff()
                BExUserSettings.LogOnWithGUIAttached = True
                BExConnect.Logon()
                If Not Communication.CommunicationFactory.Connected Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        lPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        ' If a designer DLL exists at this fixed path, it is loaded from there instead of from
        ' this assembly's directory.
        If File.Exists("Q:\BExQueryDesigner.dll") Then
            lPath = "Q:\"
        End If

        lQueryDesigner = common.BExTools.QueryDesigner(lPath)

        If lQueryDesigner Is Nothing Then
            MsgBox(BExAddInTexts.TheQueryDesignerIsNotInstalled, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End If

        lOldQueryName = iQueryName
        ' A leading "!" means the rest is an InfoProvider name and a new query is wanted, so the
        ' query ids are cleared. For example, "!CUBE1" gives InfoProviderName "CUBE1" and
        ' QueryName "".
        If iQueryName.StartsWith("!") Then
            lQueryDesigner.QueryGenUniId = ""
            lQueryDesigner.QueryUid = ""
            lQueryDesigner.QueryName = ""
            lQueryDesigner.InfoProviderName = iQueryName.Substring(1)
        Else
            lQueryDesigner.QueryName = iQueryName
            ' An empty iGenUniId leaves the designer's existing QueryGenUniId untouched.
            If iGenUniId <> "" Then
                lQueryDesigner.QueryGenUniId = iGenUniId
            End If
        End If

        api.BExApplication.SendProcessDialogStartEvent("QUERY_DESIGNER")
        BExConnect.ExcelApplication.Cursor = 2 'XlMousePointer.xlWait
        ' Finally sends the end event and restores the cursor even if Run throws; the exception
        ' itself is not caught and reaches the caller.
        Try
            If lQueryDesigner.Run Then
                lQueryName = lQueryDesigner.QueryName
                lInfoCubeName = lQueryDesigner.InfoProviderName
                ' Only a Run that returns True is reported. An empty query name afterwards counts
                ' as a deletion, so QueryDeleted receives "" as the new name along with the old
                ' name.
                If lQueryName <> "" Then
                    BExExcelApplication.QueryDefChanged(lQueryName, lOldQueryName, lInfoCubeName)
                Else
                    BExExcelApplication.QueryDeleted(lQueryName, lOldQueryName, lInfoCubeName)
                End If
            End If
        Finally
            api.BExApplication.SendProcessDialogEndEvent()
            BExConnect.ExcelApplication.Cursor = -4143 ' Microsoft.Office.Interop.Excel.Constants.xlDefault
        End Try
    End Sub

    Friend Shared Sub StartQueryDesigner()
        ' The empty name has no "!" prefix, so the designer starts with QueryName "" and its
        ' GenUniId unchanged.
        StartQueryDesigner("", "")
    End Sub

    Friend Shared Sub StartQueryDesignerBasedOnInfoProv(ByVal iInfoProvider As String)

    End Sub

#End Region

#Region " Report Designer "

    Friend Shared Sub StartReportDesigner(Optional ByVal iQueryViewName As String = "")
        Dim lQueryName As String = ""
        Dim lPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

        BExConnect.Logon()

        If Not Communication.CommunicationFactory.Connected Then
            Exit Sub
        End If

        If File.Exists("Q:\BExReportDesigner.dll") Then
            lPath = "Q:\"
        End If

        ' Any exception from loading or running the designer is shown through RaiseXMessage rather
        ' than propagated.
        Try
            common.BExTools.ReportDesigner(lPath).Run(iQueryViewName)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

#End Region

#Region " Broadcaster "
    Friend Shared Sub StartBroadcaster(ByVal iWorbookID As String)
        Dim lBICSReturn As BICS_PROV_T_MESSAGE
        Dim lBICSReturnString As String
        Dim lIgnoreCount As Integer
        Dim lException As Exception
        Dim lObjectType As dramevel.bi.et.common.BExObjects.BExObjectType

        ' Unlike the designer launchers, no Logon is attempted here; an unconnected session simply
        ' returns.
        If Not dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            Exit Sub
        End If

        lObjectType = dramevel.bi.et.common.BExObjects.BExObjectType.WorkbookBroadcasting
        lIgnoreCount = 0
        lBICSReturnString = ""
        lBICSReturn = Nothing
        lException = Nothing
        ' The ignore count, return string, message and exception passed by reference are discarded
        ' after the call.
        Call dramevel.bi.et.Communication.BExURLServices.LaunchBroadcasterForObjectInBrowser(lObjectType, iWorbookID, "", lIgnoreCount, lBICSReturnString, lBICSReturn, lException)
    End Sub
#End Region

#Region " Web Application Designer "
    Friend Shared Sub StartWebApplicationDesigner()
        ' Starts the executable by file name alone, so Process.Start resolves it through the
        ' working directory and the system search path.
        Process.Start("BExWebApplicationDesigner.exe")
    End Sub
#End Region


End Class
