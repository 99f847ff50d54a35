''' <summary>Sets or resets the Constant selection flag in the selection line.</summary>
''' <remarks>Updates the model-object's LocalConstantSelection in the given command context.</remarks>
Friend Class QDbCommandConstantSelection
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("ConstantSelection", QDgConstants.IconId.Nil, "330", "Constant selection")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' The checked state depends on the selected lines, so the command is refreshed on
        ' every context change.
        pIsContextDependent = True
        pIsChanging = True
        pContextChangedForce = True
    End Sub

    ''' <summary>Constructor based on application data object.</summary>
    ''' <param name="iApplicationData">application data</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>Cloning constructor.</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>Execution method.</summary>
    ''' <returns>True, if executed successfully.</returns>
    ''' <remarks>
    ''' The model-object of the command context's views will be set to selection line
    ''' and the LocalConstantSelection will negated.
    ''' </remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim selection As QDbSelection
        Dim line As QDbSelectionLine = Nothing
        Dim currentView As IQDView

        For Each currentView In CurrentCommandContext.Views
            If TypeOf currentView.ModelObject Is QDbSelectionLine Then
                line = DirectCast(currentView.ModelObject, QDbSelectionLine)
                ' Every selected line receives the negation of the shared Checked state, so a
                ' mixed selection becomes uniform. If any line is off, Checked is False and
                ' all lines are switched on.
                line.LocalConstantSelection = Not Checked
                selection = line.Selection
                If selection IsNot Nothing Then
                    ' Flags the owning selection as changed; a line without a selection only
                    ' has its own flag changed.
                    selection.Changed(False) = True
                End If
            End If
        Next currentView
        Return True
    End Function

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim line As QDbSelectionLine
        Dim foundLine As Boolean
        Dim currentView As IQDView
        Dim checkState As Boolean = True

        ' Visible is set True so the base check can run; afterwards visibility follows its
        ' Enabled result, hiding the command where it is not allowed.
        Visible = True
        MyBase.UpdateVisibleState(iCommandContext)
        Visible = Enabled
        If iCommandContext.ViewsCount > 0 Then
            For Each currentView In iCommandContext.Views
                If TypeOf currentView.ModelObject Is QDbSelectionLine Then
                    line = DirectCast(currentView.ModelObject, QDbSelectionLine)
                    ' Checked only when every selection line has the flag; one line without it
                    ' clears it. Other views are ignored.
                    checkState = checkState AndAlso line.LocalConstantSelection
                    foundLine = True
                End If
            Next currentView
            ' Without any selection line, Checked keeps its previous value.
            If foundLine Then
                Checked = checkState
            End If
        End If
    End Sub
End Class
