''' <summary>
''' RZX0 for the standalone method: like the other standalone adapters it calls the generated
''' proxy on the connection the factory assigns.
''' </summary>
Public Class RZX0standalone
    Inherits RZX0rfc
End Class

''' <summary>
''' RZX0 for the GUI method: the factory assigns it no connection, so like RZX0file it answers
''' from local table files.
''' </summary>
Public Class RZX0gui
    Inherits RZX0file
End Class
