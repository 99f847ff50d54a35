''' <summary>
''' Reads and writes the text lists of BExTextPool: the MEMBERS element of the server's answer and
''' the cache file.
''' </summary>
Friend Class BExTextPoolMembersSerializer
    Inherits System.Xml.Serialization.XmlSerializer

    Public Sub New()
        MyBase.New(GetType(dramevel.bi.et.common.BExDeSerHelpers.MEMBERS))
    End Sub
End Class
