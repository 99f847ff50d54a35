Option Strict On
Option Explicit On

''' --------------------------------------------------------------------------------
''' <summary>
''' Command class for saving all used elements and the elements from the sheet
''' </summary>
''' --------------------------------------------------------------------------------
Friend Class QDbCommandSaveAll
    Inherits QDbCommandSaveElement

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Init()
        Init("SaveAll", QDgConstants.IconId.SaveAll, "ZUZ", "Save all")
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
        ' Save all ignores the selection. It builds its own context in ExecuteCommand.
        pContextChangedForce = False
        pIsContextDependent = False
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
    ''' Executes the command.
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lAllElements As QDcElement
        Dim lChangedReusables As QDcElement
        Dim lReusableElement As QDbElement
        Dim lResult As Boolean
        Dim lNewCommandContext As QDbCommandContext

        lAllElements = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- all elements")
        lChangedReusables = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- changed reusables")

        ' With no query or the empty query nothing is saved, and the result is False.
        If (Not CurrentQuery Is Nothing) AndAlso (Not CurrentQuery Is QDbQuery.Empty) Then
            ' Candidates are all info provider elements plus everything the query uses at any
            ' depth. Only the changed reusable ones among them are saved.
            ApplicationData.InfoProvider.GetElementsDeep(lAllElements)
            lAllElements.AddRange(CurrentQuery.UsingDeep, True)
            FindChangedReusables(lAllElements, lChangedReusables)
            ' Without changed reusables the base save is not called and the result stays
            ' False.
            If lChangedReusables.Count > 0 Then
                Dim lView As IQDView
                Dim lViews As QDcView
                lViews = New QDcView(QDgGlobal.DisplayClassAndMethod())
                For Each lReusableElement In lChangedReusables
                    'save reusables
                    lView = lReusableElement.ToDisplay(QDeAreaType.Nil)
                    lViews.Add(lView, False)
                Next
                lNewCommandContext = New QDbCommandContext(QDeAreaType.Nil, lViews)
                ' The command context is replaced before delegating, so the base save works on
                ' the changed reusables instead of the user's selection.
                SetCommandContext(lNewCommandContext)
                lResult = MyBase.ExecuteCommand()
            End If
        End If
        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates visible state.
    ''' </summary>
    ''' <param name="iForce">force update</param>
    ''' <remarks>calls base method</remarks>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lChangedReusables As Boolean

        lChangedReusables = False
        ' The enabled state depends only on whether a query exists, not on whether anything
        ' has changed.
        If CurrentQuery Is Nothing Then
            SetVisibility(True, False, iForce)
        Else
            SetVisibility(True, True, iForce)
        End If
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates visible state.
    ''' </summary>
    ''' <param name="iCommandContext">command context
    ''' </param>
    ''' <remarks>calls base method</remarks>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        ' The context is ignored, and the same rule as the parameterless overload applies.
        UpdateVisibleState(False)
    End Sub

End Class
