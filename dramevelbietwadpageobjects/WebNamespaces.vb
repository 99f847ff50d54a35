' Maps the XML namespace prefixes bi, jsp and ri to their URIs in a shared Hashtable, which the
' shared constructor fills once.
Imports System.Collections

Public Class WebNamespaces
  Protected Shared oNamespaces As Hashtable

  Shared Sub New()
    oNamespaces = New Hashtable
    oNamespaces.Add("bi", "http://xml.sap.com/2005/01/bi/wad/bisp")
    oNamespaces.Add("jsp", "http://java.sun.com/JSP/Page")
    oNamespaces.Add("ri", "http://bi.sap.com/bi/ri")
  End Sub 'New

  ''' <summary>
  ''' Returns the shared table itself, so any change a caller makes is seen by every other user.
  ''' </summary>
  Public Shared ReadOnly Property Namespaces() As Hashtable
    Get
      Return oNamespaces
    End Get
  End Property
End Class
