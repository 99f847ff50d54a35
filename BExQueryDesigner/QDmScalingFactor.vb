' Supplies the ten scaling-factor choices, keys "0" to "9", each labelled with the power of ten it
' stands for. Create returns the object already registered under the info object name, or builds a
' new one. LoadValues fills the labels only when the base load returns False.
Option Strict On
Option Explicit On

''' <summary>
''' Scaling choices. Key n stands for 10 to the power n, from 0 to 9.
''' </summary>
Friend Class QDmScalingFactor
	Inherits QDmMetaBase
	''' <summary>
	''' This one name is the lookup key in QDgGlobal.InfoObjects, the value passed to the base
	''' constructor and the InfoObjectName result, so a change affects all three.
	''' </summary>
	Private Const cInfoObjectName As String = "1SCALING_FACTOR"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmScalingFactor
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmScalingFactor
		End If
		' The check runs on both a found object and a new one before the cast.
		CreateTypeCheck(iObj, GetType(QDmScalingFactor))
		Return CType(iObj, QDmScalingFactor)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' Values are created only when the base load reports False, so a base that has already
		' loaded is not refilled.
		If MyBase.LoadValues = False Then
			' With number info, labels are formatted in the backend culture with "n0": key 3 gives
			' 1,000 with a comma group separator or 1.000 with a dot.
			If QDgCapabilities.IsNumberInfoAvailable = True Then
				Dim iFormat As IFormatProvider = QDgGlobal.CultureInfoBackend
				CreateValue("0", String.Format(iFormat, "{0:n0}", 1))
				CreateValue("1", String.Format(iFormat, "{0:n0}", 10))
				CreateValue("2", String.Format(iFormat, "{0:n0}", 100))
				CreateValue("3", String.Format(iFormat, "{0:n0}", 1000))
				CreateValue("4", String.Format(iFormat, "{0:n0}", 10000))
				CreateValue("5", String.Format(iFormat, "{0:n0}", 100000))
				CreateValue("6", String.Format(iFormat, "{0:n0}", 1000000))
				CreateValue("7", String.Format(iFormat, "{0:n0}", 10000000))
				CreateValue("8", String.Format(iFormat, "{0:n0}", 100000000))
				CreateValue("9", String.Format(iFormat, "{0:n0}", 1000000000))
			Else
				' Text pool entries "187" to "196" are paired in order with keys "0" to "9".
				CreateValue("0", QDgGlobal.TextPool("187", "1"))
				CreateValue("1", QDgGlobal.TextPool("188", "10"))
				CreateValue("2", QDgGlobal.TextPool("189", "100"))
				CreateValue("3", QDgGlobal.TextPool("190", "1,000"))
				CreateValue("4", QDgGlobal.TextPool("191", "10,000"))
				CreateValue("5", QDgGlobal.TextPool("192", "100,000"))
				CreateValue("6", QDgGlobal.TextPool("193", "1,000,000"))
				CreateValue("7", QDgGlobal.TextPool("194", "10,000,000"))
				CreateValue("8", QDgGlobal.TextPool("195", "100,000,000"))
				CreateValue("9", QDgGlobal.TextPool("196", "1,000,000,000"))

			End If
			Values.Loaded = True
		End If
		' Loaded is set at the end of either branch, so the method returns True once the ten
		' values exist.
		Return Values.Loaded
	End Function
End Class
