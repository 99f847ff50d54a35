' Holds the ZIP form's settings: a mode that decides whether a dump is mailed and whether its file
' is deleted, plus the e-mail folder, size limit and dump file name. The constructor loads mode,
' size limit and mail folder from the registry, and it falls back to Prompt if reading the mode
' fails. Setting Mode or EMailSizeLimit writes the value back to the registry.
Imports System.Collections.Specialized
Imports dramevel.bi.et.common

''' <summary>Class SZFSettings Implements the Settings for the ZIP Form
''' </summary>
Public Class SZFSettings
    Protected Const cRegRoot As String = "BExMailTrace"
    Public Enum Modes
        Off = 0
        Prompt = 1
        PromptNoMail = 2
        Silent = 3
        SilentNoMail = 4
        SilentBG = 5
        SilentBGNoMail = 6
    End Enum
    Public Shared cEMAILTARGET As String = "mailtrace@support.example"
    Public FileCleanupList As New StringCollection
    Public Const cENCSTEPS As Integer = 20
    Public oMode As Modes = Modes.PromptNoMail
    Private mLastEmailFN As String
    Public Dir As String = "c:/temp/"
    Public Lean As Boolean = False
    Public oDelFile As Boolean = True
    Public MemorizeSettings As Boolean = True
    Public EMailDir As String = "c:/"
    Public oEMailSizeLimit As Integer = 460
    Public Sub New()
        Try
            ' The current field value, PromptNoMail, is passed as the default when the key is
            ' absent.
            oMode = CType(BExRegistryServices.GetRegAppSettingInt( _
                cRegRoot, "Mode", CInt(oMode)), Modes)
        Catch ex As Exception
            ' This goes through the property, so Prompt differs from the untouched field and is
            ' written to the registry.
            Mode = SZFSettings.Modes.Prompt
        End Try
        ' The setter always saves, so the loaded value, or 460 when absent, is written back on
        ' every construction.
        EMailSizeLimit = BExRegistryServices.GetRegAppSettingInt(cRegRoot, "EMailSizeLimit", EMailSizeLimit)
        EMailDir = BExRegistryServices.GetRegAppSetting(cRegRoot, "EMailDir", EMailDir)
        ' The fallback "C:/" keeps the trailing separator that the file name needs.
        If Not IO.Directory.Exists(EMailDir) Then
            EMailDir = "C:/"
        End If
    End Sub
    Public Property Mode() As Modes
        Get
            Return oMode
        End Get
        Set(ByVal Value As Modes)
            ' The registry is written only on a change, but the field is always updated.
            If Not Value = oMode Then
                BExRegistryServices.RegistrySet(cRegRoot, "Mode", CInt(Value).ToString)
            End If
            oMode = Value
        End Set
    End Property
    Public ReadOnly Property LastEmailFN() As String
        Get
            Return mLastEmailFN
        End Get
    End Property
    Public Function MakeEMailFileName() As String
        ' EMailDir is joined without a separator, so it must end with one. "HH" is the 24-hour
        ' clock, so 14:05 gives "_1405".
        mLastEmailFN = EMailDir & "bexdump_" & DateTime.Now.ToString("yyyyMMdd_HHmm") & ".dmp.zxx"
        Return mLastEmailFN
    End Function
    Public ReadOnly Property Mail() As Boolean
        Get
            ' True for Prompt, Silent and SilentBG; False for Off and every NoMail mode.
            Return oMode = Modes.Prompt Or _
                oMode = Modes.Silent Or _
                oMode = Modes.SilentBG
        End Get
    End Property
    Public Property DelFile() As Boolean
        Get
            ' Off returns True whatever oDelFile holds. In other modes the NoMail ones force
            ' False, so Silent gives oDelFile but SilentNoMail gives False.
            If Not oMode = Modes.Off Then
                If Not oDelFile OrElse oMode = Modes.PromptNoMail OrElse
                        oMode = Modes.SilentNoMail OrElse oMode = Modes.SilentBGNoMail Then
                    Return False
                End If
            End If
            Return True
        End Get
        Set(ByVal Value As Boolean)
            oDelFile = Value
        End Set
    End Property

    Public Property EMailSizeLimit() As Integer
        Get
            Return oEMailSizeLimit
        End Get
        Set(ByVal Value As Integer)
            oEMailSizeLimit = Value
            BExRegistryServices.RegistrySet(cRegRoot, "EMailSizeLimit", Value.ToString)
        End Set
    End Property
End Class
