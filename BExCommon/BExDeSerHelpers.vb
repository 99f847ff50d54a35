' Sets out the XML shape of a text list: an array element A of E items, each with K, T and D
' elements holding a key, a text, and a flag stored as X or empty.
Imports System.Xml.Serialization

Public Class BExDeSerHelpers

    Public Structure MEMBERS
        <XmlArray("A"), XmlArrayItem("E")> Public TextEntries() As TextEntry
    End Structure

    <Serializable()> Public Class TextEntry
        <XmlElement(ElementName:="K")> Public Key As String
        <XmlElement(ElementName:="T")> Public Text As String
        <XmlElement(ElementName:="D")> Public DocuExist As String

        Public Sub New(ByVal iKey As String, ByVal iText As String, ByVal iDocuExist As Boolean)
            Key = iKey
            Text = iText
            DocuExist = CStr(IIf(iDocuExist, "X", ""))
        End Sub

        ''' <summary>
        ''' XmlSerializer needs this parameterless constructor to create entries while reading.
        ''' </summary>
        Public Sub New()
        End Sub
    End Class


End Class
