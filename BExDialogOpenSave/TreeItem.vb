''' <summary>
''' Plain public-field record for one tree entry, with ObjType kept as raw text.
''' </summary>
Friend Class TreeItem

	Public UID As String
	Public ObjType As String
	Public text As String
	Public Techname As String
	Public IsFolder As Boolean
	Public Auth As String
	Public AttribKey As String
	Public AttribText As String

End Class
