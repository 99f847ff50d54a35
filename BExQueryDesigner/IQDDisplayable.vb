Imports System.ComponentModel


''' <exclude />
''' <remarks>
''' Baseclass for all displayable elements
''' </remarks>
Friend Interface IQDDisplayable
    Inherits IQDDisplayableBase, IQDDisposable, IQDDebugSupport

    Delegate Sub RedisplayNecessaryEventHandler(ByVal iSource As Object, ByVal iChangeDetail As QDaChangeDetailEventArgs)
    ''' <summary>
    ''' Handlers receive the view list ByVal, while OnViewsGet takes it ByRef and so may replace
    ''' the caller's list.
    ''' </summary>
    Delegate Sub ViewsGetEventHandler(ByVal iSource As Object, ByVal cViewList As QDcView)
    Event RedisplayNecessary As RedisplayNecessaryEventHandler
    Event ViewsGet As ViewsGetEventHandler

    ' only called for root elements
    Sub OnViewsGet(ByRef cViewList As QDcView)

    ''' <summary>
    ''' Indexed by area type, so one object keeps a separate expansion state in each area it
    ''' appears in.
    ''' </summary>
    Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean
    Property ExpandOnNextRefresh As Boolean
    Property FocusOnNextRefresh As QDeAreaType
    Property EditOnNextRefresh As QDeAreaType
    ReadOnly Property IconId As Integer
    ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String

    'aktuell nur in Tests
    ReadOnly Property Key As String
    '' zurzeit nur für Tree
    '' liefert leeren String, wenn Objekt im Baum umbenannt werden kann
    '' sonst den originalen Text
    ReadOnly Property Text As String

    '' ToDisplay
    ' Display this Nodebaseclass with the View cView 
    Function ToDisplay(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    ' Delivers the View of a Nodebaseclass.  
    '   If necessary, create the View. The View is delivered wich is displayed at iNodeType in iDisplayContext
    Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext, Optional ByVal iKeyExtension As String = "") As IQDView
    ''' <summary>
    ''' The result tells the caller what to do: NoDetails shows the header only, Suppress shows
    ''' nothing, Dispose deletes the view.
    ''' </summary>
    Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

    Sub DebugViews()

    '   iIQDDisplayable 
    '   iAreaType, for the case iIQDDisplayable is a Cell
    Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
End Interface
