' Toggles elements between display and edit access. Elements without change rights are asked for
' edit access, and elements that already hold it go back to display; those among them with unsaved
' changes are first saved after the user confirms. ExecuteCommand sorts the views' elements into
' three collections, then handles saves, releases and edit requests in that order, ANDing each
' step's success into its result. UpdateVisibleState marks the command as checked when any element
' in its context already holds edit access.
Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Command to change the EDIT/DISPLAY option of the elements.
''' </summary>
Friend Class QDbCommandChangeEditDisplay
    Inherits QDbCommandSaveElement

#Region "Initialization and Disposal"
    ''' <summary>
    ''' Part 1 of object constructor - to be replaced by subclasses
    ''' </summary>
    ''' <remarks>Initializes static members first time called
    ''' </remarks>
    Protected Overrides Sub Init()
        Init("ChangeEditDisplay", QDgConstants.IconId.EditChange, "ZZA", "Edit/Display")

    End Sub
    ''' <summary>
    ''' Part 2 of generic object constructor
    ''' </summary>
    ''' <param name="iName">name of the command</param>
    ''' <param name="iIconId">icon id according to QDmIconDefinition</param>
    ''' <param name="iTextKey">key for the command text within the xml lex file</param>
    ''' <param name="iDefaultText">default text in case text key is not found</param>
    ''' <remarks>Can be replaced by subclasses</remarks>
    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, _
            ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' These are set after MyBase.Init so they override what the inherited Init assigns.
        ' Setting pIsCustomCommandContext makes IsCustomCommandContext return True, so
        ' CurrentCommandContext yields the context given through SetCommandContext.
        pIsContextDependent = True
        pIsUndoable = False
        pContextChangedForce = True
        pIsCustomCommandContext = True
        pForceOldCommandContext = True

    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region

#Region "Execution"
    Protected Overrides Function ExecuteCommand() As Boolean

        Dim result As Boolean = True
        Dim currentSuccess As Boolean = False
        Dim view As IQDView = Nothing
        Dim res As QDbElement = Nothing
        Dim userChoice As DialogResult = Windows.Forms.DialogResult.OK

        'Collect the elements by type to avoid disturbing the loop
        Dim changeElements As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- elements that change from display to edit")
        Dim changeElementsBack As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- elements that change from edit to display")
        Dim saveElements As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- elements that change from edit to display with save")

        Dim writer As New StringWriter

        If HasViews Then
            For Each view In Views
                res = CType(view.ModelObject, QDbElement)
                ' Example: for views A (edit access, changed), B (edit access, unchanged) and C
                ' (display), A goes to saveElements, B to changeElementsBack and C to
                ' changeElements.
                If res.IsChangeGranted Then
                    ' Elements already in edit mode are split on whether they were changed.
                    ' True sends the element to the save list, and False sends it straight back to
                    ' display.
                    If res.Changed(False) Then saveElements.Add(res, False) Else changeElementsBack.Add(res, False)
                Else
                    changeElements.Add(res, False)
                End If
            Next

            'make sure the dirty elements are saved first
            If saveElements.Count > 0 Then
                writer.WriteLine(QDgGlobal.TextPool("ZVB", "Following elements were changed and not saved:"))
                For Each res In saveElements
                    writer.WriteLine("  - {0} {1}", res.Description(QDeDescriptionType.ObjectName), res.Text.ValueResolvedPlain())
                Next
                userChoice = QDgGlobal.MessageBox(writer.ToString, _
                                   QDgGlobal.TextPool("ZZQ", "Prevent data loss"), _
                                   MessageBoxButtons.OKCancel, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button1, _
                                   MessageBoxOptions.DefaultDesktopOnly)
                ' On Cancel the changed elements are neither saved nor released and stay in edit
                ' mode. The other two lists are still processed, and result can remain True.
                If userChoice = Windows.Forms.DialogResult.OK Then
                    For Each res In saveElements
                        ' Reusable elements that already exist are saved in place, and each save
                        ' is followed by a release to display. A failure only lowers result; the
                        ' loop goes on with the next element.
                        If (res.Reusable AndAlso Not res.IsNew) Then
                            If Save(res, True) Then
                                currentSuccess = res.ReleaseAccessLevel(QDeAccess.Display)
                            Else
                                currentSuccess = False
                            End If
                            result = (result AndAlso currentSuccess)
                        Else
                            ' The save-as command is built from this command and given a custom
                            ' context that holds only this element's view, in the current area
                            ' type.
                            Dim saveAsCommand As New QDbCommandSaveAsElement(Me)
                            Dim newContext As QDbCommandContext = Nothing
                            Dim newViews As New QDcView(QDgGlobal.DisplayClassAndMethod)
                            view = res.ToDisplay(QDeAreaType.Nil)
                            newViews.Add(view, False)
                            newContext = New QDbCommandContext(Me.CurrentCommandContext.AreaType, newViews)
                            saveAsCommand.SetCommandContext(newContext)
                            If saveAsCommand.Execute Then
                                currentSuccess = res.ReleaseAccessLevel(QDeAccess.Display)
                            Else
                                currentSuccess = False
                            End If
                            result = (result AndAlso currentSuccess)
                        End If
                    Next
                End If
            End If

            For Each res In changeElementsBack
                currentSuccess = res.ReleaseAccessLevel(QDeAccess.Display)
                result = (result AndAlso currentSuccess)
            Next

            For Each res In changeElements
                currentSuccess = res.RequestAccessLevel(QDeAccess.Edit)
                result = (result AndAlso currentSuccess)
            Next

        End If

        Return result
    End Function

#End Region

    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim res As QDbElement
        Dim isChecked As Boolean = False

        Dim commandContext As QDbCommandContext = iCommandContext
        ' Because Init sets pIsCustomCommandContext, this check is True, and the custom context
        ' replaces iCommandContext for both the enabled check and the search below.
        If Me.IsCustomCommandContext() Then
            commandContext = Me.pCustomCommandContext
        End If

        ' CommandAllowed changes Enabled only while the command is Visible. It asks the first view
        ' of the context whether the command is allowed.
        CommandAllowed(commandContext)
        If commandContext.HasViews Then
            For Each view As IQDView In commandContext.Views
                If TypeOf view.ModelObject Is QDbElement Then
                    res = CType(view.ModelObject, QDbElement)
                    isChecked = res.IsChangeGranted
                    If isChecked Then Exit For
                End If
            Next
        End If
        ' Example: views [display element, edit element] give isChecked True at the second
        ' element, but Checked stays False if the command is disabled. Setting Checked raises
        ' CheckChanged.
        Me.Checked = isChecked AndAlso Enabled
    End Sub

End Class
