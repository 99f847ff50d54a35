Option Strict On
Option Explicit On 

Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Configuration.Install
Imports System.ComponentModel

''' <summary>
''' Installer for BEx Analyzer API 
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class BExInstaller
    Inherits Installer
#Region " private members "
    Private components As IContainer
    Private Shared psLog As EventLog
#End Region
#Region " constructor & dispose "
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Exceptions are logged to the Application Event Log
        If Not EventLog.SourceExists("BExAnalyzer") Then
            EventLog.CreateEventSource("BExAnalyzer", "Application")
        End If

        ' Create an EventLog instance and assign its source.
        psLog = New EventLog("Application")
        psLog.Source = "BExAnalyzer"

    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing"></param>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
#Region " Component Designer generated code "

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        'NOTE: The following procedure is required by the Component Designer
        'It can be modified using the Component Designer.  Do not modify it
        'using the code editor.
        components = New System.ComponentModel.Container
    End Sub

#End Region

    ''' <summary>
    ''' Installation of BEx Analyzer API
    ''' </summary>
    ''' <param name="stateSaver"></param> 
    Public Overloads Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        ' The base class Install runs first, then registration and counter setup.
        MyBase.Install(stateSaver)
        Install()
    End Sub

    ''' <summary>
    ''' Installation of BEx Analyzer API
    ''' </summary>
    Public Overloads Sub Install()
        ' Registration and counter exceptions are logged and rethrown, and fail the
        ' installation.
        RegisterComComponents()
        CreatePerformanceCounter()
    End Sub
    ''' <summary>
    ''' regsters BExAPI.dll
    ''' </summary>
    Private Overloads Shared Sub RegisterComComponents()

        ' Get a RegistrationsServices instances to be able
        ' to register assemblies
        psLog.WriteEntry("Trying to register BExAPI.dll")

        Dim reg As New RegistrationServices

        Try
            Dim type As System.Type = GetType(BExApplication)
            ' SetCodeBase records the assembly path in the registry so COM can load it from its
            ' install folder. A False result is logged, not raised.
            If reg.RegisterAssembly(Assembly.GetAssembly(type), AssemblyRegistrationFlags.SetCodeBase) Then
                psLog.WriteEntry("Registration of BExAPI succeeded.")
            Else
                psLog.WriteEntry("Registration of BExAPI did not succeed.")
            End If
        Catch ex As Exception
            ' Event ID 1, category 0.
            psLog.WriteEntry("Registration of BEXAPI did not succeed: " + ex.Message + " " + ex.StackTrace, EventLogEntryType.Error, 1, 0S)
            Throw
        End Try
    End Sub
    Private Overloads Shared Sub CreatePerformanceCounter()
        Try
            psLog.WriteEntry("Trying to register performance counter for BExAPI.")
            Call BExPerformanceCounter.InstallCounters()
        Catch ex As Exception
            psLog.WriteEntry("Performance counters have not been created: " + ex.Message + " " + ex.StackTrace, EventLogEntryType.Error)
            ' Rethrowing makes the installer treat the whole install as failed.
            Throw ex
        End Try
    End Sub

End Class
