' Serves the query designer as a shared hub of static helpers and state: repositories of info
' providers, info objects and elements, the command manager that forms look up, connection facts,
' and lookups of localized texts from the backend text pools. The CreateValue overloads all funnel
' into one method that turns a flag plus a string into a value, element, variable or info object.
' The display-text helpers build one format string and fill it with text, name and UID. AreaChecks
' and TypeChecks classify area types and objects, and the stack helpers let code name or check its
' caller. InitCommandManager must run before CommandManager falls back to the shared manager.
Imports System
Imports System.Collections
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Threading
Imports System.Diagnostics
Imports Syncfusion.Windows.Forms




Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.Communication


''' <summary>
''' Has only shared members; the private constructor below prevents instances.
''' </summary>
Friend Class QDgGlobal

	''' <summary>Prefix of the function names that debug builds trace (TraceUserFunctionEntry).</summary>
	Public Const cFunctionName As String = ""

	''' <summary>Writes the entry into a user function to the trace (while gDebugTraceUserFunction is set).</summary>
	Public Shared Sub TraceUserFunctionEntry(ByVal iFunctionName As String, ByVal iFunctionVersion As Short)
		' Writes the name with its version, so "Load" with version 3 traces as "Load (version 3)".
		QDgTrace.WriteLine(String.Format("{0} (version {1})", iFunctionName, iFunctionVersion))
	End Sub


	' Meta Information Repository
	' ---------------------------
	Friend Shared ReadOnly InfoProviders As New QDcInfoProvider("QDgGlobal-InfoProviders")
	Friend Shared ReadOnly InfoObjects As New QDcInfoObject("QDgGlobal-InfoObjects")
	''' <summary>
	''' Besides holding elements, this instance is the lock that NewVirtualKey and NewVirtualUid
	''' take, and it is the default element collection of the four-argument CreateValue overload
	''' that has a characteristic.
	''' </summary>
	Friend Shared ReadOnly Elements As New QDcElement("QDgGlobal-Elements")
       ''' <summary>
       ''' Used by GetDisplayTextFormat whenever a caller passes QDeTechnicalNamePresentation.Nil.
       ''' </summary>
       Friend Shared TechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Text
	''' <summary>
	''' Read by IsOfflineMode only once msOfflineSet is True.
	''' </summary>
	Private Shared msOffline As Boolean
	''' <summary>
	''' Set by the first assignment to IsOfflineMode and never cleared here, so from then on the
	''' connection state no longer decides offline mode.
	''' </summary>
	Private Shared msOfflineSet As Boolean
	''' <summary>
	''' Incremented by NewInstanceId before each read, so the first id handed out is 1.
	''' </summary>
	Private Shared msInstanceCounter As Integer


	''' <summary>
	''' Assigned by InitCommandManager and returned by CommandManager whenever no form supplies its
	''' own manager.
	''' </summary>
	Private Shared msCommandManager As QDbCommandManager
	Friend Shared ReadOnly ImageList As System.Windows.Forms.ImageList = BExSharedImageList.SmallImageList
	Public Shared ReadOnly Options As QDbOptions = QDbOptions.Options
	' -----------
	' Command Context
	' (May be kept permanent as a reference when creating a command.  Assume that the command is NOT
	' executed instantly!)
	' Is to be set before creating a command: it is needed as paramerter in any command constuctor
	Public Shared CommandContext As QDbCommandContext


	Public Shared Sub InitCommandManager(ByVal iCommandManager As QDbCommandManager)
	' CheckCaller reads the frame two levels above itself, which here is the method that called
	' InitCommandManager.
	Log.Debug.Assert(CheckCaller(GetType(QDbApplicationData)), _
	 DisplayClassAndMethod() & "- Should be called only from QDbApplicationData", "")
		msCommandManager = iCommandManager
	End Sub


	''' <summary>
	''' Resolves in this order: no form gives the shared manager, a QDfForm gives its own manager, a
	''' form with a parent repeats the search on the parent, and any other form gives the shared
	''' manager. A plain dialog hosted in a QDfForm thus gets that QDfForm's manager.
	''' </summary>
	Public Shared Function CommandManager(ByVal iCallerForm As Form) As QDbCommandManager
		If (iCallerForm Is Nothing) Then
			Return msCommandManager
		ElseIf TypeOf iCallerForm Is QDfForm Then
			Return CType(iCallerForm, QDfForm).CommandManager
		ElseIf (Not iCallerForm.ParentForm Is Nothing) Then
			Log.Trace.Assert(Not iCallerForm.ParentForm Is Nothing, _
			 DisplayClassAndMethod() & "- No MainForm  found")
			' The recursion climbs one ParentForm per call and ends at the first QDfForm or at a
			' form without a parent.
			Return CommandManager(iCallerForm.ParentForm)
		Else
			Return msCommandManager
		End If
	End Function


	''' <summary>
	''' A Form argument binds to the Form overload above, not to this one, because that parameter
	''' type is the closer match.
	''' </summary>
	Public Shared Function CommandManager(ByVal iCallerControl As Control) As QDbCommandManager
		Dim lCallerForm As Form = Nothing

		If (Not iCallerControl Is Nothing) Then
			' FindForm gives Nothing for a control not yet placed on a form, which leads to the
			' shared manager.
			lCallerForm = iCallerControl.FindForm
		End If
		Return CommandManager(lCallerForm)
	End Function


	Public Shared Function NewInstanceId() As String
	 msInstanceCounter += 1
	   ' The Integer is converted to its decimal text on return, so the ids run "1", "2", "3".
	   Return msInstanceCounter
	End Function


	Public Shared ReadOnly Property UserName() As String
		Get
			If CommunicationFactory.Connected Then
				' Lowercased, so the user name compares equal however the connection spells it.
				Return CommunicationFactory.SAPConnection.BWUser.ToLower
			Else
				' While not connected, this literal stands in for the user name;
				' CultureInfoBackend also keys its cache on it.
				Return "Debug"
			End If
		End Get
	End Property


	Public Shared ReadOnly Property BWSystemName() As String
		Get
			If CommunicationFactory.Connected Then
				' Together with UserName this is the key under which CultureInfoBackend caches its
				' culture.
				Return CommunicationFactory.SAPConnection.BWSystem
			Else
				Return "FIL"
			End If
		End Get
	End Property


	Public Shared ReadOnly Property ConnectionSync() As Object
		Get
			' The same lock object serves in offline and connected states, so code that locks
			' before connecting and code that locks after connecting exclude each other.
			Static lConnectionSync As New ArrayList


			If CommunicationFactory.Connected Then
				' While connected, the same lock object is used as while offline.
				Return lConnectionSync
			Else
				Return lConnectionSync
			End If
		End Get
	End Property


	Public Shared Function TextPool(ByVal iReport As dramevel.bi.et.Communication.BExTextPool.EnumTextpools, _
	 ByVal iKey As String, ByVal iIsMenuEntry As Boolean, ByVal iDefault As String, _
	 ByVal ParamArray iArguments() As String) _
	 As String
		Dim lResult As String


		If QDgDebug.IsDebugUser Then
			' Debug users see the pool text wrapped in '#' characters, so a pool text of "Ja"
			' shows as "#Ja#" and texts from the pool stand out from hard-coded ones.
			lResult = "#" & BExTextPool.BWTextReport(iReport.ToString, iKey, iDefault, iArguments) & "#"
		Else
			lResult = BExTextPool.BWTextReport(iReport.ToString, iKey, iDefault, iArguments)
		End If
		' Runs after the debug marking, so a user who is both debug and test user with
		' DisplayTextsForTesters set sees the plain iDefault.
		If QDgDebug.IsTestUser AndAlso QDgUserSettings.DisplayTextsForTesters Then
			lResult = iDefault
		End If
		Return lResult
	End Function


	Public Shared Function TextPool(ByVal iKey As String, ByVal iDefault As String, _
	 ByVal ParamArray iArguments() As String) _
	 As String


		' Fixes the pool to R9Q and the menu flag to False.
		Return TextPool(dramevel.bi.et.Communication.BExTextPool.EnumTextpools.R9Q, iKey, False, iDefault, _
		 iArguments)
	End Function


	Public Shared Function TextPool(ByVal iKey As String, ByVal iIsMenuEntry As Boolean, _
	 ByVal iDefault As String, _
	 ByVal ParamArray iArguments() As String) _
	 As String


		' Same as the overload above but passes the caller's menu flag.
		Return TextPool(dramevel.bi.et.Communication.BExTextPool.EnumTextpools.R9Q, iKey, iIsMenuEntry, iDefault, _
		 iArguments)
	End Function


	Public Shared Function TextMessage(ByVal iMessageClass As String, _
	 ByVal iKey As Integer, ByVal iDefault As String, _
	 ByRef eDocuExists As Boolean, _
	 ByVal ParamArray iArguments() As String) _
	 As String
		Dim lResult As String


		' eDocuExists goes by reference to BWMessage, so what BWMessage writes there reaches the
		' caller.
		lResult = BExTextPool.BWMessage(iMessageClass, iKey, iDefault, eDocuExists, _
		 iArguments)
		Return lResult
	End Function


	Public Shared Function TextMessage(ByVal iKey As Integer, ByVal iDefault As String, _
	 ByRef eDocuExists As Boolean, _
	 ByVal ParamArray iArguments() As String) _
	 As String
		' Fixes the message class to R9E.
		Return TextMessage("R9E", iKey, iDefault, eDocuExists, iArguments)
	End Function


	Public Shared Function TextMessageLong(ByVal iMessageClass As String, _
	 ByVal iKey As Integer, ByVal iDefault As String, _
	 ByVal ParamArray iArguments() As String) _
	 As String
		Dim lResult As String


		' Asks for the long text of a message, in contrast to TextMessage, which goes through
		' BWMessage.
		lResult = BExTextPool.BWTextLong(dramevel.bi.et.Communication.BExTextPool.EnumMessageType.Message, _
		 iMessageClass, iKey, iDefault, iArguments)
		Return lResult
	End Function


	Public Shared Function TextMessageLong(ByVal iKey As Integer, ByVal iDefault As String, _
	 ByVal ParamArray iArguments() As String) _
	 As String
		' Fixes the message class to R9E.
		Return TextMessageLong("R9E", iKey, iDefault, iArguments)
	End Function


	Public Shared Function TextAssistant(ByVal iKey As String, ByVal iDefault As String, _
	 ByVal ParamArray iArguments() As String) _
	 As String


		' Reads a long text of the Assistant type from class R9A.
		Return BExTextPool.BWTextLong(dramevel.bi.et.Communication.BExTextPool.EnumMessageType.Assistant, "R9A", _
		 iKey, iDefault, iArguments)
	End Function


	Public Shared Function FormatText(ByVal iText As String) As String
		Dim lResult As String


		lResult = iText
		' Windows Forms turns a single '&' into a mnemonic underline, so "Save & Close" is doubled
		' to "Save && Close" to show a literal ampersand. A Nothing argument throws
		' NullReferenceException here.
		lResult = lResult.Replace("&", "&&")
		Return lResult
	End Function


	Public Shared Function IsVirtualKey(ByVal iKey As String) As Boolean
		' Recognizes keys made by NewVirtualKey by their "#!_" prefix.
		Return iKey.StartsWith("#!_")
	End Function


	Public Shared Function NewVirtualKey() As String
		' The Static local starts at 100 and is raised before use, so the first key is "#!_101".
		Static lVirtualKey As Integer = 100


		' The lock makes increment and format one step across threads; returning inside SyncLock
		' still releases the lock.
		SyncLock Elements
			lVirtualKey += 1
			Return String.Format("#!_{0}", lVirtualKey)
		End SyncLock
	End Function


	Public Shared Function IsVirtualUid(ByVal iUid As String) As Boolean
		' Recognizes UIDs made by NewVirtualUid by their "!VIRTUAL-" prefix.
		Return iUid.StartsWith("!VIRTUAL-")
	End Function


	Public Shared Function NewVirtualUid() As String
		' Starts at 0 and is raised before use, so the first UID is "!VIRTUAL-1".
		Static lVirtualUid As Integer


		' Shares the Elements lock with NewVirtualKey, so the two counters never advance at the
		' same time.
		SyncLock Elements
			lVirtualUid += 1
			Return String.Format("!VIRTUAL-{0}", lVirtualUid)
		End SyncLock
	End Function


	Public Shared Function DetailsEntry(ByVal iKey As String, ByVal iDefault As String, _
	 ByVal iValue As Boolean) As String
		Dim lResult As String
		Dim lValue As String


		' The Yes and No words come from the text pool under keys 134 and 135.
		If iValue Then
			lValue = TextPool("134", "Yes")
		Else
			lValue = TextPool("135", "No")
		End If
		' Builds label, colon and line break, then the value and a line break, for example "Label:
		' " & vbCrLf & "Yes" & vbCrLf.
		lResult = TextPool(iKey, iDefault) & ": " & vbCrLf & _
		 lValue & vbCrLf
		Return lResult
	End Function


	Public Shared Function DetailsEntry(ByVal iKey As String, ByVal iDefault As String, _
	 ByVal iValue As String) As String
		Dim lResult As String


		lResult = ""
		' Nothing or an empty value yields "", so callers can concatenate entries and empty ones
		' drop out.
		If Not iValue Is Nothing AndAlso Not (iValue.Length = 0) Then
			lResult = TextPool(iKey, iDefault) & ": " & vbCrLf & _
			 iValue & vbCrLf
		End If
		Return lResult
	End Function


	Public Shared ReadOnly Property IsConnected() As Boolean
		Get
			Return CommunicationFactory.Connected
		End Get
	End Property


	Public Shared Property IsOfflineMode() As Boolean
		Get
			' After any assignment, the stored value wins even if the connection state changes
			' later.
			If msOfflineSet Then
				Return msOffline
			Else	' -> standard behaviour
				' Until then, offline mode simply means not connected.
				Return Not CommunicationFactory.Connected
			End If
		End Get
		Set(ByVal Value As Boolean)

			msOffline = Value
			msOfflineSet = True
		End Set
	End Property


	Public Shared Sub DoEvents()
	 ' Pumps pending messages, waits 100 ms on this thread, then pumps again so messages posted
	 ' during the wait are handled; the UI thread is blocked during the sleep.
	 System.Windows.Forms.Application.DoEvents()
	 Thread.Sleep(100)
	   System.Windows.Forms.Application.DoEvents()
	End Sub


	Public Shared Function MessageBox(ByVal iText As String, Optional ByVal iCaption As String = "", _
	 Optional ByVal iButtons As MessageBoxButtons = MessageBoxButtons.OK, _
	 Optional ByVal iIcon As MessageBoxIcon = MessageBoxIcon.None, _
	 Optional ByVal iDefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, _
	 Optional ByVal iOptions As MessageBoxOptions = MessageBoxOptions.DefaultDesktopOnly) _
	 As DialogResult


	' All parameters pass unchanged to QDfMessageBox.Show; by default the box uses
	' MessageBoxOptions.DefaultDesktopOnly.
	Return QDfMessageBox.Show(iText, iCaption, iButtons, iIcon, iDefaultButton, iOptions)
	End Function


	Public Shared Function CompareColor(ByVal iColor1 As Drawing.Color, ByVal iColor2 As Drawing.Color) As Boolean
		' Compares only alpha, red, green and blue, so Color.Red and Color.FromArgb(255, 255, 0,
		' 0) count as equal, while the equality of System.Drawing.Color also weighs the name and
		' known-color state and treats them as different.
		If iColor1.A <> iColor2.A OrElse iColor1.R <> iColor2.R OrElse iColor1.G <> iColor2.G OrElse iColor1.B <> iColor2.B Then
			Return False
		Else
			Return True
		End If

	End Function


	Public Shared ReadOnly Property CultureInfoBackend() As Globalization.CultureInfo
		Get
			Static lCultureInfo As Globalization.CultureInfo
			Static lBWSystem As String
			Static lUser As String


				' The cache is reused only while the user and system name still match the ones it
				' was built for; a change of either, such as after reconnecting, builds a new
				' culture.
				If Not lCultureInfo Is Nothing AndAlso lUser = UserName AndAlso lBWSystem = BWSystemName Then
					Return lCultureInfo
				End If
				' Starts from the current thread culture with user overrides; a later change of
				' the thread culture is not picked up until user or system changes.
				lCultureInfo = New Globalization.CultureInfo(Threading.Thread.CurrentThread.CurrentCulture.Name, True)
				lUser = UserName
				lBWSystem = BWSystemName
				' With number info available, the backend's decimal and group separators replace
				' the local ones, so backend numbers such as "1.234,5" parse with backend rules.
				If QDgCapabilities.IsNumberInfoAvailable Then
					lCultureInfo.NumberFormat.NumberDecimalSeparator = CommunicationFactory.SAPConnection.NumberDecimalSeperator
					lCultureInfo.NumberFormat.NumberGroupSeparator = CommunicationFactory.SAPConnection.NumberGroupSeperator
				End If
				' Callers get the cached instance itself, so a change one caller makes to it is
				' seen by every later caller.
				Return lCultureInfo
		End Get
	End Property


	Shared Sub New()
		Dim lKeyfigure As QDbCharacteristic


		' Reading MetaKeyfigure makes QDmMetaBase initialize when QDgGlobal does; the value itself
		' is not used.
		lKeyfigure = QDmMetaBase.MetaKeyfigure
		' Marks the shared repository as not holding query elements.
		Elements.IsContainingQueryElements = False


	End Sub


	Private Sub New()


	End Sub


	Public Shared ReadOnly Property IsSAPSystem() As Boolean
		Get
			' Unlike UserName and BWSystemName, these three read SAPConnection without checking
			' CommunicationFactory.Connected first.
			Return CommunicationFactory.SAPConnection.BWIsSAPSystem
		End Get
	End Property


	Public Shared ReadOnly Property IsCustomerSystem() As Boolean
		Get
			Return CommunicationFactory.SAPConnection.BWIsCustomerSystem
		End Get
	End Property


	Public Shared ReadOnly Property IsContentSystem() As Boolean
		Get
			Return CommunicationFactory.SAPConnection.BWIsContentSystem
		End Get
	End Property


	' ===== Type SensitiveConstructors ===============================================================
	' Example: QDgGlobal.CreateValue(lFilter.ValueFlag, lFilter.ValueString, _
	'          lFilter.ValueText, lFilter.Characteristic, lFilter.Elements, _
	'          lFilter.ParentQuery.InfoProvider)
	Public Shared Function CreateValue(ByVal iValueFlag As String, _
	 ByVal iValueString As String, _
	 ByVal iElements As QDcElement) As IQDNamedObject
		' Uses no text, no characteristic and no info provider, so a Value flag yields a plain
		' QDbValue.
		Return CreateValue(iValueFlag, iValueString, "", Nothing, _
		 iElements, Nothing)
	End Function


	Public Shared Function CreateValue(ByVal iValueFlag As String, _
	 ByVal iValueString As String, ByVal iValueText As String, _
	 ByVal iElements As QDcElement) As IQDNamedObject
		Return CreateValue(iValueFlag, iValueString, iValueText, Nothing, _
		 iElements, Nothing)
	End Function


	Public Shared Function CreateValue(ByVal iValueFlag As String, _
	 ByVal iValueString As String, ByVal iValueText As String, _
	 ByVal iCharacteristic As QDbCharacteristic, ByVal iElements As QDcElement, _
	 ByVal iInfoProvider As QDbInfoProvider) As IQDNamedObject


		Dim lValueFlag As QDeLowHighFlag
		' Converts the text flag through QDgEnum.ToLowHighFlag and continues with the typed
		' overload.
		lValueFlag = QDgEnum.ToLowHighFlag(iValueFlag)
		Return CreateValue(lValueFlag, iValueString, iValueText, iCharacteristic, _
		 iElements, iInfoProvider)
	End Function


	Public Shared Function CreateValue(ByVal iValueFlag As String, _
	 ByVal iValueString As String, ByVal iCharacteristic As QDbCharacteristic) As IQDNamedObject


		Dim lValueFlag As QDeLowHighFlag
		lValueFlag = QDgEnum.ToLowHighFlag(iValueFlag)
		' Continues with an empty text and, through the next overload, the shared Elements
		' collection.
		Return CreateValue(lValueFlag, iValueString, iCharacteristic)
	End Function

	Public Shared Function CreateValue(ByVal iValueFlag As QDeLowHighFlag, _
	 ByVal iValueString As String, _
	 ByVal iCharacteristic As QDbCharacteristic) As IQDNamedObject


		Return CreateValue(iValueFlag, iValueString, "", _
		 iCharacteristic)
	End Function


	Public Shared Function CreateValue(ByVal iValueFlag As QDeLowHighFlag, _
	 ByVal iValueString As String, ByVal iValueText As String, _
	 ByVal iCharacteristic As QDbCharacteristic) As IQDNamedObject


		' Supplies the shared Elements collection and no info provider.
		Return CreateValue(iValueFlag, iValueString, iValueText, _
		 iCharacteristic, Elements, Nothing)
	End Function


	Public Shared Function CreateValue(ByVal iValueFlag As QDeLowHighFlag, _
	 ByVal iValueString As String, ByVal iValueText As String, _
	 ByVal iCharacteristic As QDbCharacteristic, ByVal iElements As QDcElement, _
	 ByVal iInfoProvider As QDbInfoProvider) As IQDNamedObject
		Dim lResult As IQDNamedObject
		Dim vChars() As Char


		lResult = Nothing
		' Space and underscore; a variable key holding either is looked up by name, not by UID.
		vChars = New Char(1) {" "c, "_"c}

		' Siehe auch QDbCondition.SetFilter()
		If iCharacteristic Is QDmMetaBase.MetaException OrElse _
		 iCharacteristic Is QDmMetaBase.MetaCondition Then
			' Exception and condition values must never be empty, so a Nil flag becomes the value
			' " ", which, not being "", then goes to iCharacteristic.CreateValue.
			If iValueFlag = QDeLowHighFlag.Nil Then
				iValueFlag = QDeLowHighFlag.[Value]
				iValueString = " "
			End If
		End If
		Select Case iValueFlag
			Case QDeLowHighFlag.Nil
				lResult = Nothing
			Case QDeLowHighFlag.[Value]
				' An empty Value string gives Nothing, not an empty value object.
				If iValueString = "" Then
					lResult = Nothing
				ElseIf iCharacteristic Is Nothing Then
					lResult = New QDbValue(iValueString, iValueText)
				ElseIf iCharacteristic Is QDmMetaBase.MetaKeyfigure Then
					' A key figure is searched in the given provider's info objects or, without a
					' provider, in the shared InfoObjects; a miss creates an info object of type
					' Nil.
					If iInfoProvider Is Nothing Then
						lResult = InfoObjects(iValueString)
					Else
						lResult = iInfoProvider(QDeInfoObjectFilter.All)(iValueString)
					End If
					If lResult Is Nothing Then
						lResult = QDbInfoObject.Create(iValueString, QDeInfoObjectType.Nil)
					End If
				Else
					lResult = iCharacteristic.CreateValue(iValueString, iValueText)
				End If
			Case QDeLowHighFlag.UID, _
			 QDeLowHighFlag.Variable
				' UIDs and variables are first looked up among iElements.
				lResult = iElements(iValueString)
				If (lResult Is Nothing) AndAlso (iValueFlag = QDeLowHighFlag.Variable) Then
					' A variable key of exactly 25 characters with no space or underscore is taken
					' as a UID; "0MY_VAR" has an underscore and is searched by name.
					If (iValueString.Length = 25) AndAlso (iValueString.IndexOfAny(vChars) < 0) Then
						lResult = QDbVariable.GetVariableFromUid(iValueString, "0")
					Else
						lResult = QDbVariable.GetVariableFromName(iValueString, "0")
					End If
				End If
			Case QDeLowHighFlag.InfoObject
				' Without a provider a missing info object is created as type Meta, with a
				' provider as type Nil; a Nothing key leaves the result Nothing.
				If iInfoProvider Is Nothing Then
					If Not iValueString Is Nothing Then
						lResult = InfoObjects(iValueString)
						If lResult Is Nothing Then
							lResult = QDbInfoObject.Create(iValueString, QDeInfoObjectType.Meta)
						End If
					End If
				Else
					If Not iValueString Is Nothing Then
						lResult = iInfoProvider(QDeInfoObjectFilter.All)(iValueString)
						If lResult Is Nothing Then
							lResult = QDbInfoObject.Create(iValueString, QDeInfoObjectType.Nil)
						End If
					End If
				End If
			Case QDeLowHighFlag.Constant
				lResult = New QDbValue(iValueString, iValueText)
				' The result is known to be a QDbValue, so the cast only sets the constant flag.
				CType(lResult, QDbValue).IsConstantValue = True
			Case Else
				' An unknown flag is reported and the result stays Nothing.
				Log.Trace.Fail(DisplayClassAndMethod() & _
				 "- Unknown Flag")
		End Select
		Return lResult
	End Function


	Public Shared Function GetValue(ByVal iValue As IQDNamedObject) As String
		If iValue Is Nothing Then
			' Nothing maps to "", the same value CreateValue treats as no value.
			Return ""
		Else
			Return iValue.Key
		End If
	End Function


	Public Shared Function GetValue(ByVal iValue As IQDNamedObject, ByVal iToTableInfo As QDbCopyInfo) As String


		' Only elements in copy mode yield the UID for the target table; anything else falls back
		' to the key.
		If (TypeOf iValue Is QDbElement) AndAlso iToTableInfo.IsCopyMode Then
			Return CType(iValue, QDbElement).UidGet(iToTableInfo)
		Else
			Return GetValue(iValue)
		End If
	End Function


	Public Shared Function GetValue(ByVal iValue As IQDNamedObject, ByVal iDigits As Integer) As String
		Dim lNumber As Integer


		If Not iValue Is Nothing Then
			' Val reads the leading number, so "12A" gives 12 and "A12" gives 0; Nothing also
			' leaves 0.
			lNumber = CInt(Val(iValue.Key))
		End If
		' Pads on the left to iDigits, so 12 with four digits gives "0012"; PadLeft never
		' shortens, so 12345 stays "12345".
		Return lNumber.ToString.PadLeft(iDigits, "0"c)
	End Function


	Public Shared Function GetValueFlag(ByVal iValue As IQDNamedObject) As QDeLowHighFlag
		If (iValue Is Nothing) Then
			Return QDeLowHighFlag.Nil
		End If
		Return iValue.LowHighFlag
	End Function


	Public Shared Function GetText(ByVal iValue As IQDNamedObject) As String
		If iValue Is Nothing Then
			Return ""
		Else
			Return iValue.Text.ValueResolved
		End If
	End Function


	Public Shared Function GetDisplayTextFormat(Optional ByVal iPresentation As QDeTechnicalNamePresentation _
	 = QDeTechnicalNamePresentation.Nil) _
	 As String


		' Nil defers to the shared TechnicalNamePresentation; if that is Nil too, the Case Else
		' gives text only.
		If (iPresentation = QDeTechnicalNamePresentation.Nil) Then
			iPresentation = TechnicalNamePresentation
		End If

		' In every format {0} is the text, {1} the technical name and {2} the UID, so TextKey
		' renders "Revenue [0REVENUE]".
		Select Case iPresentation
			Case QDeTechnicalNamePresentation.TextKey
				Return "{0} [{1}]"
			Case QDeTechnicalNamePresentation.KeyText
				Return "[{1}] {0}"
			Case QDeTechnicalNamePresentation.Key
				Return "[{1}]"
			Case QDeTechnicalNamePresentation.UID
				Return "[{1}] {0} [{2}]"
			Case Else
				Return "{0}"
		End Select
	End Function


	Public Shared Function GetDisplayText(ByVal iValue As IQDNamedObject, _
	 Optional ByVal iPresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil) _
	 As String
		Dim lResult As String
		Dim lElement As QDbElement


		lResult = ""
		lElement = Nothing
		' Only elements have a UID; other objects get "" for it when UID presentation is possible.
		If QDgCapabilities.IsTechnicalNamePresentationUID Then
			If TypeOf iValue Is QDbElement Then
				lElement = CType(iValue, QDbElement)
				lResult = GetDisplayText(iValue.Name, iValue.Text.ValueResolved, _
				 lElement.Uid, iPresentation)
			Else
				lResult = GetDisplayText(iValue.Name, iValue.Text.ValueResolved, _
				 "", iPresentation)
			End If
		Else
			lResult = GetDisplayText(iValue.Name, iValue.Text.ValueResolved, iPresentation)
		End If
		Return lResult
	End Function


	Public Shared Function GetDisplayText(ByVal iName As String, ByVal iText As String, _
	 Optional ByVal iPresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil) _
	 As String
		Dim lFormat As String
		Dim lResult As String


		lFormat = GetDisplayTextFormat(iPresentation)
		lResult = ""
		' The UID format refers to {2}, so a third argument is passed whenever UID presentation is
		' possible; without one, String.Format would throw FormatException for that format.
		If QDgCapabilities.IsTechnicalNamePresentationUID Then
			lResult = String.Format(lFormat, iText, iName, "")
		Else
			lResult = String.Format(lFormat, iText, iName)
		End If
		Return lResult
	End Function


	Public Shared Function GetDisplayText(ByVal iName As String, ByVal iText As String, ByVal iUID As String, _
	 Optional ByVal iPresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil) _
	 As String
		Dim lFormat As String


		lFormat = GetDisplayTextFormat(iPresentation)
		' Always passes three arguments, so every format from GetDisplayTextFormat can be filled.
		Return String.Format(lFormat, iText, iName, iUID)
	End Function


	Public Shared Function SelfTest(ByVal cProtocol As QDbProtocolWriter) As Boolean
		Dim lResult As Boolean
		Dim lResultText As String


		lResult = True
		' The error state pushed here is popped in Finally, so the protocol stays balanced even
		' when the test throws.
		cProtocol.PushErrorState()
		cProtocol.WriteLine(QDeProtocolEntryType.TestClass, _
		 "*** QDgGlobal ***")
		Try
			QDgDebug.AutomaticTestInit("QDgGlobal", True)
			cProtocol.WriteLine(QDeProtocolEntryType.Info, _
			 "No automatic test implemented, this ts a template for automatic tests")

			' Any failed entry written in between turns the result False.
			If cProtocol.ContainsFailed Then
				lResult = False
			End If
		Catch e As Exception
			cProtocol.WriteException(e)
			lResult = False
		Finally
			cProtocol.PopErrorState()
		End Try

		If lResult Then
			lResultText = "was successful"
		Else
			lResultText = "failed"
		End If


		' The summary is written after the pop, outside the test's error state.
		cProtocol.WriteLine(QDeProtocolEntryType.TestSummary, _
		 String.Format("Test of {0} {1}!", "QDgGlobal", lResultText))
		Return lResult
	End Function


	Public Shared Function VersionMajor() As Integer
		Dim lAssembly As Assembly = Assembly.GetExecutingAssembly
		' Reads the file version of the file this assembly was loaded from, not the assembly
		' version; each call reads the file again.
		Return FileVersionInfo.GetVersionInfo(lAssembly.Location).FileMajorPart
	End Function


	Public Shared Function VersionMinor() As Integer


		Dim lAssembly As Assembly = Assembly.GetExecutingAssembly
		Return FileVersionInfo.GetVersionInfo(lAssembly.Location).FileMinorPart
	End Function


	Public Shared Function VersionPrivate() As Integer


		Dim lAssembly As Assembly = Assembly.GetExecutingAssembly
		Return FileVersionInfo.GetVersionInfo(lAssembly.Location).FilePrivatePart
	End Function


	Public Shared Function VersionBuild() As Integer


		Dim lAssembly As Assembly = Assembly.GetExecutingAssembly
		Return FileVersionInfo.GetVersionInfo(lAssembly.Location).FileBuildPart
	End Function


	Public Shared Function GetControlListDeep(ByVal iControl As Control) As ArrayList
	 Dim lResult As ArrayList = New ArrayList()
	   ' The root control itself is not part of the list.
	   GetControlListDeep(iControl, lResult)
	 Return lResult
	End Function


	Private Shared Sub GetControlListDeep(ByVal iControl As Control, ByVal iControlList As ArrayList)
	 ' Adds all direct children before descending, so a form holding panel P and label L, with
	 ' button B inside P, yields P, L, B.
	 iControlList.AddRange(iControl.Controls)
	   Dim lControl As Control
	 For Each lControl In iControl.Controls
	 GetControlListDeep(lControl, iControlList)
	   Next
	End Sub


	Public Shared Function ThreadStart(ByVal iThreadName As String, ByVal iDelegate As [Delegate], _
	 ByVal ParamArray iParameter() As Object) As Threading.Thread
	 ' Parameter sichern
	 Dim lPc As New QDhParameterContainer(iDelegate, iParameter)
	   ' neuen Thread starten
	ThreadStart = New Threading.Thread(AddressOf lPc.Execute)
	   ThreadStart.Name = iThreadName
	 ThreadStart.Start()
	   ' Gives up the rest of the time slice so the new thread can start; the started thread is
	   ' returned, so callers can join or inspect it.
	   Threading.Thread.Sleep(0)
	End Function


	Public Shared Function GetMethodFromStack(ByVal iCalls As Integer) As MethodBase
	 Dim lTrace As StackTrace
	   Dim lFrame As StackFrame

	 lTrace = New StackTrace
	   ' Frame 0 is this method, so iCalls 0 gives its caller and 1 the caller's caller; a method
	   ' the JIT inlined has no frame of its own and is skipped in this count.
	   lFrame = lTrace.GetFrame(iCalls + 1)
	   Return lFrame.GetMethod
	End Function


	Public Shared Function DisplayClassAndMethod() As String
		Dim lMethod As MethodBase


		' Skips this method, so the result names the method that called DisplayClassAndMethod, as
		' in "QDgGlobal::InitCommandManager " with a trailing space.
		lMethod = GetMethodFromStack(1)
		Return String.Format("{0}::{1} ", lMethod.ReflectedType.Name, lMethod.Name)
	End Function


	Public Shared Function CheckCaller(ByVal iClass As Type, _
	 Optional ByVal iCheckSubclasses As Boolean = False, _
	 Optional ByVal iMethodName As String = "") _
	 As Boolean
		Dim lMethod As MethodBase
		Dim lResult As Boolean


		lResult = True
		' Frame 2 skips CheckCaller and the method that called it, so the method that called that
		' one is checked.
		lMethod = GetMethodFromStack(2)
		lResult = (lMethod.ReflectedType Is iClass)
		If Not lResult Then
			If iCheckSubclasses Then
				' Subclasses count only when asked; otherwise the declaring type must match
				' exactly.
				lResult = lMethod.ReflectedType.IsSubclassOf(iClass)
			End If
		End If
		If lResult AndAlso iMethodName <> "" Then
			' A method name, if given, must match as well.
			lResult = lMethod.Name = iMethodName
		End If
		Return lResult
	End Function


	Public Shared Function GetStreamFromResources(ByVal iFileName As String) As Stream
	Dim lAssembly As Assembly = Assembly.GetExecutingAssembly
	' The stream is named by prefixing the given file name; GetManifestResourceStream returns
	' Nothing when no such resource exists.
	Return lAssembly.GetManifestResourceStream("dramevel.bi.et.QueryDesigner." & iFileName)
	End Function


	Public Shared Function GetFileFromResources(ByVal iFileName As String) As StreamReader
	' A missing resource makes StreamReader throw ArgumentNullException.
	Return New StreamReader(GetStreamFromResources(iFileName))
	End Function


       Public Shared Sub ToCommandAllowed(ByVal iCondition As Boolean, ByRef cResult As QDeCommandAllowed)
           ' No is sticky: once a check has refused the command, later conditions cannot allow it
           ' again.
           If cResult = QDeCommandAllowed.No Then
               Exit Sub
           End If
           ' Otherwise the condition decides, so a chain of calls ends as No if any condition was
           ' False.
           cResult = QDgEnum.ToCommandAllowed(iCondition)
       End Sub


       Public Shared Sub ToCommandAllowed(ByVal iWantedResult As QDeCommandAllowed, ByRef cResult As QDeCommandAllowed)
           ' Relies on the enum order: the result only ever moves up, so a wish not above the
           ' current value changes nothing.
           If iWantedResult <= cResult Then
               Exit Sub
           End If
           ' Wishes above DontCare go through QDgEnum.ToCommandAllowed, with Yes as True and every
           ' other such value as False.
           If iWantedResult > QDeCommandAllowed.DontCare Then
               cResult = QDgEnum.ToCommandAllowed(iWantedResult = QDeCommandAllowed.Yes)
           Else
               cResult = iWantedResult
           End If
       End Sub


	Public Shared Function Normalize(ByVal iValue As String) As String
		Dim lResult As String


		lResult = ""
		If Not iValue Is Nothing Then
			' A string starting with a NUL character is treated as empty, and Nothing also
			' gives "". The comparison is ordinal: a culture's comparison ignores NUL, so every
			' string started with it and read as empty (Mono; each flag loaded from the server read False).
			If iValue.StartsWith(Chr(0), StringComparison.Ordinal) Then
				lResult = ""
			Else
				lResult = iValue
			End If
		Else
			lResult = ""
		End If

		Return lResult
	End Function


	' -----------------------------------------
	' Check which area type or which kind of object was passed (Checked by type and not
	' with reference to area, so that you can pass areas, definitions, elements, ....
	' -----------------------------------------
	Public Class AreaChecks

		''' <summary>
		''' The selection variants count as info provider areas too.
		''' </summary>
		Public Shared Function AreaIsInfoProvider(ByVal iAreaType As QDeAreaType) As Boolean
			If iAreaType = QDeAreaType.InfoProvider OrElse _
			 AreaIsSelectionInfoProvider(iAreaType) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function AreaIsInfoProvider(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				' Nothing converts to the Boolean False, so a missing context is never counted as
				' this area; the other context overloads below do the same.
				Return Nothing
			Else
				Return AreaIsInfoProvider(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsSelectionInfoProvider(ByVal iAreaType As QDeAreaType) As Boolean
			If iAreaType = QDeAreaType.SelectionInfoProvider OrElse _
			 iAreaType = QDeAreaType.SelectionInfoProviderKeyfigure Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function AreaIsSelectionInfoProvider(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsSelectionInfoProvider(iDisplayContext.AreaType)
			End If
		End Function


		''' <summary>
		''' Exactly one area type matches.
		''' </summary>
		Public Shared Function AreaIsSelectionDetail(ByVal iAreaType As QDeAreaType) As Boolean
			If iAreaType = QDeAreaType.SelectionDetail Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function AreaIsSelectionDetail(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsSelectionDetail(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsFilter(ByVal iAreaType As QDeAreaType) As Boolean
			Select Case iAreaType
				Case QDeAreaType.FilterSpace, QDeAreaType.FilterState
					Return True
				Case Else
					Return False
			End Select
		End Function


		Public Shared Function AreaIsFilter(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsFilter(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsWithValues(ByVal iAreaType As QDeAreaType) As Boolean


			' Values belong to filter areas and to the selection detail.
			If AreaIsFilter(iAreaType) OrElse _
			 AreaIsSelectionDetail(iAreaType) Then


				Return True
			Else


				Return False
			End If
		End Function


		Public Shared Function AreaIsWithValues(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsWithValues(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsFlat(ByVal iAreaType As QDeAreaType) As Boolean
			If iAreaType = QDeAreaType.Flat Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function AreaIsFlat(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsFlat(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsSheet(ByVal iAreaType As QDeAreaType) As Boolean
			' A sheet is the aggregated area or a row or column area.
			If iAreaType = QDeAreaType.Aggregated OrElse _
			 AreaIsRowsCols(iAreaType) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function AreaIsSheet(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsSheet(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsRowsCols(ByVal iAreaType As QDeAreaType) As Boolean
			If iAreaType = QDeAreaType.Row OrElse _
			 iAreaType = QDeAreaType.Column Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function AreaIsRowsCols(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsRowsCols(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsFormulaDisplay(ByVal iAreaType As QDeAreaType) As Boolean
			' Unlike AreaIsInfoProvider, only the plain InfoProvider type counts here, not the
			' selection variants.
			If AreaIsRowsCols(iAreaType) OrElse _
			 iAreaType = QDeAreaType.InfoProvider OrElse _
			 iAreaType = QDeAreaType.FormulaOperands Then _
			Return True
			Return False
		End Function


		Public Shared Function AreaIsFormulaDisplay(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsFormulaDisplay(iDisplayContext.AreaType)
			End If
		End Function


		Public Shared Function AreaIsCell(ByVal iAreaType As QDeAreaType) As Boolean
			Select Case iAreaType
				Case QDeAreaType.CellNormal, QDeAreaType.CellExternal
					Return True
				Case Else
					Return False
			End Select
		End Function


		Public Shared Function AreaIsCell(ByVal iDisplayContext As QDbDisplayContext) As Boolean
			If iDisplayContext Is Nothing Then
				Return Nothing
			Else
				Return AreaIsCell(iDisplayContext.AreaType)
			End If
		End Function

		'propertySelector
		Public Shared Function AreaIsPropertySelector(ByVal iAreaType As QDeAreaType) As Boolean
			' Has no display-context overload, unlike the checks above.
			If iAreaType = QDeAreaType.PropertySelector Then
				Return True
			Else
				Return False
			End If
		End Function

		Private Sub New()


		End Sub
	End Class


	' -----------------------------------------
	' Check which type of object was passed (in plain old VB style)
	' -----------------------------------------
	Public Class TypeChecks

		Public Shared Function IsFilterArea(ByVal iSource As Object) As Boolean
			' Checks the object's type, so both filter area classes and their subclasses qualify.
			If TypeOf iSource Is QDbAreaFilterSpace OrElse _
			 TypeOf iSource Is QDbAreaFilterState Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function IsValueType(ByVal iSource As Object) As Boolean
			' IsValueType arbeitet ab sofort mit Typen: IQDValueType
			' d.h. Attributes (IQDValueType, IQDStructureMember) werden false geliefert
			Return TypeOf iSource Is IQDValueType AndAlso _
			 Not TypeOf iSource Is QDbAttributeMeta
		End Function


		Public Shared Function IsCharacteristic(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbCharacteristic
		End Function


		Public Shared Function IsElement(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbElement
		End Function


		Public Shared Function IsFilter(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbFilter
		End Function


		Public Shared Function IsDrilldown(ByVal iSource As Object) As Boolean
			' Variables are excluded even when they pass the drilldown type test.
			Return TypeOf iSource Is QDbDrilldown AndAlso _
			 Not TypeOf iSource Is QDbVariable
		End Function


		Public Shared Function IsStructure(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbStructure
		End Function


		Public Shared Function IsStructureMember(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is IQDStructureMember
		End Function


		Public Shared Function IsRange(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbRange
		End Function


		Private Shared Function KeyfigureCheck(ByVal iSource As Object, _
		 ByVal iType As Type) As Boolean
			Dim lKeyfigure As Object
			Dim lResult As Boolean


			' -> With Range, Drilldown und theird we will check on Low/Keyfigure of the range...
			lResult = False
			lKeyfigure = iSource
			' A drilldown is judged by its key figure and a range by its Low value; if an object
			' were both, the range check runs last and wins.
			If IsDrilldown(iSource) Then
				lKeyfigure = CType(iSource, QDbDrilldown).Keyfigure
			End If
			If IsRange(iSource) Then
				lKeyfigure = CType(iSource, QDbRange).Low
			End If
			If Not lKeyfigure Is Nothing Then
				' Exact type match, so a subclass of the wanted key figure type does not count;
				' Nothing gives False.
				lResult = (lKeyfigure.GetType Is iType)
			End If
			Return lResult
		End Function


		Public Shared Function IsBaseKeyfigure(ByVal iSource As Object) As Boolean
			Return KeyfigureCheck(iSource, GetType(QDbKeyFigure))
		End Function


		Public Shared Function IsCalculatedKeyfigure(ByVal iSource As Object) As Boolean
			Return KeyfigureCheck(iSource, GetType(QDbCalculatedKeyfigure))
		End Function


		Public Shared Function IsRestrictedKeyfigure(ByVal iSource As Object) As Boolean
			Return KeyfigureCheck(iSource, GetType(QDbRestrictedKeyfigure))
		End Function


		Public Shared Function IsKeyfigure(ByVal iSource As Object) As Boolean


			' True if the object or its drilldown key figure or range low is exactly one of the
			' three key figure types.
			If (IsBaseKeyfigure(iSource) OrElse _
			 IsCalculatedKeyfigure(iSource) OrElse _
			 IsRestrictedKeyfigure(iSource)) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function IsAllowedInQueryView(ByVal iSource As Object) As Boolean
			' Key figures are allowed here only through a drilldown.
			If (IsCharacteristic(iSource) OrElse _
			 IsStructure(iSource) OrElse _
			 IsDrilldown(iSource)) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function IsAllowedInFlat(ByVal iSource As Object) As Boolean
			' Accepts attributes and structure members in addition to what the query view allows.
			If (IsCharacteristic(iSource) OrElse _
			 IsKeyfigure(iSource) OrElse _
			 IsAttribute(iSource) OrElse _
			 IsDrilldown(iSource) OrElse _
			 IsStructureMember(iSource)) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function IsAllowedInFilter(ByVal iSource As Object) As Boolean
			' Only characteristics and drilldowns may be filtered.
			If (IsCharacteristic(iSource) OrElse _
			 IsDrilldown(iSource)) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function IsAttribute(ByVal iSource As Object) As Boolean
			If (TypeOf iSource Is QDbAttributeMeta OrElse _
			 TypeOf iSource Is QDbAttribute) Then
				Return True
			Else
				Return False
			End If
		End Function


		Public Shared Function IsCell(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is IQDCell
		End Function


		Public Shared Function IsException(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbException
		End Function


		Public Shared Function IsCondition(ByVal iSource As Object) As Boolean
			Return TypeOf iSource Is QDbCondition
		End Function


		Public Shared Function IsType(ByVal iSource As Object, Optional ByVal iType As Type = Nothing, _
		 Optional ByVal iWithSubtype As Boolean = True) _
		 As Boolean
			Dim lType As Type


			' Nothing is never of any type, while any other object matches when no type is given.
			If iSource Is Nothing Then
				Return False
			ElseIf iType Is Nothing Then
				Return True
			Else
				lType = iSource.GetType
				If lType IsNot iType Then
					' IsSubclassOf is False for interfaces, so an interface as iType matches only
					' through subclassing checks that never succeed.
					If Not iWithSubtype OrElse _
					 Not lType.IsSubclassOf(iType) Then
						Return False
					End If
				End If
				Return True
			End If
		End Function


		Public Shared Function IsCallerInStackTrace(ByVal t As Type) As Boolean
			Dim lStack As StackTrace
			Dim lFrame As StackFrame = Nothing
			Dim lCheck As Boolean = False


			lStack = New StackTrace()


			' Frame 0 is this method itself, so passing GetType(TypeChecks) always returns True.
			For i As Integer = 0 To lStack.FrameCount - 1


				lFrame = lStack.GetFrame(i)
				If lFrame.GetMethod.ReflectedType Is t Then
					lCheck = True
					Exit For
				End If
			Next
			Return lCheck
		End Function


		Private Sub New()


		End Sub
	End Class


	''' <summary>
	''' Matches the QDeAreaType overloads of AreaChecks, so any of them can be passed as a check.
	''' </summary>
	Friend Delegate Function DelegateForAreaCheck(ByVal iAreaType As QDeAreaType) As Boolean
	Friend Delegate Sub DelegateForMethodCall()

End Class
