#Region "QDpResultRows"

''' <summary>
''' Enumerates the locations of result rows for displaying the cross tab
''' </summary>
Friend Class QDpResultRows : Inherits QDpEnumeratorBase

#Region "Properties"

    Private Const cPropertyName As String = "ResultRows"

    Public Const Nil As String = ""

    Public Const Top As String = "0"
    Public Const Bottom As String = "1"

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaResultRows
        pDisplayText = QDgGlobal.TextPool("057", "Rows")
    End Sub

#End Region

#Region "Public Methods"

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    ''' <summary>
    ''' The server code holds rows and columns together (see QDpResultCols.ToAbap): "2" and "4"
    ''' put the results on top, "1" and "3" at the bottom.
    ''' </summary>
    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.Value
        End Get
        Set(ByVal iValue As String)
            Select Case iValue
                Case "2", "4"
                    MyBase.Value = Top
                Case Else
                    MyBase.Value = Bottom
            End Select
        End Set
    End Property

    Public Overrides Function IsCheckAllowed() As Boolean
        Return TypeOf pOwner Is QDbQuery
    End Function

#End Region

End Class 'QDpResultRows

#End Region
