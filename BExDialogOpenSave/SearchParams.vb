' COM-registered holder of search criteria: the search string, name and description match flags, a
' user, a time interval, from and to dates kept as strings, created and last-modified flags, and a
' parent object.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.ProgId("SearchParams_NET.SearchParams")> Public Class SearchParams
	Public SearchString As String
	Public SearchByDescription As Boolean
	Public SearchByName As Boolean
	Public Username As String
	Public TimeInt As String
	Public dateFrom As String
	Public DateTo As String
	Public SearchCreated As Boolean
	Public SearchLastmod As Boolean
	Public ParentObjName As String
	Public ParentObjType As String
End Class
