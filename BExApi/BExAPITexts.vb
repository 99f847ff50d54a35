' Supplies user-facing strings for the analyzer API as shared read-only properties. Each property
' calls BExTextPool.BWTextReport with the fixed group "RSR_BEXANALYZER_TEXT", a message number
' held as a string, and an English text. No state is kept here, so every property access makes a
' fresh call, and the result is whatever BWTextReport returns at that moment. Only
' DataProviderNotOnline takes an argument, and it forwards that argument as a substitution value.
Option Explicit On
Option Strict On
''' <summary>
''' The class is a static text catalog; the private constructor at the end stops callers from
''' creating instances, so members are reached as BExAPITexts.PropertyName.
''' </summary>
Friend Class BExAPITexts
	''' <summary>
	''' Every property has the same shape: a local English text constant and a local message-number
	''' constant, both passed with the group name. Changing the number points the property at a
	''' different entry while the English text stays as written.
	''' </summary>
	Friend Shared ReadOnly Property CannotInvokeValueHelpForThisCharacteristic() As String
		Get
			Const csCannotInvokeValueHelpForThisCharacteristic As String = "Cannot Invoke Value Help For This Characteristic"
			Const csCannotInvokeValueHelpForThisCharacteristicMsgNo As String = "156"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csCannotInvokeValueHelpForThisCharacteristicMsgNo, csCannotInvokeValueHelpForThisCharacteristic)
		End Get
	End Property

	''' <summary>
	''' Advanced and Simple use the neighbouring numbers 900 and 901; they are separate entries, so
	''' editing one does not affect the other.
	''' </summary>
	Friend Shared ReadOnly Property Advanced() As String
		Get
			Const csAdvanced As String = "Advanced"
			Const csAdvancedMsgNo As String = "900"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csAdvancedMsgNo, csAdvanced)
		End Get
	End Property
	
	''' <summary>
	''' Default is a reserved word in Visual Basic, so the declaration brackets it to use it as a
	''' property name.
	''' </summary>
	Friend Shared ReadOnly Property [Default]() As String
		Get
			Const csDefault As String = "Default text"
			Const csSettingDefaultMsgNo As String = "315"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSettingDefaultMsgNo, csDefault)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Hierarchy() As String
		Get
			Const csHierarchy As String = "Hierarchy"
			Const csHierarchyMsgNo As String = "254"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csHierarchyMsgNo, csHierarchy)
		End Get
	End Property
	
	''' <summary>
	''' Key, KeyAndText, Text, TextAndKey, None, Default and Selection use the consecutive numbers
	''' 310 through 316; keep that numbering in mind when adding a neighbouring entry.
	''' </summary>
	Friend Shared ReadOnly Property Key() As String
		Get
			Const csSettingKey As String = "Key"
			Const csSettingKeyMsgNo As String = "310"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSettingKeyMsgNo, csSettingKey)
		End Get
	End Property
	
	Friend Shared ReadOnly Property KeyAndText() As String
		Get
			Const csSettingKeyAndText As String = "Key and text"
			Const csSettingKeyAndTextMsgNo As String = "311"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSettingKeyAndTextMsgNo, csSettingKeyAndText)
		End Get
	End Property
	
	''' <summary>
	''' ShortText, MiddleText, LongText and Hierarchy use the consecutive numbers 251, 252, 253 and
	''' 254.
	''' </summary>
	Friend Shared ReadOnly Property LongText() As String
		Get
			Const csLongText As String = "Long text"
			Const csLongTextMsgNo As String = "253"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csLongTextMsgNo, csLongText)
		End Get
	End Property
	
	Friend Shared ReadOnly Property MiddleText() As String
		Get
			Const csMiddleText As String = "Middle text"
			Const csMiddleTextMsgNo As String = "252"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csMiddleTextMsgNo, csMiddleText)
		End Get
	End Property
	
	Friend Shared ReadOnly Property None() As String
		Get
			Const csNone As String = "None"
			Const csNoneMsgNo As String = "314"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csNoneMsgNo, csNone)
		End Get
	End Property
	
	Friend Shared ReadOnly Property OpenException() As String
		Get
			Const csOpenException As String = "Open exception"
			Const csOpenExceptionMsgNo As String = "219"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csOpenExceptionMsgNo, csOpenException)
		End Get
	End Property
	
	Friend Shared ReadOnly Property OpenQuery() As String
		Get
			Const csOpenQuery As String = "Open query"
			Const csOpenQueryMsgNo As String = "328"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csOpenQueryMsgNo, csOpenQuery)
		End Get
	End Property
	
	Friend Shared ReadOnly Property OpenView() As String
		Get
			Const csOpenView As String = "Open view"
			Const csOpenViewMsgNo As String = "221"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csOpenViewMsgNo, csOpenView)
		End Get
	End Property
	
	''' <summary>
	''' The constants named csSaveWorkbook are local to this getter, so they do not clash with the
	''' constants of the same name in SaveWorkbook; this getter asks for message 329, and
	''' SaveWorkbook asks for 330.
	''' </summary>
	Friend Shared ReadOnly Property OpenWorkbook() As String
		Get
			Const csSaveWorkbook As String = "Open Workbook"
			Const csSaveWorkbookMsgNo As String = "329"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSaveWorkbookMsgNo, csSaveWorkbook)
		End Get
	End Property
	
	''' <summary>
	''' The constants are scoped to each Get block, so every property can reuse similar names
	''' without conflict.
	''' </summary>
	Friend Shared ReadOnly Property PleaseRefreshBeforeNavigating() As String
		Get
			Const csPleaseRefreshBeforeNavigating As String = "Please refresh before navigating"
			Const csPleaseRefreshBeforeNavigatingMsgNo As String = "327"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csPleaseRefreshBeforeNavigatingMsgNo, csPleaseRefreshBeforeNavigating)
		End Get
	End Property
	
	Friend Shared ReadOnly Property SaveWorkbook() As String
		Get
			Const csSaveWorkbook As String = "Save workbook"
			Const csSaveWorkbookMsgNo As String = "330"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSaveWorkbookMsgNo, csSaveWorkbook)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Selection() As String
		Get
			Const csSelection As String = "Selection"
			Const csSelectionMsgNo As String = "316"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSelectionMsgNo, csSelection)
		End Get
	End Property

	Friend Shared ReadOnly Property Simple() As String
		Get
			Const csSimple As String = "Simple"
			Const csSimpleMsgNo As String = "901"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSimpleMsgNo, csSimple)
		End Get
	End Property

	Friend Shared ReadOnly Property ShortText() As String
		Get
			Const csShortText As String = "Short text"
			Const csShortTextMsgNo As String = "251"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csShortTextMsgNo, csShortText)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Text() As String
		Get
			Const csSettingText As String = "Text"
			Const csSettingTextMsgNo As String = "312"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSettingTextMsgNo, csSettingText)
		End Get
	End Property

	Friend Shared ReadOnly Property TextAndKey() As String
		Get
			Const csSettingTextAndKey As String = "Text and Key"
			Const csSettingTextAndKeyMsgNo As String = "313"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csSettingTextAndKeyMsgNo, csSettingTextAndKey)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TheBackendCutTheConnection() As String
		Get
			Const csTheBackendCutTheConnection As String = "The backend cut the connection"
			Const csTheBackendCutTheConnectionMsgNo As String = "326"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csTheBackendCutTheConnectionMsgNo, csTheBackendCutTheConnection)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BusinessExplorer() As String
		Get
			Const csBusinessExplorer As String = "Business Explorer"
			Const csBusinessExplorerMsgNo As String = "687"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csBusinessExplorerMsgNo, csBusinessExplorer)
		End Get
	End Property

	''' <summary>
	''' ACriticalProgramErrorOccured, TheProgramHasToClose and
	''' PleaseReferToTheTraceForFurtherInformation are separate sentences numbered 706, 707 and 708,
	''' and this class never joins them into one message.
	''' </summary>
	Friend Shared ReadOnly Property ACriticalProgramErrorOccured() As String
		Get
			Const csProgramErrorCrit As String = "A critical program error occured."
			Const csProgramErrorCritMsgNo As String = "706"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csProgramErrorCritMsgNo, csProgramErrorCrit)
		End Get
	End Property

	Friend Shared ReadOnly Property TheProgramHasToClose() As String
		Get
			Const csProgramClose As String = "The program has to close."
			Const csProgramCloseMsgNo As String = "707"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csProgramCloseMsgNo, csProgramClose)
		End Get
	End Property

	Friend Shared ReadOnly Property PleaseReferToTheTraceForFurtherInformation() As String
		Get
			Const csDoReport As String = "Please refer to the trace for further information"
			Const csDoReportMsgNo As String = "708"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csDoReportMsgNo, csDoReport)
		End Get
	End Property

	''' <summary>
	''' This is a parameterised read-only property. The provider name is placed both in the English
	''' text and in a one-item substitution array. For example, "Q1" gives the English text "The
	''' DataProvider Q1 is not online." and the substitution list {"Q1"}.
	''' </summary>
	Friend Shared ReadOnly Property DataProviderNotOnline(ByVal iDataProviderName As String) As String
		Get
			' This is declared with Dim rather than Const because its value depends on the
			' argument.
			Dim csDBNotOnline As String = "The DataProvider " & iDataProviderName & " is not online."
			Const csDBNotOnlineMsgNo As String = "708"

			' Visual Basic array bounds are upper bounds, so aSubStr(0) holds exactly one element,
			' at index 0.
			Dim aSubStr(0) As String
			aSubStr(0) = iDataProviderName
			' This is the only call in the class that uses the four-argument form with
			' substitution values.
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", csDBNotOnlineMsgNo, csDBNotOnline, aSubStr)
		End Get
	End Property

	''' <summary>
	''' The line continuations in this and the following properties only split the same
	''' three-argument call across several lines.
	''' </summary>
	Friend Shared ReadOnly Property Keyfigure() As String
		Get
			Const csKeyfigure As String = "Keyfigure"
			Const csKeyfigureMsgNo As String = "793"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", _
																		csKeyfigureMsgNo, _
																		csKeyfigure)
		End Get
	End Property

	''' <summary>
	''' The text is phrased as a yes/no question under message 853; any answer is handled by the
	''' caller, not here.
	''' </summary>
	Friend Shared ReadOnly Property TransferPlanValuesToBuffer() As String
		Get
			Const csTransferPlanValuesToBuffer As String = "Do you want the Plan Values be Transferred To the Server?"
			Const csTransferPlanValuesToBufferMsgNo As String = "853"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", _
																		csTransferPlanValuesToBufferMsgNo, _
																		csTransferPlanValuesToBuffer)
		End Get
	End Property


	Friend Shared ReadOnly Property NoHierarchy() As String
		Get
			Const csNoHierarchy As String = "(no Hierarchy)"
			Const csNoHierarchyMsgNo As String = "902"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", _
																		csNoHierarchyMsgNo, _
																		csNoHierarchy)
		End Get
	End Property

	Friend Shared ReadOnly Property ClientOutOfMemory() As String
		Get
			Const csClientOutOfMemory As String = "Client out of Memory"
			Const csClientOutOfMemoryMsgNo As String = "903"
			Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", _
																		csClientOutOfMemoryMsgNo, _
																		csClientOutOfMemory)
		End Get
	End Property

#Region " Constructors / Destructors "
	''' <summary>
	''' The private constructor makes the class non-instantiable; all members are Shared.
	''' </summary>
	Private Sub New()
	End Sub
#End Region
End Class
