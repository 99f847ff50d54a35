Namespace Global.dramevel.bi.et.common.BExXMLServices

    ''' <summary>
    ''' XML document of the BEx XML services; the text dialog parses and builds bi:text nodes in it.
    ''' </summary>
    Public Class BExXMLDoc
        Inherits Xml.XmlDocument
    End Class

End Namespace
