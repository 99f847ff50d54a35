''' <summary>
''' View found by instance ID and reinitialised from a primary object.
''' </summary>
Public Interface UDView
    Sub GetViewByInstanceID(ByVal iInstanceID As Integer)
    Sub ReinitView(ByVal iObj As IUDPrimaryObject)
End Interface
