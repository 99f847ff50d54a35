''' <summary>
''' Menu command that sets the application's technical name presentation to key with text and then
''' updates the toggle check state. Init supplies its name, text key and default label.
''' </summary>
Friend Class QDbCommandTechnicalNameKeyText
    Inherits QDbCommandTechnicalNameToggle
#Region "Inherited"
  Protected Overrides Sub Init()
    MyBase.Init("TechnicalNameKeyText", QDgConstants.IconId.Nil, "122", "[Key] Text")
  End Sub

  Sub New(ByVal iApplicationData As QDbApplicationData)
    MyBase.New(iApplicationData)
  End Sub

  Sub New(ByVal iCommand As QDbCommandBase)
    MyBase.New(iCommand)
  End Sub

  Protected Overrides Function ExecuteCommand() As Boolean
    ApplicationData.TechnicalNamePresentation = QDeTechnicalNamePresentation.KeyText
    ChangeCheckState()
  End Function
#End Region
End Class
