''' <summary>
''' Checks a temporary Excel COM instance for an installed BExAnalyzer.xla add-in, closes that
''' instance, then starts either Excel or the add-in file as a new process.
''' </summary>
Module BExAnalyzer
    Public ReadOnly Property AlreadyStarted() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "784", "Please close Excel before you start the BExAnalyzer")
        End Get
    End Property

    Friend ReadOnly Property BusinessExplorer() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "687", "Business Explorer")
        End Get
    End Property

    <STAThread()> _
    Sub Main()
        ' Sets the thread culture to en-US before any late-bound Excel calls.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Dim oXL As Object = CreateObject("Excel.Application")
        Dim Addin As Object
        For Each Addin In oXL.addins
            ' IndexOf returns -1 when the text is absent, so this matches only an installed add-in
            ' whose name contains it.
            If Not Addin.Name.IndexOf("BExAnalyzer.xla") = -1 And Addin.Installed Then
                oXL.quit()
                oXL = Nothing
                System.Diagnostics.Process.Start("Excel.exe")
                Exit Sub
            End If
        Next

        oXL.quit()
        oXL = Nothing
        ' Reached only when no matching installed add-in was found; the .xla file is opened
        ' through its shell association.
        System.Diagnostics.Process.Start("BExAnalyzer.xla")
    End Sub

End Module
