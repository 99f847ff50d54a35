Imports System.Collections
Imports System.Drawing
Imports System.Resources
Imports dramevel.bi.et.common.BExCommon
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.Communication
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports VB = Microsoft.VisualBasic
Imports vbext = Microsoft.VisualBasic

Namespace BExOH
    ''' <summary>
    ''' This class implements Open History for all Tools used in WAD.
    ''' Open History allows to open recently opend reports, WAs, Query Definitions etc from a menu without
    ''' specifying the complete access Informations.
    ''' </summary>
    ''' <remarks>Different Microsoft and Syncfusion Menu Components are used. The Tree in BEx Explorer is also
    ''' used as Open History, but is NOT part of this class</remarks>
    ''' <keywords>opendocumenthistory</keywords>
    Public Class BExOpenHistory

#Region " Variables and Constants "
        ''' <summary>
        ''' DataView used for filtering and sorting the Open History entries.
        ''' </summary>
        Private Shared WithEvents msdtvmnuOH As System.Data.DataView
        ''' <summary>
        ''' Handlers of this shared event stay referenced for the life of the process unless they
        ''' are removed.
        ''' </summary>
        Public Shared Event SelectOpenEntry(ByVal iOpenObject As BExOpenHistoryEventArgs)
        Private Const cHISTORYOH As String = "HISTORY"
        Public Enum BExOHTestCalls
            ReInit = 1 'Internal Test code for the ReInit () call
            ReSetCtrl = 2 'Internal Test code for SetMenu() call
            REdo = 3 'Internal Test code for Redo () call
        End Enum
#End Region
#Region " Structures "
        ''' <summary>
        ''' Argument Structure for the RaiseSelectOpenEntry Event
        ''' </summary>
        ''' <remarks>Identifies the object to be opened</remarks>
        ''' <keywords>Event, Argument, BExOpenHistory</keywords>
        Public Class BExOpenHistoryEventArgs

#Region "Construktor"
            ''' <summary>
            ''' Dedicated Constructor
            ''' </summary>
            ''' <param name="iOpenRow">Object to be opend</param>
            Friend Sub New(ByVal iOpenRow As BExOHdtsOpenHistory.dtaBExOHRow)
                mOpenedRow = iOpenRow
            End Sub
#End Region
#Region "Variables"
            ''' <summary>
            ''' This holds the live history row, not a copy, so changes made by a handler change the
            ''' history itself.
            ''' </summary>
            Public mOpenedRow As BExOHdtsOpenHistory.dtaBExOHRow
#End Region
#Region "Properties"
            Public ReadOnly Property Techname() As String
                Get
                    Return mOpenedRow.TECHNAME
                End Get
            End Property
            Public ReadOnly Property Objecttype() As BExObjectType
                Get
                    Return mOpenedRow.OBJTYPE
                End Get
            End Property
#End Region
        End Class
#End Region
#Region " Public Methods "
#Region "Constructor + Init + Terminate"
        ''' <summary>
        ''' The private constructor prevents instances; all members are shared.
        ''' </summary>
        Private Sub New()
        End Sub
        ''' <summary>
        ''' This runs on first use of any shared member. If no connection exists at that moment, the
        ''' history stays empty until LoadHistory runs again.
        ''' </summary>
        Shared Sub New()
            Init()
        End Sub
        ''' <summary>
        ''' Initalise the Open history: Reads the stored history.
        ''' </summary>
        ''' <remarks>Reading of the history is done here, compuations regarding the lisitng etc is done
        ''' as soon as the Menu Controls are aligned. This makes sure, that controls and data are aligned and current.</remarks>
        Public Shared Sub Init()
            ' This guard keeps the connection handler from being registered twice, which would
            ' realign every menu twice per change.
            If mOnce Then
                Return
            End If
            mOnce = True
            LoadHistory()
            AddHandler CommunicationFactory.MainConnectionChanged, AddressOf CommunicationFactory_MainConnectionChanged
        End Sub
        Public Shared Sub Terminate()
            SaveHistory()
        End Sub
