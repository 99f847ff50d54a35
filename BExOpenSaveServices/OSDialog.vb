' Implements the open/save service interface: each public method checks its arguments, clears the
' data provider's server message handler, then either shows a dialog or calls the data provider
' directly. Provider messages are passed to OSGlobal.HandleMessages with a summary text that is
' filled only when the call failed. The constructor also stores the provider in the shared
' OSGlobal.DataProv, so each new instance replaces that shared value. The two dialog forms are
' created on first use and reused on later calls. OSDateValue holds a date and remembers whether
' it still has its initial value.
Option Strict On
Option Explicit On 

Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.Communication

Friend Class OSDialog
    Implements IOSServicesProvider

    Private mController As OSDlgController
    ''' <summary>
    ''' Created by the OpenSaveDialog property on first use and then kept, so OpenObject and
    ''' SaveObjectAsNew run the same form instance and read their results from it.
    ''' </summary>
    Private mOpenSaveDialog As OSDialogForm
    ''' <summary>
    ''' Created by CreateReferenceDialog on first use and reused for every later
    ''' CreateObjectRefInFolder call.
    ''' </summary>
    Private mCreateRefDialog As OSFormCreateReference
    Private mDataProv As IOSDataProvider

    Sub New(ByVal pDataProv As IOSDataProvider)
        mDataProv = pDataProv
        ' The shared OSGlobal.DataProv is overwritten here, so the last constructed OSDialog
        ' decides which provider OSGlobal code uses.
        dramevel.bi.et.BExOpenSaveServices.OSGlobal.DataProv = pDataProv
    End Sub

    'Properties
    Private ReadOnly Property OpenSaveDialog() As OSDialogForm
        Get
            If mOpenSaveDialog Is Nothing Then
                mOpenSaveDialog = New OSDialogForm()
            End If
            Return mOpenSaveDialog
        End Get
    End Property

    Private ReadOnly Property CreateReferenceDialog() As OSFormCreateReference
        Get
            If mCreateRefDialog Is Nothing Then
                mCreateRefDialog = New OSFormCreateReference()
            End If
            Return mCreateRefDialog
        End Get
    End Property


    ''' <summary>
    ''' Runs the shared form in Open mode with the current connection and the optional sub-type
    ''' filter, then returns the form's OpenResult. Technical name and text are passed as empty
    ''' strings, unlike SaveObjectAsNew, which forwards the caller's values.
    ''' </summary>
    Public Function OpenObject(ByVal pServiceObjType As BExObjectType, Optional ByVal pSelectableSubObjTypes() As BExObjectType = Nothing, Optional ByVal pParentForm As System.Windows.Forms.Form = Nothing, Optional ByVal pDlgTitle As String = "", Optional ByRef peMessages As BExMessages = Nothing) As OSOpenResult Implements IOSServicesProvider.OpenObject
        If Not pSelectableSubObjTypes Is Nothing Then
            Dim subObjType As BExObjectType
            For Each subObjType In pSelectableSubObjTypes
            Next
        End If

        Dim osContext As New OSContext(CommunicationFactory.SAPConnection, OSMode.Open, pServiceObjType, mDataProv, pSelectableSubObjTypes)
        mDataProv.ClearServerMessageHandler()
        OpenSaveDialog.RunDialog(osContext, pParentForm, "", "", pDlgTitle)
        Return OpenSaveDialog.OpenResult
    End Function

    Public Function SaveObjectAsNew(ByVal pObjectType As BExObjectType, Optional ByVal pTechName As String = "", Optional ByVal pText As String = "", Optional ByVal pParentForm As Form = Nothing, Optional ByVal pDlgTitle As String = "", Optional ByRef peMessages As BExMessages = Nothing) As OSSaveAsNewResult Implements IOSServicesProvider.SaveObjectAsNew
        ' Save mode passes Nothing for the selectable sub-types, so no sub-type filter reaches the
        ' context.
        Dim osContext As New OSContext(CommunicationFactory.SAPConnection, OSMode.Save, pObjectType, mDataProv, Nothing)
        mDataProv.ClearServerMessageHandler()
        OpenSaveDialog.RunDialog(osContext, pParentForm, pTechName, pText, pDlgTitle)
        Return OpenSaveDialog.SaveResult
    End Function

    ''' <summary>
    ''' Validates the save result, updates the history entry, then adds a folder entry only when
    ''' both folder IDs are set and no existing object was chosen for overwrite. Messages from each
    ''' provider call are handled separately, each with its own summary text.
    ''' </summary>
    Public Function PostProcessSaveAsNew(ByVal pSaveResult As OSSaveAsNewResult, Optional ByRef peMessages As BExMessages = Nothing) As OSPostProcSaveAsNewResult Implements IOSServicesProvider.PostProcessSaveAsNew
        'validate parameters
        If pSaveResult Is Nothing Then
            Throw New OSInvalidArgumentException("PostProcessSaveAsNew: Parameter 'pSaveResult' must not be nothing")
        End If
        With pSaveResult
            CheckObjTypeAndKey(.ObjectInfo.ObjType, .ObjectInfo.ObjKey)
            ' A folder ID without a view ID is rejected, but a view ID without a folder ID passes
            ' and simply skips the folder step. Example: FolderID "", FolderViewID "FA" gives
            ' FolderEntryUpdated = False.
            If .SelectedFolderInfo.FolderID <> "" AndAlso .SelectedFolderInfo.FolderViewID = "" Then
                Throw New OSInvalidArgumentException("PostProcessSaveAsNew: Parameter 'FolderViewID' must be specified when parameter 'FolderID' is specified.")
            End If
        End With

        Dim msg As BExMessages
        Dim result As New OSPostProcSaveAsNewResult
        Dim summaryMsgText As String

        mDataProv.ClearServerMessageHandler()
        With pSaveResult
            ' msg is handed over uninitialized and filled by the provider through its ByRef
            ' parameter.
            result.HistoryEntryUpdated = mDataProv.UpdateHistoryEntry(.ObjectInfo.ObjType, .ObjectInfo.ObjKey, msg)
        End With
        If Not result.HistoryEntryUpdated Then
            summaryMsgText = OSGlobal.TextPool("121", "Error occurred while updating history")
        Else
            summaryMsgText = ""
        End If
        ' On success the summary is empty, so only the provider's own messages are handled.
        HandleMessages(msg, summaryMsgText)

        ' Both IDs must be non-empty. The argument check above guarantees only that a folder ID
        ' comes with a view ID.
        If pSaveResult.SelectedFolderInfo.FolderID <> "" AndAlso pSaveResult.SelectedFolderInfo.FolderViewID <> "" Then
            'A selection of the folder via the tree is enough in order to create a new folder entry.
            'The call to CreateFolderEntry is not necessary (and should not be done)
            If Not pSaveResult.ObjectSelectedForOverwrite Then
                With pSaveResult
                    ' Success is judged only by whether CreateFolderEntry returns something other
                    ' than Nothing. Any returned object counts as an update.
                    result.FolderEntryUpdated = Not (mDataProv.CreateFolderEntry(.SelectedFolderInfo.FolderViewID, .ObjectInfo.ObjType, .ObjectInfo.ObjKey, .ObjectInfo.ObjText, .SelectedFolderInfo.FolderID, msg) Is Nothing)
                End With
                If Not result.FolderEntryUpdated Then
                    ' The summary text depends on the view ID. A view other than "FA" or "RO" gets
                    ' an empty summary even when the entry failed.
                    If pSaveResult.SelectedFolderInfo.FolderViewID = "FA" Then
                        summaryMsgText = OSGlobal.TextPool("099", "Error occurred while adding to favorites.")
                    ElseIf pSaveResult.SelectedFolderInfo.FolderViewID = "RO" Then
                        summaryMsgText = OSGlobal.TextPool("120", "Error occurred while adding to roles.")
                    Else
                        summaryMsgText = "" 'unknown folder view
                    End If
                Else
                    summaryMsgText = ""
                End If
                HandleMessages(msg, summaryMsgText)
            Else
                result.FolderEntryUpdated = False
            End If
        Else
            result.FolderEntryUpdated = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Maps the requested folder view to its view ID and hands everything to the reference dialog,
    ''' whose result is returned unchanged.
    ''' </summary>
    Public Function CreateObjectRefInFolder(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piObjText As String, ByVal piCreateIn As OSFolderView, Optional ByVal piParentForm As Form = Nothing, Optional ByVal piDlgTitle As String = "", Optional ByRef peMessages As BExMessages = Nothing) As OSCreateFolderRefResult Implements IOSServicesProvider.CreateObjectRefInFolder
        'validate parameters
        CheckObjTypeAndKey(piObjType, piObjKey)

        'Bestimmten betroffenen Ordner festlegen
        Dim folderView As String
        ' Only OSFolderView.Favorites maps to "FA". Every other value, including any view added
        ' later, maps to "RO".
        If piCreateIn = OSFolderView.Favorites Then
            folderView = "FA"
        Else
            folderView = "RO"
        End If

        'RunDialog
        mDataProv.ClearServerMessageHandler()
        Return CreateReferenceDialog.RunDialog(piParentForm, mDataProv, piObjType, piObjKey, piObjText, folderView, piDlgTitle)
    End Function


    ''' <summary>
    ''' In check-only mode the object is only checked for deletion, Deleted is forced to False and
    ''' piSilent is ignored. Otherwise the delete runs, and piSilent decides whether the result is
    ''' shown or returned.
    ''' </summary>
    Public Function DeleteObject(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piCheckOnly As Boolean, ByVal piSilent As Boolean, Optional ByVal piCanDeleteIfLockedBySameUser As Boolean = False, Optional ByVal piParentForm As System.Windows.Forms.Form = Nothing, Optional ByVal piDlgTitle As String = "", Optional ByRef peMessages As BExMessages = Nothing) As OSDeleteResult Implements IOSServicesProvider.DeleteObject
        'validate parameters
        CheckObjTypeAndKey(piObjType, piObjKey)
        'Run delete
        Dim osDeleteResult As OSDeleteResult
        Dim osMessages As BExMessages
        mDataProv.ClearServerMessageHandler()
        If piCheckOnly Then
            osDeleteResult = New OSDeleteResult
            ' Messages always go back through peMessages here, because nothing is shown to the
            ' user in check-only mode.
            osDeleteResult.CheckResult = mDataProv.CheckDeleteObject(piObjType, piObjKey, "", osMessages)
            osDeleteResult.Deleted = False
            peMessages = osMessages
        Else
            ' The empty string and False are fixed values for the provider's third and fifth
            ' parameters. Only the locked-by-same-user flag comes from the caller.
            osDeleteResult = mDataProv.DeleteObject(piObjType, piObjKey, "", piCanDeleteIfLockedBySameUser, False, osMessages)
            ' When not silent, OSGlobal.HandleDeleteObjectResult receives the messages and
            ' peMessages is left as passed in. Only silent calls return the messages to the
            ' caller.
            If Not piSilent Then
                OSGlobal.HandleDeleteObjectResult(piParentForm, osDeleteResult, piObjKey, osMessages)
            Else
                peMessages = osMessages
            End If
        End If
        'Return result
        Return osDeleteResult
    End Function

    ''' <summary>
    ''' Returns the provider's Boolean unchanged. A False result adds the history error summary
    ''' before the messages are handled.
    ''' </summary>
    Public Function UpdateHistoryEntry(ByVal pObjType As BExObjectType, ByVal pObjKey As String, Optional ByRef peMessages As BExMessages = Nothing) As Boolean Implements IOSServicesProvider.UpdateHistoryEntry
        'validate parameters
        CheckObjTypeAndKey(pObjType, pObjKey)
        Dim msg As BExMessages
        Dim result As Boolean

        mDataProv.ClearServerMessageHandler()
        result = mDataProv.UpdateHistoryEntry(pObjType, pObjKey, msg)
        Dim summaryMsgText As String
        If Not result Then
            summaryMsgText = OSGlobal.TextPool("121", "Error occurred while updating history")
        Else
            summaryMsgText = ""
        End If
        HandleMessages(msg, summaryMsgText)
        Return result
    End Function

    ''' <summary>
    ''' Checks only the type, because the history is read per object type without a key. A Nothing
    ''' result is treated as a read failure for the summary text and is still returned.
    ''' </summary>
    Public Function GetHistory(ByVal pObjType As BExObjectType, Optional ByRef peMessages As BExMessages = Nothing) As OSHistory Implements IOSServicesProvider.GetHistory
        'validate parameters
        CheckObjType(pObjType)
        Dim msg As BExMessages
        Dim result As OSHistory
        mDataProv.ClearServerMessageHandler()
        result = mDataProv.GetHistory(pObjType, msg)
        Dim summaryMsgText As String
        If result Is Nothing Then
            summaryMsgText = OSGlobal.TextPool("122", "Error reading history.")
        Else
            summaryMsgText = ""
        End If
        HandleMessages(msg, summaryMsgText)
        Return result
    End Function

    Public Function GetWhereUsedList(ByVal pObjType As BExObjectType, ByVal pObjKey As String, Optional ByRef peMessages As BExMessages = Nothing) As OSWhereUsedList Implements IOSServicesProvider.GetWhereUsedList
        Dim retVal As OSWhereUsedList

        MsgBox("Not yet implemented")

        Return retVal
    End Function

    Public Function UserHasAssignedPFCGRoles() As Boolean Implements IOSServicesProvider.UserHasAssignedPFCGRoles
        ' True only when the provider reports at least one assigned role. An empty collection
        ' gives False.
        Return mDataProv.GetAssignedPFCGRoles().Count > 0
    End Function

    'Privat methods
    Private Sub CheckObjTypeAndKey(ByVal piObjType As BExObjectType, ByVal piObjKey As String)
        If piObjType = BExObjectType.UndefinedType Then
            Throw New OSInvalidArgumentException("Object type must be defined")
        End If
        If piObjKey = "" Then
            Throw New OSInvalidArgumentException("Object key must be specified")
        End If
    End Sub

    Private Sub CheckObjType(ByVal piObjType As BExObjectType)
        If piObjType = BExObjectType.UndefinedType Then
            Throw New OSInvalidArgumentException("Object type must be defined")
        End If
    End Sub


    ''' <summary>
    ''' Only OSFatalServerMsgException is caught and discarded, so callers continue after a fatal
    ''' server message. Any other exception from OSGlobal.HandleMessages still propagates.
    ''' </summary>
    Private Sub HandleMessages(ByVal piMessages As BExMessages, ByVal piSummaryMsgText As String)
        Try
            OSGlobal.HandleMessages(piMessages, piSummaryMsgText, "", Nothing)
        Catch ex As OSFatalServerMsgException
            'do nothing
        End Try
    End Sub
End Class

''' <summary>
''' Pairs a DateTime with a flag that stays True until Value is assigned. This lets callers tell a
''' default timestamp from a chosen one.
''' </summary>
Friend Class OSDateValue

#Region "Fields and Properties"
    Private mValue As DateTime
    Public Property Value() As DateTime
        Get
            Return mValue
        End Get
        Set(ByVal Value As DateTime)
            ' Any assignment clears the initial flag, even if the new value equals the current
            ' one.
            mValue = Value
            mIsInitial = False
        End Set
    End Property
    Private mIsInitial As Boolean
    Public ReadOnly Property IsInitial() As Boolean
        Get
            Return mIsInitial
        End Get
    End Property
#End Region

    Public Sub New()
        Initialize()
    End Sub

    ''' <summary>
    ''' Resets to the current local time and marks the value initial again. The constructor calls
    ''' it, so a new instance starts as the creation time with IsInitial True.
    ''' </summary>
    Public Sub Initialize()
        mValue = System.DateTime.Now
        mIsInitial = True
    End Sub
End Class
