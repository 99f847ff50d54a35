Namespace variables
''' <summary>
''' Holds one characteristic value as an internal key, an external key and one text. Only a single
''' text is stored, so ShortText, MediumText and LongText always return the same string.
''' </summary>
Public Class BExCharacteristicValue
    Inherits BExValue

    Private pExternal As String
    Private pInternal As String
    Private pText As String
    Private pParent As BExVariable


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	Constructor
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Sub New()

    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	read values from a VariableValues into the CHaracteristicValue 
    '''     (initially loading from the SOAP object)
    ''' </desc>
    ''' 
    ''' <param name="iValue">DeSer object to be loaded from</param>
    ''' <param name="iLowHigh">high or low value</param>
    '''--------------------------------------------------------------------------------
    Friend Sub New(ByVal iValue As BExDeSer_Value, Optional ByVal iLowHigh As BExValues.BExOptions = BExValues.BExOptions.Low)
        ' Only High and Low are handled. Any other option leaves all three fields Nothing.
        Select Case iLowHigh
            Case BExValues.BExOptions.High
                pExternal = iValue.HIGH_EXT
                pInternal = iValue.HIGH
                pText = iValue.HIGHTXT
            Case BExValues.BExOptions.Low
                pExternal = iValue.LOW_EXT
                pInternal = iValue.LOW
                pText = iValue.LOWTXT
        End Select
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	create a CharacteristicValue from a variable value
    ''' </desc>
    ''' 
    ''' <param name="iValue">value to load from</param>
    '''--------------------------------------------------------------------------------
    Friend Sub New(ByVal iValue As BExValues.VariableValue)
        ' Reads only the low fields of iValue; its high fields are ignored.
        pInternal = iValue.LowInt
        pExternal = iValue.VarLowExt
        pText = iValue.VarLowText
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	returns the external value key
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property External() As String
        Get
            Return pExternal
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	returns the Internal value
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property Internal() As String
        Get
            Return pInternal
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns the short text for that value
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property ShortText() As String
        Get
            Return pText
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns the long text for that value
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property LongText() As String
        Get
            Return pText
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns the medium text for that value
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property MediumText() As String
        Get
            Return pText
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	get the variable value object
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public Overrides Function GetValue() As BExValues.VariableValue
        ' Always writes the low fields, even when this value was built from the High part. A value
        ' loaded with High comes back with HIGH in LowInt and HIGH_EXT in VarLowExt.
        GetValue = New BExValues.VariableValue
        With GetValue
            .LowInt = pInternal
            .VarLowExt = pExternal
            .VarLowText = pText
        End With
    End Function


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    ''' 	set the variable value
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub SetValue(ByVal iValue As BExValues.VariableValue)
        ' Mirrors the VariableValue constructor, so SetValue(GetValue()) leaves the value
        ' unchanged.
        pInternal = iValue.LowInt
        pExternal = iValue.VarLowExt
        pText = iValue.VarLowText
    End Sub

End Class
End Namespace
