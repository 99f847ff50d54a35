#Region "QDpResultCols"

''' <summary>
''' Enumerates the locations of columns for displaying the cross tab
''' </summary>
Friend Class QDpResultCols : Inherits QDpEnumeratorBase

#Region "Properties"

    Private Const cPropertyName As String = "ResultCols"

    Public Const Nil As String = ""

    ''' <summary>
    ''' Stored codes differ from the ABAP codes: AbapValue maps incoming ABAP codes to these two,
    ''' and ToAbap maps them back together with the result rows setting.
    ''' </summary>
    Public Const Left As String = "0"      ' Columns are located on the left side of the query tree
    Public Const Right As String = "1"     ' Colums are localed on the right side of the query tree

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaResultCols
        pDisplayText = QDgGlobal.TextPool("056", "Columns")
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
    ''' The getter returns the stored Left or Right code, not an ABAP code. The setter maps "2" and
    ''' "3" to Left and "1" and "4" to Right; anything else, including empty, becomes Right.
    ''' </summary>
    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.Value
        End Get
        Set(ByVal iValue As String)
            Dim lValue As String

            Select Case iValue
                Case "2", "3"
                    lValue = Left
                Case "1", "4"
                    lValue = Right
                Case Else ' otherwise result fields disappear wildly
                    lValue = Right
            End Select

            MyBase.Value = lValue
        End Set
    End Property

    ''' <summary>
    ''' The ABAP code depends on both settings. Example: rows "0" with Left gives "2" and with Right
    ''' gives "4"; rows "1" with Left gives "3" and with Right gives "1". Any other rows value gives
    ''' "1". Reading back "3" through AbapValue yields Left again.
    ''' </summary>
    Public Overridable Function ToAbap(ByVal iResultRows As QDpResultRows) As String
        Dim lColumns As String
        Dim lRows As String
        Dim lResultCols As String

        lColumns = Value
        lRows = iResultRows.AbapValue
        lResultCols = Nil

        Select Case lRows
            Case "0"
                Select Case lColumns
                    Case Left
                        lResultCols = "2"
                    Case Right
                        lResultCols = "4"
                    Case Else
                        lResultCols = "4"
                End Select
            Case "1"
                Select Case lColumns
                    Case Left
                        lResultCols = "3"
                    Case Right
                        lResultCols = "1"
                    Case Else
                        lResultCols = "1"
                End Select

            Case Else  ' ResultRows = "2" ("single value")
                lResultCols = "1"
        End Select

        Return lResultCols
    End Function

    ''' <summary>
    ''' The check is offered only when the owner is a query.
    ''' </summary>
    Public Overrides Function IsCheckAllowed() As Boolean
        Return TypeOf pOwner Is QDbQuery
    End Function

#End Region

End Class 'QDpResultCols

#End Region
