' Caches the backend's currency list and currency translation list in shared arrays. The shared
' constructor loads them if a connection already exists and subscribes to connection changes, and
' each change reloads them. A load sends a SERVICES/GET_CURRENCY_TRANSLATION command, deserializes
' the first PAGE element of the XML reply, and replaces both arrays. Until a load succeeds both
' arrays are Nothing, so Currencies returns Nothing while Translations returns an empty array.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.Communication
Imports System.Xml

Public Class BExCurrencyTranslation

#Region "Properties"

    Public Shared ReadOnly Property Currencies() As BExCurrency()
        Get
            Return psCurrencies
        End Get
    End Property

    ''' <summary>
    ''' Returns the translations whose TargetCurrency equals iCurrency plus those with an empty
    ''' target, in stored order; e.g. with targets "EUR", "" and "USD" and iCurrency "EUR", the
    ''' first two come back. A new array is built on every call.
    ''' </summary>
    Public Shared ReadOnly Property Translations(ByVal iCurrency As String) As BExTranslation()
        Get
            Dim lTranslationList As New ArrayList

            If psTranslation IsNot Nothing Then
                For Each lTrans As BExTranslation In psTranslation
                    ' In VB string comparison a Nothing TargetCurrency also equals "", so such
                    ' entries are returned for every currency.
                    If lTrans.TargetCurrency = iCurrency Or lTrans.TargetCurrency = "" Then
                        lTranslationList.Add(lTrans)
                    End If
                Next
            End If

            Return CType(lTranslationList.ToArray(GetType(BExTranslation)), BExTranslation())
        End Get
    End Property

#End Region

#Region "Members"

    Private Shared psCurrencies As BExCurrency()
    Private Shared psTranslation As BExTranslation()

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Runs once, before the class is first used.
    ''' </summary>
    Shared Sub New()
        If CommunicationFactory.Connected Then
            Call LoadFromBackend()
        End If

        ' The handler is added even when no connection exists yet, so a later connection performs
        ' the first load.
        AddHandler CommunicationFactory.MainConnectionChanged, AddressOf ConnectionChanged
    End Sub

#End Region

#Region "CommunicationHandling"

    Private Shared Sub ConnectionChanged(ByVal iArgs As BExCommunicationEventArgs)
        Call LoadFromBackend()
    End Sub

    Private Shared Sub CreateFromXML(ByVal iString As String)

        Dim lXMLDoc As New XmlDocument
        Dim lCurrencyList As New ArrayList

        ' With no resolver, the document's external references are not fetched while parsing.
        lXMLDoc.XmlResolver = Nothing
        lXMLDoc.LoadXml(iString)

        Dim lNoteNodes As XmlNodeList = lXMLDoc.GetElementsByTagName("PAGE")

        Dim lPage As BExDeSer_CurTransl

        If lNoteNodes.Count > 0 Then
            Dim lSerString As String
            ' Only the first PAGE element is deserialized; any further ones are ignored.
            lSerString = lNoteNodes.Item(0).OuterXml
            Dim lReader As New Xml.XmlTextReader(lSerString, XmlNodeType.Element, Nothing)
            lReader.XmlResolver = Nothing
            Dim lSerializer As New System.Xml.Serialization.XmlSerializer(GetType(BExDeSer_CurTransl))
            lPage = CType(lSerializer.Deserialize(lReader), BExDeSer_CurTransl)
        End If

        ' Without a PAGE element nothing is assigned, so previously loaded arrays stay in place.
        If lNoteNodes.Count = 0 Then
            Exit Sub
        End If

        For Each lDeSerCurrency As BExDeSer_Currency In lPage.Currencies
            Dim lCurrency As New BExCurrency(lDeSerCurrency.WAERS, lDeSerCurrency.TXTLG)
            ' Currencies with an empty Name are dropped, while every translation below is kept.
            If lCurrency.Name <> "" Then
                lCurrencyList.Add(lCurrency)
            End If
        Next
        ' The arrays are replaced whole rather than modified, so readers see either the old list
        ' or the new one.
        psCurrencies = CType(lCurrencyList.ToArray(GetType(BExCurrency)), BExCurrency())

        lCurrencyList = New ArrayList
        For Each lDeSerTranslation As BExDeSer_Translation In lPage.Translation
            Dim lCurrency As New BExTranslation(lDeSerTranslation.CTTNM, lDeSerTranslation.TXTLG, _
                lDeSerTranslation.TCUR)
            lCurrencyList.Add(lCurrency)
        Next
        psTranslation = CType(lCurrencyList.ToArray(GetType(BExTranslation)), BExTranslation())

    End Sub

    Private Shared Sub LoadFromBackend()

        Dim lCommand As New BExParameter
        lCommand.Add("APPLICATION", "SERVICES")
        lCommand.Add("CMD", "GET_CURRENCY_TRANSLATION")

        Dim lReturn As String
        Dim lAddData() As Byte

        Call BExApplication.StaticBackendCall(lCommand.ToString, lReturn, lAddData)

        ' Only an ArgumentNullException from parsing is caught and traced, leaving the earlier
        ' arrays unchanged; other exceptions reach the caller.
        Try
            Call CreateFromXML(lReturn)
        Catch ANELoad As ArgumentNullException
            System.Diagnostics.Trace.WriteLine("BExCurrencyTranslation.LoadFromBackend: " & ANELoad.Message)
        End Try

    End Sub


#End Region

#Region "Nested Types"

    Public Class BExTranslation

#Region "Properties"

        Public ReadOnly Property Name() As String
            Get
                Return pName
            End Get
        End Property

        Public ReadOnly Property TargetCurrency() As String
            Get
                Return pTargetCurrency
            End Get
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return pText
            End Get
        End Property


#End Region

#Region "Members"

        Private pName As String
        Private pText As String
        Private pTargetCurrency As String

#End Region

#Region "Constructors"

        Friend Sub New(ByVal iName As String, ByVal iText As String, ByVal iTargetCurrency As String)
            pName = iName
            pText = iText
            pTargetCurrency = iTargetCurrency
            ' An empty text falls back to the name in double quotes, e.g. name ABC gives the text
            ' "ABC" with its quotes.
            If pText = "" Then
                pText = """" & pName & """"
            End If
        End Sub

#End Region

    End Class

    Public Class BExCurrency

#Region "Properties"

        Public ReadOnly Property Name() As String
            Get
                Return pName
            End Get
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return pText
            End Get
        End Property

#End Region

#Region "Members"

        Private pName As String
        Private pText As String

#End Region

#Region "Constructors"

        Friend Sub New(ByVal iName As String, ByVal iText As String)
            pName = iName
            pText = iText
            ' Same fallback as in BExTranslation: an empty text becomes the currency name wrapped
            ' in double quotes.
            If pText = "" Then
                pText = """" & iName & """"
            End If
        End Sub

#End Region

    End Class

#End Region

End Class
