' Four enumeration metadata types follow one pattern. Each is keyed by a fixed info-object name
' and is obtained through its shared Create function rather than its protected constructor. When
' the base class loads nothing, each fills a fixed list of codes and texts. Create reuses any
' object already registered under that name in the global info-object table, so callers share one
' instance per name. LoadValues must run before the Values collection is read; it returns
' Values.Loaded, which is True once either the base load or the fixed list has filled it.
Option Explicit On 
Option Strict On


Friend Class QDmVisualizationLevel
	Inherits QDmMetaBase
	
	''' <summary>
	''' This key registers the object with the base class and is also the name looked up in the
	''' global info-object table.
	''' </summary>
	Const cInfoObjectName As String = "1VISUALIZATION_LEVEL"
	
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName	
		End Get 
	End Property 
	
	''' <summary>
	''' Protected so outside code goes through Create, which reuses a registered instance before it
	''' builds a new one.
	''' </summary>
	Protected Sub New 
		MyBase.New (cInfoObjectName)
	End Sub
	
	Public Shared Function Create() As QDmVisualizationLevel
		Dim lQDbInfoObject As QDbInfoObject
		' The table lookup comes first; a new instance is built only when nothing is registered
		' under the name.
		lQDbInfoObject = CType(QDgGlobal.InfoObjects(cInfoObjectName),QDbInfoObject)
		If lQDbInfoObject Is Nothing Then
			lQDbInfoObject = New QDmVisualizationLevel()
		End If
		' Runs on the found or new object, with the class this function must return, before the
		' cast below.
		QDbInfoObject.CreateTypeCheck (lQDbInfoObject,GetType(QDmVisualizationLevel))
		Return CType (lQDbInfoObject,QDmVisualizationLevel)
	End Function
	
	Public Overrides Function LoadValues() As Boolean
		' The fixed list is only a fallback: when the base load reports success, its values are
		' kept and the codes below are not added.
		If MyBase.LoadValues = False Then
			' Codes here have two digits, from "01" (shown even in the simplified overview) to
			' "03" (only in the detail overview); each text is taken from the text pool by key,
			' with the English text passed alongside.
			CreateValue ("01", QDgGlobal.TextPool("ZTZ", "also in simplified overview"))
			CreateValue ("02", QDgGlobal.TextPool("ZTY", "in normal overview"))
			CreateValue ("03", QDgGlobal.TextPool("ZTX", "only in detail overview"))
			' Marked loaded explicitly so the return below reports True after the fallback fill.
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class

Friend Class QDmZeroPresentation
	Inherits QDmMetaBase
	
	Const cInfoObjectName As String = "1ZERO_PRESENTATION"
	
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName	
		End Get 
	End Property 
	
	Protected Sub New 
		MyBase.New (cInfoObjectName)
	End Sub
	
	Public Shared Function Create() As QDmZeroPresentation
		Dim lQDbInfoObject As QDbInfoObject
		lQDbInfoObject = CType(QDgGlobal.InfoObjects(cInfoObjectName),QDbInfoObject)
		If lQDbInfoObject Is Nothing Then
			lQDbInfoObject = New QDmZeroPresentation()
		End If
		QDbInfoObject.CreateTypeCheck (lQDbInfoObject,GetType(QDmZeroPresentation))
		Return CType (lQDbInfoObject,QDmZeroPresentation)
	End Function
	
	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			' Single-digit codes "0" to "3" choose how a zero value is shown: with unit, without
			' unit, as a space or as a string.
			CreateValue ("0", QDgGlobal.TextPool("262", "Zero with unit"))
			CreateValue ("1", QDgGlobal.TextPool("263", "Zero without unit"))
			CreateValue ("2", QDgGlobal.TextPool("264", "Zero as space"))
			CreateValue ("3", QDgGlobal.TextPool("265", "Zero as string"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class

Friend Class QDmZeroSuppression
	Inherits QDmMetaBase
	
	Const cInfoObjectName As String = "1ZERO_SUPPRESSION"
	
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName	
		End Get 
	End Property 
	
	Protected Sub New 
		MyBase.New (cInfoObjectName)
	End Sub
	
	Public Shared Function Create() As QDmZeroSuppression
		Dim lQDbInfoObject As QDbInfoObject
		lQDbInfoObject = CType(QDgGlobal.InfoObjects(cInfoObjectName),QDbInfoObject)
		If lQDbInfoObject Is Nothing Then
			lQDbInfoObject = New QDmZeroSuppression()
		End If
		QDbInfoObject.CreateTypeCheck (lQDbInfoObject,GetType(QDmZeroSuppression))
		Return CType (lQDbInfoObject,QDmZeroSuppression)
	End Function
	
	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			' Code "0" turns suppression off; "1" and "2" are two active modes, and the second
			' applies to all values.
			CreateValue ("0", QDgGlobal.TextPool("254", "None"))
			CreateValue ("1", QDgGlobal.TextPool("255", "Active"))
			CreateValue ("2", QDgGlobal.TextPool("256", "Active (all values)"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class

Friend Class QDmZeroSuppressionUsage
	Inherits QDmMetaBase
	
	Const cInfoObjectName As String = "1ZERO_SUPPRESSION_USAGE"
	
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName	
		End Get 
	End Property 
	
	Protected Sub New 
		MyBase.New (cInfoObjectName)
	End Sub
	
	Public Shared Function Create() As QDmZeroSuppressionUsage
		Dim lQDbInfoObject As QDbInfoObject
		lQDbInfoObject = CType(QDgGlobal.InfoObjects(cInfoObjectName),QDbInfoObject)
		If lQDbInfoObject Is Nothing Then
			lQDbInfoObject = New QDmZeroSuppressionUsage()
		End If
		QDbInfoObject.CreateTypeCheck (lQDbInfoObject,GetType(QDmZeroSuppressionUsage))
		Return CType (lQDbInfoObject,QDmZeroSuppressionUsage)
	End Function
	
	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			' "0" targets rows, "1" columns and "2" both; the text keys are not in code order, so
			' rows use "057" and columns use "056".
			CreateValue ("0", QDgGlobal.TextPool("057", "Rows"))
			CreateValue ("1", QDgGlobal.TextPool("056", "Columns"))
			CreateValue ("2", QDgGlobal.TextPool("257", "Rows and Columns"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
