' Provides shared helpers for the open/save dialogs: building display text from a text and a key,
' choosing image indices by object type, holding the shared data provider, and showing
' confirmation and error boxes. The three delete-result handlers test the OSDeleteResult flags in
' a fixed order and route each failure to one Msg helper. Those helpers end either in
' HandleMessages or in the shared where-used dialog. HandleMessages shows server messages and
' throws OSFatalServerMsgException when the highest message type is fatal, so that exception can
' escape from any method that reaches it. All user texts go through TextPool with a key and a
' default text.
Imports dramevel.bi.et.common

''' <summary>
''' A class with routines to display and handle specific object types, but with no 'desktop pressence.
''' </summary>
Friend Class OSGlobal
    Private Shared mImageList As ImageList
    ''' <summary>
    ''' Backing field for DataProv. It is shared by every user of this class and stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private Shared mDataProv As IOSDataProvider

    Public Shared FirstPathRoot As OSFolderInfo

    ''' <summary>
    ''' Created on the first read of WhereUsedDialog and reused for every later where-used display.
    ''' </summary>
    Private Shared mWhereUsedDialog As OSDialogWhereUsed

    ''' <summary>
    ''' Brackets the key with KeyDisplay and, in the combined modes, drops whichever part is empty.
    ''' For "Sales" and "Q1", TextAndKey gives "Sales [Q1]" and KeyAndText gives "[Q1] Sales". With
    ''' an empty key, both give "Sales"; with both empty, both give "". TextOnly returns pText
    ''' unchanged, which may be Nothing.
    ''' </summary>
    Public Shared Function DisplayText(ByVal pMode As OSDisplayType, ByVal pText As String, ByVal pKey As String) As String
        Select Case pMode
            Case OSDisplayType.TextAndKey
                If IsEmpty(pText) Then
                    If IsEmpty(pKey) Then
                        Return ""
                    Else
                        Return KeyDisplay(pKey)
                    End If
                Else
                    If IsEmpty(pKey) Then
                        Return pText
                    Else
                        Return pText & " " & KeyDisplay(pKey)
                    End If
                End If
            Case OSDisplayType.KeyAndText
                If IsEmpty(pText) Then
                    If IsEmpty(pKey) Then
                        Return ""
                    Else
                        Return KeyDisplay(pKey)
                    End If
                Else
                    If IsEmpty(pKey) Then
                        Return pText
                    Else
                        Return KeyDisplay(pKey) & " " & pText
                    End If
                End If
            Case OSDisplayType.TextOnly
                Return pText
            Case OSDisplayType.KeyOnly
                Return KeyDisplay(pKey)
            ' Any display type not handled above yields an empty string.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Chooses which part of the node to show. For ObjectSelf, a folder whose object type is zero
    ''' shows only its text, and everything else shows text and technical name per the display type.
    ''' For Attribute, folders get an empty string. For LastChanged, an initial value gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetNodeDisplayText(ByVal piNodeData As OSNodeData, _
            ByVal piComponent As OSNodeDataComponent, _
            ByVal piDisplayType As OSDisplayType) As String
        With piNodeData
            Select Case piComponent
                Case OSNodeDataComponent.ObjectSelf
                    If .IsFolder And .ObjType = 0 Then
                        Return .Text
                    Else
                        Return DisplayText(piDisplayType, .Text, .TechName)
                    End If
                Case OSNodeDataComponent.Attribute
                    If .IsFolder Then
                        Return ""
                    Else
                        Return DisplayText(piDisplayType, .AttributeText, .AttributeKey)
                    End If
                Case OSNodeDataComponent.LastChanged
                    If .LastChangedIsInitial Then
                        Return ""
                    Else
                        ' The "g" format gives the short date and short time of the current
                        ' culture.
                        Return .LastChanged.ToString("g")
                    End If
                Case Else
                    Return ""
            End Select
        End With
    End Function

    ''' <summary>
    ''' Nothing and "" count as empty; a string of blanks does not.
    ''' </summary>
    Private Shared Function IsEmpty(ByVal pString As String) As Boolean
        If pString IsNot Nothing AndAlso pString <> "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' VB string comparison treats Nothing as equal to "", so a Nothing key also yields "" here
    ''' rather than "[]".
    ''' </summary>
    Private Shared Function KeyDisplay(ByVal pKey As String) As String
        If pKey = "" Then
            Return ""
        Else
            Return "[" & pKey & "]"
        End If
    End Function

    ''' <summary>
    ''' Plain modal box with no title or owner form.
    ''' </summary>
    Public Shared Sub DebugMessage2(ByVal pMsg As String)
        MsgBox(pMsg)
    End Sub

    ''' <summary>
    ''' Maps an object type to a fixed image index. Several types share one index, and any type not
    ''' listed gets 41.
    ''' </summary>
    Public Shared Function GetObjectTypeLocalImageIndex(ByVal pObjType As BExObjects.BExObjectType) As Integer
        Select Case pObjType
            Case BExObjects.BExObjectType.BExObjectTypeAtrMD
                Return 54
            Case BExObjects.BExObjectType.BExObjectTypeQuery, BExObjects.BExObjectType.BExObjectTypeQueryCondition
                Return 59
            Case BExObjects.BExObjectType.BExObjectTypeTemplateWebI
                Return 42
            Case BExObjects.BExObjectType.BExObjectTypeInfoProvider
                Return 56
            Case BExObjects.BExObjectType.BExObjectTypeCompoundQuery, BExObjects.BExObjectType.BExObjectTypeFilterMD
                Return 49
            Case BExObjects.BExObjectType.BExObjectTypeDocument
                Return 58
            Case BExObjects.BExObjectType.BExObjectTypeWorkbook, BExObjects.BExObjectType.BExObjectTypeWorkbookTemplate, BExObjects.BExObjectType.BExObjectTypeXcelsius
                Return 55
            Case BExObjects.BExObjectType.BExObjectTypePageTemplate
                Return 52
            Case BExObjects.BExObjectType.BExObjectTypeVariable
                Return 53
            Case Else
                Return 41
        End Select
    End Function

    ''' <summary>
    ''' Same idea for folder-style images, with 44 for any type not listed.
    ''' </summary>
    Public Shared Function GetFolderObjectLocalImageIndex(ByVal pObjType As BExObjects.BExObjectType) As Integer
        Select Case pObjType
            Case BExObjects.BExObjectType.BExObjectTypeAtrMD
                Return 47
            Case BExObjects.BExObjectType.BExObjectTypeCompoundQuery, BExObjects.BExObjectType.BExObjectTypeFilterMD
                Return 46
            Case BExObjects.BExObjectType.BExObjectTypeFilter
                Return 45
            Case Else
                Return 44
        End Select
    End Function

    Public Shared Property DataProv() As IOSDataProvider
        Get
            Return mDataProv
        End Get
        Set(ByVal value As IOSDataProvider)
            mDataProv = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the authorization text to HandleMessages as summary, with pDlgTitle as title. When
    ''' that title is empty, HandleMessages uses the parent form's text instead.
    ''' </summary>
    Public Shared Sub MsgAuthorizationError(ByVal piParent As Windows.Forms.Form, _
        ByVal pDlgTitle As String, _
        ByVal piMessages As common.BExMsg.BExMessages)
        Dim lMsg As String = OSGlobal.TextPool("103", "You have insufficient permissions to complete this operation.")
        Dim lTitle As String
        If pDlgTitle <> "" Then
            lTitle = pDlgTitle
        Else
            lTitle = piParent.Text
        End If
        HandleMessages(piMessages, lMsg, pDlgTitle, piParent)
    End Sub

    ''' <summary>
    ''' The lock message names the locking user when one is given (text 057) and falls back to a
    ''' generic lock text (101) otherwise.
    ''' </summary>
    Public Shared Sub MsgLockError(ByVal piParent As Windows.Forms.Form, _
        ByVal pLockUser As String, _
        ByVal pDlgTitle As String, _
        ByVal piMessages As common.BExMsg.BExMessages)
        Dim lMsg As String
        If pLockUser <> "" Then
            lMsg = OSGlobal.TextPool("057", "The operation can not be completed because the object is locked by user '&1'.", pLockUser)
        Else
            lMsg = OSGlobal.TextPool("101", "The operation can not be completed because the object is locked.")
        End If
        Dim lTitle As String
        If pDlgTitle <> String.Empty Then
            lTitle = pDlgTitle
        Else
            lTitle = piParent.Text
        End If
        HandleMessages(piMessages, lMsg, pDlgTitle, piParent)
    End Sub

    ''' <summary>
    ''' Uses the where-used title when pDlgTitle is empty. piOverwrite selects the "cannot be
    ''' overwritten" wording over "cannot be deleted". This goes through the shared where-used
    ''' dialog, not HandleMessages, so no server messages or fatal check are involved here.
    ''' </summary>
    Public Shared Sub MsgErrorAndWhereUsedList(ByVal piParent As Windows.Forms.Form, _
        ByVal pWhereUsedList As OSWhereUsedList, _
        ByVal pDlgTitle As String, _
        ByVal piObjectText As String, _
        ByVal piOverwrite As Boolean)
        Dim lTitle As String
        If pDlgTitle <> String.Empty Then
            lTitle = pDlgTitle
        Else
            lTitle = OSGlobal.TextPool("017", "Where-used-list")
        End If
        Dim lMsg As String
        If piOverwrite Then
            lMsg = OSGlobal.TextPool("127", "'&1' is used by the following objects and can not be overwritten.", piObjectText)
        Else
            lMsg = OSGlobal.TextPool("025", "'&1' is used by the following objects and can not be deleted.", piObjectText)
        End If
        WhereUsedDialog.Run(piParent, lTitle, lMsg, pWhereUsedList)
    End Sub

    ''' <summary>
    ''' An empty title makes HandleMessages use the parent form's text.
    ''' </summary>
    Public Shared Sub MsgObjectNotExistsError(ByVal piParent As Windows.Forms.Form, _
        ByVal piObjDisplayText As String, _
        ByVal piMessages As common.BExMsg.BExMessages)
        Dim lMsg As String = OSGlobal.TextPool("126", "Object '&1' does not exist in the server.", piObjDisplayText)
        HandleMessages(piMessages, lMsg, "", piParent)
    End Sub

    ''' <summary>
    ''' Lazily creates one dialog instance and returns the same one on every later call.
    ''' </summary>
    Public Shared ReadOnly Property WhereUsedDialog() As OSDialogWhereUsed
        Get
            If mWhereUsedDialog Is Nothing Then
                mWhereUsedDialog = New OSDialogWhereUsed()
            End If
            Return mWhereUsedDialog
        End Get
    End Property

    ''' <summary>
    ''' Handles a list of error messages received from the server.
    ''' This can be used for every scenario except those functions defined in the BExIWebServices interface.
    ''' Those will handle the error messages intern make and therefore the method is only a fallback.
    ''' </summary>
    '''<param name="piMessages">IN: List of error messages</param>
    '''<param name="piOwnerForm">IN: Form as parent for all error dialogs</param>
    Public Shared Sub HandleMessages(ByVal piMessages As common.BExMsg.BExMessages, _
    Optional ByVal piSummaryErrorMsgText As String = "", Optional ByVal piTitle As String = "", _
    Optional ByVal piOwnerForm As Form = Nothing)
        ' Falls back to the owner form's caption when no title is given; the title stays empty if
        ' there is no owner either.
        Dim lTitle As String
        lTitle = piTitle
        If lTitle = "" AndAlso piOwnerForm IsNot Nothing Then
            lTitle = piOwnerForm.Text
        End If

        ' With a summary, a plain exclamation box appears when there are no messages, the list is
        ' empty, or the highest message type is optional to display. Otherwise BExMsgBox shows the
        ' summary together with the messages. OrElse keeps MaxMessageType from being read on an
        ' empty list.
        If piSummaryErrorMsgText <> "" Then
            If piMessages Is Nothing OrElse piMessages.Count = 0 OrElse piMessages.MaxMessageType.DisplayIsOptional Then
                MsgBox(piSummaryErrorMsgText, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, lTitle)
            Else
                Common.BExMsg.BExMessageGlobal.BExMsgBox(piMessages, piSummaryErrorMsgText, lTitle, piOwnerForm)
            End If
        Else
            ' Without a summary, nothing appears for missing or optional-only messages. Returning
            ' here also skips the fatal check below.
            If piMessages Is Nothing Then Exit Sub
            If piMessages.MaxMessageType.DisplayIsOptional Then Exit Sub
            piSummaryErrorMsgText = OSGlobal.TextPool("907", "Messages From Server:")
            Common.BExMsg.BExMessageGlobal.BExMsgBox(piMessages, piSummaryErrorMsgText, lTitle, piOwnerForm)
        End If
        ' This check runs after whichever box was shown above. For a fatal highest message type,
        ' it shows a critical box and then throws, so the caller never sees a normal return.
        If Not piMessages Is Nothing Then
            If piMessages.MaxMessageType.IsFatalError Then
                Dim lMsgStr, lTitleStr As String
                lTitleStr = OSGlobal.TextPool("904", "Critical Server Error")
                lMsgStr = OSGlobal.TextPool("908", "The server session may be terminated. Continuing work over this connection is unsafe or impossible.") & _
                            vbCrLf & OSGlobal.TextPool("909", "Logon to the server again to re-establish a valid connection.")
                MsgBox(lMsgStr, vbCritical + vbOKOnly, lTitleStr)
                'Note that the exception below does not necessarily have to be an error message from the BEx server.
                'It may be a timeout over RFC communication.
                Throw New OSFatalServerMsgException(piMessages)
            End If
        End If
    End Sub

    ''' <param name="piParent">This is used as a parent for all error dialogs.</param>
    ''' <param name="piDelResult">The result of DataProv.DeleteCorpObjEntry().</param>
    ''' <param name="piMessages">If piDelResult.Deleted is true, these are error messages (if any).
    ''' If piDelResult.Deleted is false, this must NOT be Nothing and it should not contain an error message
    ''' (RSR_SAVE_ALREADY_EXISTS or OBJECTS_PARTLY_IMPORTED) 
    ''' (this may be additionally shown or not, the function does not check it.).</param>
    ''' <returns>For convenience of using in an if-clause, return value is True iff the object has been deleted.</returns>
    Public Shared Function HandleDeleteReferenceResult(ByVal piParent As Windows.Forms.Form, _
                                                   ByVal piDelResult As OSDeleteResult, _
                                                   ByVal piMessages As common.BExMsg.BExMessages) As Boolean
        ' The checks run in this order: authorization, then lock, then the deletion flag. Each
        ' failure shows exactly one message and returns False. On success, non-optional server
        ' messages still appear under the generic server header.
        If Not piDelResult.CheckResult.Authorized Then
            MsgAuthorizationError(piParent, "", piMessages)
            Return False
        End If
        If piDelResult.CheckResult.ObjLockedByUser Then
            MsgLockError(piParent, piDelResult.CheckResult.LockUser, "", piMessages)
            Return False
        End If
        If Not piDelResult.Deleted Then
            Dim lMsg As String = TextPool("055", "Cannot Delete Entry")
            ' The "Cannot Delete Entry" summary is shown together with any server messages that
            ' are not optional.
            HandleMessages(piMessages, lMsg, , piParent)
            Return False
        End If
        HandleMessages(piMessages, , , piParent)
        Return True
    End Function

    ''' <param name="piParent">This is used as a parent for all error dialogs.</param>
    ''' <param name="piDelResult">The result of DataProv.DeleteCorpObjEntry().</param>
    ''' <param name="piMessages">If piDelResult.Deleted is true, these are error messages (if any)
    ''' If piDelResult.Deleted is false, this must NOT be Nothing and it should not contain an error message
    ''' (RSR_SAVE_ALREADY_EXISTS or OBJECTS_PARTLY_IMPORTED) 
    ''' (this may be additionally shown or not, the function does not check it.).</param>
    ''' <returns>For convenience of using in an if-clause, return value is True iff the object has been deleted.</returns>
    Public Shared Function HandleDeleteFolderResult(ByVal piParent As Windows.Forms.Form, _
                                                  ByVal piDelResult As OSDeleteResult, _
                                                  ByVal piFolderDisplayText As String, _
                                                  ByVal piMessages As common.BExMsg.BExMessages) As Boolean
        ' Follows the same order and messages as HandleDeleteReferenceResult, with a
        ' folder-specific failure text.
        If Not piDelResult.CheckResult.Authorized Then
            MsgAuthorizationError(piParent, "", piMessages)
            Return False
        End If
        If piDelResult.CheckResult.ObjLockedByUser Then
            MsgLockError(piParent, piDelResult.CheckResult.LockUser, "", piMessages)
            Return False
        End If
        If Not piDelResult.Deleted Then
            Dim lMsg As String = TextPool("026", "Cannot Delete Folder")
            HandleMessages(piMessages, lMsg, , piParent)
            Return False
        End If
        HandleMessages(piMessages, , , piParent)
        Return True
    End Function

    ''' <param name="piParent">This is used as a parent for all error dialogs.</param>
    ''' <param name="piDelResult">The result of DataProv.DeleteCorpObjEntry().</param>
    ''' <param name="piMessages">If piDelResult.Deleted is true, these are error messages (if any).
    ''' If piDelResult.Deleted is false, this must NOT be Nothing and it should not contain an error message
    ''' (RSR_SAVE_ALREADY_EXISTS or OBJECTS_PARTLY_IMPORTED) 
    ''' (this may be additionally shown or not, the function does not check it.).</param>
    ''' <returns>For convenience of using in an if-clause, return value is True iff the object has been deleted.</returns>
    Public Shared Function HandleDeleteObjectResult(ByVal piParent As Windows.Forms.Form, _
                                                ByVal piDelResult As OSDeleteResult, _
                                                ByVal piObjDisplayText As String, _
                                                ByVal piMessages As common.BExMsg.BExMessages) As Boolean
        ' Existence is checked first, before authorization and lock. After those comes a non-empty
        ' where-used list, and only then the deletion flag. The first failing check decides the
        ' single message shown.
        If Not piDelResult.CheckResult.ObjExists Then
            MsgObjectNotExistsError(piParent, piObjDisplayText, piMessages)
            Return False
        End If
        If Not piDelResult.CheckResult.Authorized Then
            MsgAuthorizationError(piParent, "", piMessages)
            Return False
        End If
        If piDelResult.CheckResult.ObjLockedByUser Then
            MsgLockError(piParent, piDelResult.CheckResult.LockUser, "", piMessages)
            Return False
        End If
        ' A where-used list that exists but is empty does not block. Only a list with entries
        ' shows the where-used dialog in its delete wording.
        If piDelResult.CheckResult.WhereUsedList IsNot Nothing AndAlso piDelResult.CheckResult.WhereUsedList.Count > 0 Then
            ' Fatal messages go to HandleMessages before the where-used dialog. Non-fatal messages
            ' are not shown on this path.
            If piMessages IsNot Nothing AndAlso piMessages.MaxMessageType.IsFatalError() Then
                HandleMessages(piMessages, , , piParent)
            End If
            MsgErrorAndWhereUsedList(piParent, piDelResult.CheckResult.WhereUsedList, "", piObjDisplayText, False)
            Return False
        End If
        If Not piDelResult.Deleted Then
            Dim lMsg As String = TextPool("059", "Cannot Delete Object")
            HandleMessages(piMessages, lMsg, , piParent)
            Return False
        End If
        HandleMessages(piMessages, , , piParent)
        Return True
    End Function

    ''' <summary>
    ''' Each Query function shows a Yes/No question with a fixed title and returns True only when
    ''' the user picks Yes.
    ''' </summary>
    Public Shared Function QueryDeleteFolder(ByVal pFolderText As String) As Boolean
        Dim lMsg As String = OSGlobal.TextPool("023", "Do you want to delete folder '&1'?", pFolderText)
        Dim lTitle As String = OSGlobal.TextPool("054", "Delete Folder")
        Return MsgBox(lMsg, vbQuestion + vbYesNo, lTitle) = vbYes
    End Function

    Public Shared Function QueryDeleteFolderEntry(ByVal pEntryText As String) As Boolean
        Dim lMsg As String = OSGlobal.TextPool("024", "Do you want to remove entry '&1' from this view?", pEntryText)
        Dim lTitle As String = OSGlobal.TextPool("031", "Remove Entry")
        Return MsgBox(lMsg, vbQuestion + vbYesNo, lTitle) = vbYes
    End Function

    Public Shared Function QueryDeleteObject(ByVal pObjectText As String) As Boolean
        Dim lMsg As String = OSGlobal.TextPool("119", "Do you want to delete '&1' permanently and with all references?", pObjectText)
        Dim lTitle As String = OSGlobal.TextPool("007", "Delete")
        Return MsgBox(lMsg, vbQuestion + vbYesNo, lTitle) = vbYes
    End Function

    ''' <summary>
    ''' Asks whether a second entry with the same text may be added to the folder.
    ''' </summary>
    Public Shared Function QueryAddDuplicateTextToFolder(ByVal pObjectText As String) As Boolean
        Dim lMsg As String = OSGlobal.TextPool("129", "There is already an entry '&1' in this folder. Do you want to create another one with the same text?", pObjectText)
        Dim lTitle As String = OSGlobal.TextPool("095", "Add to Folder")
        Return MsgBox(lMsg, vbQuestion + vbYesNo, lTitle) = vbYes
    End Function

    ''' <summary>
    ''' When a where-used list is given, it is shown first, even if empty, because only Nothing is
    ''' tested. The overwrite question follows and takes its title from piParent, so piParent must
    ''' not be Nothing.
    ''' </summary>
    Public Shared Function QueryOverwriteObject(ByVal piParent As Windows.Forms.Form, _
                                                ByVal piObjectText As String, _
                                                Optional ByVal piWhereUsedList As OSWhereUsedList = Nothing) As Boolean
        Dim lMsg As String
        Dim lTitle As String
        If piWhereUsedList IsNot Nothing Then
            lMsg = OSGlobal.TextPool("125", "The following objects are using '&1' and may become unusable, if '&1' is deleted or overwritten.", piObjectText)
            lTitle = OSGlobal.TextPool("017", "Where-used-list")
            WhereUsedDialog.Run(piParent, lTitle, lMsg, piWhereUsedList)
        End If
        lTitle = piParent.Text
        lMsg = OSGlobal.TextPool("124", "Are you sure to overwrite '&1'?", piObjectText)
        Return MsgBox(lMsg, vbQuestion + vbYesNo, lTitle) = vbYes
    End Function

    ''' <summary>
    ''' Forwards the report name, key, default text and arguments unchanged to
    ''' BExTextPool.BWTextReport.
    ''' </summary>
    Private Shared Function TextPoolInt(ByVal iReportName As String, ByVal iKey As String, ByVal iDefault As String, ByVal ParamArray iArguments() As String) As String
        Return Communication.BExTextPool.BWTextReport(iReportName, iKey, iDefault, iArguments)
    End Function

    ''' <summary>
    ''' Every text in this class goes through this one report. The key is a short numeric string
    ''' such as "103", and the arguments are passed along with the default text.
    ''' </summary>
    Public Shared Function TextPool(ByVal iKey As String, ByVal iDefault As String, ByVal ParamArray iArguments() As String) As String
        Return TextPoolInt("RSOBJS_DIALOGTEXTS", iKey, iDefault, iArguments)
    End Function

End Class
