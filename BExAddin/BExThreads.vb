' Runs the add-in's commands either inline on the calling thread or on one background thread,
' while a second thread animates the Excel status bar for as long as that background thread is
' alive. Each command is an executer object that holds its arguments. The Process overloads build
' one and pass it to Execute. Execute uses the calling thread's name and the executer's
' user-interaction flag to decide whether to run the command at once or to start a BackendThread_n
' thread wrapped in DefaultExecuter. While that thread is alive, a request from another thread
' that lacks the flag is dropped. A call made from inside the backend thread runs inline, which is
' how the list executers chain several operations. Most executers follow their operation with
' FrontendUpdate and sometimes Render, and send errors either to BExXMessage or to a
' lost-connection handler.
Imports System.Threading
Imports dramevel.bi.et.common

''' <summary>
''' This class allows the single threaded code of the addin to call functions asynchronous.
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class BExThreads
    ''' <summary>
    ''' The backend thread most recently started by Execute, replaced by each asynchronous run. It
    ''' stays Nothing until the first such run, and a finished thread stays here until the next one.
    ''' IsBusy, BackEndThread and TerminateThreads all read it.
    ''' </summary>
    Private Shared psBackendThread As Thread

    ''' <summary>
    ''' SyncLock target in IsBusy. Only the object identity matters; the Busy property hands out the
    ''' same object.
    ''' </summary>
    Private Shared psBusy As String = "LockMe"

    ''' <summary>
    ''' The status bar animation thread. The shared constructor creates it unstarted, so it is not
    ''' Nothing from the start. Each asynchronous Execute aborts a live one and replaces it with a
    ''' fresh thread, which it starts right after the backend thread.
    ''' </summary>
    Private Shared psStatusBarThread As Thread

    Friend Shared fsCurrentlyDoingEvents As Boolean

    Friend Shared fsCurrentlyRendering As String = ""

    ''' <summary>
    ''' Tells whether a backend thread is working for some other thread. A caller whose thread name
    ''' starts with BackendThread always gets False, so work issued from inside the backend thread
    ''' runs inline instead of being refused. No thread yet, or a dead one, also gives False. Only a
    ''' live backend thread seen from another thread gives True, and then a please-wait box is shown
    ''' first if iWithMsg is set.
    ''' </summary>
    Friend Shared ReadOnly Property IsBusy(Optional ByVal iWithMsg As Boolean = False) As Boolean
        Get
            SyncLock psBusy
                ' The name check comes before the alive check. A backend thread asking about
                ' itself would otherwise see its own live thread and report busy.
                If Not Thread.CurrentThread.Name Is Nothing AndAlso Thread.CurrentThread.Name.StartsWith("BackendThread") Then
                    Return False
                End If
                If psBackendThread Is Nothing OrElse Not psBackendThread.IsAlive Then
                    Return False
                End If
                If iWithMsg Then
                    MsgBox(BExAddInTexts.AnalyzerIsProcessing, MsgBoxStyle.Information, BExAddInTexts.PleaseWait)
                End If
                Return True
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Returns the same object IsBusy locks on, so any code that locks it contends with IsBusy.
    ''' </summary>
    Private Shared ReadOnly Property Busy() As String
        Get
            Return BExThreads.psBusy
        End Get
    End Property

    ''' <summary>
    ''' Returns the last backend thread started, alive or not. A finished thread is still returned
    ''' until the next asynchronous Execute replaces it.
    ''' </summary>
    Friend Shared ReadOnly Property BackEndThread() As Thread
        ' Return the backend thread
        Get
            Return psBackendThread
        End Get
    End Property

    Friend Class AlreadyBusy
        Inherits System.Exception
        Public Sub New()
            MyBase.New("AlreadyBusy")
        End Sub
    End Class

    Friend Class AlreadyReady
        Inherits System.Exception
        Public Sub New()
            MyBase.New("AlreadyReady")
        End Sub
    End Class

    ''' <summary>
    ''' Builds an unstarted status bar thread so psStatusBarThread holds a thread before any command
    ''' runs. Execute never starts this instance. It builds a new one each time, because a .NET
    ''' thread can be started only once.
    ''' </summary>
    Shared Sub New()
        Dim pStatusBarThreadObj As ThreadSetStatusBar
        pStatusBarThreadObj = New ThreadSetStatusBar(BExAddInTexts.AnalyzerIsProcessing)
        psStatusBarThread = New Thread(AddressOf pStatusBarThreadObj.Execute)
        psStatusBarThread.Name = "StatusbarThread"
        psStatusBarThread.IsBackground = True
    End Sub
    ''' <summary>
    ''' Private constructor: the class is used only through its shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Base of every command object. Execute carries out the command. The user-interaction flag is
    ''' False unless a subclass constructor sets it; when set, it makes BExThreads.Execute run the
    ''' object inline on the calling thread instead of on a new backend thread.
    ''' </summary>
    Friend MustInherit Class BExExecuter
        Protected oUserInteractionThread As Boolean

        Public MustOverride Sub Execute()

        ReadOnly Property UserInteractionThread() As Boolean
            Get
                Return oUserInteractionThread
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Delegate types for the operations the executers run. Each Process overload takes one of
    ''' these, or an array of them, and wraps it in the matching executer.
    ''' </summary>
    Friend Delegate Sub Back()


    Friend Delegate Sub DrillToLevel(ByVal iLevel As String)


    Friend Delegate Sub Exchange(ByVal iInfoObject1 As String, ByVal iInfoObject2 As String)


    Friend Delegate Sub Expand(ByVal iAxis As dramevel.bi.et.analyzer.api.BExDimension.BExAxis, ByVal iParentIobjnm As String)


    Friend Delegate Sub Forward()


    Friend Delegate Sub InvokeSelector()


    Friend Delegate Sub RemoveFilter()


    Friend Delegate Sub RenderData()


    Friend Delegate Sub Reset()


    Friend Delegate Sub SetDrillState(ByVal iPosition As String, ByVal iState As String)


    Friend Delegate Sub SetFilterAndDrillDown(ByVal iValue As String, ByVal iObjectName As String)


    Friend Delegate Sub SetFilterValues(ByVal iValues As System.Collections.ICollection, ByVal iNodeName As String, ByVal iCollapseAxis As Boolean)


    Friend Delegate Sub SetHierarchyState(ByVal iActive As Boolean)


    Friend Delegate Sub Sort(ByVal iSortType As dramevel.bi.et.analyzer.api.BExDimension.BExSortType, ByVal iDirection As dramevel.bi.et.analyzer.api.BExDimension.BExSortDirection, ByVal iObject As String)


    Friend Delegate Sub [Sub]()


    ''' <summary>
    ''' Unlike the other delegates, Refresh returns a Boolean; ProcessRefExecuter invokes it and
    ''' ignores the result.
    ''' </summary>
    Friend Delegate Function Refresh() As Boolean


    Friend Delegate Sub SubmitDialogue()


    Friend Delegate Sub SwitchAxes()


    ''' <summary>
    ''' These two delegates are Public, unlike the Friend ones above. ProcessIconClickThreaded holds
    ''' an IconClickedThreaded, and ProcessParameterSubExecuter holds a ParameterSub.
    ''' </summary>
    Public Delegate Sub IconClickedThreaded(ByVal iShape As BExShape)


    Public Delegate Sub ParameterSub(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)

    ''' <summary>
    ''' Entry point of every backend thread. A workbook closed during execution (DeleteMe) is
    ''' only traced. Every other exception, except a thread abort, is raised as a message.
    ''' </summary>
    Friend Class DefaultExecuter

        ''' <summary>
        ''' DefaultExecuter does not inherit BExExecuter. Its own code never assigns this field, so
        ''' UserInteractionThread here reports False.
        ''' </summary>
        Protected oUserInteractionThread As Boolean

        ''' <summary>
        ''' The command this wrapper runs. It is set once by the constructor, which
        ''' BExThreads.Execute calls just before it creates the thread.
        ''' </summary>
        Dim pExecuter As BExExecuter

        Friend Sub New(ByVal iExecuter As BExExecuter)
            pExecuter = iExecuter
        End Sub

        ''' <summary>
        ''' Thread start routine for each backend thread. Because the whole command runs inside this
        ''' Try, exceptions that the executer itself does not handle are traced or raised here
        ''' instead of ending the thread unreported.
        ''' </summary>
        Public Sub Execute()
            Try
                pExecuter.Execute()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.DeleteMe
                Trace.WriteLine("BExThreads.DefaultExecuter.Execute: Workbook was closed during execution!")
            Catch ex2 As ThreadAbortException
                ' An abort from TerminateThreads is passed on unchanged here, so the general
                ' handler below never reports it as an error. The runtime would in any case raise
                ' it again at the end of a catch block.
                Throw
            Catch ex3 As Exception
                BExXMessage.RaiseXMessage(ex3)
            End Try
        End Sub

        ReadOnly Property UserInteractionThread() As Boolean
            Get
                Return oUserInteractionThread
            End Get
        End Property
    End Class


    Friend Class ProcessBackExecuter
        Inherits BExExecuter

        Dim pDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider

        Public Sub New(ByVal iDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider)
            pDataProvider = iDataProvider
        End Sub

        ''' <summary>
        ''' Steps the data provider's request back, then refreshes the front end without rendering.
        ''' Every error, a lost connection included, goes to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pDataProvider.Request.Back()
                pDataProvider.Application.FrontendUpdate(False, False)
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Protection is lifted for the delete and the toolbar adjustment. If either throws,
    ''' the error is raised and Protect still runs.
    ''' </summary>
    Friend Class ProcessDeleteExecuter
        Inherits BExExecuter

        Dim pItem As BExExcelItem

        Public Sub New(ByVal iItem As BExExcelItem)
            pItem = iItem
            ' Sets the user-interaction flag, so the delete runs inline on the thread that called
            ' Execute and not on a backend thread.
            Me.oUserInteractionThread = True
        End Sub

        Public Overrides Sub Execute()
            Try
                With pItem.Application
                    .Unprotect(False)
                    ' The item is removed from its application's collection by name. The Finally
                    ' block below still reaches the application through pItem afterwards.
                    pItem.Application.Items.Delete(pItem.Name)
                    BExMenu.AdjustToolbars(False)
                End With
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            Finally
                pItem.Application.Protect(False, False, False)
            End Try
        End Sub
    End Class

    Friend Class ProcessChangeLocalFormulaExecuter
        Inherits BExExecuter

        Private pMember As dramevel.bi.et.analyzer.api.BExMember

        Public Sub New(ByVal iMember As dramevel.bi.et.analyzer.api.BExMember)
            Me.pMember = iMember
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' A Nothing member makes this a no-op. Otherwise the local-formula dialog opens for the
        ''' member and its dimension. Because the constructor sets the user-interaction flag, the
        ''' modal dialog blocks the thread that called Execute until it is closed.
        ''' </summary>
        Public Overrides Sub Execute()
            If pMember Is Nothing Then Exit Sub

            Dim lDlg As Form = New BExHWindLocalFormula(pMember.Members.Dimension, pMember)
            lDlg.ShowDialog()
        End Sub
    End Class


    Friend Class ProcessCellPropertiesDialogueExecuter
        Inherits BExExecuter

        Dim pCell As dramevel.bi.et.analyzer.api.BExCell

        Public Sub New(ByVal iCell As dramevel.bi.et.analyzer.api.BExCell)
            pCell = iCell
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' A Nothing cell does nothing. Otherwise the key-figure properties dialog opens modally on
        ''' the calling thread, since the constructor set the user-interaction flag.
        ''' </summary>
        Public Overrides Sub Execute()
            If pCell Is Nothing Then Exit Sub

            Dim myForm As Form = New BExHWindKeyfigureProperties(pCell)
            myForm.ShowDialog()
        End Sub
    End Class


    Friend Class ProcessChangeExceptionExecuter
        Inherits BExExecuter

        Dim pException As dramevel.bi.et.analyzer.api.BExException

        Public Sub New(ByVal iException As dramevel.bi.et.analyzer.api.BExException)
            pException = iException
        End Sub

        ''' <summary>
        ''' Shows the exception's text in a message box. This executer has no user-interaction flag,
        ''' so from a non-backend thread it runs on a new backend thread, and the status bar
        ''' animation keeps running while the box is open.
        ''' </summary>
        Public Overrides Sub Execute()
            MsgBox(pException.Text, MsgBoxStyle.OKOnly, BExAddInTexts.BusinessExplorer)
        End Sub
    End Class


    Friend Class ProcessCharacteristicPropertiesDialogueExecuter
        Inherits BExExecuter

        Dim pDimension As dramevel.bi.et.analyzer.api.BExDimension

        Public Sub New(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension)
            pDimension = iDimension
            Me.oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Opens the characteristic properties dialog modally on the calling thread for the stored
        ''' dimension.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim myForm As Form = New BExHWindCharacteristicProperties(pDimension)
            myForm.ShowDialog()
        End Sub
    End Class

    Friend Class ProcessCheckValuesExecuter
        Inherits BExExecuter

        Dim pDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider

        Public Sub New(ByVal iDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider)
            pDataProvider = iDataProvider
        End Sub

        ''' <summary>
        ''' Checks the data provider's values, then updates the front end. A lost connection opens
        ''' the server error box; other errors go to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pDataProvider.CheckValues()
                pDataProvider.Application.FrontendUpdate(False, False)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex1)
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class

    Friend Class ProcessDeleteLocalFormulaExecuter
        Inherits BExExecuter

        Private pMember As dramevel.bi.et.analyzer.api.BExMember

        Public Sub New(ByVal iMember As dramevel.bi.et.analyzer.api.BExMember)
            Me.pMember = iMember
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Deletes the member inline, since the constructor sets the user-interaction flag. Nothing
        ''' is ignored, and no front-end update or render follows here.
        ''' </summary>
        Public Overrides Sub Execute()
            If pMember Is Nothing Then Exit Sub
            pMember.Delete()
        End Sub
    End Class


    Friend Class ProcessDisplayExceptionExecuter
        Inherits BExExecuter

        Dim pException As dramevel.bi.et.analyzer.api.BExException

        Public Sub New(ByVal iException As dramevel.bi.et.analyzer.api.BExException)
            pException = iException
        End Sub

        Public Overrides Sub Execute()
            ' Same message box as ProcessChangeExceptionExecuter: the exception text with the
            ' BusinessExplorer caption and an OK button only.
            MsgBox(pException.Text, MsgBoxStyle.OKOnly, BExAddInTexts.BusinessExplorer)
        End Sub
    End Class


    Friend Class ProcessDrillToLevelExecuter
        Inherits BExExecuter

        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pFunction As DrillToLevel
        Dim pLevel As String

        Public Sub New(ByVal iFunction As DrillToLevel, ByVal iLevel As String, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pLevel = iLevel
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Invokes the drill delegate with the level, then updates the front end without rendering.
        ''' A lost connection is added as an error entry in the application's message list rather
        ''' than shown at once. The status bar thread checks that list for the active workbook once
        ''' the backend thread ends.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke(pLevel)
                pApplication.FrontendUpdate(False, False)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessDrillToLevelListExecuter
        Inherits BExExecuter

        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pLevel As String
        Dim pList() As DrillToLevel

        Public Sub New(ByVal iFunctionList() As DrillToLevel, ByVal iLevel As String, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iFunctionList
            pLevel = iLevel
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' This executer has no user-interaction flag, so Execute runs it on a backend thread. Each
        ''' BExThreads.Process call made there runs its single-delegate executer inline, and each of
        ''' those updates the front end. One more update and a single Render then cover the whole
        ''' list. Example: two delegates give two invoke-and-update passes, then one update and one
        ''' render. An empty array goes straight to the final update and render.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim lFunction As DrillToLevel
            Try
                For Each lFunction In pList
                    ' The nested executer reads the active workbook's application afresh when this
                    ' Process call builds it, not the pApplication held here.
                    BExThreads.Process(lFunction, pLevel)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessExchangeExecuter
        Inherits BExExecuter

        Dim pDimensions As dramevel.bi.et.analyzer.api.BExDimensions
        Dim pInfoObject1 As String
        Dim pInfoObject2 As String

        Public Sub New(ByVal iDimensions As dramevel.bi.et.analyzer.api.BExDimensions, ByVal iInfoObjectName1 As String, ByVal iInfoObjectName2 As String)
            pDimensions = iDimensions
            pInfoObject1 = iInfoObjectName1
            pInfoObject2 = iInfoObjectName2
        End Sub

        ''' <summary>
        ''' Swaps the two named info objects among the dimensions, then reaches the application
        ''' through the request and its data provider to update the front end. Every error, a lost
        ''' connection included, goes to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pDimensions.Exchange(pInfoObject1, pInfoObject2)
                pDimensions.Request.DataProvider.Application.FrontendUpdate(False, False)
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Runs one BExParameter against an application. Process(iParameter, ...) builds it, and
    ''' ProcessListExecuter goes through that overload once for each parameter in its list.
    ''' </summary>
    Private Class ProcessExecuter
        Inherits BExExecuter
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pFrontendUpdate As Boolean
        Dim pParameter As dramevel.bi.et.analyzer.api.BExParameter
        Dim pStatusBar As Object
        Dim pUserInteractionThread As Boolean

        ''' <summary>
        ''' Unlike most executers, this one lets the caller choose the user-interaction flag. The
        ''' same parameter can therefore run inline or on a backend thread.
        ''' </summary>
        Public Sub New(ByVal iApplication As BExExcelApplication, ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter, ByVal iFrontendUpdate As Boolean, ByVal iUserInteractionThread As Boolean)
            pApplication = iApplication
            pParameter = iParameter
            pFrontendUpdate = iFrontendUpdate
            Me.oUserInteractionThread = iUserInteractionThread
        End Sub

        Public Overrides Sub Execute()
            Trace.WriteLine("BexThreads-> Execute: Executing a new Command")

            Try
                ' With no connection, the parameter is skipped. The render below still runs if it
                ' was requested and design mode is off.
                If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
                    ' Locking the application object serializes this Process-and-update step with
                    ' any other code that locks the same application.
                    SyncLock pApplication
                        Try
                            pApplication.Process(pParameter)
                            pApplication.FrontendUpdate(False, False)
                        Catch es As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                            pApplication.Messages.AddFrontEndMessage("SD", _
                            BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                            BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
                        Catch ex As Exception
                            BExXMessage.RaiseXMessage(ex)
                        End Try
                    End SyncLock
                End If

                ' pFrontendUpdate controls only Render. FrontendUpdate above runs whenever the
                ' parameter is processed, and design mode suppresses the render in any case.
                If pFrontendUpdate And Not BExMenu.DesignMode Then
                    pApplication.Render()
                End If
            Catch e As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e2 As Exception
                BExXMessage.RaiseXMessage(e2)
            End Try
        End Sub
    End Class

    Public Class ProcessExecuteAndRenderExecuter
        Inherits BExExecuter

        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Private pExecuter As BExExecuter

        ''' <summary>
        ''' Copies the wrapped executer's flag, so Execute treats this wrapper the same way, inline
        ''' or backend, as it would treat the inner command.
        ''' </summary>
        Public Sub New(ByVal iApplication As BExExcelApplication, ByVal iExecuter As BExExecuter)
            pApplication = iApplication
            pExecuter = iExecuter
            MyBase.oUserInteractionThread = iExecuter.UserInteractionThread
        End Sub

        ''' <summary>
        ''' Sends the inner command and then an update-and-render step back through
        ''' BExThreads.Execute. On a backend thread both run inline, in that order. On any other
        ''' thread, a flagged inner command runs inline. The update-and-render step has no flag, so
        ''' it needs a new backend thread and is dropped if one is still alive.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pExec As ProcessSubExecuter

            pExec = New ProcessSubExecuter(New [Sub](AddressOf UpdateAndRender))

            BExThreads.Execute(pExecuter)
            BExThreads.Execute(pExec)
        End Sub

        ''' <summary>
        ''' FrontendUpdate comes before Render, the same order every executer here uses.
        ''' </summary>
        Private Sub UpdateAndRender()
            pApplication.FrontendUpdate(False, False)
            pApplication.Render()
        End Sub
    End Class

    Friend Class ProcessExpandExecuter
        Inherits BExExecuter

        Dim pAxis As dramevel.bi.et.analyzer.api.BExDimension.BExAxis
        Dim pDimension As dramevel.bi.et.analyzer.api.BExDimension
        Dim pParentObjectName As String

        Public Sub New(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension, ByVal iAxis As dramevel.bi.et.analyzer.api.BExDimension.BExAxis, ByVal iParentObjName As String)
            pDimension = iDimension
            pAxis = iAxis
            pParentObjectName = iParentObjName
        End Sub

        ''' <summary>
        ''' Expands the dimension on the given axis under the named parent, then updates the front
        ''' end without rendering. Any error goes to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pDimension.Expand(pAxis, pParentObjectName)
                pDimension.Request.DataProvider.Application.FrontendUpdate(False, False)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class


    Friend Class ProcessExpandToLevelExecuter
        Inherits BExExecuter

        Dim pDimension As dramevel.bi.et.analyzer.api.BExDimension
        Dim pTLevel As Integer

        Public Sub New(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension, ByVal iTLevel As Integer)
            pDimension = iDimension
            pTLevel = iTLevel
        End Sub

        ''' <summary>
        ''' Drills the dimension to an integer level directly. ProcessDrillToLevelExecuter, by
        ''' contrast, takes a string level and a delegate.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pDimension.DrillToLevel(pTLevel)
                pDimension.Request.DataProvider.Application.FrontendUpdate(False, False)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class


    Friend Class ProcessFilterAndDrillDownExecuter
        Inherits BExExecuter

        Dim pFilters As dramevel.bi.et.analyzer.api.BExFilters
        Dim pValues As System.Collections.ICollection
        Dim pDrillDimension As dramevel.bi.et.analyzer.api.BExDimension

        Public Sub New(ByVal iFilters As dramevel.bi.et.analyzer.api.BExFilters, ByVal iValues As System.Collections.ICollection, ByVal iDrillDownDimension As dramevel.bi.et.analyzer.api.BExDimension)
            pFilters = iFilters
            pValues = iValues
            pDrillDimension = iDrillDownDimension
        End Sub

        ''' <summary>
        ''' Filters the dimension and then expands the drill dimension. No front-end update follows
        ''' in this executer.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                ' The axis is read before SetFilterValues runs. The drill dimension is therefore
                ' expanded on the axis the filtered dimension had at the start of the call.
                Dim lAxis As dramevel.bi.et.analyzer.api.BExDimension.BExAxis = pFilters.Dimension.Axis
                pFilters.SetFilterValues(pValues, True)
                pDrillDimension.Expand(lAxis)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class


    Friend Class ProcessForwardExecuter
        Inherits BExExecuter

        Private pFunction As Forward
        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iFunction As Forward, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Invokes the forward delegate and updates the front end without rendering. A lost
        ''' connection becomes an error entry in the message list.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke()
                pApplication.FrontendUpdate(False, False)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessForwardListExecuter
        Inherits BExExecuter

        Dim pList() As Forward
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iForwardList() As Forward, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iForwardList
            pApplication = iApplication
        End Sub
        ''' <summary>
        ''' Runs on a backend thread, since there is no user-interaction flag. Each delegate goes
        ''' through Process and runs inline with its own update, and one update and Render follow
        ''' for the whole list.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pFunction As Forward

            Try
                For Each pFunction In pList
                    BExThreads.Process(pFunction)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class

    Friend Class ProcessFrontendUpdateExecuter
        Inherits BExExecuter
        Dim pApplication As BExExcelApplication
        Dim pRender As Boolean
        ''' <summary>
        ''' The one-argument form leaves pRender False, so only FrontendUpdate runs.
        ''' </summary>
        Public Sub New(ByVal iApplication As BExExcelApplication)
            pApplication = iApplication
        End Sub
        Public Sub New(ByVal iApplication As BExExcelApplication, ByVal iRender As Boolean)
            pApplication = iApplication
            pRender = iRender
        End Sub

        ''' <summary>
        ''' Updates the front end and renders it when pRender is set. A lost connection opens the
        ''' server error box; other errors go to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pApplication.FrontendUpdate(False, False)
                If pRender Then
                    pApplication.Render()
                End If
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex1)
            Catch ex2 As Exception
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End Sub
    End Class

    Friend Class ProcessListExecuter
        Inherits BExExecuter


        Private pList() As dramevel.bi.et.analyzer.api.BExParameter
        Private pWorkbookName As String
        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iParameterList() As dramevel.bi.et.analyzer.api.BExParameter, ByVal iWorkbookName As String, Optional ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication = Nothing)

            pList = iParameterList
            pWorkbookName = iWorkbookName
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Each parameter goes through Process with the frontend-update flag True only for the last
        ''' one, so a render, if any, happens once at the end. Example: three parameters give loop
        ''' counts 1, 2 and 3; the first two pass False, the third True. These calls run inline
        ''' because this unflagged executer itself runs on a backend thread. lFrontendUpdate only
        ''' feeds the trace text.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim lCount As Integer
            Dim lFrontendUpdate As Boolean = True
            Dim lLoopCount As Integer
            Dim lParameter As dramevel.bi.et.analyzer.api.BExParameter

            Try

                ' A Nothing array fails here and reaches the generic handler below. An empty array
                ' skips the loop and goes on to the optional update.
                lCount = pList.Length
                For Each lParameter In pList
                    lLoopCount = lLoopCount + 1
                    If lCount <> lLoopCount Then
                        Trace.WriteLine("BExthreads.Processlsitexecuter.Execute busy, lCount <> lLoopCount" & lFrontendUpdate.ToString())
                        BExThreads.Process(lParameter, False, pWorkbookName, False)
                    Else
                        Trace.WriteLine("BExthreads.Processlsitexecuter.Execute busy, lCount = lLoopCount" & lFrontendUpdate.ToString())
                        BExThreads.Process(lParameter, True, pWorkbookName, False)
                    End If
                    lFrontendUpdate = False
                Next

                ' Without an application, the list ends after the last parameter's own update and
                ' render.
                If pApplication IsNot Nothing Then
                    pApplication.FrontendUpdate(False, False)
                    pApplication.Render()
                End If

            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                Trace.WriteLine("BexThreads-> Execute: Lost the connection")
                ' The nested executers catch a lost connection themselves. Only one raised by
                ' the update or render just above arrives here, and it is shown in the server
                ' error box.
                BExTools.ShowServerErrorBox(ex)

            Catch e2 As Exception
                BExXMessage.RaiseXMessage(e2)
            End Try
        End Sub
    End Class


    Friend Class ProcessIconClickThreaded
        Inherits BExExecuter

        Private pIconClickedThreaded As IconClickedThreaded
        Private pIcon As BExShape
        Private pItem As dramevel.bi.et.analyzer.api.BExItem

        ''' <summary>
        ''' The item is accepted as a BExExcelItem but kept in a BExItem field. Execute needs only
        ''' its Application.
        ''' </summary>
        Public Sub New(ByVal iIconClickedThreaded As IconClickedThreaded, ByVal iShape As BExShape, ByVal iItem As BExExcelItem)
            pIcon = iShape
            pIconClickedThreaded = iIconClickedThreaded
            pItem = iItem
        End Sub

        ''' <summary>
        ''' Passes the shape to the click handler, then updates the front end of the item's
        ''' application and renders it unless design mode is on. A lost connection opens the server
        ''' error box.
        ''' </summary>
        Public Overrides Sub Execute()

            Try
                pIconClickedThreaded.Invoke(pIcon)
                pItem.Application.FrontendUpdate(False, False)
                If Not BExMenu.DesignMode Then pItem.Application.Render()

            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex)
            Catch e2 As Exception
                BExXMessage.RaiseXMessage(e2)
            End Try
        End Sub
    End Class

    Friend Class ProcessInvokeSelectorExecuter
        Inherits BExExecuter

        Private pFunction As InvokeSelector
        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iFunction As InvokeSelector, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pApplication = iApplication
            ' Flagged, so a selector always runs inline on whichever thread calls Execute.
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Runs the selector, then updates and renders. The Process overload binds the application
        ''' from the active workbook at the time of the call.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke()
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessInvokeSelectorListExecuter
        Inherits BExExecuter

        Dim pList() As InvokeSelector
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iFunctionList() As InvokeSelector, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iFunctionList
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' The list itself has no flag and runs on a backend thread. Each nested
        ''' ProcessInvokeSelectorExecuter is flagged, so it runs inline there, and every selector in
        ''' the list therefore runs on that backend thread.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pFunction As InvokeSelector

            Try
                For Each pFunction In pList
                    BExThreads.Process(pFunction)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    ''' <summary>
    ''' Has no exception handling. On a backend thread, DefaultExecuter raises any exception
    ''' other than DeleteMe as a message. The same holds for the parameter-sub and toggle executers.
    ''' </summary>
    Friend Class ProcessJumpExecuter
        Inherits BExExecuter

        ''' <summary>
        ''' The receiver that performs the jump. Row, column and info object name are passed to it
        ''' unchanged.
        ''' </summary>
        Dim pReciever As dramevel.bi.et.analyzer.api.BExReciever
        Dim pRow As Integer
        Dim pColumn As Integer
        Dim pInfoObject As String

        Public Sub New(ByVal iReciever As dramevel.bi.et.analyzer.api.BExReciever, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iInfoObject As String)
            pReciever = iReciever
            pRow = iRow
            pColumn = iColumn
            pInfoObject = iInfoObject
        End Sub

        Public Overrides Sub Execute()
            ' Jumps from the given row and column for the named info object. No front-end update
            ' follows here.
            pReciever.Jump(pRow, pColumn, pInfoObject)
        End Sub
    End Class

    Friend Class ProcessItemProperties
        Inherits BExExecuter

        Dim pItem As BExExcelItem

        Public Sub New(ByVal iItem As BExExcelItem)
            pItem = iItem
            Me.oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Opens the item's properties dialog inline, since the constructor sets the
        ''' user-interaction flag. Errors go to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pItem.PropertiesDialog()
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class


    Friend Class ProcessMakroExecuter
        Inherits BExExecuter

        Dim pFunction As String

        Public Sub New(ByVal iFunction As String)
            pFunction = iFunction
        End Sub

        ''' <summary>
        ''' Runs the stored name through BExConnect.Run. With no user-interaction flag, that happens
        ''' on a backend thread unless the caller already is one.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                BExConnect.Run(pFunction)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class

    Friend Class ProcessNewLocalFormulaExecuter
        Inherits BExExecuter
        Dim pStructure As dramevel.bi.et.analyzer.api.BExDimension

        Public Sub New(ByVal iStructure As dramevel.bi.et.analyzer.api.BExDimension)
            Me.pStructure = iStructure
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' A Nothing structure makes this a no-op. Otherwise the local-formula dialog opens for the
        ''' structure with Nothing as the member, whereas ProcessChangeLocalFormulaExecuter passes
        ''' an existing member.
        ''' </summary>
        Public Overrides Sub Execute()
            If pStructure Is Nothing Then Exit Sub

            Dim lDlg As Form = New BExHWindLocalFormula(pStructure, Nothing)
            lDlg.ShowDialog()
        End Sub
    End Class

    Friend Class ProcessConvertToFormulaExecuter
        Inherits BExExecuter
        Dim pGrid As BExItemGrid

        Public Sub New(ByVal iGrid As BExItemGrid)
            Me.pGrid = iGrid
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Converts the grid item to formulas inline on the calling thread. A Nothing grid is
        ''' ignored.
        ''' </summary>
        Public Overrides Sub Execute()
            If pGrid Is Nothing Then Exit Sub
            pGrid.ConvertToFormula()
        End Sub
    End Class


    Friend Class ProcessOpenQueryExecuter
        Inherits BExExecuter

        Dim pCompId As String
        Dim pInfoCube As String
        Dim pGenUniID As String

        Public Sub New(Optional ByVal iCompId As String = "", Optional ByVal iInfoCube As String = "", Optional ByVal iGenUniID As String = "")
            pCompId = iCompId
            pInfoCube = iInfoCube
            pGenUniID = iGenUniID
            oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Fills an object description from the constructor arguments: the component id as
        ''' technical name, the generated id as key and the info cube as attribute key, always typed
        ''' as BICube. It then opens it through the shared OpenQuery. All three arguments default to
        ''' empty strings.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                Dim lOSObjInfo As dramevel.bi.et.BExOpenSaveServices.OSObjectInformation
                With lOSObjInfo
                    .ObjTechName = pCompId
                    .ObjKey = pGenUniID
                    .AttributeKey = pInfoCube
                    .ObjType = dramevel.bi.et.common.BExObjects.BExObjectType.BICube
                End With

                BExExcelApplication.OpenQuery(lOSObjInfo, "", "")

            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                ' A lost connection is only traced; the user sees no dialog here.
                Trace.WriteLine(BExAddInTexts.BackendCutTheConnection)
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessOpenViewExecuter
        Inherits BExExecuter

        Dim pViewName As String

        Public Sub New(Optional ByVal iViewName As String = "")
            pViewName = iViewName
        End Sub

        ''' <summary>
        ''' Opens the named view through the same OpenQuery call, with the object type set to
        ''' BIWorkBench. This executer has no flag, so from a non-backend thread it runs on a new
        ''' backend thread.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                Dim infoObject As New dramevel.bi.et.BExOpenSaveServices.OSObjectInformation()
                infoObject.ObjTechName = pViewName
                infoObject.ObjType = dramevel.bi.et.common.BExObjects.BExObjectType.BIWorkBench
                BExExcelApplication.OpenQuery(infoObject, "", "")
            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                Trace.WriteLine(BExAddInTexts.BackendCutTheConnection)
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessOpenWorkbookExecuter
        Inherits BExExecuter

        Dim pWorkbookId As String

        Public Sub New(Optional ByVal iWorkbookId As String = "")
            Me.oUserInteractionThread = True
            pWorkbookId = iWorkbookId
        End Sub

        ''' <summary>
        ''' Opens a workbook inline on the calling thread. A lost connection is traced and shown in
        ''' the server error box; other errors go to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim lErrorText As String
            Try
                ' An empty id calls the parameterless OpenWorkbook. Any other id opens that
                ' workbook, passing False and lErrorText along.
                If pWorkbookId = "" Then
                    BExExcelApplication.OpenWorkbook()
                Else
                    BExExcelApplication.OpenWorkbook(pWorkbookId, False, lErrorText)
                End If
            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                Trace.WriteLine(BExAddInTexts.BackendCutTheConnection)
                BExTools.ShowServerErrorBox(ex)
            Catch ex As ThreadAbortException
                Trace.WriteLine("BexThreads-> Execute: Aborting thread")
                ' Traced and thrown again, so the generic handler below never reports an abort
                ' from TerminateThreads.
                Throw ex
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class

    Friend Class ProcessParameterSubExecuter
        Inherits BExExecuter

        Dim pParameter As dramevel.bi.et.analyzer.api.BExParameter
        Dim pParameterExecuter As ParameterSub

        Public Sub New(ByVal iParameterSub As ParameterSub, ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)
            pParameter = iParameter
            pParameterExecuter = iParameterSub
        End Sub

        Public Overrides Sub Execute()
            ' Invokes the delegate with the stored parameter and nothing else. There is no update
            ' or render here.
            pParameterExecuter.Invoke(Me.pParameter)
        End Sub
    End Class


    Friend Class ProcessQueryPropertiesDialogueExecuter
        Inherits BExExecuter

        Dim pDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider

        Public Sub New(ByVal iDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider)
            pDataProvider = iDataProvider
            Me.oUserInteractionThread = True
        End Sub

        Public Overrides Sub Execute()
            ' Opens the query properties dialog for the data provider modally on the calling
            ' thread, since the constructor sets the user-interaction flag.
            Dim myForm As Form = New BExHWindQueryProperties(pDataProvider)
            myForm.ShowDialog()
        End Sub
    End Class

    Friend Class ProcessRefreshExecuter
        Inherits BExExecuter
        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Public Sub New(ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Logs on first, then proceeds only if connected. It flips Synchronize and renders only
        ''' when the new value is True. Example: False becomes True and Render runs; True becomes
        ''' False and nothing is drawn.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                BExConnect.Logon()
                If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
                    pApplication.Synchronize = Not pApplication.Synchronize
                    If pApplication.Synchronize Then
                        pApplication.Render()
                    End If
                End If
            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                ' A lost connection is only traced here. Other errors go to RaiseXMessage.
                Trace.WriteLine(BExAddInTexts.BackendCutTheConnection)
            Catch ex2 As Exception
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End Sub
    End Class

    Friend Class ProcessRefreshVariablesExecuter
        Inherits BExExecuter
        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' ShowPersVariable is set to True around each branch and reset afterwards. With a server
        ''' state, only the variable screen is shown. Without one, the application is refreshed with
        ''' True and Synchronize is flipped. Both paths then update and render.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                If pApplication.ServerStateExists Then
                    pApplication.ShowPersVariable = True
                    pApplication.ShowVariableScreen()
                    pApplication.ShowPersVariable = False
                Else

                    pApplication.ShowPersVariable = True
                    pApplication.Refresh(True)
                    pApplication.Synchronize = Not pApplication.Synchronize
                    pApplication.ShowPersVariable = False
                End If

                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex)
            Catch ex2 As Exception
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End Sub
    End Class


    Friend Class ProcessRenderMessageList
        Inherits BExExecuter

        Private pMessageType As dramevel.bi.et.analyzer.api.BExMessage.MessageType
        Private pFunction As RenderData
        Private pItem As BExItemMessageList
        Private pDisplay As Boolean

        Public Sub New(ByVal iFunction As RenderData, ByVal iMessageType As dramevel.bi.et.analyzer.api.BExMessage.MessageType, ByVal iItem As BExItemMessageList, ByVal iDisplay As Boolean)
            pFunction = iFunction
            pMessageType = iMessageType
            pItem = iItem
            pDisplay = iDisplay
        End Sub

        ''' <summary>
        ''' The display detail for the message type is set before the render delegate runs, so that
        ''' render sees the new setting.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pItem.SetDisplayDetail(pMessageType, pDisplay)
                pFunction.Invoke()
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class
    Friend Class ProcessRemoveFilterExecuter
        Inherits BExExecuter

        Dim pFilters As dramevel.bi.et.analyzer.api.BExFilters
        Dim pRender As Boolean

        ''' <summary>
        ''' iRender defaults to False. Process(iFilters) relies on that default, so a filter removed
        ''' that way is updated but not rendered.
        ''' </summary>
        Public Sub New(ByVal iFilters As dramevel.bi.et.analyzer.api.BExFilters, Optional ByVal iRender As Boolean = False)
            pFilters = iFilters
            pRender = iRender
        End Sub

        ''' <summary>
        ''' Removes the filter, then reaches the application through dimension, request and data
        ''' provider to update it, and renders only if requested.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFilters.RemoveFilter()
                pFilters.Dimension.Request.DataProvider.Application.FrontendUpdate(False, False)
                If pRender Then pFilters.Dimension.Request.DataProvider.Application.Render()
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class

    Friend Class ProcessResetExecuter
        Inherits BExExecuter

        Dim pRequest As dramevel.bi.et.analyzer.api.BExRequest

        Public Sub New(ByVal iRequest As dramevel.bi.et.analyzer.api.BExRequest)
            pRequest = iRequest
        End Sub

        ''' <summary>
        ''' Resets the request and updates its application's front end without rendering. Any error
        ''' goes to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pRequest.Reset()
                pRequest.DataProvider.Application.FrontendUpdate(False, False)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class

    Friend Class ProcessSetDrillStateExecuter
        Inherits BExExecuter

        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Private pFunction As SetDrillState
        Private pPosition As String
        Private pState As String

        Public Sub New(ByVal iFunction As SetDrillState, ByVal iPosition As String, ByVal iState As String, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pPosition = iPosition
            pState = iState
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Invokes the drill-state delegate with position and state, then updates without
        ''' rendering. A lost connection becomes an error entry in the message list.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke(pPosition, pState)
                pApplication.FrontendUpdate(False, False)

            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException

                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)

            End Try
        End Sub
    End Class


    Friend Class ProcessSetDrillStateListExecuter
        Inherits BExExecuter

        Dim pList() As SetDrillState
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pPosition As String
        Dim pState As String

        Public Sub New(ByVal iFunctionList() As SetDrillState, ByVal iPosition As String, ByVal iState As String, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iFunctionList
            pPosition = iPosition
            pState = iState
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Each delegate runs inline through Process on this backend thread with the same position
        ''' and state. A single update and Render close the list.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pFunction As SetDrillState

            Try
                For Each pFunction In pList
                    BExThreads.Process(pFunction, pPosition, pState)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()

            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)

            End Try
        End Sub
    End Class


    Friend Class ProcessSetFilterAndDrilldownExecuter
        Inherits BExExecuter

        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Private pFunction As SetFilterAndDrillDown
        Private pInfoObjectName As String
        Private pValue As String

        Public Sub New(ByVal iFunction As SetFilterAndDrillDown, ByVal iValue As String, ByVal iInfoObjectName As String, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pValue = iValue
            pInfoObjectName = iInfoObjectName
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Invokes the delegate with value and info object name, then updates without rendering. A
        ''' lost connection is recorded in the message list.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke(pValue, pInfoObjectName)
                pApplication.FrontendUpdate(False, False)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessSetFilterAndDrilldownListExecuter
        Inherits BExExecuter

        Private pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Private pInfoObjectName As String
        Private pList() As SetFilterAndDrillDown
        Private pValue As String

        Public Sub New(ByVal iFunctionList() As SetFilterAndDrillDown, ByVal iValue As String, ByVal iInfoObjectName As String, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iFunctionList
            pValue = iValue
            pInfoObjectName = iInfoObjectName
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Every delegate receives the same value and name. The nested executers update the front
        ''' end one by one, and the list renders once at the end.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pFunction As SetFilterAndDrillDown

            Try
                For Each pFunction In pList
                    BExThreads.Process(pFunction, pValue, pInfoObjectName)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class

    Friend Class ProcessSetFilterValuesExecuter
        Inherits BExExecuter

        Dim pCollapseAxis As Boolean
        Dim pFilters As dramevel.bi.et.analyzer.api.BExFilters
        Dim pObjectName As String
        Dim pValues As System.Collections.ICollection

        Public Sub New(ByVal iFilters As dramevel.bi.et.analyzer.api.BExFilters, ByVal iValues As System.Collections.ICollection, Optional ByVal iObjectName As String = "", Optional ByVal iCollapseAxis As Boolean = False)
            pFilters = iFilters
            pValues = iValues
            pObjectName = iObjectName
            pCollapseAxis = iCollapseAxis
        End Sub
        ''' <summary>
        ''' Only the values and the collapse flag reach SetFilterValues. No front-end update
        ''' follows. A lost connection ends the call with no trace or message, while other errors go
        ''' to RaiseXMessage.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFilters.SetFilterValues(pValues, pCollapseAxis)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessSetHierarchyStateExecuter
        Inherits BExExecuter

        Dim pActive As Boolean
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pFunction As SetHierarchyState

        Public Sub New(ByVal iFunction As SetHierarchyState, ByVal iActive As Boolean, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pActive = iActive
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Invokes the hierarchy delegate with the active flag and updates without rendering. A
        ''' lost connection becomes an error entry in the message list.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke(pActive)
                pApplication.FrontendUpdate(False, False)

            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessSetHierarchyStateListExecuter
        Inherits BExExecuter
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pActive As Boolean
        Dim pList() As SetHierarchyState

        Public Sub New(ByVal iFunctionList() As SetHierarchyState, ByVal iActive As Boolean, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iFunctionList
            pActive = iActive
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Sets every hierarchy in the list to the same active flag through inline Process calls,
        ''' then updates and renders once.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pFunction As SetHierarchyState

            Try
                For Each pFunction In pList
                    BExThreads.Process(pFunction, pActive)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessSortExecuter
        Inherits BExExecuter

        Private pDimension As dramevel.bi.et.analyzer.api.BExDimension
        Private pObjectName As String
        Private pSortDirection As dramevel.bi.et.analyzer.api.BExDimension.BExSortDirection
        Private pSortType As dramevel.bi.et.analyzer.api.BExDimension.BExSortType

        Public Sub New(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension, ByVal iSortType As dramevel.bi.et.analyzer.api.BExDimension.BExSortType, ByVal iSortDirection As dramevel.bi.et.analyzer.api.BExDimension.BExSortDirection, ByVal iObjectName As String)
            pDimension = iDimension
            pSortType = iSortType
            pSortDirection = iSortDirection
            pObjectName = iObjectName
        End Sub

        ''' <summary>
        ''' Sorts the dimension by type and direction on the named object, then updates the
        ''' application's front end without rendering.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pDimension.Sort(pSortType, pSortDirection, pObjectName)
                pDimension.Request.DataProvider.Application.FrontendUpdate(False, False)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Sub
    End Class


    Friend Class ProcessSubExecuter
        Inherits BExExecuter

        Dim pSubDelegate As [Sub]

        Public Sub New(ByVal iSub As [Sub])
            pSubDelegate = iSub
        End Sub

        ''' <summary>
        ''' Runs any parameterless sub. Process(iSub) and ProcessExecuteAndRenderExecuter both use
        ''' it. A lost connection opens the server error box.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pSubDelegate.Invoke()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex1)
            Catch ex2 As Exception
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End Sub
    End Class


    Friend Class ProcessRefExecuter
        Inherits BExExecuter

        Dim pSubDelegate As Refresh

        Public Sub New(ByVal iSub As Refresh)
            pSubDelegate = iSub
        End Sub

        ''' <summary>
        ''' Invokes the refresh delegate and ignores its Boolean result. Errors are handled as in
        ''' ProcessSubExecuter.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pSubDelegate.Invoke()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex1)
            Catch ex2 As Exception
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End Sub
    End Class


    Friend Class ProcessSubmitDialogueExecuter
        Inherits BExExecuter

        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication
        Dim pFunction As SubmitDialogue

        Public Sub New(ByVal iFunction As SubmitDialogue, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Submits the dialogue through the delegate, then updates and renders the application that
        ''' Process bound from the active workbook.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke()
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)

            End Try
        End Sub
    End Class


    Friend Class ProcessSubmitValuesExecuter
        Inherits BExExecuter

        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Saves the input area and updates the front end without rendering. A lost connection
        ''' opens the server error box.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pApplication.SaveArea()
                pApplication.FrontendUpdate(False, False)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex1)
            Catch ex2 As Exception
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End Sub
    End Class


    Friend Class ProcessSwitchAxesExecuter
        Inherits BExExecuter
        Dim pFunction As SwitchAxes
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iFunction As SwitchAxes, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pFunction = iFunction
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Invokes the switch-axes delegate and updates without rendering. A lost connection is
        ''' recorded in the message list.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                pFunction.Invoke()
                pApplication.FrontendUpdate(False, False)
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessSwitchAxesListExecuter
        Inherits BExExecuter

        Dim pList() As SwitchAxes
        Dim pApplication As dramevel.bi.et.analyzer.api.BExApplication

        Public Sub New(ByVal iFunctionList() As SwitchAxes, ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
            pList = iFunctionList
            pApplication = iApplication
        End Sub

        ''' <summary>
        ''' Switches axes once for each delegate through inline Process calls, then updates and
        ''' renders once for the whole list.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim pFunction As SwitchAxes

            Try
                For Each pFunction In pList
                    BExThreads.Process(pFunction)
                Next
                pApplication.FrontendUpdate(False, False)
                pApplication.Render()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Friend Class ProcessValueHelpExecuter
        Inherits BExExecuter

        Dim pGridItem As BExItemGrid
        Dim pCoord As Point
        Dim pDimension As dramevel.bi.et.analyzer.api.BExDimension

        Public Sub New(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension, ByVal iGridItem As BExItemGrid)
            pDimension = iDimension
            pGridItem = iGridItem
        End Sub

        Public Overrides Sub Execute()
            Dim lDlg As Point
            With lDlg
                .X = pCoord.X
                .Y = pCoord.Y
            End With
        End Sub
    End Class


    Friend Class ProcessToggleConditionStateExecuter
        Inherits BExExecuter

        Dim pCondition As dramevel.bi.et.analyzer.api.BExCondition

        Public Sub New(ByVal iCondition As dramevel.bi.et.analyzer.api.BExCondition)
            pCondition = iCondition
        End Sub

        ''' <summary>
        ''' Only two states change anything: none becomes active and true becomes inactive. Any
        ''' other state leaves the condition as it is.
        ''' </summary>
        Public Overrides Sub Execute()
            If pCondition.Active = dramevel.bi.et.analyzer.api.BExCondition.BExConditionState.biw_none Then
                pCondition.SetActive(True)
            ElseIf pCondition.Active = dramevel.bi.et.analyzer.api.BExCondition.BExConditionState.biw_true Then
                pCondition.SetActive(False)
            End If
        End Sub
    End Class


    Friend Class ProcessToggleExceptionStateExecuter
        Inherits BExExecuter

        Dim pException As dramevel.bi.et.analyzer.api.BExException

        Public Sub New(ByVal iException As dramevel.bi.et.analyzer.api.BExException)
            pException = iException
        End Sub

        Public Overrides Sub Execute()
            ' Flips the exception's Active flag through SetActive. There is no update or render
            ' here.
            pException.SetActive(Not pException.Active)
        End Sub
    End Class


    Friend Class ThreadIconClicked
        Inherits BExExecuter

        Dim pIconName As String
        Dim pApplication As BExExcelApplication

        Public Sub New(ByVal iIconName As String, ByVal iApplication As BExExcelApplication)
            pIconName = iIconName
            pApplication = iApplication
            Me.oUserInteractionThread = True
        End Sub

        ''' <summary>
        ''' Flagged, so this runs inline on the calling thread. The icon is looked up by name within
        ''' this application's workbook. A missing icon ends the call quietly; a found one has its
        ''' click raised.
        ''' </summary>
        Public Overrides Sub Execute()
            Try
                Dim pIcon As BExShape = BExShape.Item(pIconName, pApplication.WorkbookName)
                If pIcon Is Nothing Then
                    Exit Sub
                End If
                pIcon.RaiseClicked()

            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                pApplication.Messages.AddFrontEndMessage("SD", _
                BExAddInTexts.BackendCutTheConnection, dramevel.bi.et.analyzer.api.BExMessage.MessageType.biw_error, _
                BExAddInTexts.BExThreads, "", "", False, "", "", "", "")
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        End Sub
    End Class


    Private Class ThreadSetStatusBar
        Inherits BExExecuter
        Dim pText As String

        Public Sub New(ByVal iText As String)
            pText = iText
        End Sub

        ''' <summary>
        ''' Runs on the status bar thread that Execute starts beside each backend thread. Command
        ''' bar buttons stay disabled for as long as IsBusy reports a live backend thread. After
        ''' that, the final status text depends on whether the active workbook's application holds
        ''' messages.
        ''' </summary>
        Public Overrides Sub Execute()
            Dim lApplication As dramevel.bi.et.analyzer.api.BExApplication
            Dim pMessageForm As Form

            BExMenu.EnableDisableCommandBarButtons(False)

            ' Created up front but used only when messages are shown automatically below.
            Dim lAutoOpenThread As BExInvoker = New BExInvoker

            ' 100 ms sleep time before displaying.
            Thread.Sleep(100)
            ' Each pass writes the text with zero to six dots, 100 ms apart, so a pass lasts 700
            ' ms. IsBusy is checked once per pass, so the animation can outlast the backend thread
            ' by up to one pass. If the backend thread ends within the first 100 ms, the loop
            ' never runs. This thread's name lacks the BackendThread prefix, so IsBusy does answer
            ' for it.
            Do While IsBusy()
                BExConnect.SetStatusBar(pText)
                Thread.Sleep(100)
                BExConnect.SetStatusBar(pText & ".")
                Thread.Sleep(100)
                BExConnect.SetStatusBar(pText & "..")
                Thread.Sleep(100)
                BExConnect.SetStatusBar(pText & "...")
                Thread.Sleep(100)
                BExConnect.SetStatusBar(pText & "....")
                Thread.Sleep(100)
                BExConnect.SetStatusBar(pText & ".....")
                Thread.Sleep(100)
                BExConnect.SetStatusBar(pText & "......")
                Thread.Sleep(100)

            Loop

            ' re-enable the buttons.
            BExMenu.EnableDisableCommandBarButtons(True)

            ' An empty active workbook name means there is no application to ask for messages.
            If BExConnect.ActiveWorkbookName = "" Then
                BExConnect.SetStatusBar(BExAddInTexts.Ready)
            Else
                lApplication = BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName)
                ' A workbook name with no matching application is reported through RaiseXMessage
                ' instead of setting a status text.
                If lApplication Is Nothing Then
                    BExXMessage.RaiseXMessage(New Exception("Application is nothing"))
                ElseIf lApplication.Messages.Count > 0 Then
                    ' The user setting decides between popping up the message form through the
                    ' invoker and leaving a status bar hint to double-click.
                    If BExUserSettings.DisplayMessagesAutomatically Then
                        BExConnect.SetStatusBar(BExAddInTexts.Ready)
                        ' use message form interface...
                        pMessageForm = New BExMessagePopup(lApplication.Messages)
                        lAutoOpenThread.SetForm(pMessageForm)
                        lAutoOpenThread.Show()
                    Else
                        BExConnect.SetStatusBar(BExAddInTexts.ThereAreMessageDoubleClickToDisplay)
                    End If
                Else
                    BExConnect.SetStatusBar(BExAddInTexts.Ready)
                End If
            End If
            ' Called last, after the final status text has been set. Execute calls
            ' BExStatusBar.UnHook at its start.
            BExConnect.InvokeHookStatusBar()
        End Sub
    End Class


    ''' <summary>
    ''' Central dispatch for every command. It runs the command inline when the caller is a backend
    ''' thread or the executer is flagged for user interaction. Otherwise, unless a backend thread
    ''' is still alive, it starts a new backend thread plus a fresh status bar thread. While a
    ''' backend thread is alive, such a request is dropped without notice.
    ''' </summary>
    Public Shared Sub Execute(ByVal iExecuter As BExExecuter)
        BExStatusBar.UnHook()
        Dim lBackendThread As Integer
        Dim lInvoke As Boolean
        Dim lBusy As Boolean

        If Not Thread.CurrentThread.Name Is Nothing AndAlso Thread.CurrentThread.Name.StartsWith("BackendThread") _
        Then
            ' An Integer instead of a Boolean, combined with the flag by Or below.
            lBackendThread = 1
        End If

        ' Or between an Integer and a Boolean yields a number, and any nonzero value converts to
        ' True. Example: 1 Or False gives 1, 0 Or True gives -1, and only 0 Or False gives False.
        lInvoke = lBackendThread Or iExecuter.UserInteractionThread

        ' True if function has to be executed synchronously - generally user interactions
        If lInvoke Then
            Try
                ' 2 and -4143 are the Excel XlMousePointer values xlWait and xlDefault. The
                ' cursor goes back to the default however Execute ends.
                BExConnect.ExcelApplication.Cursor = 2
                ' Only DeleteMe is caught here. Any other exception from an inline command reaches
                ' the caller once the Finally block has restored the cursor.
                iExecuter.Execute()
            Catch ex1 As dramevel.bi.et.analyzer.api.BExApplication.DeleteMe
                Trace.WriteLine("BExThreads.Execute1: " & ex1.Message)
            Finally
                BExConnect.ExcelApplication.Cursor = -4143
            End Try

            ' otherwise execute the function last called...
        Else
            ' The request is dropped, with no message and no queue, while another thread's backend
            ' thread is alive.
            lBusy = IsBusy()
            If lBusy Then
                Exit Sub
            End If

            ' A status bar thread still animating from an earlier run is aborted before it is
            ' replaced.
            If Not psStatusBarThread Is Nothing AndAlso psStatusBarThread.IsAlive Then
                Trace.WriteLine("BExThreads.Execute: There is a statusbar thread running")
                psStatusBarThread.Abort()
            End If

            ' A new thread object is needed each time because a started thread cannot be started
            ' again.
            Dim pStatusBarThreadObj As ThreadSetStatusBar
            pStatusBarThreadObj = New ThreadSetStatusBar(BExAddInTexts.AnalyzerIsProcessing)
            psStatusBarThread = New Thread(AddressOf pStatusBarThreadObj.Execute)
            psStatusBarThread.Name = "StatusbarThread"
            psStatusBarThread.IsBackground = True

            Dim lDefaultExecuter As DefaultExecuter = New DefaultExecuter(iExecuter)
            psBackendThread = New Thread(AddressOf lDefaultExecuter.Execute)
            ' Each name gets the BackendThread prefix, which IsBusy and the check at the top of
            ' Execute look for.
            psBackendThread.Name = NewBackendThreadName()
            ' Both threads are background threads, so they do not keep the process alive on exit.
            psBackendThread.IsBackground = True
            ' The backend thread starts before the status bar thread. The status thread's first
            ' IsBusy check, 100 ms later, can therefore see it alive.
            psBackendThread.Start()
            psStatusBarThread.Start()
        End If
    End Sub
    ''' <summary>
    ''' Updates the front end of the given application through the usual dispatch. By default it
    ''' does not render.
    ''' </summary>
    Friend Shared Sub ProcessFrontendUpdate(ByVal iApplication As BExExcelApplication, Optional ByVal iRender As Boolean = False)
        Dim lFrontendUpdateThread As ProcessFrontendUpdateExecuter
        lFrontendUpdateThread = New ProcessFrontendUpdateExecuter(iApplication, iRender)
        Execute(lFrontendUpdateThread)
    End Sub
    ''' <summary>
    ''' The Static counter survives between calls, so names run BackendThread_1, BackendThread_2 and
    ''' so on. Only the asynchronous branch of Execute calls this.
    ''' </summary>
    Private Shared Function NewBackendThreadName() As String
        Static backendIndex As Integer
        backendIndex += 1
        Return "BackendThread_" & backendIndex.ToString
    End Function
    ''' <summary>
    ''' This overload and those that follow look up the application of the active workbook at the
    ''' moment Process is called, on the calling thread, before any new thread starts.
    ''' </summary>
    Friend Shared Sub Process(ByVal iInvokeSelector As InvokeSelector)
        ' start thread and execute function
        Dim lExecuter As ProcessInvokeSelectorExecuter
        lExecuter = New ProcessInvokeSelectorExecuter(iInvokeSelector, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSwitchAxes As SwitchAxes)
        Dim lExecuter As ProcessSwitchAxesExecuter
        lExecuter = New ProcessSwitchAxesExecuter(iSwitchAxes, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSwitchAxesList() As SwitchAxes)
        Dim lExecuter As ProcessSwitchAxesListExecuter
        lExecuter = New ProcessSwitchAxesListExecuter(iSwitchAxesList, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension, ByVal iAxis As dramevel.bi.et.analyzer.api.BExDimension.BExAxis, ByVal iParentObjectName As String)
        Dim lExecuter As ProcessExpandExecuter
        lExecuter = New ProcessExpandExecuter(iDimension, iAxis, iParentObjectName)
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSetHierarchyState As SetHierarchyState, ByVal iActive As Boolean)
        Dim lExecuter As ProcessSetHierarchyStateExecuter
        lExecuter = New ProcessSetHierarchyStateExecuter(iSetHierarchyState, iActive, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSetHierarchyStateList() As SetHierarchyState, ByVal iActive As Boolean)
        Dim lExecuter As ProcessSetHierarchyStateListExecuter
        lExecuter = New ProcessSetHierarchyStateListExecuter(iSetHierarchyStateList, iActive, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub
    ''' <summary>
    ''' Taking only a data provider, this overload runs a Back step on it through
    ''' ProcessBackExecuter.
    ''' </summary>
    Friend Shared Sub Process(ByVal iDataProvider As dramevel.bi.et.analyzer.api.BExDataProvider)
        ' start thread and execute function
        Dim lExecuter As ProcessBackExecuter
        lExecuter = New ProcessBackExecuter(iDataProvider)
        Execute(lExecuter)
    End Sub
    Friend Shared Sub Process(ByVal iForward As Forward)
        Dim lExecuter As ProcessForwardExecuter

        ' start thread and execute function
        lExecuter = New ProcessForwardExecuter(iForward, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iForwardList() As Forward)
        ' start thread and execute function
        Dim lExecuter As ProcessForwardListExecuter
        lExecuter = New ProcessForwardListExecuter(iForwardList, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' A bare request maps to ProcessResetExecuter, which resets it.
    ''' </summary>
    Friend Shared Sub Process(ByVal iRequest As dramevel.bi.et.analyzer.api.BExRequest)
        ' start thread and execute function
        Dim lExecuter As ProcessResetExecuter
        lExecuter = New ProcessResetExecuter(iRequest)
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' A bare filter collection maps to filter removal without a render.
    ''' </summary>
    Friend Shared Sub Process(ByVal iFilters As dramevel.bi.et.analyzer.api.BExFilters)
        ' start thread and execute function
        Dim lExecuter As ProcessRemoveFilterExecuter
        lExecuter = New ProcessRemoveFilterExecuter(iFilters)
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iDimensions As dramevel.bi.et.analyzer.api.BExDimensions, ByVal iInfoObjectName1 As String, ByVal iInfoObjectName2 As String)
        ' start thread and execute function
        Dim lExecuter As ProcessExchangeExecuter
        lExecuter = New ProcessExchangeExecuter(iDimensions, iInfoObjectName1, iInfoObjectName2)
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSetFilterAndDrilldown As SetFilterAndDrillDown, ByVal iValue As String, ByVal iInfoObjectName As String)
        Dim lExecuter As ProcessSetFilterAndDrilldownExecuter
        lExecuter = New ProcessSetFilterAndDrilldownExecuter(iSetFilterAndDrilldown, iValue, iInfoObjectName, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSetFilterAndDrilldownList() As SetFilterAndDrillDown, ByVal iValue As String, ByVal iInfoObjectName As String)
        Dim lExecuter As ProcessSetFilterAndDrilldownListExecuter
        lExecuter = New ProcessSetFilterAndDrilldownListExecuter(iSetFilterAndDrilldownList, iValue, iInfoObjectName, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub


    Friend Shared Sub Process(ByVal iDrillToLevel As DrillToLevel, ByVal iLevel As String)
        Dim lExecuter As ProcessDrillToLevelExecuter
        lExecuter = New ProcessDrillToLevelExecuter(iDrillToLevel, iLevel, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iDrillToLevelList() As DrillToLevel, ByVal iLevel As String)
        Dim lExecuter As ProcessDrillToLevelListExecuter
        lExecuter = New ProcessDrillToLevelListExecuter(iDrillToLevelList, iLevel, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSetDrillState As SetDrillState, ByVal iPosition As String, ByVal iState As String)
        Dim lExecuter As ProcessSetDrillStateExecuter
        lExecuter = New ProcessSetDrillStateExecuter(iSetDrillState, iPosition, iState, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSetDrillStateList() As SetDrillState, ByVal iPosition As String, ByVal iState As String)
        ' start thread and execute function
        Dim lExecuter As ProcessSetDrillStateListExecuter
        lExecuter = New ProcessSetDrillStateListExecuter(iSetDrillStateList, iPosition, iState, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' iObjectName is passed to the executer, which stores it; only the values and the collapse
    ''' flag reach SetFilterValues.
    ''' </summary>
    Friend Shared Sub Process(ByVal iFilters As dramevel.bi.et.analyzer.api.BExFilters, ByVal iValues As System.Collections.ICollection, ByVal iObjectName As String, ByVal iCollapseAxis As Boolean)
        ' Start thread and execute function
        Dim lExecuter As ProcessSetFilterValuesExecuter
        lExecuter = New ProcessSetFilterValuesExecuter(iFilters, iValues, iObjectName, iCollapseAxis)
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension, ByVal iSortType As dramevel.bi.et.analyzer.api.BExDimension.BExSortType, ByVal iSortDirection As dramevel.bi.et.analyzer.api.BExDimension.BExSortDirection, ByVal iObjectName As String)
        Dim lExecuter As ProcessSortExecuter
        lExecuter = New ProcessSortExecuter(iDimension, iSortType, iSortDirection, iObjectName)
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSubmitDialogue As SubmitDialogue)
        ' start thread and execute function
        Dim lExecuter As ProcessSubmitDialogueExecuter
        lExecuter = New ProcessSubmitDialogueExecuter(iSubmitDialogue, BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName))
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' An empty iName selects the active workbook's application; any other name looks up that
    ''' workbook's application. By default the parameter renders afterwards and runs on a backend
    ''' thread.
    ''' </summary>
    Friend Shared Sub Process(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter, Optional ByVal iFrontendUpdate As Boolean = True, Optional ByVal iName As String = "", Optional ByVal iUserInteractionThread As Boolean = False)
        Dim lExecuter As ProcessExecuter
        If iName = "" Then
            lExecuter = New ProcessExecuter(BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName), iParameter, iFrontendUpdate, iUserInteractionThread)

        Else
            lExecuter = New ProcessExecuter(BExExcelApplication.BExApplication(iName), iParameter, iFrontendUpdate, iUserInteractionThread)

        End If
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' With iApplication left as Nothing, the list ends without its own final update and render.
    ''' </summary>
    Friend Shared Sub Process(ByVal iParameterList() As dramevel.bi.et.analyzer.api.BExParameter, Optional ByVal iName As String = "", Optional ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication = Nothing)
        Dim lExecuter As ProcessListExecuter
        lExecuter = New ProcessListExecuter(iParameterList, iName, iApplication)
        Execute(lExecuter)
    End Sub

    Friend Shared Sub Process(ByVal iSub As [Sub])
        Dim lExecuter As ProcessSubExecuter
        lExecuter = New ProcessSubExecuter(iSub)
        Execute(lExecuter)
    End Sub
    ''' <summary>
    ''' Raises the named icon's click inline, since ThreadIconClicked is flagged for user
    ''' interaction.
    ''' </summary>
    Friend Shared Sub Process(ByVal iIconName As String, ByVal iApplication As BExExcelApplication)
        Dim lExecuter As ThreadIconClicked
        lExecuter = New ThreadIconClicked(iIconName, iApplication)
        Execute(lExecuter)
    End Sub
    ''' <summary>
    ''' Takes the Boolean-returning Refresh delegate; its result is ignored by ProcessRefExecuter.
    ''' </summary>
    Friend Shared Sub Process(ByVal iSub As Refresh)
        Dim lExecuter As ProcessRefExecuter
        lExecuter = New ProcessRefExecuter(iSub)
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' Defaults to empty ids and runs inline, since ProcessOpenQueryExecuter is flagged.
    ''' </summary>
    Friend Shared Sub ProcessOpenQuery(Optional ByVal iCompId As String = "", Optional ByVal iInfoCube As String = "", Optional ByVal iGenUniID As String = "")
        Dim lExecuter As ProcessOpenQueryExecuter
        lExecuter = New ProcessOpenQueryExecuter(iCompId, iInfoCube, iGenUniID)
        Execute(lExecuter)
    End Sub
    Friend Shared Sub ProcessOpenView(Optional ByVal iViewName As String = "")
        Dim lExecuter As ProcessOpenViewExecuter
        lExecuter = New ProcessOpenViewExecuter(iViewName)
        Execute(lExecuter)
    End Sub
    Friend Shared Sub ProcessOpenWorkbook(Optional ByVal iWorkbookId As String = "")
        Dim lExecuter As ProcessOpenWorkbookExecuter
        lExecuter = New ProcessOpenWorkbookExecuter(iWorkbookId)
        Execute(lExecuter)
    End Sub
    ''' <summary>
    ''' Refreshes the given application, not the active workbook's, on a backend thread.
    ''' </summary>
    Friend Shared Sub ProcessRefresh(ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
        Dim lExecuter As BExExecuter
        lExecuter = New ProcessRefreshExecuter(iApplication)
        Execute(lExecuter)
    End Sub
    Friend Shared Sub ProcessRefreshVariables(ByVal iApplication As dramevel.bi.et.analyzer.api.BExApplication)
        Dim lExecuter As ProcessRefreshVariablesExecuter
        lExecuter = New ProcessRefreshVariablesExecuter(iApplication)
        Execute(lExecuter)
    End Sub

    ''' <summary>
    ''' Acts only while a backend thread is alive. It aborts that thread and joins it, then does the
    ''' same for the status bar thread. With no live backend thread, the status bar thread is left
    ''' alone.
    ''' </summary>
    Public Shared Sub TerminateThreads()
        If Not psBackendThread Is Nothing AndAlso psBackendThread.IsAlive Then
            Trace.WriteLine("Killing thread: " & psBackendThread.Name)
            Trace.Flush()
            psBackendThread.Abort()
            ' Join blocks until the aborted thread has finished unwinding, so the status bar
            ' thread is handled only after that.
            psBackendThread.Join()

            If psBackendThread.IsAlive Then
                BExXMessage.RaiseXMessage(New Exception(" TerminateThreads : Killing of backend thread "))
            End If
            Trace.WriteLine("BExThreads.TerminatThreads: BackendThread Terminated")
            Trace.Flush()

            If Not psStatusBarThread Is Nothing Then
                psStatusBarThread.Abort()
                psStatusBarThread.Join()

                If psStatusBarThread.IsAlive Then
                    BExXMessage.RaiseXMessage(New Exception(" TerminateThreads : Killing of statusbar thread "))
                End If
            End If
            Trace.WriteLine("BExThreads.TerminatThreads: StatusBarThread terminated")
            Trace.Flush()
        End If
    End Sub

End Class
