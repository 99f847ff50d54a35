Imports dramevel.bi.et.selector.api

'Alternative hierarchy selector for setting variable from a hierarchy.

''' <summary>
''' This class is responsible for launching a modal dialog with the alternative hierarchy presentation.
''' It defines similar prorties and functions as SelectorDialog class. 
''' </summary>
Public Class SelUIHierarchySelector
    Implements api.ISelSelector

    Private pContext As api.ISelContext
    Private pSelHierDialog As SelUIFormVariableHierarchy
    Private pSelections As api.ISelFullSelectedValues

#Region "constructor"
    ''' <summary>
    ''' Creates a SelUIHierarchySelector
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The dialog is created once and reused by every ShowSelector call.
        pSelHierDialog = New SelUIFormVariableHierarchy()
    End Sub
#End Region

#Region "events"
    ''' <summary>
    ''' Requests a context from the client.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ContextNeeded(ByVal iSender As Object) Implements api.ISelSelector.ContextNeeded

    ''' <summary>
    ''' Indicates that the selection has changed while calculating the dialog.
    ''' During calculation the dialog only works on a snapshot of the selection.
    ''' If ShowSelector returns True, you can get the new selection by accessing the Selections property.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event SelectionChanged(ByVal iSender As Object) Implements api.ISelSelector.SelectionChanged
#End Region

#Region "public properties"
    ''' <summary>
    ''' Gets and sets the selection which is to be displayed in the dialog.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>Has to be set before calling showSelector.</remarks>
    Public Property Selections() As api.ISelFullSelectedValues Implements api.ISelSelector.Selections
        Get
            If Not pSelHierDialog Is Nothing Then
                ' Reads from the dialog, not from the value given to the setter. That value
                ' reaches the dialog only in ShowSelector.
                Return pSelHierDialog.Selections
            End If
            Return New api.SelSelectedValues("dummy")
        End Get
        Set(ByVal iValue As api.ISelFullSelectedValues)
            pSelections = iValue
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SelectorContext of the Selection Dialog.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property SelectorContext() As api.ISelContext Implements api.ISelSelector.SelectorContext
        Get
            Return pContext
        End Get
        Set(ByVal iValue As api.ISelContext)
            ' Skips only when both this selector and the dialog already hold the context. After
            ' ShowSelector clears the dialog's context, setting the same context again reloads it.
            If iValue Is pContext AndAlso iValue Is pSelHierDialog.SelectorContext Then
                Return
            End If
            ChangeContext(iValue)
        End Set
    End Property

#End Region

#Region "other public functions"

    ''' <summary>
    ''' Launches the dialog.
    ''' </summary>
    ''' <returns>True if the selection was changed, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function ShowSelector() As Boolean Implements api.ISelSelector.ShowSelector
        Dim rChanged As Boolean = False
        ' Context and selections are pushed just before showing, so the values set last are the
        ' ones used.
        pSelHierDialog.SelectorContext = pContext
        pSelHierDialog.Selections = pSelections
        Dim r As System.Windows.Forms.DialogResult = pSelHierDialog.ShowDialog()
        ' Only OK counts as changed. Any other result returns False.
        If r = Windows.Forms.DialogResult.OK Then
            rChanged = True
        End If
        ' pSelections is cleared after every show, so Selections must be set again before the next
        ' call. pContext stays and is pushed again. The form itself is kept for reuse.
        Dispose()
        Return rChanged
    End Function

    ''' <summary>
    ''' Determines wether the dialog allows editing. (Add selections, exclude,...)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private pIsEditable As Boolean = False
    Public Property IsEditable() As Boolean Implements api.ISelSelector.IsEditable

        Get
            Return pIsEditable
        End Get
        Set(ByVal iValue As Boolean)
            pIsEditable = iValue
        End Set
    End Property
#End Region

#Region "private helper functions and subs"

    ''' <summary>
    ''' Changes the selection context
    ''' </summary>
    ''' <param name="cContext"></param>
    ''' <remarks></remarks>
    Private Sub ChangeContext(ByVal cContext As api.ISelContext)
        ' Loading runs before the context is stored and handed to the dialog, so the dialog
        ' receives it already filled.
        FillContextFromOptions(cContext)
        pContext = cContext
        pSelHierDialog.SelectorContext = pContext
    End Sub

    ''' <summary>
    ''' Overrides possible "not loaded" from the context with values from the DefaultValueSource.
    ''' </summary>
    ''' <param name="cContext"></param>
    ''' <remarks></remarks>
    Private Sub FillContextFromOptions(ByVal cContext As api.ISelContext)
        ' A Nothing context skips loading but is still stored and passed to the dialog.
        If cContext Is Nothing Then
            Exit Sub
        End If

        Select Case cContext.ValueSource().LoadInfoObject(cContext.SelectionObject.TechName, cContext.SelectionObject)
            ' Failed is not retried. Only NotExecuted falls back to the default value source.
            Case api.SELTProcessResult.Failed
            Case api.SELTProcessResult.NotExecuted
                Call SelUIUtil.DefaultValueSource().LoadInfoObject(cContext.SelectionObject.TechName, cContext.SelectionObject)
            Case Else
        End Select

        ' Hierarchies follow the same rule as the info object.
        Select Case cContext.ValueSource().LoadHierarchies(cContext.SelectionObject.TechName, cContext.SelectionObject.Hierarchies)
            Case api.SELTProcessResult.Failed
            Case api.SELTProcessResult.NotExecuted
                Call SelUIUtil.DefaultValueSource().LoadHierarchies(cContext.SelectionObject.TechName, cContext.SelectionObject.Hierarchies)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Cleans up
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Dispose()
        pSelections = Nothing
        pSelHierDialog.SelectorContext = Nothing
    End Sub
#End Region
End Class
