''' <summary>
''' Constants shared by the open/save dialogs: two-character button codes, the Short result codes a
''' dialog reports, icon numbers, tree kinds, per-kind byte values and two-letter object type codes.
''' cGUIDQuery and cGUIDAlert are both 18, so that value alone cannot tell a query from an alert.
''' </summary>
Public Class BExLocalOpenSaveDialogConstants

    Friend Const NoButtonPressed As String = "00"
	Friend Const ButtonDisplayPressed As String = "01"
	Friend Const ButtonChangePressed As String = "02"
	Friend Const ButtonCreatePressed As String = "03"

	''' <summary>
	''' DeleteQuestionForm stores cOkClicked or cCancelClicked in its OKCode when its OK or Cancel
	''' button is pressed.
	''' </summary>
	Friend Const cOkClicked As Short = 0
	Friend Const cCancelClicked As Short = 1
	Friend Const cOkInitial As Short = 2

	' Icons
	Friend Const cIconWorkbook As Short = 686
	Friend Const cIconQuery As Short = 245
	Friend Const cIconAlert As Short = 820

	Friend Const cTreeWorkbook As Byte = 1
	Friend Const cTreeQuery As Byte = 2
	Friend Const cTreeAlert As Byte = 3


	Friend Const cGUIDWorkbook As Byte = 3
	Friend Const cGUIDQuery As Byte = 18
	Friend Const cGUIDAlert As Byte = 18
	Friend Const gcObjTypeQuery As String = "QU"
	Friend Const gcObjTypeView As String = "VW"
	Friend Const gcObjTypeDataProv As String = "DP"
	Friend Const gcObjTypeItem As String = "IT"
	Friend Const gcObjTypeItemLib As String = "IL"
	Friend Const gcObjTypeHTmpl As String = "HT"
	Friend Const gcObjTypeInfoCube As String = "IC"
	Friend Const gcObjTypeWorkbook As String = "WB"
	Friend Const gcObjTypeAlert As String = "AL"
	Friend Const gcObjTypeCrystalReport As String = "CR"
    Friend Const gcObjTypeMiniapp As String = "MA"
    Friend Const gcObjTypeUrl As String = "UR"
	Friend Const gcObjTypePortalCatalog As String = "PC"
	Friend Const gcObjTypePortalRole As String = "PR"
	Friend Const gcObjTypeDummy As String = "DM"
End Class
