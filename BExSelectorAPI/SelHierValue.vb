Imports System
''' <summary>
''' class represents a single value which is offered for an IInfoObject as column for a ValueHelp.
''' </summary>
Partial Public Class SelHierValue : Inherits SelCollectionEntryBase : Implements ISelSelectionValue

    ''' <summary>
    ''' The key is the technical name. InternalValue, InternalValueNC and ExternalValueNC all
    ''' return this same string.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return pTechName
        End Get
    End Property

    ''' <summary>
    ''' The display text could be the long, medium or short text of the selection value.
    ''' This property is write-only.
    ''' </summary>
    Friend WriteOnly Property Text() As String
        Set(ByVal Value As String)
            ' This is the only way to set DisplayText. Until it is called, DisplayText returns
            ' Nothing.
            pDisplayText = Value
        End Set
    End Property

    ''' <summary>
    ''' creates an instance of this class
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The information object name of the DimensionMember. 
    ''' This is independent from which hierarchy the DimensionMember belongs to.
    ''' </summary>
    Public Property TechName() As String _
        Implements ISelSelectionValue.TechName
        Get
            ' The key is read from this field, so changing TechName also changes _Key,
            ' InternalValue, InternalValueNC and ExternalValueNC.
            Return pTechName
        End Get
        Set(ByVal iValue As String)
            pTechName = iValue
        End Set
    End Property

    ''' <summary>
    ''' The preferred text of this value which is defined by the ReadMode.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String Implements ISelSelectionValue.DisplayText
        Get
            Return pDisplayText
        End Get
    End Property

    ''' <summary>
    ''' The actual value as defined in BExApplication/characteristic/Member & within TreeNode2ExportText.
    ''' </summary>
    Public ReadOnly Property InternalValue() As String _
    Implements ISelSelectionValue.InternalValue
        Get
            ' Same string as TechName, returned through _Key.
            Return _Key
        End Get
    End Property

    ''' <summary>
    ''' The actual value with all white spaces removed ('case short fields for export).
    ''' import will assume the new value to be unique.
    ''' </summary>
    Public ReadOnly Property InternalValueNC() As String _
    Implements ISelSelectionValue.InternalValueNC
        Get
            ' Returns exactly the same string as InternalValue.
            Return _Key
        End Get
    End Property

    ''' <summary>
    ''' The value exactly like it was imported from the target systems free selections, with all white spaces removed 
    ''' ('case short fields for export). 
    ''' This property is always supposed to be filled unless GetFreeSelectionText in class Dimension returns an empty string.
    ''' </summary>
    Public ReadOnly Property ExternalValueNC() As String _
    Implements ISelSelectionValue.ExternalValueNC
        Get
            ' Reads TechName rather than _Key, but both return the same field.
            Return TechName
        End Get
    End Property

    ''' <summary>
    ''' Key of member attribute of hier node value (only available for hierarchy values). This function is not implemented.
    ''' </summary>
    Public Function AttributeKey(ByVal iAttributeName As String) As String Implements ISelSelectionValue.AttributeKey
    End Function

    ''' <summary>
    ''' Text of member attribute of hier node value (only available for hierarchy values). This function is not implemented.
    ''' </summary>
    Public Function AttributeText(ByVal iAttributeName As String) As String Implements ISelSelectionValue.AttributeText
    End Function

    Public Property Children() As ISelSelectionValues Implements ISelSelectionValue.Children
        Get
        End Get
        Set(ByVal Value As ISelSelectionValues)
        End Set
    End Property

    Public Property NodeIObjName() As String Implements ISelSelectionValue.NodeIObjName
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property LongText() As String Implements ISelSelectionValue.LongText
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property MediumText() As String Implements ISelSelectionValue.MediumText
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property ShortText() As String Implements ISelSelectionValue.ShortText
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

End Class
