Imports Microsoft.Win32
Imports System.Threading
Imports System.IO

Public Class BExTrace

    ''' <summary>
    ''' The one listener added by Init; ClearTraceString closes it and puts a new one on the same
    ''' path.
    ''' </summary>
    Private Shared psListener As TraceListener
    ''' <summary>
    ''' Every write, read and listener swap locks this object, so they never interleave.
    ''' </summary>
    Private Shared psLockString As String = "LockMeTrace"

    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' File-name of the trace-file (with path)
    ''' -----------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property TraceFileName() As String
        Get
            Return BExFileUtilities.Traces + "\BExPrecalcLog.txt"
        End Get
    End Property

    ''' -----------------------------------------------------------------------------------------------------------------------
    ''' threadname used for logging (thread number)
    ''' -----------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property ThreadName() As String
        Get
            ' One counter for all threads: the first unnamed thread gets "0", the next "1". A
            ' thread name can be set only once, so each thread keeps its number.
            Static psCurrentId As Integer
            ' Name is Nothing until set, and VB string comparison treats Nothing as equal to "".
            If Thread.CurrentThread.Name = "" Then
                Thread.CurrentThread.Name = psCurrentId.ToString
                psCurrentId = psCurrentId + 1
            End If
            Return Thread.CurrentThread.Name
        End Get
    End Property


    ''-----------------------------------------------------------------------------------------------------------------------
    '' writes a line to the trace with Date/time
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub WriteLine(ByVal iMessage As String)
        ' make sure that trace can hold only one write at a time
        SyncLock psLockString
            Trace.WriteLine(Now.ToShortDateString + " " + Now.ToLongTimeString + " (" + ThreadName + ") -> " + iMessage)
            ' Only message lines also go to the console; exceptions and separators go to the trace
            ' alone.
            Console.WriteLine(Now.ToShortDateString + " " + Now.ToLongTimeString + " (" + ThreadName + ") -> " + iMessage)
            ' Flushing after each line keeps the file current for TraceString.
            Trace.Flush()
        End SyncLock
    End Sub

    ''-----------------------------------------------------------------------------------------------------------------------
    '' writes the text of an exception (and all inner exceptions to the trace
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub WriteLine(ByVal iException As Exception)
        ' make sure that trace can hold only one write at a time
        SyncLock psLockString
            ' Uses the raw thread name, not ThreadName, so a thread never named shows empty quotes
            ' here.
            Trace.WriteLine(Now.ToShortDateString + " " + Now.ToLongTimeString + " -> " + "An Exception occured in thread '" + Thread.CurrentThread.Name + "':")
            Dim iException2Use As Exception = iException
            ' Walks the whole InnerException chain, writing message, full text, stack trace and a
            ' blank line for each level.
            While iException2Use IsNot Nothing
                Trace.WriteLine(iException2Use.Message)
                Trace.WriteLine(iException2Use.ToString)
                Trace.WriteLine(iException2Use.StackTrace)
                Trace.WriteLine("")
                iException2Use = iException2Use.InnerException
                If iException2Use IsNot Nothing Then
                    Trace.WriteLine(Now.ToShortDateString + " " + Now.ToLongTimeString + "Inner exception:")
                End If
            End While
            Trace.Flush()
        End SyncLock
    End Sub

    ''-----------------------------------------------------------------------------------------------------------------------
    '' writes a separator to the trace foe start of trace session make sure 
    '' that trace can hold only one write at a time
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub WriteLineSeparator()
        SyncLock psLockString
            Dim iHeadLine As String = "* Trace Started as: " + Now.ToShortDateString + " " + Now.ToLongTimeString + "*"
            ' The asterisk rows match the headline length, e.g. a 40-character headline gets 40
            ' asterisks.
            Dim iSeparatorString As New String("*"c, iHeadLine.Length)
            Trace.WriteLine(iSeparatorString)
            Trace.WriteLine(iHeadLine)
            Trace.WriteLine(iSeparatorString)
            Trace.WriteLine("")
            Trace.Flush()
        End SyncLock
    End Sub

    ''-----------------------------------------------------------------------------------------------------------------------
    '' constructor is private because there shall be no instance of this class
    ''-----------------------------------------------------------------------------------------------------------------------
    Private Sub New()
    End Sub

    ''-----------------------------------------------------------------------------------------------------------------------
    '' reads the trace as string
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property TraceString() As String
        Get
            ' make sure that trace is not read while writing
            SyncLock psLockString
                Try
                    ' FileShare.ReadWrite is needed because the listener still has the file open
                    ' for writing.
                    Dim stream As FileStream = File.Open(TraceFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim reader As StreamReader = New StreamReader(stream)
                    Dim ret As String = reader.ReadToEnd
                    reader.Close()
                    stream.Close()
                    Return ret
                Catch ex As Exception
                    ' WriteLine takes the same lock again on this thread, which SyncLock allows;
                    ' callers get the error text instead of an exception.
                    WriteLine(ex)
                    Return ex.Message
                End Try
            End SyncLock
        End Get
    End Property

    ''-----------------------------------------------------------------------------------------------------------------------
    '' Method Init() reads the registry-key to determine whether we shall trace at all (optimization)
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub Init()
        ' A missing key or an unreadable value leaves tracing switched on.
        Dim sapReg As RegistryKey = Registry.ClassesRoot.OpenSubKey(BExPrecInstConst.cSapBExXLAName + "\BW_PRECALC")
        If sapReg IsNot Nothing Then
            Try
                ' PREC_TRACE defaults to True when absent; a value CBool cannot convert throws and
                ' is ignored, so tracing stays on.
                If Not CBool(sapReg.GetValue("PREC_TRACE", True)) Then
                    Return
                End If
            Catch ex As Exception
            End Try
        End If
        ' make sure that trace is not read while writing, that the listner is closed properly, etc.
        SyncLock (psLockString)
            Try
                psListener = New TextWriterTraceListener(TraceFileName)
                Trace.Listeners.Add(psListener)
                WriteLineSeparator()
            Catch ex As Exception
                WriteLine(ex)
            End Try
        End SyncLock
    End Sub


    ''-----------------------------------------------------------------------------------------------------------------------
    '' ClearTraceString()  reads the tracestring and deletes the tracefile
    ''-----------------------------------------------------------------------------------------------------------------------
    Public Shared Sub ClearTraceString()
        ' This line goes to the old file, which is deleted below.
        WriteLine("Trying to Clear the trace file")
        Try
            ' make sure that trace is not accessed while the listeners are open (clearance)
            SyncLock (psLockString)
                ' Closing first releases the file handle; otherwise File.Delete fails on the open
                ' file.
                psListener.Close()
                Trace.Listeners.Remove(psListener)
                File.Delete(BExTrace.TraceFileName)
                ' A new listener on the same path starts an empty file.
                psListener = New TextWriterTraceListener(TraceFileName)
                Trace.Listeners.Add(psListener)
            End SyncLock
            ' Written after the lock is released, so a line from another thread may come before
            ' the separator.
            WriteLine("TraceFileDeleted")
            WriteLineSeparator()
        Catch ex As Exception
            WriteLine("Failed to clear the tracefile:")
            WriteLine(ex)
        End Try
    End Sub

End Class
