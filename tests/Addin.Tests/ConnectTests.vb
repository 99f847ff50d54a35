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

    <Fact>
    Public Sub RegisteringTheAddInReportsAFailedRegistration()
        ' The COM registration is not implemented here; the installer's constructor opens its log.
        Dim lType As Type = GetType(dramevel.bi.et.analyzer.addin.BExConnect).Assembly.GetType("dramevel.bi.et.analyzer.addin.BExInstaller")
        Activator.CreateInstance(lType)
        Assert.Throws(Of Reflection.TargetInvocationException)(Sub() lType.GetMethod("RegisterComComponents", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing))
    End Sub

End Class
