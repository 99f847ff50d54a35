' Fixed short codes for object types, used by the conversions in both directions.
Namespace BExObjects
    Public Class BExObjectTypeString
        ''' <summary>
        ''' Unknown has the same value the reverse lookup maps to Undefined, but no type is ever
        ''' written with it.
        ''' </summary>
        Public Const Unknown As String = "??"
        ''' <summary>
        ''' Codes must stay distinct from each other and from the two-letter literals in the
        ''' conversions, since the reverse lookup takes the first equal case.
        ''' </summary>
        Public Const BExAggrLevel As String = "ALVL"
        Public Const BExWebItem As String = "BITM"
        Public Const BExWebTemplate As String = "BTMP"
        'New
        Public Const BExReportElement As String = "EREL"
        Public Const BExReport As String = "ERPT"
        '/New
        Public Const WebTemplate3x As String = "HT"
        Public Const WebItem3x As String = "IT"
        Public Const WebLibrary3x As String = "IL"
        Public Const InfoProvider As String = "IPRO"
        Public Const BExPlanningSequence As String = "PLSQ"
        Public Const BExPlanningFunc As String = "PLSE"
        Public Const Query As String = "QU"
        Public Const QueryView As String = "VWQV"
        Public Const QueryView3x As String = "VW3X"
        Public Const Workbook As String = "WB"
        Public Const BExFilter As String = "FLT"
        ''' <summary>
        ''' VW is a prefix of VWQV and VW3X, but lookups compare whole strings, so they do not
        ''' clash.
        ''' </summary>
        Public Const BExFilterView As String = "VW"
        Public Const BExVariable As String = "VARB"
        Public Const InfoArea As String = "AREA"
        Public Const InfoCube As String = "IC"

    End Class
End Namespace
