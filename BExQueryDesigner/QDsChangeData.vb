''' <summary>
''' Records who changed something and when. Create stamps the upper-cased user name and the local
''' time, while Date and Time each replace one half of DateTime and keep the other.
''' </summary>
Friend Structure QDsChangeData

	Friend Name As String

	Friend DateTime As Date

	Public Property [Date]() As Date
		Get
			Return Me.DateTime.Date
		End Get
		Set(Value As Date)
			Dim lTime As TimeSpan = Me.DateTime.TimeOfDay
			Me.DateTime = Value.Date.Add(lTime)
		End Set
	End Property

	Public Property [Time]() As TimeSpan
		Get
			Return Me.DateTime.TimeOfDay
		End Get
		Set(Value As TimeSpan)
			Me.DateTime = Me.DateTime.Date.Add(Value)
		End Set
	End Property
	Public Shared Function Create() As QDsChangeData
		Dim lChangeData As QDsChangeData
		lChangeData.Name = QDgGlobal.UserName.ToUpper
		lChangeData.DateTime = Date.Now
		Return lChangeData
	End Function
End Structure
