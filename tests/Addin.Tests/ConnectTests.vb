Imports System.Threading

''' <summary>The add-in's start (BExConnect.SetExcel) in an application of its own, without the host program.</summary>
Public Class ConnectTests

    <Fact>
    Public Sub FirstConnectStartsTheAddInWhenASecondWasCreatedBeforeIt()
        Dim lStarted As Boolean
        Dim lThread As New Thread(
            Sub()
                Dim lApp As New Excel.Application()
                lApp.Workbooks.Open("BExAnalyzer.xla")
                Dim lFirst As New dramevel.bi.et.analyzer.addin.BExConnect()
                Dim lSecond As New dramevel.bi.et.analyzer.addin.BExConnect()
                lStarted = lFirst.SetExcel(lApp)
            End Sub)
        lThread.SetApartmentState(ApartmentState.STA)
        lThread.IsBackground = True
        lThread.Start()
        Assert.True(lThread.Join(60000))
        Assert.True(lStarted)
    End Sub

End Class
