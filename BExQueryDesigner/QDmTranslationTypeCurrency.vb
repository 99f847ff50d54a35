' Provides the value list for currency translation types under "1CTTNM", set to load on demand and
' not restricted to local values. CreateValue is overridden so that each entry is a
' QDbValueTranslationTypeCurrency and a name never gets a second entry. LoadValues puts an entry
' with an empty key at the front after a successful base load.
Option Strict On
Option Explicit On

Friend Class QDmTranslationTypeCurrency
	Inherits QDmMetaBase

	Private Const cInfoObjectName As String = "1CTTNM"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
		pValuesLocalOnly = False
		pLoadOnDemand = True
	End Sub

	Public Shared Function Create() As QDmTranslationTypeCurrency
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmTranslationTypeCurrency
		End If
		CreateTypeCheck(iObj, GetType(QDmTranslationTypeCurrency))
		Return CType(iObj, QDmTranslationTypeCurrency)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function CreateValue(ByVal iName As String, ByVal iText As String) As QDbValue
		' A duplicate name returns the existing entry instead of adding another one.
		If Values.Contains(iName) Then
			Return Values(iName)
		End If
		CreateValue = New QDbValueTranslationTypeCurrency(Me, iName, iText)
		Values.Add(CreateValue, False)
	End Function

	Public Overrides Function LoadValues() As Boolean
		' Once the list is loaded, both the base load and the blank-entry insert are skipped.
		If Values.Loaded = True Then Return True
		LoadValues = MyBase.LoadValues
		' The blank entry is inserted only when the base load returned True and no such entry
		' exists yet, so repeated loads never add a second one. The base result is returned
		' unchanged.
		If LoadValues = True AndAlso Values.Contains("") = False Then
			Values.Insert(0, New QDbValueTranslationTypeCurrency(Me, "", ""))
		End If
	End Function
End Class
