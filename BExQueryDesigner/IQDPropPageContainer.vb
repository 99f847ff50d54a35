''' <exclude/>
Friend Interface IQDPropPageContainer

    Sub PropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs)
    ''' <summary>
    ''' ByRef iCancel lets the handler set True to cancel the toolbar click.
    ''' </summary>
    Sub ToolbarClickedHandler(ByRef iCancel As Boolean)
    Sub BeginInitCommand()
    Sub EndInitCommand()

End Interface ' IQDPropPageContainer
