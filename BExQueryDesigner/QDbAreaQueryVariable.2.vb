' area for representation:
' - characteristic variables
' - hierarchy variables
' - opa breaks
' representation for query variables
Friend Class QDbAreaQueryVariable
  Inherits QDbArea


  Private mQuery As QDbQuery = Nothing
  ' ?! only necessary if characteristic variable are excluded from IsCharacteristicAllowed()
  Public Sub New(ByVal iText As String, ByVal iIconId As Integer, ByVal iAreaType As QDeAreaType, ByVal iQuery As QDbQuery)
    MyBase.New(iText, iIconId, iAreaType)
    ' Keeps the owning query given at construction; the area holds no other state of its own.
    mQuery = iQuery
  End Sub

End Class
