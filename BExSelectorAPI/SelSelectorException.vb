''' <summary>
''' Wraps another exception, reusing its message and keeping it as InnerException.
''' </summary>
Public Class SelSelectorException
  Inherits Exception

  Public Sub New(ByVal iInnerException As Exception)
    MyBase.New(iInnerException.Message, iInnerException)
  End Sub
End Class
