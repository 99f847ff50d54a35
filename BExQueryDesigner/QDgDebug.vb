' Provides shared debugging helpers: a nested start/end timer, forwarding of SAP connector tables
' to QDgTableServices for printing, HTML or XML output, setup of an automatic test mode, checks on
' the current user, lookup of the assembly's file version, and hooks that give an IQDDebugSupport
' object a protocol writer or a tree root to fill. Calls to WriteTime must be balanced: each
' WriteTime(text) pushes onto one static stack and each parameterless WriteTime pops the most
' recent entry, so timings nest like brackets. AutomaticTestInit sets the shared test flag, path
' and UID table, and also switches the communication method, so it has to run before code that
' reads them.
Imports dramevel.bi.et.Communication


''' <summary>
''' Global Verarbeitung bei Debugging
''' </summary>
''' <remarks>
''' Kein Objekt - Konstruktor private
''' </remarks>
Friend Class QDgDebug

    ''' <summary>
    ''' A private constructor stops the class from being instantiated, so every member is used
    ''' through the class name.
    ''' </summary>
    Private Sub New()
    End Sub

#Region " Timing "

    ''' <summary>
    ''' Only AutomaticTestInit sets this here, and nothing in this class clears it again.
    ''' </summary>
    Public Shared IsAutomaticTest As Boolean
    Private Shared ourIsLastWriteTimeStart As Boolean

    ''' <summary>
    ''' Pairs a start time with its label, so the matching end call can report which block ended and
    ''' how long it took.
    ''' </summary>
    Private Class StackEntry
        Public Time As Double
        Public Text As String

        Public Sub New(ByVal iTime As Double, ByVal iText As String)
            Time = iTime
            Text = iText
        End Sub
    End Class

    Public Shared Sub WriteTime(ByVal iText As String)
        DebugWrite(iText, True)
    End Sub

    Public Shared Sub WriteTime()
        DebugWrite(String.Empty, False)
    End Sub

    Private Shared Sub DebugWrite(ByVal iText As String, ByVal iStart As Boolean)
        Dim i As Integer
        Dim lInterval As Double
        ' Timer returns seconds since midnight, so the interval is in seconds with fractions, and
        ' a span that crosses midnight comes out negative.
        Dim lTime As Double = Microsoft.VisualBasic.Timer
        Dim lText As String = String.Empty
        Dim lCountSpaces As Integer
        Dim lEntry As StackEntry
        Dim lText2 As String

        ' A Static local keeps its value across calls, so both WriteTime overloads share this one
        ' stack for the life of the process.
        Static lStack As Stack = New Stack

        If iStart Then
            lEntry = New StackEntry(lTime, iText)
            lStack.Push(lEntry)
            lText2 = iText
            lCountSpaces = 2
        Else
            ' Pop on an empty Stack throws InvalidOperationException, so a parameterless WriteTime
            ' without an earlier WriteTime(text) fails here.
            lEntry = CType(lStack.Pop(), StackEntry)
            lInterval = (lTime - lEntry.Time)
            lText2 = lEntry.Text
            lCountSpaces = 1
        End If

        ' If the previous call was a start, that line was left open, so the new text begins on a
        ' new line.
        If ourIsLastWriteTimeStart Then lText = ControlChars.CrLf

        ' Indentation depth comes from the stack size, so a start and its matching end line up:
        ' the first start (Count 1, loop from 2) and its end (Count 0, loop from 1) get no indent,
        ' while a nested start (Count 2) and its end (Count 1) get one pair of spaces.
        For i = lCountSpaces To lStack.Count
            lText &= "  "
        Next

        If iStart Then
            lText &= "Start of {0}"
        Else
            If ourIsLastWriteTimeStart Then
                ' An end that follows its own start directly replaces the text instead of
                ' appending, so it continues the open start line; {1:f4} shows four decimals, for
                ' example 1.5 becomes 1.5000.
                lText = " ... ended after {1:f4}" & ControlChars.CrLf
            Else
                lText &= "End of {0} after {1:f4}" & ControlChars.CrLf
            End If
        End If

        ' Stores whether this call was a start; the next call uses it to decide between a new line
        ' and an inline ending.
        ourIsLastWriteTimeStart = iStart
    End Sub

#End Region

    Public Shared Sub TableOutput(ByVal itTable As Global.SAP.Connector.SAPTable)
        QDgTableServices.TableOutput(itTable)
    End Sub

    ''' <summary>
    ''' Only values that are SAPTable are printed, while keys and other values are skipped; unlike
    ''' Table2HTML there is no Nothing check, so a Nothing Hashtable fails at GetEnumerator.
    ''' </summary>
    Public Shared Sub TablesOutput(ByVal iTables As Hashtable)
        Dim lTable As Global.SAP.Connector.SAPTable
        Dim lEntry As DictionaryEntry
        Dim lTablesEnum As IDictionaryEnumerator

        lTablesEnum = iTables.GetEnumerator
        While lTablesEnum.MoveNext
            lEntry = CType(lTablesEnum.Current, DictionaryEntry)
            If TypeOf lEntry.Value Is Global.SAP.Connector.SAPTable Then
                lTable = CType(lEntry.Value, Global.SAP.Connector.SAPTable)
                TableOutput(lTable)
            End If
        End While
    End Sub

    ''' <summary>
    ''' A Nothing table is ignored silently instead of being passed on.
    ''' </summary>
    Public Shared Sub Table2HTML(ByVal itTable As Global.SAP.Connector.SAPTable)
        If Not itTable Is Nothing Then
            QDgTableServices.Table2HTML(itTable)
        End If
    End Sub

    Public Shared Sub Table2HTML(ByVal iTables As Hashtable)
        If Not iTables Is Nothing Then
            QDgTableServices.Table2HTML(iTables)
        End If
    End Sub

    Public Shared Sub TablesToXML(ByVal iFileName As String, ByVal iTables As Hashtable)
        QDgTableServices.TablesToXML(iFileName, iTables)
    End Sub

    Public Shared Sub TablesToXML(ByVal iPath As String, ByVal iFileName As String, ByVal iTables As Hashtable)
        QDgTableServices.TablesToXML(iPath, iFileName, iTables)
    End Sub

    ''' <summary>
    ''' AutomaticTestInit replaces this with an empty Hashtable, so mappings from an earlier test
    ''' run are dropped.
    ''' </summary>
    Public Shared UidConversions As Hashtable = New Hashtable
    Public Shared TestFilesPath As String
    Public Shared ForceAllTests As Boolean

    Public Shared Sub AutomaticTestInit(ByVal iTestFilesPath As String, Optional ByVal iNewFileFormat As Boolean = False)
        IsAutomaticTest = True
        UidConversions = New Hashtable
        ' Path.Combine nests iTestFilesPath under the fixed test root and its
        ' AutomaticTestEnvironment folder; if iTestFilesPath is itself rooted, Combine returns it
        ' unchanged and the root is ignored.
        TestFilesPath = System.IO.Path.Combine( _
             System.IO.Path.Combine("P:\dev\dramevel.bi.et.QueryDesigner\_Test", "AutomaticTestEnvironment"), _
             iTestFilesPath)
        QDgTableServices.DefaultPath = TestFilesPath

        CommunicationFactory.SetCommunicationMethod(CommunicationFactory.BExCommunicationMethod.RZX0)

        ' The cast assumes that RZX0 holds an RZX0file, otherwise it throws InvalidCastException;
        ' FileIsXML follows iNewFileFormat, which defaults to False.
        With CType(CommunicationFactory.RZX0, RZX0file)
            .FileIsXML = iNewFileFormat
            .DefaultPath = TestFilesPath
        End With
    End Sub

    ''' <summary> Aufschaltung auf Testserver, Testbenutzer oder eine andere diesbezügliche Überprüfung</summary>
    ''' <remarks> <para>Die Erfordernisse für den User "Test" sind, dass er Administrator Services der Ebene 7
    '''     auf dem testserver hat. Darin sind alle Services eingebunden.</para> </remarks>
    Public Shared Function IsTestUser() As Boolean
        Dim lString As String
        Dim lIsTestUser As Boolean

        lIsTestUser = False

        ' When connected, the result is whatever IsDebugUser returns, and as shown that is always
        ' False; offline, the offline-mode flag decides.
        If CommunicationFactory.Connected Then
            lString = QDgGlobal.UserName
            lIsTestUser = IsDebugUser()
        Else
            lIsTestUser = QDgGlobal.IsOfflineMode
        End If

        Return lIsTestUser
    End Function

    Public Shared Function IsDebugUser() As Boolean
        Dim lIsDebugUser As Boolean

        lIsDebugUser = False

        Return lIsDebugUser
    End Function

    Public Shared Function IsUserSelvodex() As Boolean
        Dim lUserName As String
        Dim lIsSelvodex As Boolean

        lIsSelvodex = False

        ' The name is compared with a fixed literal using =, which is case-sensitive under Option
        ' Compare Binary; offline, the offline-mode flag is returned instead.
        If CommunicationFactory.Connected Then
            lUserName = QDgGlobal.UserName
            If lUserName = "selvodex" Then lIsSelvodex = True
        Else
            lIsSelvodex = QDgGlobal.IsOfflineMode
        End If

        Return lIsSelvodex
    End Function

    Public Shared Function Version() As String
        Dim lAssembly As System.Reflection.Assembly
        lAssembly = GetType(dramevel.bi.et.QueryDesigner.QDbQueryDesigner).Assembly
        ' Reads the version resource of the file holding the QDbQueryDesigner assembly on disk,
        ' not the assembly's own version attribute.
        Return System.Diagnostics.FileVersionInfo.GetVersionInfo(lAssembly.Location).FileVersion
    End Function

    ''' <summary>
    ''' Debug-Informator für verschiedenen Programmteilen
    ''' </summary>
    ''' <param name="iInstance">das Objekt, welches Infos hergeben will</param>
    ''' <remarks>
    ''' übergibt die Debug Information an einen Protokollschreiber
    ''' </remarks>
    Friend Shared Sub DebugOutput(ByVal iInstance As IQDDebugSupport)
        Dim lWriter As QDbProtocolWriter
        ' Hierarchy mode is switched on before the instance writes, so its entries are recorded as
        ' nested.
        lWriter = New QDbProtocolWriter
        lWriter.IsHierarchy = True
        iInstance.DebugProtocol(lWriter)
    End Sub

    ''' <summary>
    ''' Debug-Informator für verschiedenen Programmteilen
    ''' </summary>
    ''' <param name="iInstance">das Objekt, welches Infos hergeben will</param>
    ''' <remarks>
    ''' bereitet ein TreeView zur Ausgabe vor und übergibt das Objekt,
    ''' welches die Information ganz oben (Wurzel) abzugeben hat.
    ''' Problem: jedes Objekt braucht eine entsprechende Routine, um in seinem 
    ''' Bereich korrekt zu arbeiten.
    ''' </remarks>
    Friend Shared Sub DebugTree(ByVal iInstance As IQDDebugSupport)
        Dim lRoot As QDbProtocolNode = New QDbProtocolNode
        Dim lDebugTree As QDfDebugWindow = New QDfDebugWindow

        lRoot.Text = "Debug root"
        ' The instance fills the root with its own child nodes; ShowDialog is modal, so this call
        ' blocks until the window is closed.
        iInstance.DebugTreeNode(lRoot)

        lDebugTree.ShowDialog(iInstance, lRoot)
    End Sub

    ''' <summary> für eine bessere Lesbarkeit </summary>
    ''' <remarks> im ToString kann der Name des Objektes gedruckt werden. </remarks>
    Public Shared Function DebugClassName(ByVal iType As Type) As String
        Dim lClassName As String
        Dim lChar As Char
        Dim lStringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(50)

        ' Drops the first three characters and puts a space before each capital, for example
        ' QDbQueryElement gives QueryElement, then " Query Element", trimmed to "Query Element"; a
        ' type name shorter than three characters makes Substring throw.
        lClassName = iType.Name.Substring(3) 'remove QDb

        For Each lChar In lClassName
            If Char.IsLetter(lChar) AndAlso Char.IsUpper(lChar) Then
                lStringBuilder.Append(" ")
            End If
            lStringBuilder.Append(lChar)
        Next

        Return lStringBuilder.ToString.Trim
    End Function

    Public Shared Sub ToStackTrace()
        Dim i As Integer
        Dim lStackTrace As System.Diagnostics.StackTrace
        Dim lStackFrame As System.Diagnostics.StackFrame

        lStackTrace = New System.Diagnostics.StackTrace
        lStackFrame = Nothing

        For i = 0 To lStackTrace.FrameCount - 1
            lStackFrame = lStackTrace.GetFrame(i)
        Next

    End Sub
End Class
