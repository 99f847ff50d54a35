Option Strict On
Option Explicit On
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.BExOpenSaveServices
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.common.exceptions
Imports dramevel.bi.et.common.BExObjects

''' --------------------------------------------------------------------------------
''' <summary>
''' Command class for saving
''' </summary>
''' --------------------------------------------------------------------------------
Friend Class QDbCommandSave
    Inherits QDbCommandBase


    ''' <summary>
    ''' This holds the result of the last backend save-as dialog and is Nothing after a cancel.
    ''' SavePostProcess post-processes it, or updates only the history entry when it is Nothing.
    ''' </summary>
    Private mSaveAsNewResult As OSSaveAsNewResult = Nothing

    ' Flag that indicates that the current command operates saving
    Protected Shared mIsSaving As Boolean


    ''' <summary>
    ''' The local dialog is created on first use and reused for later saves.
    ''' </summary>
    Private mLocalSaveDialog As QDfSave

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Init()
        Init("Save", QDgConstants.IconId.Save, "031", "Save")
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    ''' <param name="iName">command name</param>
    ''' <param name="iIconId">ID of the associated icon</param>
    ''' <param name="iTextKey">text pool key of the associated text</param>
    ''' <param name="iDefaultText">default text if the text does not exist in the text pool file</param>
    '''--------------------------------------------------------------------------------
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Saving is not undoable and does not depend on the current selection.
        pIsUndoable = False
        pIsContextDependent = False
        pMultiselectType = QDeMultiselect.Singleselect
        pIsForcingExecution = True
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' constructs the command.
    ''' </summary>
    ''' <param name="iApplicationData">The application data.</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' copy constructor
    ''' </summary>
    ''' <param name="iCommand">instance used for copy</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns true if local dialog has to be used.
    ''' </summary>
    ''' <param name="iElementType">the element type</param>
    ''' <returns>local dialog used</returns>
    '''--------------------------------------------------------------------------------
    Private Function IsLocalDialog(ByVal iElementType As QDeElementType) As Boolean
        ' The local dialog is used for every element type except queries, and for queries too
        ' when no backend is connected.
        Return Not ((iElementType = QDeElementType.Query) AndAlso Communication.CommunicationFactory.Connected)
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Opens a dialog for the input of description and technical name.
    ''' </summary>
    ''' <param name="iTitle">dialog title</param>
    ''' <param name="cText">text / contains the new text when the dialog is closed</param>
    ''' <param name="cName">name / contains the new name when the dialog is closed</param>
    ''' <param name="iElementType">type of element to save</param>
    ''' <param name="iIsGeneratedName">true if technical name is generated, false otherwise</param>
    ''' <returns>true if successful, false if user cancels
    ''' </returns>
    '''--------------------------------------------------------------------------------
    Protected Overridable Function SaveDialog(ByVal iTitle As String, ByRef cText As String, ByRef cName As String, _
                                               ByVal iElementType As QDeElementType, ByVal iIsGeneratedName As Boolean) As Boolean
        Dim lResult As Boolean
        Dim lSaveResult As OSSaveAsNewResult

        If IsLocalDialog(iElementType) Then
            If mLocalSaveDialog Is Nothing Then
                mLocalSaveDialog = New QDfSave
            End If
            ' lResult starts False, so a failed CheckName or an unchecked case leads into the
            ' dialog below.
            If cText <> "" AndAlso cName <> "" AndAlso Not iIsGeneratedName Then
                'only check valid when both fields were prefilled with custom data
                lResult = mLocalSaveDialog.CheckName(cName, False)
            End If
            ' The dialog opens when either field is empty, when the name was generated, or
            ' when the name check failed.
            If cText = "" OrElse cName = "" OrElse iIsGeneratedName OrElse Not lResult Then
                lResult = mLocalSaveDialog.Save(iTitle, cText, cName)
            End If

            ' An empty technical name counts as cancel even if the dialog returned True.
            lResult = lResult AndAlso cName <> ""
        Else
            With OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.FromSystem)
                ' A Nothing result means the user cancelled. In that case lResult stays False
                ' and cName and cText keep their values.
                lSaveResult = .SaveObjectAsNew(BExObjectType.Query, cName, cText, Nothing, iTitle, Nothing)
                ' The result is stored even when it is Nothing, so SavePostProcess never sees
                ' an earlier dialog's result.
                mSaveAsNewResult = lSaveResult
            End With
            If Not lSaveResult Is Nothing Then
                cName = lSaveResult.ObjectInfo.ObjTechName
                cText = lSaveResult.ObjectInfo.ObjText
                lResult = True
            End If
        End If

        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Called after a successful saving in the backend.
    ''' </summary>
    ''' <param name="iGenUniId">new key of the saved element (optional)</param>
    ''' <param name="iElement">element that should be exchanged</param>
    ''' <returns>success of the operation</returns>
    '''--------------------------------------------------------------------------------
    Protected Function SavePostProcess(ByVal iGenUniId As String, Optional ByVal iElement As QDbElement = Nothing) As Boolean
        Dim lResult As Boolean
        Dim lElement As QDbElement

        ' Without an explicit element, the current query is post-processed.
        If iElement Is Nothing Then
            lElement = ApplicationData.Query
        Else
            lElement = iElement
        End If
        ' Offline, post-processing always succeeds. Connected saves of element types that use
        ' the local dialog return False from here.
        If Communication.CommunicationFactory.Connected Then
            If Not IsLocalDialog(lElement.ElementSubType) Then
                With OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.FromSystem)
                    If Not mSaveAsNewResult Is Nothing Then
                        Dim lResultInfo As OSPostProcSaveAsNewResult = Nothing
                        ' The key generated by the backend save is filled in before
                        ' post-processing.
                        mSaveAsNewResult.ObjectInfo.ObjKey = iGenUniId
                        lResultInfo = .PostProcessSaveAsNew(mSaveAsNewResult, Nothing)
                        ' Success means at least one of the folder entry or the history entry
                        ' was updated.
                        lResult = lResultInfo.FolderEntryUpdated Or lResultInfo.HistoryEntryUpdated
                    Else
                        lResult = .UpdateHistoryEntry(BExObjectType.Query, iGenUniId, Nothing)
                    End If
                End With
            End If
        Else
            lResult = True
        End If
        Return lResult
    End Function

End Class
