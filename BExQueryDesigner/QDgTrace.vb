' Sends diagnostic messages to System.Diagnostics.Trace only while a shared flag is set, and can
' attach a listener that writes to a fixed file in the TEMP directory. Set TraceActive before
' calling AddListener, because the flag decides whether the file is replaced and the listener
' attached. DisplayTrace opens that file in Notepad.
Option Explicit On 

Imports System.Diagnostics
Imports System.IO

''' <summary>Contains all tracing related implementation of the Query Designer.</summary>
Friend NotInheritable Class QDgTrace

	Private Shared msTraceActive As Boolean
       Private Shared msTraceFile As StreamWriter

	Private Const cTraceFileName As String = "BexQueryDesignerTrace.txt"
	Private Const cTraceKey As String = "Trace\"

	Friend Shared Property TraceActive() As Boolean
		Get
			Return msTraceActive
		End Get
		Set(ByVal Value As Boolean)
			msTraceActive = Value
		End Set
	End Property

	Public Overloads Shared ReadOnly Property TraceFileName() As String
		Get
               Return Path.Combine(System.Environment.GetEnvironmentVariable("TEMP"), cTraceFileName)
		End Get
	End Property

	Public Overloads Shared Sub WriteLine(ByVal iMessage As String)
		' While tracing is off, messages are dropped rather than buffered.
		If Not msTraceActive Then Exit Sub

		Trace.WriteLine(iMessage)
	End Sub

	Friend Shared Sub AddListener()
		Dim lTraceFileName As String = TraceFileName
		If TraceActive Then
			If IO.File.Exists(lTraceFileName) Then
				IO.File.Delete(lTraceFileName)
			End If

			msTraceFile = IO.File.CreateText(lTraceFileName)
			' AutoFlush writes each line immediately, so the file is current whenever DisplayTrace
			' opens it.
			msTraceFile.AutoFlush = True
			Trace.Listeners.Add(New TextWriterTraceListener(msTraceFile))
		End If

		WriteLine(QDgGlobal.DisplayClassAndMethod() & "- Added a tracelistener for Query Designer version: " & QDgDebug.Version)
	End Sub

	Public Overloads Shared Sub DisplayTrace()
		Shell("notepad.exe " & TraceFileName, AppWinStyle.NormalFocus)
	End Sub

End Class
