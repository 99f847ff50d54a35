' Holds an operator type with the caption shown for it, both fixed at construction. ToString
' returns the caption, so an operator object can be put straight into a list control and shown by
' its caption.
Imports dramevel.bi.et.selector.api

''' <summary>
''' Summary of SelUIOperator.
''' </summary>
Friend Class SelUIOperator

    ' Propety Region
    Private mOperatorType As SELTOperatorType
    Private mCaption As String

    Public ReadOnly Property OperatorType() As SELTOperatorType
        Get
            Return mOperatorType
        End Get
    End Property

    Public ReadOnly Property Caption() As String
        Get
            Return mCaption
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return mCaption
    End Function

    Public Sub New(ByVal pOperatorType As SELTOperatorType, _
                   ByVal pCaption As String)
        MyBase.New()
        mOperatorType = pOperatorType
        mCaption = pCaption
    End Sub
End Class
