' Forwards selector requests to back-end function modules through CommunicationFactory.RZX0 and
' CommunicationFactory.RSR_XLS_RFC, calling only while CommunicationFactory reports a connection.
' Most wrappers then check eSubRc. On a nonzero code they let FillErrorObjectFromR3 fetch the
' latest back-end message and show it in a message box. When not connected, the tables and eSubRc
' keep the caller's values, so a nonzero eSubRc passed in still leads to a dialog.
' SAPNetInterfaceGet and SAPVariablesGet implement ISelRFCInterface; all other methods are Shared.
Imports System
Imports SAP.Connector
Imports sap.rfc.j2e
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports dramevel.bi.et.gui.rspls
Imports dramevel.bi.et.Communication
Imports Microsoft.Win32
Imports dramevel.bi.et.Common
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication.RSR_XLS_RFC

Public Class SelRfcInterface
    Implements ISelRFCInterface

    ''' <summary>
    ''' Class name written into each log entry made by SAPNetInterfaceGet.
    ''' </summary>
    Private Const cClassName As String = "SelRfcInterface"

    Private Const RBcColMsgRowNo As String = "ZEILE"
    Private Const RBcColMsgType As String = "MSGTY"
    Private Const RBcColMsgContent As String = "TEXT"
    Private Const RBcColMsgClass As String = "ARBGB"
    Private Const RBcColMsgNumber As String = "TXTNR"

    Private Const RBcMsgError As String = "E"
    Private Const RBcMsgWarning As String = "W"
    Private Const RBcMsgAbort As String = "A"
    Private Const RBcMsgInfo As String = "I"
    Private Const RBcMsgSuccess As String = "S"

    ''' <summary>
    ''' Turns the latest back-end message into a message box and sets eIsAllowed: False for abort
    ''' and error, True for warning, success and info. A code of 100 or more returns at once with no
    ''' dialog and eIsAllowed unchanged.
    ''' </summary>
    Private Shared Sub FillErrorObjectFromR3(ByRef eIsAllowed As Boolean, Optional ByVal iSubrc As Integer = 0, Optional ByRef eErrorObject As Object = Nothing, Optional ByVal iErrorTitle As String = "")
        Dim vErrorText As String
        Dim vTyp, vSubrc, vSubc As String
        Dim llMessageEntry As dramevel.bi.et.Communication.RZX0.RRX_MESG
        Dim lErrorEntry As Integer
        Dim mMessages As dramevel.bi.et.Communication.RZX0.RRX_MESGTable

        If iSubrc >= 100 Then
            Exit Sub
        End If

        ' Messages are requested only when the connection reports a server version; otherwise
        ' mMessages stays Nothing and the fallback text below is used.
        If dramevel.bi.et.Communication.CommunicationFactory.SAPConnection.ServerVersion <> "" Then
            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxMessagesGet("1", mMessages, lErrorEntry)
        End If
        ' lErrorEntry is the return code of the message request; a nonzero code, a Nothing list or
        ' an empty list all count as no message.
        If (lErrorEntry = 0) AndAlso Not mMessages Is Nothing AndAlso Not mMessages.Count = 0 Then

            If mMessages.Count > 0 Then
                ' Only the last entry, the most recent message, is taken.
                llMessageEntry = mMessages.Item(mMessages.Count - 1)
                vSubc = llMessageEntry.ARBGB
                vSubrc = llMessageEntry.TXTNR
                vTyp = llMessageEntry.MSGTY
                vErrorText += llMessageEntry.TEXT
            End If
        End If

        ' Len of Nothing is 0, so this covers both the case of no message and that of a message
        ' with an empty type.
        If Len(vTyp) <= 0 Then
            'no message is received from backend
            'so there is a backend error and user is not allowed to continue
            vTyp = RBcMsgError
            vErrorText = "Operation failed! No detailed error information from backend available"
        End If

        ' Reset on every path past the early exit, whatever message was found.
        eErrorObject = Nothing

        Select Case vTyp
            Case RBcMsgAbort
                MsgBox(vErrorText, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, iErrorTitle)
                eIsAllowed = False

            Case RBcMsgError
                MsgBox(vErrorText, MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, iErrorTitle)
                eIsAllowed = False

            ' For these types the user may continue, and the message is still shown.
            Case RBcMsgWarning, RBcMsgSuccess, RBcMsgInfo
                eIsAllowed = True
                MsgBox(vErrorText, MsgBoxStyle.OKOnly Or MsgBoxStyle.Information, iErrorTitle)

        End Select
    End Sub


    ''' <summary>
    ''' Sends a one-row request that holds only the object name. The back end fills etCobPro,
    ''' etIObjCmp and eSubRc.
    ''' </summary>
    Public Shared Sub SAPSingleInfoObjectGet(ByVal iObjName As String, ByVal iObjVers As String, ByRef eTextLong As String, _
                        ByRef etCobPro As dramevel.bi.et.Communication.RZX0.RSZ_X_COBPROTable, ByRef etIObjCmp As dramevel.bi.et.Communication.RZX0.RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer)
        Dim litInfoObjects As dramevel.bi.et.Communication.RZX0.RSZX_INFO_OBJECTTable
        Dim lIsAllowed As Boolean
        Dim llInfoObject As New dramevel.bi.et.Communication.RZX0.RSZX_INFO_OBJECT

        litInfoObjects = New RSZX_INFO_OBJECTTable
        llInfoObject.NAME = iObjName
        litInfoObjects.Add(llInfoObject)

        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxSingleInfoObjectGet(litInfoObjects, etCobPro, _
                                                     etIObjCmp, eSubRc)
        End If
        If eSubRc <> 0 Then
            ' The verdict lands in lIsAllowed, but the method returns either way, so the caller
            ' sees only eSubRc.
            FillErrorObjectFromR3(lIsAllowed, eSubRc, Nothing, dramevel.bi.et.Communication.BExTextPool.R3Text("ID_SW_SINGLEIOBJ_GET", "Reading data for info object"))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Passes the request, attribute-name and selection-option tables to the back end, which fills
    ''' etParams, etValues, etAtrValues and eSubRc. Unlike SAPHierLevelGet, the call is made
    ''' whatever iInitTables is.
    ''' </summary>
    Public Shared Sub SAPValuesGet(ByVal itParams As dramevel.bi.et.Communication.RZX0.RSZX_IPAR_VAL_GETTable, _
                            ByRef itAttriNm As dramevel.bi.et.Communication.RZX0.RSZX_ATTRINMTable, _
                            ByRef itSelOpt As dramevel.bi.et.Communication.RZX0.RSZX_SELOPTTable, _
                            ByRef etParams As dramevel.bi.et.Communication.RZX0.RSZX_EPAR_VAL_GETTable, _
                            ByRef etValues As dramevel.bi.et.Communication.RZX0.RSZX_CHAVLKEYTEXTTable, _
                            ByRef etAtrValues As dramevel.bi.et.Communication.RZX0.RSZX_VALUESTable, _
                            ByRef eSubRc As Integer, _
                            ByVal iInitTables As Boolean)

        Dim lIsAllowed As Boolean


        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxValuesGet(itParams, itAttriNm, itSelOpt, etParams, etAtrValues, etValues, eSubRc)
        End If
        If eSubRc <> 0 Then
            FillErrorObjectFromR3(lIsAllowed, eSubRc, Nothing, BExTextPool.R3Text("ID_SW_TITLE_VALGET", "Reading Characteristic Values"))
            Exit Sub
        End If
    End Sub
    Public Shared Sub SAPHierLevelGet(ByRef itParams As dramevel.bi.et.Communication.RZX0.RSZX_IPAR_HLVL_GETTable, _
                            ByRef etParams As dramevel.bi.et.Communication.RZX0.RSZX_EPAR_HLVL_GETTable, _
                            ByRef etHValues As dramevel.bi.et.Communication.RZX0.RSZX_HVALUESTable, _
                            ByRef eSubRc As Integer, ByVal iInitTables As Boolean)
        Dim lIsAllowed As Boolean

        ' Skips the back-end call when iInitTables is True, leaving the tables and eSubRc as
        ' passed in; with eSubRc 0 the caller then gets no dialog.
        If (dramevel.bi.et.Communication.CommunicationFactory.Connected AndAlso (Not (iInitTables))) Then
            CommunicationFactory.RZX0.rszxHierlevelGet(itParams, etParams, etHValues, eSubRc)
        End If
        If eSubRc <> 0 Then
            FillErrorObjectFromR3(lIsAllowed, eSubRc, Nothing, dramevel.bi.et.Communication.BExTextPool.R3Text("ID_SW_TITLE_HLVLGET", "Reading Hierarchy Level"))
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The back end fills etParams, etAttributes, etHierarchies and eSubRc from itParams; the error
    ''' title is specific to this call.
    ''' </summary>
    Public Shared Sub SAPInfo4SelectorGet(ByRef itParams As dramevel.bi.et.Communication.RZX0.RSZX_IPAR_I4SEL_GETTable, _
                        ByRef etParams As dramevel.bi.et.Communication.RZX0.RSZX_EPAR_I4SEL_GETTable, _
                        ByRef etAttributes As dramevel.bi.et.Communication.RZX0.RSZX_ATTRIBUTETable, _
                        ByRef etHierarchies As dramevel.bi.et.Communication.RZX0.RSZX_HIERARCHYTable, _
                        ByRef eSubRc As Integer, ByVal iInitTables As Boolean)

        Dim lIsAllowed As Boolean
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxInfo4SelectorGet(itParams, etParams, etAttributes, etHierarchies, eSubRc)
        End If
        If eSubRc <> 0 Then
            FillErrorObjectFromR3(lIsAllowed, eSubRc, Nothing, dramevel.bi.et.Communication.BExTextPool.R3Text("ID_SW_TITLE_I4SELGET", "Reading hierarchies and attributes"))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Converts one external member value of one info object by wrapping the arguments into one-row
    ''' tables for the multi-member call. Unlike the other wrappers, it shows no dialog on failure,
    ''' so the caller must check eSubRc.
    ''' </summary>
    Public Shared Sub SAPMemberTextGet(ByVal iCheckExistance As Boolean, ByVal iIObjNm As String, ByVal iLangu As String, _
                                             ByRef cMemberExt As String, ByRef eTxtlg As String, ByRef eMemberInt As String, ByRef ctDep As RSRDEPTable, ByRef eSubRc As Integer)

        Dim llInputParameters As RSZX_IPAR_MMTEXT_GETTable = New dramevel.bi.et.Communication.RZX0.RSZX_IPAR_MMTEXT_GETTable
        Dim llOutputParameters As RSZX_EPAR_MMTEXT_GETTable = New RSZX_EPAR_MMTEXT_GETTable
        Dim llInputParameter As RSZX_IPAR_MMTEXT_GET
        Dim llMember As RSZX_MEMBER
        Dim llDep As RSRDEP
        Dim llctDep As New RSRDEPTable
        Dim llMembers As New RSZX_MEMBERTable
        llInputParameter = New RSZX_IPAR_MMTEXT_GET
        llMember = New RSZX_MEMBER

        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            llInputParameters = New RSZX_IPAR_MMTEXT_GETTable
            llOutputParameters = New RSZX_EPAR_MMTEXT_GETTable

            ' A nonzero eSubRc on entry returns before anything is sent, so callers must pass 0 to
            ' get a result.
            If eSubRc <> 0 Then
                Exit Sub
            End If

            llInputParameter.LANGU = iLangu
            llInputParameters.Add(llInputParameter)

            llMember.IOBJNM = iIObjNm
            llMember.MEMBER_EXT = cMemberExt
            ' Flag value "X" when iCheckExistance is True, empty otherwise.
            llMember.CHECK_EXISTANCE = IIf(iCheckExistance = True, "X", "")
            llMembers.Add(llMember)

            'tDep must be added
            If Not ctDep Is Nothing Then
                ' The caller's dependency rows are copied into a new table, so ctDep itself is not
                ' passed to the back end, and a Nothing ctDep sends an empty table.
                Dim llEnum As IEnumerator = ctDep.GetEnumerator

                While llEnum.MoveNext = True
                    llDep = llEnum.Current
                    llctDep.Add(llDep)
                End While
            End If

            CommunicationFactory.RZX0.rszxMultiMemberTextGet(llInputParameters, _
                                                    llOutputParameters, _
                                                    llMembers, _
                                                    llctDep, _
                                                    eSubRc)
            If eSubRc = 0 Then
                ' Only the first member row is read back. cMemberExt is overwritten with the back
                ' end's external form, and eMemberInt and eTxtlg receive the internal value and
                ' long text.
                If llMembers(0) Is Nothing Then
                    Exit Sub
                End If


                cMemberExt = llMembers(0).MEMBER_EXT
                eMemberInt = llMembers(0).MEMBER_INT
                eTxtlg = llMembers(0).MEMBER_TXTLG
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes the same multi-member call as SAPMemberTextGet, but with caller-built tables of any
    ''' size and with an error dialog on failure.
    ''' </summary>
    Public Shared Sub SAPMultiMemberTextGet(ByVal itParams As RSZX_IPAR_MMTEXT_GETTable _
                            , ByVal etParams As RSZX_EPAR_MMTEXT_GETTable _
                            , ByVal ctDep As RSRDEPTable _
                            , ByRef ctMembers As RSZX_MEMBERTable _
                            , ByRef eSubRc As Integer _
                            , ByVal iInitTables As Boolean)

        Dim lIsAllowed As Boolean

        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxMultiMemberTextGet(itParams, etParams, ctMembers, ctDep, eSubRc)
        End If
        If eSubRc <> 0 Then
            FillErrorObjectFromR3(lIsAllowed, eSubRc, Nothing, BExTextPool.R3Text("ID_SW_TITLE_MMTEXTGET", "Converting values"))
            Exit Sub
        End If
    End Sub
    Public Sub SAPVariablesGet(ByRef itParams As RSZX_IPAR_VAR_GETTable, ByRef etParams As RSZX_EPAR_VAR_GETTable, ByRef etValueVars As RSZX_VARIABLESTable, _
                          ByRef etHNodeVars As RSZX_VARIABLESTable, ByRef etHierVars As RSZX_VARIABLESTable, _
                          ByRef etVersVars As RSZX_VARIABLESTable, ByRef etDateVars As RSZX_VARIABLESTable, _
                          ByRef eSubRc As Integer, ByVal iInitTables As Boolean) Implements ISelRFCInterface.SAPVariablesGet

        Dim lIsAllowed As Boolean

        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            ' The variable tables are passed in a different order from this method's parameters:
            ' date, hierarchy, hierarchy-node, value, then version variables.
            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxVariablesGet(itParams, etParams, etDateVars, etHierVars, etHNodeVars, _
                                               etValueVars, etVersVars, eSubRc)
        End If
        If eSubRc <> 0 Then
            FillErrorObjectFromR3(lIsAllowed, eSubRc, Nothing, BExTextPool.R3Text("ID_SW_TITLE_VARGET", "Reading Variables"))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sends a request string and returns the reply text in eOutPut and the binary data in eRaw.
    ''' When not connected, nothing is sent or logged and both outputs keep the caller's values.
    ''' </summary>
    Public Sub SAPNetInterfaceGet(ByVal iInput As String, ByRef eOutPut As String, ByRef eRaw() As Byte, _
             Optional ByVal iInfoObjName As String = "Dummy", Optional ByVal iMethodName As String = "SAPNetInterfaceGet") Implements ISelRFCInterface.SAPNetInterfaceGet
        Dim llMessages As BICS_PROV_T_MESSAGE
        llMessages = New BICS_PROV_T_MESSAGE
        Try
            If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
                SELErrorHandler.LogInfo(cClassName, "SAPNetInterfaceGet::" + iMethodName, "The input to back-end is : " + iInput)
                dramevel.bi.et.Communication.CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(iInput, eOutPut, eRaw, llMessages)
                ' The reply passes through ForceUTF8EncodingDeclarationinXML before it is logged
                ' and returned, so the log shows the same text the caller receives.
                eOutPut = BExFileServices.ForceUTF8EncodingDeclarationinXML(eOutPut)
                SELErrorHandler.LogInfo(cClassName, "SAPNetInterfaceGet::" + iMethodName, "The output from back-end is : " + eOutPut)
            End If
        Catch lException As Exception
            ' Logs the stack trace rather than the message, then rethrows the same exception
            ' object to the caller.
            SELErrorHandler.LogError(cClassName, "SAPNetInterfaceGet::" + iMethodName, "The exception is  : " + lException.StackTrace)
            Throw lException

        End Try
    End Sub

End Class
