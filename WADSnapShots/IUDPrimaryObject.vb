''' <summary>
''' Object whose state is saved and restored as steps, tied to a chain ID and registered with a
''' UDController.
''' </summary>
Public Interface IUDPrimaryObject
    Sub RaiseEventRestoreStep(ByVal iArgs As UDDeSerializeStepEventArgs)
    Sub StoreStep(ByVal cStep As UDSerializeStepEventArgs)
    Property ChainID() As Integer
    Sub RegisterUDPrimaryObject(ByVal Controller As UDController)
    Sub RaisePrimaryActivated()
    Event SerializeStep(ByVal sender As Object, ByVal cArgs As UDSerializeStepEventArgs)
End Interface
