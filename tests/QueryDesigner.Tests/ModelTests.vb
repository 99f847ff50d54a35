''' <summary>
''' Parts of the designer reached directly, in the designer session (the logon and the shared meta data they rest on).
''' </summary>
<Collection("Designer")>
Public Class ModelTests

    <Fact>
    Public Sub ZeroSuppressionWrittenByTheUsageReadsBackAsTheSameSuppression()
        ' Each test calls Designer.App() first, so the designer session exists before any model
        ' object is built with Nothing as its owner.
        Designer.App()
        Dim lSuppression As New QDpZeroSuppression(Nothing)
        Dim lUsage As New QDpZeroSuppressionUsage(Nothing)
        lSuppression.Value = QDpZeroSuppression.Active
        lUsage.Value = QDpZeroSuppressionUsage.Rows

        Dim lRead As New QDpZeroSuppression(Nothing)
        ' This is a round trip: the usage writes the suppression in its ABAP form, and a fresh
        ' suppression reads that form back. The test therefore checks that the two conversions
        ' agree, not any particular encoded value.
        lRead.AbapValue = lUsage.ToAbap(lSuppression)

        Assert.Equal(QDpZeroSuppression.Active, lRead.Value)
    End Sub

    <Fact>
    Public Sub ReusableFormulaRowWithoutASubtypeIsACalculatedKeyFigure()
        Designer.App()
        Dim lUid As String = QDgGlobal.NewVirtualUid()
        Dim lRow As New RSZ_X_ELTDIR With {.ELTUID = lUid, .DEFTP = "FML", .REUSABLE = "X", .TXTLG = "Margin"}

        ' Create picks the class from the row, so DEFTP "FML" with REUSABLE "X" and no subtype
        ' must give a calculated key figure. The Finally block disposes the formula whether or not
        ' the type check passes.
        Dim lFormula As QDbFormula = QDbFormula.Create(lRow, New Hashtable, False)
        Try
            Assert.IsType(Of QDbCalculatedKeyfigure)(lFormula)
        Finally
            If lFormula IsNot Nothing Then lFormula.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PlainTextMessageAddedToAListShowsItsText()
        Designer.App()
        Dim lList As New QDcMessage("ModelTests")

        Dim lMessage As QDbMessage = lList.Add("Query saved on the server")

        ' EndsWith rather than Equal lets Text carry something in front of the message.
        Assert.EndsWith("Query saved on the server", lMessage.Text)
    End Sub
End Class
