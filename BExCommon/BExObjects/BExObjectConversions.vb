' Translates between the object type enumeration and its short string codes. Writing a type
' produces one canonical code from BExObjectTypeString or from a two-letter literal. Reading a
' code accepts every canonical code plus several extra codes, so any written code reads back as
' the same type. Older codes are normalised, so reading DP gives QueryView, which then writes as
' VWQV. Undefined can be read from an empty string or ?? but cannot be written, and any unlisted
' value in either direction throws.
Namespace BExObjects
    Public Class BExObjectConversions

        ''' <summary>
        ''' Each defined type maps to exactly one code, and ObjTypeString2ObjectType maps every one
        ''' of these codes back to the same type.
        ''' </summary>
        Public Shared Function ObjType2ObjTypeString(ByVal iObjType As BExObjectType) As String
            Select Case iObjType

                Case BExObjectType.Query : Return BExObjectTypeString.Query
                Case BExObjectType.InfoCube : Return BExObjectTypeString.InfoCube
                Case BExObjectType.ExcelWorkbook : Return BExObjectTypeString.Workbook
                Case BExObjectType.WebTemplate3x : Return BExObjectTypeString.WebTemplate3x
                Case BExObjectType.QueryView : Return BExObjectTypeString.QueryView
                Case BExObjectType.QueryView3x : Return BExObjectTypeString.QueryView3x
                Case BExObjectType.WebItem3x : Return BExObjectTypeString.WebItem3x
                Case BExObjectType.WebLibrary3x : Return BExObjectTypeString.WebLibrary3x
                Case BExObjectType.BExWebTemplate : Return BExObjectTypeString.BExWebTemplate
                Case BExObjectType.BExWebItem : Return BExObjectTypeString.BExWebItem
                Case BExObjectType.BExReport : Return BExObjectTypeString.BExReport
                Case BExObjectType.BExReportElement : Return BExObjectTypeString.BExReportElement
                Case BExObjectType.InfoProvider : Return BExObjectTypeString.InfoProvider
                Case BExObjectType.InfoArea : Return BExObjectTypeString.InfoArea
                Case BExObjectType.BExPlanningFunc : Return BExObjectTypeString.BExPlanningFunc
                Case BExObjectType.BExPlanningSequence : Return BExObjectTypeString.BExPlanningSequence
                Case BExObjectType.BExAggrLevel : Return BExObjectTypeString.BExAggrLevel
                Case BExObjectType.BExVariable : Return BExObjectTypeString.BExVariable
                Case BExObjectType.BExFilter : Return BExObjectTypeString.BExFilter
                Case BExObjectType.BExFilterView : Return BExObjectTypeString.BExFilterView

                ' These types have no constant in BExObjectTypeString, so their codes are written
                ' here and must match the literals in the reverse lookup.
                Case BExObjectType.Alert : Return "AL"
                Case BExObjectType.Crystal : Return "CR"
                Case BExObjectType.URL : Return "UR"
                Case BExObjectType.Miniapp : Return "MA"
                Case BExObjectType.PortalCatalog : Return "PC"
                Case BExObjectType.PortalRole : Return "PR"

                ' Undefined is never turned into a code; a caller must resolve the type before
                ' asking for its string.
                Case BExObjectType.Undefined : ObjType2ObjTypeString = "" : Throw New Exception("Attempt to use undefined ObjType")

                ' Enumeration values without a case, including any added later, end here instead
                ' of producing a code.
                Case Else : Throw New Exception("Invalid Object Type: " & iObjType.ToString)

            End Select
        End Function

        ''' <summary>
        ''' Cases are tried in order and the first equal string wins, so a code listed twice
        ''' resolves by its earlier case.
        ''' </summary>
        Public Shared Function ObjTypeString2ObjectType(ByVal iObjTypeString As String) As BExObjectType
            Select Case iObjTypeString
                ' DP is accepted only on input; QueryView is always written as VWQV.
                Case "DP" : Return BExObjectType.QueryView
                Case "QU" : Return BExObjectType.Query
                Case "IC" : Return BExObjectType.InfoCube
                Case "WB" : Return BExObjectType.ExcelWorkbook
                Case "HT" : Return BExObjectType.WebTemplate3x
                Case BExObjectTypeString.QueryView : Return BExObjectType.QueryView
                Case BExObjectTypeString.QueryView3x : Return BExObjectType.QueryView3x
                Case BExObjectTypeString.WebItem3x : Return BExObjectType.WebItem3x
                Case BExObjectTypeString.WebLibrary3x : Return BExObjectType.WebLibrary3x
                Case BExObjectTypeString.BExWebTemplate : Return BExObjectType.BExWebTemplate
                Case BExObjectTypeString.BExWebItem : Return BExObjectType.BExWebItem
                Case BExObjectTypeString.BExReport : Return BExObjectType.BExReport
                Case BExObjectTypeString.BExReportElement : Return BExObjectType.BExReportElement
                Case BExObjectTypeString.InfoProvider : Return BExObjectType.InfoProvider
                ' IA is an extra input code for InfoArea, which is written as AREA.
                Case BExObjectTypeString.InfoArea, "IA" : Return BExObjectType.InfoArea
                Case BExObjectTypeString.BExPlanningFunc : Return BExObjectType.BExPlanningFunc
                Case BExObjectTypeString.BExPlanningSequence : Return BExObjectType.BExPlanningSequence
                Case BExObjectTypeString.BExAggrLevel : Return BExObjectType.BExAggrLevel
                Case BExObjectTypeString.BExVariable : Return BExObjectType.BExVariable
                Case BExObjectTypeString.BExFilter : Return BExObjectType.BExFilter
                Case BExObjectTypeString.BExFilterView : Return BExObjectType.BExFilterView
                Case "AL" : Return BExObjectType.Alert
                Case "CR" : Return BExObjectType.Crystal
                Case "UR" : Return BExObjectType.URL
                Case "MA" : Return BExObjectType.Miniapp
                Case "PC" : Return BExObjectType.PortalCatalog
                Case "PR" : Return BExObjectType.PortalRole
                ' BT and BI are extra input codes; these types are written as BTMP and BITM.
                Case "BT" : Return BExObjectType.BExWebTemplate
                Case "BI" : Return BExObjectType.BExWebItem
                ' Both an empty string and the Unknown code read as Undefined, so reading never
                ' throws on these, while writing Undefined does.
                Case "", "??" : Return BExObjectType.Undefined
                ' Any other string, including a code in different letter case, is rejected here
                ' and not treated as Undefined.
                Case Else : Throw New Exception("Invalid Object Type: " & iObjTypeString)
            End Select
        End Function
    End Class
End Namespace
