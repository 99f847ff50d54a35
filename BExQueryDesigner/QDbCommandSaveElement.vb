' Decides which elements a Save command writes, and writes them. FindSaveElements maps each view
' in a command context to the element that owns it, so that sub-objects of a filter resolve to
' that filter. ExecuteCommand can first ask the user, then saves each found element. An existing
' reusable element is saved directly through Save; any other element is saved through a
' QDbCommandSaveAsElement run on a one-view context. UpdateVisibleState uses the same lookup to
' enable the command and to caption it after the single element found, preferring
' pCustomCommandContext over the passed context whenever it is set.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


''' <summary>
''' QDbCommandSaveElement:
''' Save the following elements, if changed:
''' -elements currently edited, 
''' -Reusable elements of dirty queries
''' </summary>
Friend Class QDbCommandSaveElement
    Inherits QDbCommandSave

    ''' <summary>
    ''' When True, ExecuteCommand lists the found elements and asks Yes/No/Cancel before saving.
    ''' Both constructors start it at False, so the prompt appears only after a caller sets
    ''' AskForSave.
    ''' </summary>
    Protected pAskForSave As Boolean

#Region "Constructors"


    Protected Overrides Sub Init()
        Init("SaveElement", QDgConstants.IconId.Save, "031", "Save")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)

        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Marks the command as custom-context, non-undoable and context-dependent;
        ' QDbCommandSaveQuery turns context dependence off again after calling this.
        pIsCustomCommandContext = True
        pIsUndoable = False
        pIsContextDependent = True

        pContextChangedForce = True
        pForceOldCommandContext = True

    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        Me.pAskForSave = False
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
        pAskForSave = False
    End Sub
#End Region


#Region "Properties"
    Public Overrides ReadOnly Property IsCustomCommandContext() As Boolean
        Get
            ' Reports whether a custom context object is actually assigned, not the flag set in
            ' Init, so UpdateVisibleState uses the passed context until pCustomCommandContext is
            ' filled.
            Return Not (pCustomCommandContext Is Nothing)
        End Get
    End Property

    Public Property AskForSave() As Boolean
        Get
            Return pAskForSave
        End Get
        Set(ByVal Value As Boolean)
            pAskForSave = Value
        End Set
    End Property

#End Region

    '''<summary>FindChangedReusables
    '''looks for reusable changed elements of searchElements in cResults as a side effect
    '''</summary>
    Public Sub FindChangedReusables(ByVal iSearchElements As QDcElement, ByVal cResults As QDcElement)
        'reusables mod and new
        For Each element As QDbElement In iSearchElements
            ' An element qualifies when it is changed, reusable and may be edited, or when it is
            ' reusable and new but not a query. Matches are appended to cResults, which the caller
            ' supplies and which must not be Nothing.
            If (element.Changed(False) AndAlso element.Reusable AndAlso element.IsChangeGranted) OrElse
                (element.Reusable AndAlso element.IsNew AndAlso TypeOf element IsNot QDbQuery) Then
                cResults.Add(element, False)
            End If
        Next
    End Sub

    '''<summary>FindSaveElements returns those elements, which we try to save via the Save command</summary>
    Protected Function FindSaveElements(ByVal iCommandContext As QDbCommandContext) As QDcElement
        ' With no views the empty collection is returned, so callers see Count 0 and nothing is
        ' saved or enabled.
        Dim retValue As QDcElement = QDcElement.Empty
        Dim element As QDbElement = Nothing
        If iCommandContext.ViewsCount > 0 Then
            retValue = New QDcElement(QDgGlobal.DisplayClassAndMethod())
            For Each view As IQDView In iCommandContext.Views

                Dim displayObject As IQDDisplayable = view.ModelObject
                element = Nothing
                ' Select Case True takes the first TypeOf that matches, and variables, drilldowns
                ' and structures are themselves QDbElement, so these specific cases must stay
                ' above the final QDbElement case.
                Select Case True
                    Case TypeOf displayObject Is QDbVariable
                        'Variables
                        element = DirectCast(view.ModelObject, QDbElement) 'varible itself 
                    Case TypeOf displayObject Is QDbRange
                        'RestrictionRanges (= Selction inside filter)
                        '  -> Filter
                        element = DirectCast(displayObject, QDbRange).Selection
                        element = DirectCast(element.Parent(QDeElementType.Filter), QDbFilter)
                    Case TypeOf displayObject Is QDbDrilldown
                        'Drilldowns (= Characteristic restriction inside filter)
                        '  -> Filter
                        element = DirectCast(displayObject, QDbDrilldown)
                        element = DirectCast(element.Parent(QDeElementType.Filter), QDbFilter)
                    Case TypeOf displayObject Is QDbStructure
                        'Structures are children of axis or filter
                        element = DirectCast(displayObject, QDbStructure)
                        ' A structure shown in a filter area is saved as its enclosing filter; in
                        ' any other area the structure itself is saved.
                        If QDgGlobal.AreaChecks.AreaIsFilter(iCommandContext.AreaType) Then
                            element = DirectCast(element.Parent(QDeElementType.Filter), QDbFilter)
                        End If
                    Case TypeOf displayObject Is QDbAreaFilterSpace
                        element = CType(displayObject, QDbAreaFilterSpace).ParentFilter
                    Case TypeOf displayObject Is QDbAreaFilterState
                        element = CType(displayObject, QDbAreaFilterState).ParentFilter
                    Case TypeOf displayObject Is QDbElement
                        'Otherwise: Element in Commandcontext
                        element = DirectCast(view.ModelObject, QDbElement)
                End Select

                If element IsNot Nothing Then
                    retValue.Add(element, True)
                End If
            Next
        End If
        Return retValue
    End Function

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim retvValue As Boolean = False
        ' Starts at Yes so that, without the prompt, saving goes ahead directly.
        Dim result As DialogResult = DialogResult.Yes
        Dim modifiedElements As QDcElement = FindSaveElements(MyBase.CurrentCommandContext)
        Dim modifiedReusables As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- changed reusables")
        modifiedReusables = modifiedElements

        ' The prompt shows each element's object name and resolved text; answering No or Cancel
        ' skips saving and the command returns False.
        If Me.AskForSave AndAlso modifiedReusables.Count > 0 Then
            Dim message As New IO.StringWriter
            message.WriteLine(QDgGlobal.TextPool("ZVB", "Following elements were changed and not saved:"))
            For Each element As QDbElement In modifiedReusables
                message.WriteLine("  - {0} {1}", element(QDeDescriptionType.ObjectName), element.Text.ValueResolvedPlain)
            Next
            message.WriteLine()
            message.WriteLine(QDgGlobal.TextPool("ZVA", "Save these elements first?"))
            result = QDgGlobal.MessageBox(message.ToString,
                QDgGlobal.TextPool("ZZQ", "Prevent data loss"),
                MessageBoxButtons.YesNoCancel,
                MessageBoxIcon.Question,
                MessageBoxDefaultButton.Button1,
                MessageBoxOptions.DefaultDesktopOnly)
        End If
        If result = DialogResult.Yes Then
            ' This iterates a copy of the collection. The command returns True only if every
            ' element was saved.
            Dim allSaved As Boolean = True
            ' Reusable elements that already exist are saved in place. New or non-reusable ones go
            ' through Save As, which is driven by a context holding only that element's view in
            ' the current area.
            For Each element As QDbElement In modifiedReusables.ToArray()
                If element.Reusable AndAlso Not element.IsNew Then
                    retvValue = Save(element, True)
                Else
                    'save some unsaved element with saveas command
                    Dim command As New QDbCommandSaveAsElement(Me)
                    Dim myCmdContext As QDbCommandContext = Nothing
                    Dim vcs As New QDcView(QDgGlobal.DisplayClassAndMethod)
                    Dim uiView As IQDView = element.ToDisplay(QDeAreaType.Nil)
                    vcs.Add(uiView, False)
                    myCmdContext = New QDbCommandContext(Me.CurrentCommandContext.AreaType, vcs)
                    ' The Save As command takes its element from this custom context instead of
                    ' the current selection.
                    command.pCustomCommandContext = myCmdContext
                    retvValue = command.Execute

                    ' After a successful Save As of a non-query element, edit access is requested
                    ' on it.
                    If retvValue AndAlso TypeOf element IsNot QDbQuery Then
                        element.RequestAccessLevel(QDeAccess.Edit)
                    End If
                End If
                allSaved = allSaved AndAlso retvValue
            Next
            ' With no elements found the loop never runs and the result is False. Example: two
            ' elements where the first saves and the second fails leave allSaved False, so the
            ' result is False.
            retvValue = retvValue AndAlso allSaved
        End If
        Return retvValue
    End Function


    '''<summary>Saves iElement</summary>
    Protected Overridable Function Save(ByVal iElement As QDbElement, ByVal iOutputSuccess As Boolean) As Boolean
        Dim retValue As Boolean = False
        Dim copyInfo As QDbCopyInfo = Nothing

        If TypeOf iElement Is QDbFilter Then
            ' Filter may never be saved with attributes.
            copyInfo = New QDbCopyInfo(Nothing)
            copyInfo.CopyWithAttributes = False
            retValue = iElement.Save(Nothing, "0000000000", copyInfo)
        Else
            retValue = iElement.Save(Nothing, "0000000000", Nothing)
        End If

        ' After a successful save, a query goes through SavePostProcess with its GenUniId, and
        ' that result becomes the return value. Any other element is registered with the
        ' InfoProvider of the current query, so CurrentQuery must be set.
        If retValue Then
            If TypeOf iElement Is QDbQuery Then
                retValue = SavePostProcess(DirectCast(iElement, QDbQuery).GenUniId, iElement)
            Else
                Dim infoProvider As QDbInfoProvider = MyBase.CurrentQuery.InfoProvider
                infoProvider.AddElement(iElement)
            End If
        End If

        ' The success message appears only when both the save and any post-processing succeeded.
        If retValue AndAlso iOutputSuccess Then
            MessageSuccessfulSave(iElement)
        End If
        Return retValue
    End Function


    '''<summary>MessageSuccessfulSave</summary>
    Protected Sub MessageSuccessfulSave(ByVal iElement As QDbElement)
        Dim ElementName As String = iElement(QDeDescriptionType.ObjectName)
        ' Posts a success message in the element's area, passing its object name and text as the
        ' two parameters.
        QDbMessageManager.Message(iElement.AreaType, QDeMessageType.Success, 997, "R9E", ElementName, iElement(QDeDescriptionType.Text), "", "", False)
    End Sub


    '''<summary>
    '''Properties Text and Tooltip of this Command should always display the SaveCommand description of the given Element
    '''</summary>
    Protected Overridable Sub DeriveText(ByVal iElement As QDbElement)
        Dim iText As String = ""
        ' Without an element, the text falls back to the same pool text used in Init. Otherwise
        ' the element supplies its own save-command caption, and the result is written to both the
        ' tooltip and Text.
        If iElement Is Nothing Then
            iText = QDgGlobal.TextPool("031", "Save")
        Else
            iText = iElement(QDeDescriptionType.SaveCommandText)
        End If
        pToolTip = iText
        Text = iText
    End Sub

    <System.Runtime.CompilerServices.IndexerName("Description")> _
     Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim retValue As String
            Select Case iDescriptionType
                ' The status bar always shows the plain Save text, whichever element is involved.
                Case QDeDescriptionType.StatusBar
                    retValue = QDgGlobal.TextPool("031", "Save")
                Case Else
                    retValue = MyBase.Description(iDescriptionType)
            End Select
            Return retValue
        End Get
    End Property


    '''<summary>Updates this Commandes Visible State.</summary>
    '''<remarks>Called by BaseClass - Not with direct call of UpdateVisibleState()</remarks>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim updateContext As QDbCommandContext
        updateContext = iCommandContext
        ' Once set, a custom context takes precedence over the context passed by the caller.
        If IsCustomCommandContext Then
            updateContext = pCustomCommandContext
        End If

        Dim modifiedElements As QDcElement = FindSaveElements(updateContext)
        Dim allowed As QDeCommandAllowed

        'if context changes on empty Query
        If modifiedElements.Count = 1 Then
            'exist one changed element
            Dim element As QDbElement = modifiedElements(0)
            ' Only when exactly one element is found is it asked whether the command is allowed
            ' and used for the caption. With none or several, allowed is not set here and the text
            ' keeps its previous value.
            element.CommandAllowed(Me, updateContext, allowed)
            DeriveText(element)
        End If
        ' Enabled only when CommandAllowed reported Yes.
        Me.Enabled = (allowed = QDeCommandAllowed.Yes)
    End Sub

End Class
