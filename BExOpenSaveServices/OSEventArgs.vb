''' <summary>
''' Callback signatures receiving either one exception or one BExMessages collection.
''' </summary>
Public Delegate Sub OSAsyncExceptionHandler(ByVal piException As System.Exception)
Public Delegate Sub OSAsyncMessageHandler(ByVal piMessages As dramevel.bi.et.common.BExMsg.BExMessages)