#End Region
#Region "Persistence - Actions"
        ''' <summary>
        ''' Will reset the stored history
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub ResetHistory()
            ' This clears rows of every system held in the dataset and saves at once.
            msdtaBExOH.Clear()
            AlignMenuOH()
        End Sub
        ''' <summary>
        ''' Will save the history in the registry
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub SaveHistory()
            Try
                Dim lStringStream As New BExTextServices.StringStream()
                ' The schema is written so that ReadXml can restore column types such as the
                ' timestamp and object type.
                msdts.WriteXml(lStringStream, System.Data.XmlWriteMode.WriteSchema)
                ' The whole dataset is stored as one value, named after the current log system,
                ' under the HISTORY key. Any failure, including a missing connection object, is
                ' only traced.
                BExRegistryServices.RegistrySet(BExTrace.APPPrefix + "\HISTORY", CommunicationFactory.SAPConnection.BWLogSystemName, lStringStream.GetString)
            Catch lException As Exception
                BExTrace.WriteException("Saving of History to" & BExFileServices.ResolveFilename(cFileNameOH), lException)
            End Try
        End Sub
        ''' <summary>
        ''' Will load a persistent history from the registry
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub LoadHistory()
            msdts = New BExOHdtsOpenHistory
            If CommunicationFactory.SAPConnection Is Nothing Then
                msdts = New BExOHdtsOpenHistory
                msdtaBExOH = msdts.dtaBExOH
                Return
            End If
            ' Only these four exception types discard the stored value and start an empty history.
            ' Any other exception leaves LoadHistory. When called from the shared constructor,
            ' that surfaces as a TypeInitializationException.
            Try
                ' A missing value reads as an empty string. XML parsing of empty input raises
                ' XmlException, which is handled below like corrupt data.
                msdts.ReadXml(New BExTextServices.StringStream(BExRegistryServices.RegistryGet(BExTrace.APPPrefix + "\HISTORY", CommunicationFactory.SAPConnection.BWLogSystemName, "")))
            Catch XEx As System.Xml.XmlException
                BExTrace.WriteException("Nonfatal: Exception ", XEx)
                Try
                    BExRegistryServices.RegistrySet(BExTrace.APPPrefix + "\HISTORY", CommunicationFactory.SAPConnection.BWLogSystemName, "")
                Catch lIgnore As Exception
                End Try
                msdts = New BExOHdtsOpenHistory
            Catch SEx As System.Runtime.Serialization.SerializationException
                BExTrace.WriteException("Nonfatal: Exception ", SEx)
                Try
                    BExRegistryServices.RegistrySet(BExTrace.APPPrefix + "\HISTORY", CommunicationFactory.SAPConnection.BWLogSystemName, "")
                Catch lIgnore As Exception  'Discard existing Openhistory on "Overwrite" of BWLogSystemName, when exception is thrown.
                    BExTrace.WriteException("Nonfatal: Exception on Discard BExOH.bin", SEx)
                End Try
                msdts = New BExOHdtsOpenHistory
            Catch TIEx As System.Reflection.TargetInvocationException
                BExTrace.WriteException("Nonfatal: Exception ", TIEx)
                Try
                    BExRegistryServices.RegistrySet(BExTrace.APPPrefix + "\HISTORY", CommunicationFactory.SAPConnection.BWLogSystemName, "")
                Catch lIgnore As Exception  'Discard existing Openhistory on "Overwrite" of BWLogSystemName, when exception is thrown.
                    BExTrace.WriteException("Nonfatal: Exception on Discard BExOH.bin", TIEx)
                End Try
                msdts = New BExOHdtsOpenHistory
            Catch FEX As FormatException
                BExTrace.WriteException("Nonfatal: Exception ", FEX)
                Try
                    BExRegistryServices.RegistrySet(BExTrace.APPPrefix + "\HISTORY", CommunicationFactory.SAPConnection.BWLogSystemName, "")
                Catch lIgnore As Exception  'Discard existing Openhistory on "Overwrite" of BWLogSystemName, when exception is thrown.
                    BExTrace.WriteException("Nonfatal: Exception on Discard BExOH.bin", FEX)
                End Try
                msdts = New BExOHdtsOpenHistory
            End Try
            ' This must follow every reassignment of msdts. Otherwise msdtaBExOH would still point
            ' at the table of the discarded dataset.
            msdtaBExOH = msdts.dtaBExOH
        End Sub
