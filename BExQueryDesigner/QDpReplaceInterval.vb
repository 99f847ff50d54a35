#Region "QDpReplaceInterval"

''' <remarks>
''' 		<b>Change History</b>
''' 		<list type="table">
''' 			<listheader>
''' 				<term>Date</term>
''' 				<description>Description</description>
''' 			</listheader>
''' 			<item>
''' 				<term>12.04.2011</term>
''' 				<description>Restructuring.</description>
''' 			</item>
''' 		</list>
''' <br></br>
'''     </remarks>
Friend Class QDpReplaceInterval : Inherits QDpEnumeratorBase

#Region "Properties"

    Private Const cPropertyName As String = "ReplaceInterval"

    Public Const Nil As String = ""

    ''' <summary>
    ''' ValueInitial uses LowField; HighField and Difference are other stored codes of this
    ''' enumeration.
    ''' </summary>
    Public Const LowField As String = "1"
    Public Const HighField As String = "2"
    Public Const Difference As String = "4"

    Protected Overrides Sub Init()
        ' Not restricted, so the choice is not limited to a per-owner list.
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaReplaceInterval
        pDisplayText = QDgGlobal.TextPool("ZWY", "Interval usage")
    End Sub

#End Region

#Region "Public Methods"

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <summary>
    ''' Gives LowField only for a variable owner with VariableType "3" or "4" and ProcessingType
    ''' "1". Any other combination, and any owner that is not a variable, gives Nil.
    ''' </summary>
    Protected Overrides Function ValueInitial() As String
        Dim lValueInitial As String = Nil
        Dim lVariable As QDbVariable = Nothing

        If TypeOf pOwner Is QDbVariable Then
            lVariable = CType(pOwner, QDbVariable)
            If Not lVariable Is Nothing Then
                If lVariable.VariableType.Value = "3" OrElse
                        lVariable.VariableType.Value = "4" Then
                    If lVariable.ProcessingType.Value = "1" Then
                        lValueInitial = LowField
                    End If
                End If
            End If
        End If
        Return lValueInitial
    End Function

    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.AbapValue
        End Get
        Set(ByVal Value As String)
            ' An incoming "0" is stored as an empty value through Value, not through the base
            ' AbapValue setter. Every other code goes to the base AbapValue setter unchanged.
            If Value = "0" Then
                MyBase.Value = ""
            Else
                MyBase.AbapValue = Value
            End If
        End Set
    End Property

#End Region

End Class 'QDpReplaceInterval

#End Region
