Imports System.ComponentModel
Imports System.Windows.Forms


''' <exclude/>
''' <remarks>
''' Interface for components that want to appear within the properties display area.
'''   - the property page control
'''   - all other page controls
''' </remarks>
Friend Interface IQDPropertyPage

    Property CommandContext As QDbCommandContext

    ''' <summary>
    ''' Overloads hides the same-named Visible member of the implementing control.
    ''' </summary>
    Overloads Property Visible As Boolean
    Property AutoScroll As Boolean
    Property MultilineTabs As Boolean
    ReadOnly Property TabControl As TabControl

    Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
    ''' <summary>
    ''' The event signature matches IQDPropPageContainer.PropertyItemChangedHandler, so the
    ''' container can handle it directly.
    ''' </summary>
    Event PropertyItemChanged(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs)

End Interface ' IQDPropertyPage
