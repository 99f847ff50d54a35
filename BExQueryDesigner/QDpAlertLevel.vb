' An enumerated property that holds an alert level as a two-digit code from "01" to "09": three
' good, three critical and three bad grades. It is backed by the alert-level metadata but does not
' restrict input to it. Text maps the current code to a display text from the text pool.
Option Explicit On 
Option Strict On

Friend Class QDpAlertLevel
	Inherits QDpEnumeratorBase
	
	Const cPropertyName As String = "AlertLevel"
	
	Public Const Nil As String = ""
	Public Const Good1 As String = "01"
	Public Const Good2 As String = "02"
	Public Const Good3 As String = "03"
	Public Const Critical1 As String = "04"
	Public Const Critical2 As String = "05"
	Public Const Critical3 As String = "06"
	Public Const Bad1 As String = "07"
	Public Const Bad2 As String = "08"
	Public Const Bad3 As String = "09"	
	
	
	Protected Overrides Sub Init ()
		Me.pValuesAllowedRestricted = False
		Me.pCharacteristic = QDmMetaBase.MetaAlertLevel
		Me.pDisplayText = QDgGlobal.TextPool ("504", "Alert level")
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
	End Sub
	
	Public Sub New(iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.new (iOwner, iPropertyName)
	End Sub
	
	
	''' <summary>
	''' Returns an empty string for Nil and for any code outside "01" to "09". Pool keys do not
	''' follow code order: the critical levels use "486" to "488" and the bad levels "483" to "485",
	''' so "05" gives key "487".
	''' </summary>
	Public Function Text () As String
		Dim rResult As String
		
		rResult = ""
		
		Select Case Me.Value
			Case Good1			
				rResult = QDgGlobal.TextPool ("480", "Good 1")				
			Case Good2
				rResult = QDgGlobal.TextPool ("481", "Good 2")				
			Case Good3
				rResult = QDgGlobal.TextPool ("482", "Good 3")				
			Case Critical1			
				rResult = QDgGlobal.TextPool ("486", "Critical 1")				
			Case Critical2
				rResult = QDgGlobal.TextPool ("487", "Critical 2")				
			Case Critical3
				rResult = QDgGlobal.TextPool ("488", "Critical 3")				
			Case Bad1			
				rResult = QDgGlobal.TextPool ("483", "Bad 1")				
			Case Bad2
				rResult = QDgGlobal.TextPool ("484", "Bad 2")				
			Case Bad3
				rResult = QDgGlobal.TextPool ("485", "Bad 3")
		End Select
		
		Return rResult
	End Function
End Class
