Option Explicit On
Option Strict On


''' <summary>
''' Operator for the cell restriction of an exception. Text maps the stored code to a text-pool
''' text.
''' </summary>
Friend Class QDpExceptionCellRestrictionOperator
    Inherits QDpEnumeratorBase
    Private Const cPropertyName As String = "ExceptionCellRestrictionOperator"					'Name of the property (Used for personalization)

    Public Const Nil As String = ""						'Initial value
    Public Const Everything As String = "AL"
    Public Const TotalsOnly As String = "AG"
    Public Const EverythingExceptTotals As String = "NA"
    Public Const FixedValue As String = "EQ"
    Public Const Level As String = "HL"

    ''' <summary>Initialization of display pool text, characteristic and default values</summary>
    Protected Overrides Sub Init()
        ' Not restricted: the full MetaCellRestrictionOperator list comes from the base
        ' ValuesAllowed.
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaCellRestrictionOperator
        pDisplayText = QDgGlobal.TextPool("502", "Operator")					   '"Operator"
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <param name="iPropertyName">Property name of ExceptionCellRestrictionOperator on which the Exception handling will be performed (e.g. "ExceptionCellRestrictionOperator"); mainly required for action restore.</param>
    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub


    ''' <summary>Helper function to retrieve a property text in the front end language</summary>
    ''' <returns>Returns the text for a property</returns>
    ''' <remarks>Name is used for personalization - therefore use text pool text </remarks>
    Public Function Text() As String
        ' Nil, or any code not listed below, gives an empty text. The match is case-sensitive,
        ' so "al" also gives "".
        Dim eText As String = ""
        Select Case Value
            Case QDpExceptionCellRestrictionOperator.Everything
                ' Each text comes from the text pool, with the English fallback given here.
                eText = QDgGlobal.TextPool("512", "Everything")
            Case QDpExceptionCellRestrictionOperator.EverythingExceptTotals
                eText = QDgGlobal.TextPool("514", "Everything except totals")
            Case QDpExceptionCellRestrictionOperator.TotalsOnly
                eText = QDgGlobal.TextPool("513", "Totals only")
            Case QDpExceptionCellRestrictionOperator.FixedValue
                eText = QDgGlobal.TextPool("515", "Fixed value")
            Case QDpExceptionCellRestrictionOperator.Level
                eText = QDgGlobal.TextPool("516", "Level")
        End Select
        Return eText
    End Function

End Class
