Namespace BExControls
#Region "enums"
''' <summary>
''' The Valid Contexts for the BlockingView
''' </summary>
''' <remarks></remarks>
Friend Enum Context
  ''' <summary>
  ''' About is 0, the starting context of BExBlockingView.
  ''' </summary>
  About = 0
  SplashScreen
End Enum

''' <summary>
''' Valid BEx Applications
''' </summary>
''' <remarks></remarks>
Public Enum BExApps
    Analyzer = 0
    Browser
    QueryDesigner
    ReportDesigner
    WebApplicationDesigner
    BEx_Addin = Analyzer
    eBExDesktop = Analyzer
End Enum
#End Region

#Region "Constants"
Public Module BExControlsConst
    ''' <summary>
    ''' Public enumeration defining controls registry behavior
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EnumRegMode
        ''' <summary>
        ''' Values are out of declaration order; ModeSetGet is 3, the sum of ModeGet 1 and ModeSet
        ''' 2. Checks compare by name.
        ''' </summary>
        ModeExplicit = 0        'only triggered via interface calls
        ModeSetGet = 3          'control investigates registry when ? and writes
        ModeGet = 1             'control only investigates registry when ?
        ModeSet = 2             'control only changes the registry when ?
        None = ModeExplicit
        eNone = ModeExplicit
        ModeReadOnly = ModeGet
        ModeWriteOnly = ModeSet
        ModeRW = ModeSetGet
        eLoadAndSave = ModeSetGet
    End Enum

End Module
#End Region
End Namespace
