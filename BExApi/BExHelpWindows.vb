' Opens the server dialogs for opening and saving objects and for picking filter values, and sends
' a process-dialog start event before each dialog and an end event after it. The Shared open and
' save methods act only when CommunicationFactory reports a connection, and each gets a real
' open/save services provider. Where a method catches OSFatalServerMsgException it logs off, and
' it passes other exceptions to RaiseXMessage. An instance listens to its application's ProcessCmd
' event and dispatches on CMD, and SelectFilter writes the user's choices back into that same
' parameter object as numbered FILTER_* entries with DIALOG_STATE, or sets CMD to NOTHING.
' ValueHelp is a Shared variant that returns the chosen values as a string array instead of
' writing them into a parameter.
Imports dramevel.bi.framework
Imports dramevel.bi.et.selector.BExSelectorDialog
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.communication.api
Imports dramevel.bi.et.communication
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.BExOpenSaveServices

''' <summary>
''' An instance is only needed to handle commands for one application, because the open, save and
''' value-help helpers are Shared.
''' </summary>
Public Class BExHelpWindows
    ''' <summary>
    ''' Application whose ProcessCmd event this instance handles, and whose DataProviders and
    ''' Messages SelectFilter uses.
    ''' </summary>
    Dim pApp As BExApplication
    Private Shared psCount As Integer

    Public Sub New(ByVal iApplication As BExApplication)
        pApp = iApplication
        ' Each AddHandler adds a separate subscription, so every instance built for the same
        ' application handles each command once.
        AddHandler pApp.ProcessCmd, AddressOf ProcessCmd
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no connection or when OpenObject throws, because the result is
    ''' only assigned after OpenObject returns. It has no OSFatalServerMsgException branch, so that
    ''' error also goes to RaiseXMessage.
    ''' </summary>
    Public Shared Function OpenPlanningFunction() As OSOpenResult
        If CommunicationFactory.Connected Then
            Dim lOpenSaveServicesProvider As IOSServicesProvider = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
            Try
                Dim lOpenResult As OSOpenResult
                ' The end event is sent both after OpenObject and in the catch, so every start
                ' sent inside the Try is matched by an end.
                BExApplication.SendProcessDialogStartEvent("OPEN_DIALOG")
                lOpenResult = lOpenSaveServicesProvider.OpenObject(BExObjectType.ePPFBase)
                BExApplication.SendProcessDialogEndEvent()
                OpenPlanningFunction = lOpenResult
            Catch ex As Exception
                BExApplication.SendProcessDialogEndEvent()
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Works the same way as OpenPlanningFunction but opens the planning sequence type, with the
    ''' same Nothing result on failure or no connection.
    ''' </summary>
    Public Shared Function OpenPlanningSequence() As OSOpenResult
        If CommunicationFactory.Connected Then
            Dim lOpenSaveServicesProvider As IOSServicesProvider = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
            Try
                Dim lOpenResult As OSOpenResult
                BExApplication.SendProcessDialogStartEvent("OPEN_DIALOG")
                lOpenResult = lOpenSaveServicesProvider.OpenObject(BExObjectType.ePlanningSequence)
                BExApplication.SendProcessDialogEndEvent()
                OpenPlanningSequence = lOpenResult
            Catch ex As Exception
                BExApplication.SendProcessDialogEndEvent()
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' The second OpenObject argument lists the object types offered in the dialog. iWithViews adds
    ''' eQueryView to the web template and query types.
    ''' </summary>
    Public Shared Function OpenQuery(Optional ByVal iWithViews As Boolean = False) As OSOpenResult
        If CommunicationFactory.Connected Then
            Dim lOpenSaveServicesProvider As IOSServicesProvider = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
            Try
                Dim lOpenResult As OSOpenResult
                BExApplication.SendProcessDialogStartEvent("OPEN_DIALOG")
                If iWithViews Then
                    lOpenResult = lOpenSaveServicesProvider.OpenObject(BExObjectType.eQuery, New BExObjectType() {BExObjectType.eWebTemplateBase, BExObjectType.eQuery, BExObjectType.eQueryView})
                Else
                    lOpenResult = lOpenSaveServicesProvider.OpenObject(BExObjectType.eQuery, New BExObjectType() {BExObjectType.eWebTemplateBase, BExObjectType.eQuery})
                End If
                BExApplication.SendProcessDialogEndEvent()
                OpenQuery = lOpenResult
            Catch ex As OSFatalServerMsgException
                BExApplication.SendProcessDialogEndEvent()
                CommunicationFactory.LogOff()
            Catch ex As Exception
                BExApplication.SendProcessDialogEndEvent()
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' The start event is sent before the Try, and each path through the Try sends the end event.
    ''' The result is Nothing when there is no connection or the open fails.
    ''' </summary>
    Public Shared Function OpenWorkbook(Optional ByVal iWindowsHandle As Integer = 0) As OSOpenResult
        Dim lOpenResult As OSOpenResult
        If CommunicationFactory.Connected Then
            BExApplication.SendProcessDialogStartEvent("OPEN_DIALOG")
            Dim lOpenSaveServicesProvider As IOSServicesProvider = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
            Try
                ' Omitted arguments keep the provider's defaults. BExAPITexts.OpenWorkbook goes in
                ' the fourth position.
                lOpenResult = lOpenSaveServicesProvider.OpenObject(BExObjectType.eWorkbook, , , BExAPITexts.OpenWorkbook)
                BExApplication.SendProcessDialogEndEvent()
            Catch ex As OSFatalServerMsgException
                BExApplication.SendProcessDialogEndEvent()
                CommunicationFactory.LogOff()
            Catch ex As Exception
                BExApplication.SendProcessDialogEndEvent()
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If
        Return lOpenResult
    End Function

    ''' <summary>
    ''' Called once the save dialog has produced a name and text. It must write the view under
    ''' iViewName and return True, because only True leads to post-processing on the server.
    ''' </summary>
    Public Delegate Function DoPhysicalViewSaving(ByVal iViewName As String, ByVal iText As String) As Boolean
    ''' <summary>
    ''' Saving has two phases. SaveObjectAsNew runs the server dialog, then the caller's delegate
    ''' does the actual write. If the dialog throws or yields no result, the result stays Nothing
    ''' and the delegate is never called.
    ''' </summary>
    Public Shared Sub SaveView(ByVal iText As String, _
                                ByVal iDoSaving As DoPhysicalViewSaving)
        If CommunicationFactory.Connected Then
            BExApplication.SendProcessDialogStartEvent("SAVE_DIALOG")
            Dim lOpenSaveServicesProvider As IOSServicesProvider = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
            Dim lOSSaveAsNewResult As OSSaveAsNewResult
            Try
                lOSSaveAsNewResult = lOpenSaveServicesProvider.SaveObjectAsNew(BExObjectType.eQueryView, "", iText)
                BExApplication.SendProcessDialogEndEvent()
            Catch ex As OSFatalServerMsgException
                BExApplication.SendProcessDialogEndEvent()
                CommunicationFactory.LogOff()
            Catch ex As Exception
                BExApplication.SendProcessDialogEndEvent()
                BExXMessage.RaiseXMessage(ex)
            End Try
            If Not lOSSaveAsNewResult Is Nothing Then
                Try
                    ' The technical name chosen in the dialog becomes the view name that the
                    ' delegate writes under.
                    Dim lSaveAsNewSuccess As Boolean = iDoSaving.Invoke(lOSSaveAsNewResult.ObjectInfo.ObjTechName, lOSSaveAsNewResult.ObjectInfo.ObjText)
                    If lSaveAsNewSuccess Then
                        ' ObjKey is set to that same technical name before PostProcessSaveAsNew,
                        ' so the registered object is keyed by the name the delegate used.
                        lOSSaveAsNewResult.ObjectInfo.ObjKey = lOSSaveAsNewResult.ObjectInfo.ObjTechName
                        lOpenSaveServicesProvider.PostProcessSaveAsNew(lOSSaveAsNewResult)
                    End If
                Catch ex As OSFatalServerMsgException
                    CommunicationFactory.LogOff()
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called with a generated workbook ID and the text chosen in the dialog. Returning True
    ''' triggers PostProcessSaveAsNew.
    ''' </summary>
    Public Delegate Function DoPhysicalWorkbookSaving(ByVal iWorkbookID As String, ByVal iText As String) As Boolean

    ''' <summary>
    ''' Follows the same two-phase flow as SaveView. It returns the messages from post-processing
    ''' only when the delegate succeeds, and Nothing in every other case.
    ''' </summary>
    Public Shared Function SaveWorkbook(ByVal iText As String, _
                                        ByVal iDoSaving As DoPhysicalWorkbookSaving) As BExMsg.BExMessages

        If CommunicationFactory.Connected Then
            BExApplication.SendProcessDialogStartEvent("SAVE_DIALOG")
            Dim lOpenSaveServicesProvider As IOSServicesProvider = OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
            Dim lOSSaveAsNewResult As OSSaveAsNewResult
            Try
                ' A GUID from GetGuid25 goes to the dialog as the object's technical name, along
                ' with the caller's text and the save text in the fifth position.
                lOSSaveAsNewResult = lOpenSaveServicesProvider.SaveObjectAsNew(BExObjectType.eWorkbook, _
                                                                                BExGUID.GetGuid25(), _
                                                                                iText, _
                                                                                , _
                                                                                BExAPITexts.SaveWorkbook)
                BExApplication.SendProcessDialogEndEvent()
            Catch ex As OSFatalServerMsgException
                BExApplication.SendProcessDialogEndEvent()
                CommunicationFactory.LogOff()
            Catch ex As Exception
                BExApplication.SendProcessDialogEndEvent()
                BExXMessage.RaiseXMessage(ex)
            End Try
            If Not lOSSaveAsNewResult Is Nothing Then
                ' GetGuid25 is called again here, and this new ID is what the delegate saves under
                ' and what later becomes ObjKey.
                Dim lWorkbookID As String = BExGUID.GetGuid25()
                Try
                    Dim lSaveAsNewSuccess As Boolean = iDoSaving.Invoke(lWorkbookID, lOSSaveAsNewResult.ObjectInfo.ObjText)
                    Dim lMessages As BExMsg.BExMessages
                    If lSaveAsNewSuccess Then
                        lOSSaveAsNewResult.ObjectInfo.ObjKey = lWorkbookID
                        ' Whatever messages PostProcessSaveAsNew leaves in lMessages are returned
                        ' to the caller.
                        lOpenSaveServicesProvider.PostProcessSaveAsNew(lOSSaveAsNewResult, lMessages)
                        Return lMessages
                    End If
                Catch ex As OSFatalServerMsgException
                    CommunicationFactory.LogOff()
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try
            End If
        End If
        ' Reached when there is no connection, when the dialog gave no result, when the delegate
        ' returned False, or after a handled exception.
        Return Nothing
    End Function

    ''' <summary>
    ''' The command name is read from CMD at index 0. OPEN_QUERY only writes a trace line, and any
    ''' command not listed is ignored.
    ''' </summary>
    Private Sub ProcessCmd(ByVal iParameter As BExParameter)
        Dim lCommand As String
        Dim lDataProvider As String
        Dim lDimension As BExDimension
        Dim lInfoObject As String
        lCommand = iParameter.Item("CMD", 0)
        Select Case lCommand
            Case "OPEN_QUERY"
                System.Diagnostics.Trace.WriteLine("BExHelpWindows.ProcessCmd:01")
            Case "INVOKE_SELECTOR"
                lInfoObject = iParameter.Item("IOBJNM", 0)
                lDataProvider = iParameter.Item("DATA_PROVIDER", 0)
                ' Finds the data provider named by DATA_PROVIDER, then the dimension in its
                ' request named by IOBJNM. A missing name surfaces as whatever exception those
                ' collections throw.
                lDimension = pApp.DataProviders(lDataProvider).Request.Dimensions(lInfoObject)
                SelectFilter(lDimension, iParameter)
            Case "OPEN_WORKBOOK"
                OpenWorkbook()
        End Select
    End Sub

    ''' <summary>
    ''' Structure dimensions go to the member selector, and all others go to the value selector,
    ''' which is prefilled with the dimension's current filters. Results are written into iParameter
    ''' for the caller that raised the command.
    ''' </summary>
    Private Sub SelectFilter(ByVal iDimension As BExDimension, ByVal iParameter As BExParameter)
        Dim lInfoProvider As String
        ' One start event covers both branches, and the end event at the bottom is sent after
        ' either branch finishes.
        BExApplication.SendProcessDialogStartEvent("SELECTOR")
        If Not iDimension.IsStructure Then
            Try
                'neu - erstmal 23.01.2005
                lInfoProvider = iParameter.Item("INFOCUBE", 0)
                Dim lDataProvider As String = iParameter.Item("DATA_PROVIDER", 0)
                Dim lSelector As New SelUIDialog
                Dim lSelContext As ISelContext


                ' With an active hierarchy, the selector context also gets the hierarchy name,
                ' version and key date, so the values come from that hierarchy.
                If iDimension.HierarchyActive = True Then
                    Dim lKeyDate As String
                    ' A key date of all zeros is replaced by the latest date this format can
                    ' express.
                    If iDimension.HierarchyDate = "00000000" Then
                        lKeyDate = "99991231"
                    Else
                        lKeyDate = iDimension.HierarchyDate
                    End If
                    Dim lFInfo As New System.Globalization.DateTimeFormatInfo
                    lFInfo.ShortDatePattern = "yyyyMMdd"
                    ' Format "d" uses ShortDatePattern, so "99991231" parses to 31 December 9999.
                    ' A key date that does not match yyyyMMdd throws and is passed to
                    ' RaiseXMessage below.
                    Dim lDate As Date = Date.ParseExact(lKeyDate, "d", lFInfo)
                    lSelContext = SELContextFactory.GetDefaultContext(SELTCaller.eAnalyzer, iDimension.InfoObject, lInfoProvider, iDimension.HierarchyName, iDimension.HierarchyVersion, lDate)
                    lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.eMultiValueOrder
                    lSelContext.SelectionObject.IsHierarchyActive = True
                Else
                    lSelContext = SELContextFactory.GetDefaultContext(SELTCaller.eAnalyzer, iDimension.InfoObject, lInfoProvider)
                End If

                ' The selector reads values through the session of the request that owns the
                ' dimension.
                lSelContext.SelectionObject.SessionHandle = pApp.DataProviders(lDataProvider).Request.Handle
                lSelContext.SelectionObject.ReadMode = SELTReadMode.eReadModeAllIncludingText

                Dim lFilter As BExFilter
                ' Each existing filter becomes a preselected value, so the dialog opens showing
                ' the current restriction.
                For Each lFilter In iDimension.Filters
                    Dim lSelVal As ISelFullSelectedValue = lSelContext.Selections.CreateSelectedValue
                    lSelVal.ValueLowExt = lFilter.LowExt
                    lSelVal.ValueLowText = lFilter.LowText
                    lSelVal.ValueHighExt = lFilter.HighExt
                    lSelVal.ValueHighText = lFilter.HighText
                    lSelVal.ValueLowInt = lFilter.Low
                    ' The filter's low and high flags are converted directly to the selector's
                    ' flag enum, so their numeric values must match.
                    lSelVal.LowFlag = CType(lFilter.Factor.LOWFLAG, SELTLowHighFlag)
                    lSelVal.HighFlag = CType(lFilter.Factor.HIGHFLAG, SELTLowHighFlag)
                    lSelVal.ValueHighInt = lFilter.High
                    ' Operator und Sign angeben
                    lSelVal.ValueOperator = lFilter.OperatorString
                    lSelVal.ValueSign = lFilter.SignString

                    ' An Equal filter with a non-empty High marks a hierarchy node. High is passed
                    ' as the node's InfoObject name, and the value is flagged as a node.
                    If lFilter.Operator = BExFilters.BExOperator.Equal AndAlso Not lFilter.High = "" Then
                        lSelVal.NodeIObjName = lFilter.High
                        lSelVal.HierNameFlag = SELTLowHighFlag.eValueFlagNode
                    End If
                    lSelVal.InfoObjectName = iDimension.InfoObject
                    lSelContext.Selections.Add(lSelVal)

                    ' Reassigned on every pass, so after the loop the dialog holds all prefilled
                    ' values. With no filters it is never set here.
                    lSelector.Selections = lSelContext.Selections
                Next
                lSelector.SelectorContext = lSelContext
                ' When value help is not allowed, an error message is added and CMD becomes
                ' NOTHING, so the caller applies no filter.
                If lSelector.SelectorContext.SelectionObject.AllowValueHelp = True Then
                    ' A confirmed dialog copies its selections into the parameter. A cancelled
                    ' dialog sets CMD to NOTHING instead.
                    If (lSelector.ShowSelector() = True) Then
                        CopySelectionToParameter(lSelector, iParameter)
                    Else
                        iParameter.Add("CMD", "NOTHING")
                    End If
                Else
                    pApp.Messages.AddFrontEndMessage("CIS", BExAPITexts.CannotInvokeValueHelpForThisCharacteristic, BExMessage.MessageType.Error, "BExHelpWindows - SelectFilter")
                    iParameter.Add("CMD", "NOTHING")
                End If
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        Else 'Is Structure
            SetFilterForStructureMembers(iDimension, iParameter)
        End If
        BExApplication.SendProcessDialogEndEvent()
    End Sub

    ''' <summary>
    ''' No info provider is passed, the dialog is not prefilled, and iSingleValue chooses the
    ''' single-value caller mode. The result is empty for structure dimensions, when value help is
    ''' not allowed, or when the dialog is cancelled. iText chooses whether texts or external keys
    ''' are returned.
    ''' </summary>
    Public Shared Function ValueHelp(ByVal iDimension As BExDimension, ByVal iSingleValue As Boolean, ByVal iText As Boolean) As String()
        Dim lArr As New ArrayList
        Dim lKeyDate As String
        Dim lSelContext As ISelContext
        BExApplication.SendProcessDialogStartEvent("SELECTOR")
        Try
        If Not iDimension.IsStructure Then
            Dim lSelector As New SelUIDialog
            If iDimension.HierarchyActive Then
                If iDimension.HierarchyDate = "00000000" Then
                    lKeyDate = "99991231"
                Else
                    lKeyDate = iDimension.HierarchyDate
                End If
                Dim lFInfo As New System.Globalization.DateTimeFormatInfo
                lFInfo.ShortDatePattern = "yyyyMMdd"
                Dim lDate As Date = Date.ParseExact(lKeyDate, "d", lFInfo)
                If iSingleValue Then
                    lSelContext = SELContextFactory.GetDefaultContext(SELTCaller.eAnalyzerSingleValue, iDimension.InfoObject, Nothing, iDimension.HierarchyName, iDimension.HierarchyVersion, lDate)
                Else
                    lSelContext = SELContextFactory.GetDefaultContext(SELTCaller.eAnalyzer, iDimension.InfoObject, Nothing, iDimension.HierarchyName, iDimension.HierarchyVersion, lDate)
                End If
                lSelContext.SelectionObject.HierMultiplicity = SELTMultiplicity.eMultiValueOrder
                lSelContext.SelectionObject.IsHierarchyActive = True
            Else
                If iSingleValue Then
                    lSelContext = SELContextFactory.GetDefaultContext(SELTCaller.eAnalyzerSingleValue, iDimension.InfoObject, "")
                Else
                    lSelContext = SELContextFactory.GetDefaultContext(SELTCaller.eAnalyzer, iDimension.InfoObject, "")
                End If
            End If
            ' Only texts are read, and the value-help selector type is used, unlike SelectFilter.
            lSelContext.SelectionObject.ReadMode = SELTReadMode.eReadModeText
            lSelContext.SelectorType = SELTSelectorType.eValuehelp ' to avoid hierarchies to be shown for restricted hierarchy values
            lSelector.SelectorContext = lSelContext
            If lSelector.SelectorContext.SelectionObject.AllowValueHelp = True Then
                If (lSelector.ShowSelector() = True) Then
                    For Each lValue As ISelSelectedValue In lSelector.Selections
                        If iText Then
                            lArr.Add(lValue.ValueLowText)
                        Else
                            lArr.Add(lValue.ValueLowExt)
                        End If
                    Next
                End If
            End If
        End If
        Finally
            ' There is no Catch, so exceptions reach the caller, but Finally still sends the end
            ' event.
            BExApplication.SendProcessDialogEndEvent()
        End Try
        ' The ArrayList holds only strings, so ToArray with the String type yields a typed String
        ' array.
        Return CType(lArr.ToArray(GetType(String)), String())
    End Function

    Private Shared Sub CopySelectionToParameter(ByVal lSelector As SelUIDialog, ByRef iParameter As BExParameter)
        Dim i As Integer = 0
        ' A dialog confirmed with nothing selected is reported as CANCELED, and one with at least
        ' one value as OKAY.
        If lSelector.Selections.Count = 0 Then
            iParameter.Add("DIALOG_STATE", "CANCELED")
        Else
            iParameter.Add("DIALOG_STATE", "OKAY")
        End If
        For Each OneValue As ISelFullSelectedValue In lSelector.Selections
            ' Indexes start at 1 and go up by one per selection, so three selections write entries
            ' at indexes 1, 2 and 3.
            i = i + 1
            iParameter.Add("FILTER_IOBJNM", i, OneValue.InfoObjectName)
            iParameter.Add("FILTER_VALUE_LOW", i, OneValue.ValueLowInt)
            iParameter.Add("FILTER_VALUE_HIGH", i, OneValue.ValueHighInt)
            iParameter.Add("FILTER_OPERATOR", i, OneValue.ValueOperator)
            ' If node values are selected, NodeIObjName is filled
            If Not OneValue.NodeIObjName Is Nothing AndAlso OneValue.NodeIObjName <> "" Then
                iParameter.Add("FILTER_NODE_IOBJNM", i, OneValue.NodeIObjName)
            End If
            iParameter.Add("FILTER_SIGN", i, OneValue.ValueSign)
            ' For BT, a second pair of FILTER_VALUE_LOW and FILTER_VALUE_HIGH entries is added at
            ' the same index with the NC variants, after the regular values.
            If OneValue.ValueOperator = "BT" Then
                iParameter.Add("FILTER_VALUE_LOW", i, OneValue.ValueLowIntNC)
                iParameter.Add("FILTER_VALUE_HIGH", i, OneValue.ValueHighIntNC)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets the user choose members of a structure dimension. Results are written as FILTER_VALUE
    ''' entries with no low/high pair, node or BT handling.
    ''' </summary>
    Private Sub SetFilterForStructureMembers(ByVal iDimension As BExDimension, ByVal iParameter As BExParameter)
        Dim lCount As Integer = 0

        Try
            Dim lSelContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.eMember, iDimension.InfoObject)
            ' The dialog lists the dimension's own members instead of values read from the server.
            lSelContext.ValueSource = New SelStructureMemberSelections(iDimension.Members)
            lSelContext.SelectionObject.AllowValues = True
            lSelContext.Selections.Clear()

            'add all members of the structures to the selection
            Dim lMember As BExMember
            Dim lAllVisible As Boolean = True   'set to true if all members are set visible
            ' Visible members are preselected by element UID. With three members and one hidden,
            ' two are preselected.
            For Each lMember In iDimension.Members
                If lMember.Visiblity = BExMember.BExVisibility.Visible Then
                    Dim lValue As ISelFullSelectedValue = lSelContext.Selections.CreateSelectedValue
                    lValue.ValueLowInt = lMember.ElementUID()
                    lValue.ValueLowExt = lMember.toString()
                    lValue.ValueLowText = lMember.toString()
                    lValue.ValueOperator = "EQ"
                    lValue.InfoObjectName = iDimension.InfoObject
                    lSelContext.Selections.Add(lValue)
                Else
                    lAllVisible = False '         there is at least one member set invisible
                End If
            Next

            ' When no member is hidden, nothing is preselected, so the dialog opens empty instead
            ' of with every member ticked.
            If lAllVisible Then 'do not offer pre selections if all are visible
                lSelContext.Selections.Clear()
            End If

            Dim lSelector As New SelUIDialog
            lSelector.Selections = lSelContext.Selections
            lSelector.SelectorContext = lSelContext
            If lSelector.ShowSelector() = True Then
                If lSelector.Selections.Count = 0 Then
                    iParameter.Add("DIALOG_STATE", "CANCELED")
                Else
                    iParameter.Add("DIALOG_STATE", "OKAY")
                End If
                ' Indexes start at 1, and each member's element UID is written as FILTER_VALUE.
                For Each lSelVal As ISelFullSelectedValue In lSelector.Selections
                    lCount = lCount + 1
                    iParameter.Add("FILTER_IOBJNM", lCount, lSelVal.InfoObjectName)
                    iParameter.Add("FILTER_VALUE", lCount, lSelVal.ValueLowInt)
                    iParameter.Add("FILTER_OPERATOR", lCount, lSelVal.ValueOperator)
                    iParameter.Add("FILTER_SIGN", lCount, lSelVal.ValueSign)
                Next
            Else
                ' A cancelled member dialog sets CMD to NOTHING, the same as in SelectFilter.
                iParameter.Add("CMD", "NOTHING")
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub
End Class
