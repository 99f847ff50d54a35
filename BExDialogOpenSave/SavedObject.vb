' COM-registered data holder with public string fields for a saved object's tree ID, text,
' technical name, node, role, view and properties, plus an Overwritten flag.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.ProgId("SavedObject_NET.SavedObject")> Public Class SavedObject
	Public TreeID As String
	Public text As String
	Public Techname As String
	Public Node As String
	Public Role As String
	Public Overwritten As Boolean
	Public iViewText As String
	Public iViewTechname As String
	Public PathRole As String
	Public Properties As String
End Class
