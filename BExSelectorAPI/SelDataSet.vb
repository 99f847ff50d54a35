' Wraps a DataSet built from the first PAGE element of an XML string and hands out its first table
' as a SelDataTable.
Imports System.Data
Imports System.Xml

Public Class SelDataSet

    Private pDataSet As DataSet
    Friend Sub New(ByVal iString As String)
        'Load the Dataset from a String
        Try
            pDataSet = New DataSet
            Dim llDoc As New XmlDocument
            ' With no resolver, the document does not fetch external resources while parsing.
            llDoc.XmlResolver = Nothing
            llDoc.LoadXml(iString)

            Dim llChildNode As XmlNode
            ' A PAGE element at any depth qualifies. If there is none, Item(0) is Nothing, the
            ' next line throws, and the error surfaces as a SelSelectorException.
            llChildNode = llDoc.GetElementsByTagName("PAGE").Item(0)
            Dim lReader As New XmlTextReader(llChildNode.OuterXml, XmlNodeType.Element, Nothing)
            pDataSet.ReadXml(lReader, XmlReadMode.InferSchema)
        Catch lException As Exception
            Throw New SelSelectorException(lException)
        End Try
    End Sub

    Public Function FirstItem(ByVal iInfoObjectName As String) As SelDataTable
        ' Returns Nothing when the PAGE element produced no table.
        If pDataSet.Tables.Count > 0 Then
            Return New SelDataTable(pDataSet.Tables(0), iInfoObjectName)
        End If
    End Function

    Public Function ReadXml(ByVal iXmlReader As XmlReader, ByVal iMode As XmlReadMode) As XmlReadMode
        Return pDataSet.ReadXml(iXmlReader, iMode)
    End Function
End Class
