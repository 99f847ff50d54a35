''' <summary>
''' Pools dialogs the same way as the EditSelection pool, but new dialogs get a QDuFormula detail.
''' </summary>
Friend Class QDbPoolEditFormula
    Inherits QDbPoolEditSelection

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Protected Overrides Function CreateDetail() As IQDControl
        Return New QDuFormula
    End Function

End Class
