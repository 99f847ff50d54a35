Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security

''' ----------------------------------------------------------------------------------------------------
''' <summary>
'''   This is used to register the com components (BExConnect and BExInvoker) at installation.<br/>
''' After starting of the BExConnect, Excel ensure with this registry entries that BExAddIn is started.<br/>
''' In this class, the method Install is overridden.
''' </summary>
<RunInstaller(True)> Public Class BExInstaller
    Inherits System.Configuration.Install.Installer

    Private Shared psLog As EventLog

    Private components As System.ComponentModel.IContainer

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add initialization code after the call to InitializeComponent

        If Not EventLog.SourceExists("BExAnalyzer") Then EventLog.CreateEventSource("BExAnalyzer", "Application")
        ' The shared methods below all write through psLog, so they need an instance to have been
        ' constructed first. Each new instance replaces the shared log.
        psLog = New EventLog("Application")
        psLog.Source = "BExAnalyzer"
    End Sub

    'Dispose overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

#Region "Registering of performance counter"

    ''' <summary>
    ''' Registers the performance counters
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared Sub CreatePerformanceCounter()
        Try
            psLog.WriteEntry("Trying to register performance counter for BExAddin")
            BExPerformanceCounter.InstallCounters()
            psLog.WriteEntry("Registering of performance counter successfull")
        Catch ex As Exception
            psLog.WriteEntry("Performance counters have not been created: " & ex.Message & " " & ex.StackTrace, _
              EventLogEntryType.Error)
            ' The entry above records the stack trace first. The rethrow aborts Install, so the
            ' GAC step never runs.
            Throw ex
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Runs the base installation and then the registration steps of this installer.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        ' The base installation runs before this installer's own registration steps.
        MyBase.Install(stateSaver)

        Install()
    End Sub


    ''' <summary>
    ''' Registers all com components
    ''' </summary>
    ''' <remarks>
    ''' Here, first Entries are made to the registry to call  BExAddins late-bound and no global registration is necessary.
    ''' Secondly, all 3rd-labeled components are made available in the global assembly cache to avoid collisions under .Net by installing more than one BExAnalyzer.
    ''' </remarks>
    Public Overloads Sub Install()
        ' A COM registration or counter failure is logged and propagates, and skips the steps
        ' after it.
        RegisterComComponents()
        CreatePerformanceCounter()

        InstallAssembliesToGAC()
    End Sub

    ''' <summary>
    ''' Registers the Com object BExConnect (BExADDIN.dll) in the registry via attributes of BExConnect
    ''' </summary>
    ''' <remarks>
    ''' Before starting the BExConnect, Excel ensures that the BExADDIN.dll is registerd, including the subsequent Assemblies.
    ''' </remarks>
    Private Shared Sub RegisterComComponents()
        psLog.WriteEntry("Trying to register BExADDIN.dll")
        Dim sRegServices As New RegistrationServices
        Try
            Dim BExConnectClass As Type = GetType(BExConnect)
            ' SetCodeBase writes the assembly's file location into the registry, so COM can load
            ' it from the install directory. False means no types were registered, and that is
            ' logged but not treated as an error.
            If sRegServices.RegisterAssembly(Assembly.GetAssembly(BExConnectClass), _
                AssemblyRegistrationFlags.SetCodeBase) Then
                psLog.WriteEntry("Registration of BExADDIN succeeded.")
            Else
                psLog.WriteEntry("Registration of BExADDIN did not succeed.")
            End If

        Catch ex As Exception
            ' Event ID 1, category 0. The rethrow fails the installation.
            psLog.WriteEntry( _
              "Registration of com components did not succeed: " & ex.Message & " " & ex.StackTrace, _
              EventLogEntryType.Error, 1, 0S)
            Throw
        End Try
    End Sub

    ''' ----------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   Installs the delivered third-party assemblies to the global assembly cache.
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------------------
    Private Shared Sub InstallAssembliesToGAC()
        Dim gp As New System.EnterpriseServices.Internal.Publish

        psLog.WriteEntry("Trying to put SAP.Connector.dll to GAC")

        Try
            ' All files are expected next to the executing assembly and are installed in this
            ' order. A SecurityException stops at the failing file, skips the rest and skips the
            ' success entry. Other exceptions propagate.
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\SAP.Connector.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\SAP.Connector.Rfc.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Core.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Shared.Base.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Shared.Windows.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Grid.Windows.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Tools.Base.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Tools.Windows.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Grid.Base.dll")
            gp.GacInstall(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "\Syncfusion.Edit.Windows.dll")
        Catch ex As SecurityException
            psLog.WriteEntry("BExInstaller.InstallAssembliesToGAC Registration of GlobalAssemblies failed: " & ex.Message)
            Exit Sub
        End Try
        ' This message names only the first file, but it means all ten were processed.
        psLog.WriteEntry("Successfully installed SAP.Connector.dll to GAC")

    End Sub

End Class
