' Exercises assorted shared services: parameter lists kept as XML, typed tables loaded from
' tab-separated text or XML files, settings under a registry key, a string-backed stream, display
' text and SAP-style placeholders, undoable string values, big-endian UTF-16 bytes, a keyed
' collection, tracing to a file from a process with no message loop, and start-up of the global
' settings. Each test that touches files gets a fresh folder from NewFolder. The display-mode test
' toggles shared state and restores it in Finally.
Imports System.IO
Imports System.Xml.Serialization
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.BExCommitData

Public Class CommonTests

    ''' <summary>
    ''' A unique folder per call keeps tests that write the same file name apart.
    ''' </summary>
    Private Shared Function NewFolder() As String
        Dim lPath As String = Path.Combine(Path.GetTempPath(), "common-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(lPath)
        Return lPath
    End Function

    <Fact>
    Public Sub ParameterValuesComeBackFromTheXmlList()
        Dim lParameter As New BExParameter
        ' Without an index the value is stored apart from index 1, as the last two asserts show.
        lParameter.Add("CH_COMP_MEMBER", "Z_FI001")
        lParameter.Add("CH_COMP_MEMBER", 2, "Z_FI002")
        ' A second value for the same name and index replaces the first, so the list holds two
        ' entries.
        lParameter.Add("CH_COMP_MEMBER", 2, "Z_FI003")
        ' ToString yields XML that deserializes as an array of BExSer_ParameterValue.
        Dim lRead() As BExParameter.BExSer_ParameterValue = CType(New XmlSerializer(GetType(BExParameter.BExSer_ParameterValue())).Deserialize(New StringReader(lParameter.ToString())), BExParameter.BExSer_ParameterValue())
        Assert.Equal(2, lRead.Length)
        Assert.Contains(lRead, Function(p) p.Name = "CH_COMP_MEMBER" AndAlso p.Index = 2 AndAlso p.Value = "Z_FI003")
        Assert.Equal("Z_FI001", lParameter("CH_COMP_MEMBER"))
        Assert.Equal("", lParameter("CH_COMP_MEMBER", 1))
    End Sub

    <Fact>
    Public Sub ParameterCloneKeepsItsOwnValues()
        Dim lParameter As New BExParameter
        lParameter.Add("QUERY", "Q1")
        ' The clone must not share storage: a value added to the original afterwards is absent
        ' from it.
        Dim lClone As BExParameter = lParameter.Clone()
        lParameter.Add("QUERY", "Q2")
        Assert.Equal("Q1", lClone("QUERY"))
        Assert.True(lParameter.Exist("QUERY", "Q2"))
        Assert.False(lClone.Exist("QUERY", "Q2"))
    End Sub

    <Fact>
    Public Sub TableFileFillsTheTypedTable()
        Dim lPath As String = NewFolder()
        ' The file holds a header line, two blank lines, a line of column names and one line per
        ' row; columns are matched by name, so UNKNOWN does not shift IOBJCMP.
        File.WriteAllLines(Path.Combine(lPath, "E_T_IOBJ_CMP.txt"), New String() { _
            "=*-*-*-*=" & vbTab & "T" & vbTab & "5" & vbTab & "2" & vbTab & "3", "", "", _
            "IOBJNM" & vbTab & "UNKNOWN" & vbTab & "IOBJCMP", _
            "0COSTCENTER" & vbTab & "x" & vbTab & "0CO_AREA", _
            "0MATERIAL" & vbTab & "y" & vbTab & "0PLANT"})
        Dim lTable As New RSZ_X_IOBJ_CMPTable
        ' False selects the text format, so no XML element name is needed.
        TableServices.TableFromFile(False, lPath, "E_T_IOBJ_CMP", Nothing, lTable)
        Assert.Equal(2, lTable.Count)
        Assert.Equal("0MATERIAL", lTable(1).IOBJNM)
        Assert.Equal("0PLANT", lTable(1).IOBJCMP)
        ' The hash index is keyed by the IOBJNM values.
        Assert.True(TableServices.CreateHashIndex("IOBJNM", lTable).Contains("0COSTCENTER"))
    End Sub

    <Fact>
    Public Sub TableFileWithOneEmptyRowGivesAnEmptyTable()
        Dim lPath As String = NewFolder()
        File.WriteAllLines(Path.Combine(lPath, "E_T_IOBJ_CMP.txt"), New String() { _
            "=*-*-*-*=" & vbTab & "T" & vbTab & "2" & vbTab & "1" & vbTab & "2", "", "", _
            "IOBJNM" & vbTab & "OBJVERS", "0MATERIAL" & vbTab & ""})
        Dim lTable As New RSZ_X_IOBJ_CMPTable
        TableServices.TableFromTXT(lPath, "E_T_IOBJ_CMP", lTable)
        Assert.Equal(0, lTable.Count)
    End Sub

    <Fact>
    Public Sub EmptyTableFileLoadsNothing()
        Dim lPath As String = NewFolder()
        ' An empty file must load nothing without failing.
        File.WriteAllText(Path.Combine(lPath, "E_T_IOBJ_CMP.txt"), "")
        Dim lTable As New RSZ_X_IOBJ_CMPTable
        TableServices.TableFromTXT(lPath, "E_T_IOBJ_CMP", lTable)
        Assert.Equal(0, lTable.Count)
    End Sub

    <Fact>
    Public Sub TableWrittenAsXmlIsReadBack()
        Dim lPath As String = NewFolder()
        Dim lTable As New RSZ_X_IOBJ_CMPTable
        Dim lRow As New RSZ_X_IOBJ_CMP
        lRow.IOBJNM = "0CALMONTH"
        lRow.POSIT = "0002"
        lTable.Add(lRow)
        ' The same file and element names are passed to both the writer and the reader.
        TableServices.TableToXML(lPath, "C_T_CMP", "RSZ_X_IOBJ_CMP", lTable)
        Dim lRead As New RSZ_X_IOBJ_CMPTable
        ' True selects the XML format.
        TableServices.TableFromFile(True, lPath, "C_T_CMP", "RSZ_X_IOBJ_CMP", lRead)
        Assert.Equal(1, lRead.Count)
        Assert.Equal("0CALMONTH", lRead(0).IOBJNM)
        Assert.Equal("0002", lRead(0).POSIT)
    End Sub

    <Fact>
    Public Sub SavedSettingIsReadBack()
        ' A fresh subkey per run keeps runs from seeing each other's values.
        Dim lSub As String = "Tests\" & Guid.NewGuid.ToString("N")
        ' A missing value returns the supplied default.
        Assert.Equal("none", BExRegistryServices.RegistryGet(lSub, "HISTORY", "none"))
        BExRegistryServices.RegistrySet(lSub, "HISTORY", "<x/>")
        BExRegistryServices.RegistrySetBool(lSub, "ON", True)
        Assert.Equal("<x/>", BExRegistryServices.RegistryGet(lSub, "HISTORY"))
        Assert.True(BExRegistryServices.RegistryGetBool(lSub, "ON"))
        BExRegistryServices.RegistryDelete(lSub)
        ' After the subkey is deleted, the value reads as an empty string.
        Assert.Equal("", BExRegistryServices.RegistryGet(lSub, "HISTORY"))
    End Sub

    <Fact>
    Public Sub DataSetTravelsThroughAStringStream()
        Dim lSet As New DataSet("H")
        lSet.Tables.Add("T").Columns.Add("TECHNAME")
        lSet.Tables(0).Rows.Add("ZQ_SALES")
        Dim lOut As New BExTextServices.StringStream()
        ' The schema is written so the reader can rebuild table T and its column without a prior
        ' definition.
        lSet.WriteXml(lOut, XmlWriteMode.WriteSchema)
        Dim lRead As New DataSet
        lRead.ReadXml(New BExTextServices.StringStream(lOut.GetString))
        Assert.Equal("ZQ_SALES", lRead.Tables("T").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub KeyIsShownBesideTheTextAfterTheToggle()
        Assert.Equal("Sales", BExTextServices.DisplayText("ZQ_SALES", "Sales"))
        ' The mode is shared, so the Finally toggles it back for the other tests.
        BExTextServices.toggleDisplayKeyValueMode()
        Try
            Assert.Equal("Sales[ZQ_SALES]", BExTextServices.DisplayText("ZQ_SALES", "Sales"))
            ' With no text, only the key is shown.
            Assert.Equal("ZQ_SALES", BExTextServices.DisplayText("ZQ_SALES", ""))
        Finally
            BExTextServices.toggleDisplayKeyValueMode()
        End Try
    End Sub

    <Fact>
    Public Sub UndoStepTextGetsItsParameters()
        ' &10 is taken as the tenth parameter, not &1 followed by 0; unused slots are Nothing.
        Assert.Equal("Move A to B (10)", BExTextServices.ReplaceSAPParameters("Move &1 to &2 (&10)", _
            New String() {"A", "B", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "10"}))
    End Sub

    <Fact>
    Public Sub RejectedChangeRestoresTheOriginal()
        Dim lValue As New BExCommitString
        ' The first assignment counts as the original value, not a change.
        lValue.Value = "Sales"
        Assert.Equal(IUndoable.EnumState.Original, lValue.State)
        lValue.Value = "Revenue"
        Assert.Equal(IUndoable.EnumState.Altered, lValue.State)
        lValue.RejectChanges()
        Assert.Equal("Sales", lValue.Value)
        lValue.Value = "Margin"
        ' AcceptChanges makes Margin the new original, so the later RejectChanges keeps it.
        lValue.AcceptChanges()
        lValue.RejectChanges()
        Assert.Equal("Margin", lValue.Value)
    End Sub

    <Fact>
    Public Sub TextBecomesBigEndianUtf16Bytes()
        Dim lBytes As Object = EscapingServices.string2ByteArrWideBE("A" & ChrW(&H1E9E))
        ' Each character becomes two bytes, high byte first: A gives 0, 65 and U+1E9E gives &H1E,
        ' &H9E.
        Assert.Equal(New Byte() {0, 65, &H1E, &H9E}, lBytes)
    End Sub

    <Fact>
    Public Sub ValueSetByPositionKeepsItsKey()
        Dim lColl As New VBColl.VBCollection
        lColl.Add("a", "KA")
        lColl.Add("b", "1")
        ' Setting by zero-based position changes the value but keeps key KA at position 0.
        lColl(0) = "A"
        Assert.Equal("A", lColl("KA"))
        Assert.Equal("b", lColl("1"))
        Assert.Equal(0, lColl.IndexOfKey("KA"))
    End Sub

    <Fact>
    Public Sub RemoveSafeByPositionRemovesThatItem()
        Dim lColl As New VBColl.VBCollection
        lColl.Add("a", "KA")
        lColl.Add("b", "KB")
        ' RemoveSafe reports success and takes a zero-based position.
        Assert.True(lColl.RemoveSafe(0))
        Assert.Equal(1, lColl.Count)
        Assert.Equal("b", lColl(0))
    End Sub

    <Fact>
    Public Sub ObjectNotHeldHasNoPosition()
        Dim lColl As New VBColl.VBCollection
        lColl.Add(New Object, "KA")
        ' Object has reference equality, so a new instance is not found and the Short -1 comes
        ' back.
        Assert.Equal(-1S, lColl.IndexOf(New Object))
    End Sub

    ''' <summary>The case runs itself in a runner process of its own, which has no message loop.</summary>
    <Fact>
    Public Sub TraceOfARunWithoutWindowReachesItsFile()
        ' The variable is set only for the child run below, which writes one traced line to the
        ' given file and returns.
        Dim lFile As String = Environment.GetEnvironmentVariable("TRACE_CASE_FILE")
        If lFile IsNot Nothing Then
            BExTrace.TrcApp.Level = TraceLevel.Info
            Trace.Listeners.Add(New TextWriterTraceListener(lFile))
            BExTrace.WriteLine("written without a window")
            Return
        End If
        lFile = Path.Combine(NewFolder(), "case.trc")
        ' The child is the same test runner (argument 0 of this process) running only this test
        ' method of this assembly under mono.
        Dim lRun As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" -noshadow -appdomains denied -method {2}.TraceOfARunWithoutWindowReachesItsFile", _
            Environment.GetCommandLineArgs()(0), GetType(CommonTests).Assembly.Location, GetType(CommonTests).FullName))
        lRun.UseShellExecute = False
        lRun.RedirectStandardOutput = True
        lRun.RedirectStandardError = True
        lRun.EnvironmentVariables("TRACE_CASE_FILE") = lFile
        Dim lProcess As Process = Process.Start(lRun)
        ' Output is read to the end before waiting, so a full output pipe cannot stall the child.
        lProcess.StandardOutput.ReadToEnd()
        lProcess.WaitForExit()
        ' The parent passes only if the child's trace reached the file.
        Assert.True(File.Exists(lFile) AndAlso File.ReadAllText(lFile).Contains("written without a window"))
    End Sub

    <Fact>
    Public Sub GlobalStartsUnderMono()
        ' Reading a colour requires BExGlobal to start; the expected number is what it yields for
        ' srvBackColor.
        Assert.Equal(&HFF00FF, BExGlobal.SAPColor(BExGlobal.RBtColor.srvBackColor))
    End Sub

End Class
