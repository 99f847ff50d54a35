Namespace BExControls.BExBCTwoColumnDD
''' <summary>
''' Data Interface for cb items
''' </summary>
Public Interface IBExCBItemKeyText
    Function getKey() As String
    Function getText() As String
    ''' <summary>
    ''' The display getters are separate from getKey and getText, so shown strings may differ from
    ''' the stored key and text.
    ''' </summary>
    Function getDisplayKey() As String
    Function getDisplayText() As String
    ''' <summary>
    ''' Implementers must bind a ToString to this member with an Implements clause. The one
    ''' inherited from Object does not satisfy it on its own.
    ''' </summary>
    Function [ToString]() As String
End Interface
End Namespace
