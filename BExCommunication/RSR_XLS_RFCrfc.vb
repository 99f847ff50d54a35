' Bridges the program's report calls to remote function calls through one proxy shared by every
' instance, made once by Init and bound to a connection through the SAPConnection property. Each
' public call raises an RFC-started event, runs the proxy call while holding the connection's lock
' object, raises an RFC-ended event, and then turns a nonzero exception flag into an
' RfcAbapException("X_MESSAGE"). RSR_NET_INTERFACE also reshapes data for transfer. It cuts the
' workbook bytes into 2886-byte rows and, in table mode, cuts the UTF-8 input into 2048-byte rows.
' On the way back it puts the returned rows together again. Statistics tables handed in are
' emptied after they are sent.
Imports dramevel.bi.et.common
Imports System
Imports System.Text
Imports System.Runtime.InteropServices
Imports SAP.Connector

Friend Class RSR_XLS_RFCrfc
	Implements IRSR_XLS_RFC

       ''' <summary>
       ''' The connection custom property named here picks table-based transfer in
       ''' RSR_NET_INTERFACE, but only when its value equals cBoolTrue.
       ''' </summary>
       Private Const cAnaUseInputTable As String = "ANA_USE_TABLE"
       Private Const cBoolTrue As String = "X"

       ''' <summary>
       ''' This field is shared, so setting SAPConnection on any instance rebinds the connection
       ''' used by all instances.
       ''' </summary>
       Private Shared psFUGR As RSR_XLS_RFC.BExGeneratedRSR_XLS_RFC_RAW
       Private pConnection As BExSAPConnection
       Public Property SAPConnection() As BExSAPConnection Implements IRSR_XLS_RFC.SAPConnection
           Get
               Return pConnection
           End Get
           Set(ByVal Value As BExSAPConnection)
               pConnection = Value
               ' Clearing the property also detaches the shared proxy from its connection.
               If Value Is Nothing Then
                   psFUGR.Connection = Nothing
               Else
                   psFUGR.Connection = pConnection.Connection
               End If
           End Set
       End Property

       Friend Sub New()
           MyBase.New()
           Init()
       End Sub

       ''' <summary>
       ''' Init can be called more than once. The lock on the class type makes sure that
       ''' constructors running at the same time create only one proxy.
       ''' </summary>
       Friend Shared Sub Init()
           SyncLock GetType(RSR_XLS_RFCrfc)
               If psFUGR Is Nothing Then
                   psFUGR = New RSR_XLS_RFC.BExGeneratedRSR_XLS_RFC_RAW
               End If
           End SyncLock
       End Sub

       ''' <summary>
       ''' eRaw carries workbook bytes in both directions. It is sent when the caller supplies it,
       ''' and it is filled from the returned rows only when it arrives empty. eOutput receives the
       ''' text result.
       ''' </summary>
       Public Sub RSR_NET_INTERFACE(ByVal iInput As String, ByRef eOutput As String, ByRef eRaw() As Byte, ByRef etMessage As RSR_XLS_RFC.BICS_PROV_T_MESSAGE, Optional ByVal i_t_statistic_info As RSR_XLS_RFC.RSSTA_S_EVENTINPUTTable = Nothing) Implements IRSR_XLS_RFC.RSR_NET_INTERFACE

           Dim tmpMaxcolumn As Integer

           Dim tmpInputRaw As Byte()
           Dim tmpInput As String

           Dim tmpOutputLen As Integer
           Dim tmpInputLen As Integer

           Dim k As System.Int32

           Dim tmpInputTable As New RSR_XLS_RFC.RSR_XLS_RAWTable()
           Dim tmpOutputRaw As New RSR_XLS_RFC.RSR_XLS_RAWTable()
           Dim tmpBufferTable As New RSR_XLS_RFC.RSRWBSTORETable()
           Dim rowIndex As System.Int32
           Dim bwms_workbook_entry As RSR_XLS_RFC.RSRWBSTORE
           Dim bwms_out_line As System.Int32
           Dim byteIndex As System.Int32
           Dim bwms_gen_rfc_raw2 As RSR_XLS_RFC.BExGeneratedRSR_XLS_RFC_2

           ' eRaw is split into rows of 2886 bytes. For example, 3000 bytes give one full row plus
           ' a second row holding 114 bytes.
           If Not eRaw Is Nothing AndAlso Not eRaw.Length = 0 Then
               ' At entry rowIndex is 0, so the test passes at once. After each row the right side
               ' equals the number of bytes copied so far. In the example it reaches 2886 and then
               ' 3000, which ends the loop.
               While eRaw.Length > (((rowIndex - 1) * 2886) + byteIndex)
                   bwms_workbook_entry = New RSR_XLS_RFC.RSRWBSTORE()
                   ' A new array starts zeroed, so the unused tail of a short last row stays 0.
                   bwms_workbook_entry.Clustd = New Byte(2885) {}
                   byteIndex = 0
                   While (byteIndex <= 2885)
                       If eRaw.Length <= ((2886 * rowIndex) + byteIndex) Then Exit While
                       bwms_workbook_entry.Clustd(byteIndex) = eRaw(2886 * rowIndex + byteIndex)
                       byteIndex = (byteIndex + 1)
                   End While
                   tmpBufferTable.Add(bwms_workbook_entry)
                   rowIndex = (rowIndex + 1)
               End While
           End If

           ' In table mode the input is sent as UTF-8 bytes in 2048-byte rows together with its
           ' byte length. Otherwise the string is passed as it is.
           If CommunicationFactory.SAPConnection.CustomPropertyGet(cAnaUseInputTable) = cBoolTrue Then
               Dim bwms_e_encoding As System.Text.UTF8Encoding = New System.Text.UTF8Encoding
               tmpInputRaw = bwms_e_encoding.GetBytes(iInput)


               ' For example, 5000 input bytes make three rows: 2048 bytes, 2048 bytes, then the
               ' last 904 bytes.
               While tmpInputRaw.Length > (k * 2048)
                   Dim tmpInputEntry As New RSR_XLS_RFC.RSR_XLS_RAW
                   tmpInputEntry.Raw = New Byte(2048) {}
                   If tmpInputRaw.Length >= (k + 1) * 2048 Then
                       Buffer.BlockCopy(tmpInputRaw, k * 2048, tmpInputEntry.Raw, 0, 2048)
                   Else
                       Buffer.BlockCopy(tmpInputRaw, k * 2048, tmpInputEntry.Raw, 0, tmpInputRaw.Length - k * 2048)
                   End If
                   k = (k + 1)
                   tmpInputTable.Add(tmpInputEntry)
               End While

               tmpInputLen = tmpInputRaw.Length


           Else
               ' In string mode tmpInputLen stays 0 and tmpInputTable stays empty.
               tmpInput = iInput
           End If

           CommunicationFactory.RaiseRFCStarted("Rsr_Net_Interface", Nothing)

           ' The lock object is held around every proxy call in this class, so calls over the
           ' shared connection never overlap.
           SyncLock CommunicationFactory.SAPConnection.LockObject
               If CommunicationFactory.SAPConnection.CustomPropertyGet(cAnaUseInputTable) = cBoolTrue Then
                   psFUGR.Rsr_Net_Interface(tmpInput, tmpInputLen, "", eOutput, tmpOutputLen, tmpMaxcolumn, etMessage, tmpBufferTable, tmpOutputRaw, tmpInputTable, i_t_statistic_info)
               Else
                   ' A separate proxy is made for each call. It reuses the shared proxy's
                   ' connection and takes the input string with no length or row tables.
                   bwms_gen_rfc_raw2 = New RSR_XLS_RFC.BExGeneratedRSR_XLS_RFC_2()
                   bwms_gen_rfc_raw2.Connection = psFUGR.Connection

                   bwms_gen_rfc_raw2.Rsr_Net_Interface(tmpInput, "", eOutput, tmpMaxcolumn, etMessage, tmpBufferTable, i_t_statistic_info)

               End If

           End SyncLock
           ' The statistics are emptied here, before the exception check, so they are not sent
           ' again even when the call fails.
           If Not i_t_statistic_info Is Nothing Then
               i_t_statistic_info.Clear()
           End If

           CommunicationFactory.RaiseRFCEnded("Rsr_Net_Interface", Nothing)

           ' A nonzero value in this output is treated as an exception flag. It is raised only
           ' after the ended event has fired.
           If tmpMaxcolumn <> 0 Then
               Throw New RfcAbapException("X_MESSAGE")
           End If

           ' The rows are joined back together in table order. Each row adds 2886 bytes at the
           ' next offset.
           If eRaw Is Nothing OrElse eRaw.Length < 1 Then
               eRaw = New Byte(2886 * tmpBufferTable.Count) {}
               Dim bwms_tmp_wbstore As RSR_XLS_RFC.RSRWBSTORE
               For Each bwms_tmp_wbstore In tmpBufferTable
                   Buffer.BlockCopy(bwms_tmp_wbstore.Clustd, 0, eRaw, bwms_out_line, 2886)
                   bwms_out_line = (bwms_out_line + bwms_tmp_wbstore.Clustd.Length)
               Next
           End If
           ' The output rows are joined into exactly tmpOutputLen bytes. Every row except the last
           ' adds 2048 bytes, and the last adds only the remainder.
           If tmpOutputLen > 0 Then
               Dim bwms_eoutput_raw() As Byte = New Byte(((tmpOutputLen - 1)) - (1) + 1) {}

               ' The counter starts at 1, so each row is placed at offset (i-1)*2048. With
               ' tmpOutputLen 5000 and three rows, the offsets are 0, 2048 and 4096, and the third
               ' row adds 904 bytes.
               Dim bwms_tmp_i As System.Int32 = 1 'I is not as normal begin at 0.
               Dim bwms_tmp_raw As RSR_XLS_RFC.RSR_XLS_RAW
               For Each bwms_tmp_raw In tmpOutputRaw
                   If (bwms_tmp_i < tmpOutputRaw.Count) Then
                       Buffer.BlockCopy(bwms_tmp_raw.Raw, 0, bwms_eoutput_raw, ((bwms_tmp_i - 1) * 2048), 2048)
                   Else
                       Buffer.BlockCopy(bwms_tmp_raw.Raw, 0, bwms_eoutput_raw, ((bwms_tmp_i - 1) * 2048), tmpOutputLen - ((bwms_tmp_i - 1) * 2048))
                   End If
                   bwms_tmp_i = (bwms_tmp_i + 1)
               Next
               Dim bwms_encoding As UTF8Encoding = New UTF8Encoding()
               ' The decoded text replaces whatever eOutput the remote call set.
               eOutput = New [String](bwms_encoding.GetChars(bwms_eoutput_raw))
           End If

           ' The byte order mark is stripped in both transfer modes.
           eOutput = BExFileServices.StripBOM(eOutput)

       End Sub

       ''' <summary>
       ''' etDelta is replaced with a new table that the remote call fills. After the call, the
       ''' caller's itDelta and itStatisticInfo tables are emptied.
       ''' </summary>
       Public Sub Rsr_Net_Buffer(ByVal itDelta As RSR_XLS_RFC.RRS_NET_S_DELTATable, ByRef etDelta As RSR_XLS_RFC.RRS_NET_S_DELTATable, _
           ByVal etMessage As RSR_XLS_RFC.BICS_PROV_T_MESSAGE, ByVal itStatisticInfo As RSR_XLS_RFC.RSSTA_S_EVENTINPUTTable) Implements IRSR_XLS_RFC.Rsr_Net_Buffer
           CommunicationFactory.RaiseRFCStarted("Rsr_Net_Buffer", Nothing)

           etDelta = New RSR_XLS_RFC.RRS_NET_S_DELTATable()
           SyncLock (CommunicationFactory.SAPConnection.LockObject)
               ' The proxy takes its arguments in a different order from this method: outputs
               ' first, then the input delta and statistics.
               psFUGR.Rsr_Net_Buffer(etDelta, etMessage, itDelta, itStatisticInfo)
           End SyncLock

           If Not itStatisticInfo Is Nothing Then
               itStatisticInfo.Clear()
           End If

           If Not itDelta Is Nothing Then
               itDelta.Clear()
           End If
           CommunicationFactory.RaiseRFCEnded("Rsr_Net_Buffer", Nothing)
       End Sub

	''' <summary>
	''' Fresh output tables are given to the caller on every call. The remote exception flag goes
	''' into a local variable and is turned into an RfcAbapException.
	''' </summary>
	Public Sub RSR_NET_RESULTSET_GET(ByVal iApplicationName As String, ByVal iDataProviderName As String, ByRef eMaxX As Integer, ByRef eMaxY As Integer, ByRef eEditable As Integer, _
								ByRef etGrid As RSR_XLS_RFC.RRX_XLS_GRIDTable, ByRef etRanges As RSR_XLS_RFC.RRX_RANGESTable, ByRef etSymbols As RSR_XLS_RFC.RSR_XLS_SYMBOLSTable, _
								ByRef etText As RSR_XLS_RFC.RRX_TEXTTable, ByRef etTextSymbols As RSR_XLS_RFC.RRX_TXT_SYMBOLSTable, ByRef etMessage As RSR_XLS_RFC.BICS_PROV_T_MESSAGE, _
								Optional ByVal i_t_statistic_info As RSR_XLS_RFC.RSSTA_S_EVENTINPUTTable = Nothing) Implements IRSR_XLS_RFC.RSR_NET_RESULTSET_GET

           Dim etDummy As Integer
           etGrid = New RSR_XLS_RFC.RRX_XLS_GRIDTable()
           etRanges = New RSR_XLS_RFC.RRX_RANGESTable()
           etSymbols = New RSR_XLS_RFC.RSR_XLS_SYMBOLSTable()
           etText = New RSR_XLS_RFC.RRX_TEXTTable()
           etTextSymbols = New RSR_XLS_RFC.RRX_TXT_SYMBOLSTable()

           CommunicationFactory.RaiseRFCStarted("Rsr_Net_Resultset_Get", Nothing)

           SyncLock CommunicationFactory.SAPConnection.LockObject
               ' The proxy expects eEditable before eMaxX and eMaxY.
               psFUGR.Rsr_Net_Resultset_Get(iApplicationName, iDataProviderName, eEditable, eMaxX, eMaxY, etDummy, etGrid, etMessage, etRanges, etSymbols, etText, etTextSymbols, Nothing)
           End SyncLock
           CommunicationFactory.RaiseRFCEnded("Rsr_Net_Resultset_Get", Nothing)

           If etDummy <> 0 Then
               Throw New RfcAbapException("X_MESSAGE")
           End If

       End Sub

       ''' <summary>
       ''' This variant returns the grid split into characteristic, value, data, error and format
       ''' tables. Its exception handling matches RSR_NET_RESULTSET_GET.
       ''' </summary>
       Public Sub RSR_NET_RESULTSET_GET_S(ByVal iApplicationName As String, ByVal iDataProviderName As String, ByRef eMaxX As Integer, ByRef eMaxY As Integer, ByRef eEditable As Integer, _
                                   ByRef etGridCha As RSR_XLS_RFC.RSR_NET_GRID_CHA_STable, ByRef etGridChavl As RSR_XLS_RFC.RSR_NET_GRID_CHAVL_STable, ByRef etGridData As RSR_XLS_RFC.RSR_NET_GRID_DATA_STable, _
                                   ByRef etGridError As RSR_XLS_RFC.RSR_NET_GRID_ERROR_STable, ByRef etGridFormat As RSR_XLS_RFC.RSR_NET_GRID_FORMAT_STable, _
                                   ByRef etRanges As RSR_XLS_RFC.RRX_RANGESTable, ByRef etSymbols As RSR_XLS_RFC.RSR_XLS_SYMBOLSTable, _
                                   ByRef etText As RSR_XLS_RFC.RRX_TEXTTable, ByRef etTextSymbols As RSR_XLS_RFC.RRX_TXT_SYMBOLSTable, _
                                   ByRef etMessage As RSR_XLS_RFC.BICS_PROV_T_MESSAGE, ByVal i_t_statistic_info As RSR_XLS_RFC.RSSTA_S_EVENTINPUTTable) Implements IRSR_XLS_RFC.RSR_NET_RESULTSET_GET_S

           Dim etDummy As Integer
           etGridCha = New RSR_XLS_RFC.RSR_NET_GRID_CHA_STable
           etGridChavl = New RSR_XLS_RFC.RSR_NET_GRID_CHAVL_STable()
           etGridData = New RSR_XLS_RFC.RSR_NET_GRID_DATA_STable()
           etGridFormat = New RSR_XLS_RFC.RSR_NET_GRID_FORMAT_STable()
           etGridError = New RSR_XLS_RFC.RSR_NET_GRID_ERROR_STable()
           etRanges = New RSR_XLS_RFC.RRX_RANGESTable()
           etSymbols = New RSR_XLS_RFC.RSR_XLS_SYMBOLSTable()
           etText = New RSR_XLS_RFC.RRX_TEXTTable()
           etTextSymbols = New RSR_XLS_RFC.RRX_TXT_SYMBOLSTable()

           CommunicationFactory.RaiseRFCStarted("Rsr_Net_Resultset_Get", Nothing)

           SyncLock CommunicationFactory.SAPConnection.LockObject
               psFUGR.Rsr_Net_Resultset_Get_S(iApplicationName, iDataProviderName, eEditable, eMaxX, eMaxY, etDummy, etGridCha, etGridChavl, etGridData, etGridError, etGridFormat, etMessage, etRanges, etSymbols, etText, etTextSymbols, Nothing)
           End SyncLock
           CommunicationFactory.RaiseRFCEnded("Rsr_Net_Resultset_Get", Nothing)

           If etDummy <> 0 Then
               Throw New RfcAbapException("X_MESSAGE")
           End If

       End Sub

	Public Sub InitPrepare() Implements IRSR_XLS_RFC.InitPrepare
	End Sub

       Public Shared Sub Prepare()
       End Sub

       ''' <summary>
       ''' The statistics are sent through the interface call with no report input.
       ''' </summary>
       Public Sub StatisticStepClose(Optional ByVal itStatistikInformation As RSR_XLS_RFC.RSSTA_S_EVENTINPUTTable = Nothing, Optional ByRef etMessage As RSR_XLS_RFC.BICS_PROV_T_MESSAGE = Nothing) Implements IRSR_XLS_RFC.StatisticStepClose
           Dim tmpMaxrows, tmpMaxcolumns As Integer
           ' When not connected, nothing is sent and the statistics table is left as it is.
           If CommunicationFactory.Connected Then
               CommunicationFactory.RaiseRFCStarted("Rsr_Net_Interface", Nothing)

               SyncLock CommunicationFactory.SAPConnection.LockObject
                   ' The call passes empty input of length 0, "X" as the third argument, and no
                   ' row tables.
                   psFUGR.Rsr_Net_Interface("", 0, "X", "", tmpMaxrows, tmpMaxcolumns, etMessage, Nothing, Nothing, Nothing, itStatistikInformation)
               End SyncLock

               CommunicationFactory.RaiseRFCEnded("Rsr_Net_Interface", Nothing)

               If tmpMaxcolumns <> 0 Then
                   Throw New RfcAbapException("X_MESSAGE")
               End If
               ' Unlike RSR_NET_INTERFACE, the statistics are emptied only after the exception
               ' check passes.
               If Not itStatistikInformation Is Nothing Then
                   itStatistikInformation.Clear()
               End If
           End If
       End Sub

   End Class
