' Checks the services of a logged-on connection. The constructor logs on with the settings from
' LogonTests and Dispose logs off; because xUnit creates and disposes a new instance for each
' test, every test runs on a fresh connection. The tests cover the component version check, texts
' from the server pool, the frontend check that reports files and stores its date per system, and
' start URLs.
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports dramevel.bi.et.common.BExObjects
Imports DataWarehouseServer

''' <summary>
''' The services a logged-on connection offers: component version check, text pool, frontend check
''' and start URLs.
''' </summary>
<Collection("Server")>
Public Class ServicesTests
    Implements IDisposable

    Private ReadOnly mConnection As BExSAPConnection

    Public Sub New()
        mConnection = CommunicationFactory.LogOn(LogonTests.TestDestination("test1234"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CommunicationFactory.LogOff()
    End Sub

    <Fact>
    Public Sub ComponentVersionIsAcceptedWhenTheServerSetsNoLimit()
        Dim lClass, lNumber, lText, lComponent, lBuild, lAvailable As String
        Dim lDocu As Boolean
        ' The check passes, and no message number comes back when the server sets no limit.
        Assert.True(CommunicationFactory.CheckComponentVersion(dramevel.bi.et.Communication.Application.ANA, lClass, lNumber, lText, lDocu,
                                                               lComponent, lBuild, lAvailable, GetType(CommunicationFactory).Assembly))
        Assert.Null(lNumber)
    End Sub

    <Fact>
    Public Sub TextsComeFromTheServerPoolOrTheDefault()
        ' Key 687 exists in the server pool, so its text replaces the default "Analyzer"; key 999
        ' does not, so the default comes back.
        Assert.Equal("Business Explorer Analyzer",
                     BExTextPool.BWTextReport(BExTextPool.EnumTextpools.RSR_BEXANALYZER_TEXT, "687", "Analyzer"))
        Assert.Equal("Not on the server",
                     BExTextPool.BWTextReport(BExTextPool.EnumTextpools.RSR_BEXANALYZER_TEXT, "999", "Not on the server"))
        Dim lDocu As Boolean
        ' The result carries all three arguments, so it is the server's message text and not the
        ' one-placeholder default.
        Assert.Equal("Component ANA: build 1 installed, build 2 required",
                     BExTextPool.BWMessage("RS_FRONTEND_INIT", "000", "Component &1", lDocu, "ANA", "1", "2"))
    End Sub

    <Fact>
    Public Sub FrontendCheckSendsItsFilesAndKeepsItsDatePerSystem()
        Dim lKey As String = "Software\\SAP\\BEx\\Frontend\\" + mConnection.BWSystem
        ' The per-system key is removed first so the check sees no earlier date; any failure to
        ' delete the LocalMachine key is ignored.
        Registry.CurrentUser.DeleteSubKeyTree(lKey, False)
        Try
            Registry.LocalMachine.DeleteSubKeyTree(lKey, False)
        Catch ex As Exception
        End Try
        ' Rows sent earlier for this host are dropped, so the assertions see only the rows from
        ' this run.
        Store.Remove(FrontendFunctions.StoreKind, Net.Dns.GetHostName)
        Dim lCheck As New BExCheckFrontend

        ' The first check of the day returns True and sends its file list, with an FI row for
        ' BExCommunication.dll and exactly one OS row.
        Assert.True(lCheck.CheckFrontend(mConnection))
        Dim lRows As List(Of Row) = CType(Store.Get(FrontendFunctions.StoreKind, Net.Dns.GetHostName), List(Of Row))
        Assert.Contains(lRows, Function(r) r.Text("TYPE") = "FI" AndAlso r.Text("FILENAME") = "BExCommunication.dll")
        Assert.Single(lRows, Function(r) r.Text("TYPE") = "OS")
        Assert.Equal(Date.Now.ToString("yyyyMMdd"), lCheck.GetRegistryValue(Registry.CurrentUser, lKey, "CheckDate700"))
        ' A second check on the same day, with the date now stored, returns False.
        Assert.False(lCheck.CheckFrontend(mConnection))
    End Sub

    <Fact>
    Public Sub StartUrlComesFromTheServer()
        Dim lUrl As String = BExURLServices.ConstructStartURL(BExObjectType.Query, "ZQUERY", "&VARIANT=1")
        Assert.StartsWith("http://", lUrl)
        Assert.Contains("TECHNAME=ZQUERY", lUrl)
        ' The extra parameter is appended unchanged at the end of the URL.
        Assert.EndsWith("&VARIANT=1", lUrl)
    End Sub

    <Fact>
    Public Sub StartUrlWithoutConnectionGivesNothingAndTheException()
        ' Logging off first leaves no connection; Dispose then calls LogOff a second time.
        CommunicationFactory.LogOff()
        Dim lException As Exception = Nothing
        ' The call returns Nothing and hands back the RFC error through the out parameter instead
        ' of throwing it.
        Assert.Null(BExURLServices.ConstructStartURL(BExObjectType.Query, "ZQUERY", "", 0, "", Nothing, lException))
        Assert.IsAssignableFrom(Of SAP.Connector.RfcException)(lException)
    End Sub

End Class