#End Region
#Region "RaiseEvents"
        ''' <summary>
        ''' Raise Method for the SelectOpenEntry Events.
        ''' </summary>
        ''' <param name="lr">Row of the dtaBExOH to be opend.</param>
        ''' <remarks></remarks>
        ''' <modifications>Previusly BExOHdtsOpenHistory was not hadled as public.</modifications>
        Public Shared Sub RaiseSelectOpenEntry(ByVal lr As BExOHdtsOpenHistory.dtaBExOHRow)
            RaiseEvent SelectOpenEntry(New BExOpenHistoryEventArgs(lr))
        End Sub
#End Region
#Region "Property Methods"
        ''' <summary>
        ''' FilterByCurrentSystem of UI: no filtering at all for history, but filtered for bexmdatabase
        ''' Reports history CurrentSystem and not the OH from bexmdatabase
        ''' As of conventions, a false return needs to be interpreted by receiving reports, as they need 
        ''' to check whether current system used by themself is the same as the current connected system when reports are  
        ''' loaded from bex OH (only in case when reports are embbeded in WA and current system of WA differes from current system 
        ''' of report(s) to be opened).  
        ''' </summary>
        ''' <value>True: current, False: no actual connection. Values not in line with current connection need to be filtered out by the receiver.</value>
        ''' <remarks>FilterByCurrentSystem = False: current MODElDatabase entries (independent of actual system) are opened
        ''' FilterByCurrentSystem = True: only current Modeldatabase entries (acutual system) may be opened.</remarks>
        Public Shared Property FilterByCurrentSystem() As Boolean
            Get
                Return smFilterByCurrentSystem
            End Get
            Set(ByVal Value As Boolean)
                smFilterByCurrentSystem = Value
            End Set
        End Property
        ''' <summary>
        ''' The menu filtering in this class always uses the current system and does not read this
        ''' flag.
        ''' </summary>
        Private Shared smFilterByCurrentSystem As Boolean = True

#End Region
#Region "Set Menu"
        Private Shared msMnuOHNet As System.Windows.Forms.MenuItem
        Private Shared msMnuOHSync As ParentBarItem
        Private Shared msManager As MainFrameBarManager
        ''' <summary>
        ''' Version SetMenuOH() für old MS System.Windows.Forms.MenuItem controls.
        ''' All the required logic is within this class and will work on a system.windows.forms.menuitem.
        ''' All callers can use one of the SetMenuOH() overloads for the different menucontrols.
        ''' </summary>
        ''' <param name="iMenu">The menu which shall hold entries</param>
        ''' <returns>The iMenu for easy window Menu insertion (i,e. mnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {BExOpenHistory.SetMenuOH(mnuOH)})</returns>
        ''' <remarks>If you put the Open History entries into the WindowsMenu, you should use this functionality because that will alow 
        ''' async running with open Window menus when openHistoryEntries change.</remarks>
        Public Shared Function SetMenuOH(ByRef iMenu As System.Windows.Forms.MenuItem) As System.Windows.Forms.MenuItem
            msMnuOHNet = iMenu
            ' Clearing the other menu fields makes this menu the only owner of msMnuOHIndex2Row.
            msMnuOHSync = Nothing
            msManager = Nothing
            InitDataViewMenuOH()
            AlignMenuOH()
            Return iMenu
        End Function
        ''' <summary>
        ''' Version SetMenuOH() für new SUSE Framework 4.0 XPMenus.ParentBarItem controls.
        ''' All the required logic is within this class and will work on a XPMenus.ParentBarItem.
        ''' All callers can use one of the SetMenuOH() overloads for the different menucontrols.
        ''' </summary>
        ''' <param name="iMenu">The menu which shall hold entries</param>
        ''' <remarks>If you put the Open History entries into the WindowsMenu, you should use this functionality because that will alow 
        ''' async running with open Window menus when openHistoryEntries change.</remarks>
        Public Shared Function SetMenuOH(ByVal iMenu As ParentBarItem, ByVal iManager As MainFrameBarManager) As ParentBarItem
            msMnuOHSync = iMenu
            ' Items are also added to the manager, and ClearMenuOHSync removes them from it on
            ' each rebuild so the manager's list does not keep growing.
            msManager = iManager
            msMnuOHNet = Nothing
            InitDataViewMenuOH()
            AlignMenuOH()
            Return iMenu
        End Function
#End Region
#Region "GetCurrentList"
        ''' <summary>
        ''' Returns the the list of current open history entries
        ''' This retuns a Typed Dataset for the Modelcontrols (Either manually created as Filter or Created and
        ''' filled automatically by dtpdatabase
        ''' </summary>
        ''' <returns>A Typed Dataset Table of the BExOpenHistory.dtaBExOH datatable</returns>  
        Public Shared Function GetCurrentList() As BExOHdtsOpenHistory.dtaBExOHDataTable
            Dim ldtaBExOH As New BExOHdtsOpenHistory.dtaBExOHDataTable
            ' A new view is created so the filter reflects the system that is current at the time
            ' of the call.
            InitDataViewMenuOH()

            Dim lDVMNU As System.Data.DataRowView
            Dim lRow As BExOHdtsOpenHistory.dtaBExOHRow
            For Each lDVMNU In msdtvmnuOH
                lRow = lDVMNU.Row
                If lRow.LOGSYSTEMNAME = CurrentLogSystemName Then 'We know filtering above; check anyway
                    ' The rows are copied into a separate table, so callers can change the result
                    ' without touching the history.
                    ldtaBExOH.AdddtaBExOHRow(lRow.LOGSYSTEMNAME, lRow.DESCRIPTION, lRow.TECHNAME, _
                                                 lRow.SEL, lRow.TMSTMP, lRow.ISOPEN, lRow.OBJTYPE)
                End If
            Next
            Return ldtaBExOH
        End Function
#End Region
#Region "Document Open, Close, Delete and Rename Recording"
        ''' <summary>
        ''' Records one Opened document in the Open History
        ''' If not new, is is set to open, but still not changed in type... better to delete entry and recreate (RecordDocumentDelete RecordDocumentOpen)
        ''' </summary>
        ''' <param name="iTechName">Technical Name of the Object</param>
        ''' <param name="iText">Description of the object</param>
        ''' <param name="iObjectType">Type of the Object</param>
        Public Shared Sub RecordDocumentOpen(ByVal iTechName As String, ByVal iText As String, ByVal iObjectType As BExObjectType)
            RecordDocumentOpen(iTechName, iText, iObjectType, CurrentLogSystemName)
        End Sub
        Private Shared Sub RecordDocumentOpen(ByVal iTechName As String, ByVal iText As String, ByVal iObjectType As BExObjectType, _
                                            ByVal iLogSystemName As String)
            Dim lr As BExOHdtsOpenHistory.dtaBExOHRow

            For Each lr In msdtaBExOH.Rows
                ' The match key is technical name plus system plus type. A reopened entry keeps
                ' its old description and type and only gets a new timestamp, which moves it to
                ' the top of the list.
                If lr.TECHNAME = iTechName AndAlso lr.LOGSYSTEMNAME = iLogSystemName AndAlso lr.OBJTYPE = iObjectType Then
                    lr.TMSTMP = Date.Now
                    lr.ISOPEN = True
                    lr.AcceptChanges()
                    AlignMenuOH()
                    Return
                End If
            Next

            'create a new BExOH row
            lr = msdtaBExOH.NewdtaBExOHRow
            lr.DESCRIPTION = iText
            lr.TECHNAME = iTechName
            lr.TMSTMP = Date.Now
            lr.OBJTYPE = iObjectType
            lr.SEL = False
            lr.ISOPEN = True
            ' The row is bound to the system that is current when the record is made.
            lr.LOGSYSTEMNAME = iLogSystemName
            'adds new BExOH row to dtaBExOH table 
            msdtaBExOH.AdddtaBExOHRow(lr)
            AlignMenuOH()
        End Sub
        ''' <summary>
        ''' Records the close of one document. Document is found by technical name and object type and marked as closed.
        ''' Does not do anything if not in history.
        ''' </summary>
        ''' <param name="iTechName">Techilca name of this object</param>
        ''' <param name="iObjecttype">Objecttyp ot he object</param>
        ''' <param name="iText">Description for the insertion into the History (in case object is not yet in the history)</param>
        Public Shared Sub RecordDocumentClose(ByVal iTechName As String, ByVal iObjecttype As BExObjectType, _
                                        Optional ByVal iText As String = "")
            Dim lBExAccessInfoInformation As BExSAPConnection = CommunicationFactory.SAPConnection
            ' Without a connection object while connected, nothing is marked closed and menus are not realigned.
            If lBExAccessInfoInformation Is Nothing AndAlso CommunicationFactory.Connected Then Return

            Dim dr As BExOHdtsOpenHistory.dtaBExOHRow
            For Each dr In msdtaBExOH.Rows
                ' IsSystem compares only the system name and ignores the language. Every matching
                ' row is closed, not just the first.
                If iTechName = dr.TECHNAME AndAlso iObjecttype = dr.OBJTYPE AndAlso IsSystem(dr, CurrentLogSystemName, String.Empty) Then
                    dr.ISOPEN = False
                End If
            Next
            AlignMenuOH()
        End Sub
        ''' <summary>
        ''' Records the (probably permanent) deletion of a document.
        ''' </summary>
        ''' <param name="iTechName">Technical Name of the object</param>
        ''' <param name="iObjecttype">Object types</param>
        Public Shared Sub RecordDocumentDelete(ByVal iTechName As String, ByVal iObjecttype As BExObjectType)
            Dim lArl As New ArrayList()
            Dim dr As BExOHdtsOpenHistory.dtaBExOHRow
            For Each dr In msdtaBExOH.Rows
                ' Only rows of the current system are compared, and Exit For removes at most the
                ' first matching row in table order.
                If iTechName = dr.TECHNAME AndAlso iObjecttype = dr.OBJTYPE AndAlso dr.LOGSYSTEMNAME = CurrentLogSystemName Then
                    lArl.Add(dr)
                    Exit For
                End If
            Next
            ' Removal happens after the loop because removing rows while enumerating Rows would
            ' break the enumeration.
            For Each dr In lArl
                msdtaBExOH.Rows.Remove(dr)
            Next
            AlignMenuOH()
        End Sub
        ''' <summary>
        ''' Records the renaming or saveas of one document
        ''' </summary>
        ''' <param name="iOldTechname">OldTechname: only needed in case of RenameFrom</param>
        ''' <param name="iNewTechName">New Technical name</param>
        ''' <param name="iObjecttype">Obejcttype</param>
        ''' <param name="iNewText">New text - if empty string it is NOT set</param>
        Public Shared Sub RecordDocumentRename(ByVal iOldTechname As String, ByVal iNewTechName As String, _
                                            ByVal iObjecttype As BExObjectType, _
                                            Optional ByVal iNewText As String = "")
            msdtaBExOH.BeginInit()
            Dim dr As BExOHdtsOpenHistory.dtaBExOHRow
            For Each dr In msdtaBExOH.Rows
                ' Only the first match is renamed, in any system. Other rows with the old name
                ' keep it.
                If iOldTechname = dr.TECHNAME AndAlso iObjecttype = dr.OBJTYPE Then
                    dr.TECHNAME = iNewTechName
                    ' An empty text keeps the current description.
                    If Not iNewText = String.Empty Then
                        dr.DESCRIPTION = iNewText
                    End If
                    dr.AcceptChanges()
                    Exit For
                End If
            Next
            msdtaBExOH.EndInit()
            AlignMenuOH()
        End Sub
#End Region
#End Region
#Region " Private Methods "
#Region "MenuHandling"
#Region "Click/change callbacks"
        ''' <summary>
        ''' Called whenever one of the Open History Menu Items is selected
        ''' </summary>
        ''' <param name="iSender">The selected menu item</param>
        ''' <param name="iMnu">The event arguments</param>
        ''' <remarks>Item's Index (or Tag) points to the correct row</remarks>
        Private Shared Sub MenuOHClicked(ByVal iSender As System.Object, ByVal iMnu As EventArgs)
            Dim lrOpen As BExOHdtsOpenHistory.dtaBExOHRow
            If TypeOf iSender Is System.Windows.Forms.MenuItem Then
                ' MenuItem.Index is the item's position in msMnuOHNet. This matches the position
                ' in msMnuOHIndex2Row only because the menu is cleared and then filled with
                ' exactly these items, in the same order as the list.
                lrOpen = msMnuOHIndex2Row.Item(CType(iSender, System.Windows.Forms.MenuItem).Index)
            Else
                ' The Tag was set in AlignMenuOHSync to the item's position in msMnuOHIndex2Row.
                lrOpen = msMnuOHIndex2Row.Item(CInt(CType(iSender, BarItem).Tag))
            End If
            RaiseEvent SelectOpenEntry(New BExOpenHistoryEventArgs(lrOpen))
        End Sub
        ''' <summary>
        ''' AlignMenuOH ends in SaveHistory. After a switch, the history of the new system is
        ''' loaded first, so the value written under the new system's name is that system's own
        ''' history.
        ''' </summary>
        Private Shared Sub CommunicationFactory_MainConnectionChanged(ByVal iArgs As BExCommunicationEventArgs)
            LoadHistory()
            InitDataViewMenuOH()
            AlignMenuOH()
        End Sub
#End Region
        ''' <summary>
        ''' Lazyness to prevent noncriticals in childrens site because of changed  (t.i. Typed) signatures
        ''' </summary>
        ''' <param name="iAction">Test actions</param>
        Public Shared Function TestAction(ByVal iAction As BExOHTestCalls) As Integer
            ' Only ReInit is handled. It reloads from the registry without realigning menus. The
            ' function always returns 0.
            Select Case iAction
                Case BExOHTestCalls.ReInit
                    LoadHistory()
            End Select
        End Function
        Private Shared Sub AlignMenu(ByVal sender As Object, ByVal iArgs As System.ComponentModel.ListChangedEventArgs)
            AlignMenuOH()
        End Sub
#Region "Menu Updations"
        Private Shared sOHLinkListViewList As ArrayList
        ''' <summary>
        ''' Register one OHLinkListview to be aligned when the OH changes
        ''' </summary>
        ''' <param name="iListView">The Listview to be Registered</param>
        Public Shared Sub RegisterListView(ByVal iListView As BExOHLinkListView)
            If sOHLinkListViewList Is Nothing Then
                sOHLinkListViewList = New ArrayList(3)
            End If
            ' A weak reference lets a registered list view be collected without unregistering.
            ' Dead entries stay in the list and are skipped during alignment.
            sOHLinkListViewList.Add(New WeakReference(iListView))
        End Sub
        ''' <summary>
        ''' UnRegister one OHLinkListview to be aligned when the OH changes
        ''' </summary>
        ''' <param name="iListView">The Listview to be UnRegistered</param>
        Public Shared Sub UnRegisterListView(ByVal iListView As BExOHLinkListView)
            Dim lWeakRef As WeakReference
            ' Exit For directly after Remove keeps the enumeration from continuing over the
            ' changed ArrayList. The list exists only after a first RegisterListView call.
            For Each lWeakRef In sOHLinkListViewList
                If lWeakRef.Target Is iListView Then
                    sOHLinkListViewList.Remove(lWeakRef)
                    lWeakRef.Target = Nothing
                    Exit For
                End If
            Next
        End Sub
        ''' <summary>
        ''' Aligns the OPen History menues after changes of the history
        ''' This call is both used as part of the call to SetMenuOH() and after every call into the OpenHistory that
        ''' changes the list of entries (e.g. Save of a workbook)
        ''' </summary>
        ''' <remarks>All OH Menu aligments and MRU menu alignments happen here. All Callers need to use this nonpublic call only</remarks>
        Private Shared Sub AlignMenuOH()
            AlignMenuOHNet()
            ' Both builders run, but SetMenuOH leaves only one menu field set, so only one of them
            ' fills msMnuOHIndex2Row. If both were set, the second Clear would wipe the index list
            ' built by the first.
            AlignMenuOHSync()
            If Not sOHLinkListViewList Is Nothing Then
                Dim lWeakRef As WeakReference
                For Each lWeakRef In sOHLinkListViewList
                    If lWeakRef.IsAlive Then
                        CType(lWeakRef.Target, BExOHLinkListView).Init()
                    End If
                Next
            End If
            ' Every alignment also persists the history to the registry.
            SaveHistory()
        End Sub

        Private Shared Sub AlignMenuOHSync()
            If msMnuOHSync Is Nothing Then
                Return
            End If
            ClearMenuOHSync()
            AlignDataViewMenuOH()
            Dim lMnuOH As BarItem
            Dim lDVMNU As System.Data.DataRowView
            Dim lRow As BExOHdtsOpenHistory.dtaBExOHRow
            Dim lCount As Integer = 0
            For Each lDVMNU In msdtvmnuOH
                lRow = CType(lDVMNU.Row, BExOHdtsOpenHistory.dtaBExOHRow)
                lMnuOH = New BarItem()
                ' The numbering starts at 1, for example "1 " followed by the display text of the
                ' newest row.
                lMnuOH.Text = String.Concat((lCount + 1).ToString, " ", BExTextServices.DisplayText(lRow.TECHNAME, lRow.DESCRIPTION))
                Try
                    lMnuOH.Checked = (lRow.ISOPEN)
                    ' Worked cases, with C as the current system: if C is non-empty and the row's
                    ' system equals C, the item is enabled. If the system differs, it is disabled.
                    ' If C is empty, only open rows are disabled. Since the view is filtered to C,
                    ' the shown rows normally fall in the first case.
                    lMnuOH.Enabled = Not ((lRow.ISOPEN OrElse Not CurrentLogSystemName = String.Empty) AndAlso _
                        (CurrentLogSystemName = String.Empty OrElse Not lRow.LOGSYSTEMNAME = CurrentLogSystemName))
                Catch lEx As Exception
                End Try
                ' This is added after the Try block, so even if setting Checked or Enabled fails,
                ' the list position still equals the Tag.
                msMnuOHIndex2Row.Add(lRow)
                lMnuOH.Tag = lCount
                lCount += 1
                msMnuOHSync.Items.Add(lMnuOH)
                If Not msManager Is Nothing Then
                    msManager.Items.Add(lMnuOH)
                End If
                AddHandler lMnuOH.Click, AddressOf MenuOHClicked
            Next
        End Sub
        Private Shared Sub AlignMenuOHNet()
            If msMnuOHNet Is Nothing Then
                Return
            End If
            ClearMenuOHNet()
            AlignDataViewMenuOH()
            Dim lMnuOH As System.Windows.Forms.MenuItem
            Dim lDVMNU As System.Data.DataRowView
            Dim lRow As BExOHdtsOpenHistory.dtaBExOHRow
            Dim lCount As Integer = 0
            For Each lDVMNU In msdtvmnuOH
                lRow = CType(lDVMNU.Row, BExOHdtsOpenHistory.dtaBExOHRow)
                lMnuOH = New System.Windows.Forms.MenuItem()
                lMnuOH.Text = String.Concat((lCount + 1).ToString, " ", BExTextServices.DisplayText(lRow.TECHNAME, lRow.DESCRIPTION))
                Try
                    lMnuOH.Checked = (lRow.ISOPEN)
                    lMnuOH.Enabled = Not ((lRow.ISOPEN OrElse Not CurrentLogSystemName = String.Empty) AndAlso _
                        (CurrentLogSystemName = String.Empty OrElse Not lRow.LOGSYSTEMNAME = CurrentLogSystemName))
                Catch lEx As Exception
                End Try
                msMnuOHIndex2Row.Add(lRow)
                lCount += 1
                msMnuOHNet.MenuItems.Add(lMnuOH)
                AddHandler lMnuOH.Click, AddressOf MenuOHClicked
            Next
        End Sub
#End Region
#Region "Dataview"
        Private Shared Sub InitDataViewMenuOH()
            msdtvmnuOH = New System.Data.DataView(msdtaBExOH)
            AlignDataViewMenuOH()
        End Sub
        ''' <summary>
        ''' Does the filtering and sorting of the open history
        ''' </summary>
        Private Shared Sub AlignDataViewMenuOH()
            ' Newest entries come first, so menu entry 1 is the most recently opened.
            Dim lSortString As String = "TMSTMP DESC"
            ' Filter and sort are set between BeginInit and EndInit so the view applies them
            ' together once.
            msdtvmnuOH.BeginInit()
            Dim lFS As String = FilterStringCurrentSystFS()
            msdtvmnuOH.RowFilter = lFS
            msdtvmnuOH.Sort = lSortString
            msdtvmnuOH.EndInit()
        End Sub
#End Region
#Region "ClearMenu"
        ''' <summary>
        ''' Clears the standard MS(.NET) Menu for rebuild
        ''' </summary>
        Private Shared Sub ClearMenuOHNet()
            If msMnuOHNet Is Nothing Then Exit Sub
            If Not msMnuOHNet.MenuItems Is Nothing Then
                Dim lMnuItem As System.Windows.Forms.MenuItem
                For Each lMnuItem In msMnuOHNet.MenuItems
                    ' Handlers are detached before Clear so discarded items no longer raise
                    ' MenuOHClicked.
                    RemoveHandler lMnuItem.Click, AddressOf MenuOHClicked
                Next
            End If
            msMnuOHNet.MenuItems.Clear()
            If msMnuOHIndex2Row Is Nothing Then
                msMnuOHIndex2Row = New ArrayList
            Else
                msMnuOHIndex2Row.Clear()
            End If
        End Sub
        ''' <summary>
        ''' Clears the Syncfusion SUSE Menu for rebuild
        ''' </summary>
        Private Shared Sub ClearMenuOHSync()
            ' The caller has already checked that msMnuOHSync is set.
            If Not msMnuOHSync.Items Is Nothing Then
                Dim lMnuItem As BarItem
                For Each lMnuItem In msMnuOHSync.Items
                    If Not msManager Is Nothing Then
                        msManager.Items.Remove(lMnuItem)
                    End If
                    RemoveHandler lMnuItem.Click, AddressOf MenuOHClicked
                Next
            End If
            msMnuOHSync.Items.Clear()
            If msMnuOHIndex2Row Is Nothing Then
                msMnuOHIndex2Row = New ArrayList
            Else
                msMnuOHIndex2Row.Clear()
            End If
        End Sub
#End Region
        Private Shared msMnuOHIndex2Row As ArrayList
#End Region
#Region "Common"
        Private Shared Function MakeSystLang(ByVal iSys As String, ByVal iLang As String) As String
            Return iSys & "/" & iLang
        End Function
        Private Shared Function IsSystem(ByVal iRow As BExOHdtsOpenHistory.dtaBExOHRow, _
                                                   ByVal iSys As String, ByVal iLang As String) As Boolean
            Return (iRow.LOGSYSTEMNAME = iSys)
        End Function
        Private Shared Function FilterStringCurrentSystFS() As String
            ' The name becomes a quoted literal in a DataView filter expression. A single quote
            ' inside it would end the literal early.
            Return "LOGSYSTEMNAME='" & CurrentLogSystemName & "'"
        End Function
        Private Shared ReadOnly Property CurrentLogSystemName() As String
            Get
                If Not CommunicationFactory.Connected Then
                    ' Without a connection, records and filtering use this fixed name, so history
                    ' made offline stays separate from every real system.
                    Return "DEFAULT101"
                End If
                Return CommunicationFactory.SAPConnection.BWLogSystemName
            End Get
        End Property
#End Region
#End Region
#Region " Private Variables"
        Private Const cFileNameOH As String = "BExOH.bin"
        Private Shared msdts As BExOHdtsOpenHistory
        Private Shared msdtaBExOH As BExOHdtsOpenHistory.dtaBExOHDataTable
        Private Shared mOnce As Boolean = False
#End Region
    End Class
End Namespace
