''' <summary>
''' Shared constants and helpers for the open/save dialog: one-letter view codes, Short tree-view
''' indexes, two-digit object-view codes and one-letter mode codes, with cModeOpen a Boolean rather
''' than a letter. The roles form sends the literal "04", the value of gcObjViewRoles. Maximum and
''' Minimum pick a value through IIf, which evaluates both arguments; Maximum(3, 7) returns 7,
''' Minimum(3, 7) returns 3, and equal inputs return that value.
''' </summary>
Friend Class BExOpenGlobals
	'============================================================
	Public Const gcViewHistory As String = "H"
	Public Const gcViewSearch As String = "S"
	Public Const gcViewRoles As String = "R"
	Public Const gcViewFavorites As String = "F"
    Public Const gcViewFolders As String = "B"
    Public Const gcViewNone As String = "N"

	Public Const gcTreeViewHistory As Short = 0
	Public Const gcTreeViewSearch As Short = 1
	Public Const gcTreeViewRoles As Short = 2
	Public Const gcTreeViewFavorites As Short = 3
    Public Const gcTreeViewInfoAreas As Short = 4

	Public Const gcObjViewHistory As String = "01"
    Public Const gcObjViewFavorites As String = "02"
    Public Const gcObjViewSearch As String = "03"
    Public Const gcObjViewRoles As String = "04"
    Public Const gcObjViewProps As String = "05"
    Public Const gcObjViewInfoAreas As String = "06"


    Public Const cModeDeleteFolder As String = "D"
    Public Const cModeSaveFolder As String = "F"
    Public Const cModeSave As String = "S"
    Public Const cModeProperties As String = "P"
    Public Const cModeCrystal As String = "C"



    Public Const cModeOpen As Boolean = True

	'============================================================
	Public Shared Function Maximum(ByVal iX As Integer, ByVal iY As Integer) As Integer
		Maximum = CInt(IIf(iX < iY, iY, iX))
	End Function
	Public Shared Function Minimum(ByVal iX As Integer, ByVal iY As Integer) As Integer
		Minimum = CInt(IIf(iX < iY, iX, iY))
	End Function
End Class
