' A control that shows an exception obtained from the system. Init stores the QDbException in the
' control. The IQDControl, presentation and command-context members are fixed no-ops: Cursor
' ignores assignments and TechnicalNamePresentation always reports Nil. CommandContext returns a
' field that this file never assigns, so it stays Nothing.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Tools.XPMenus

''' <summary>
'''     Zeigt eine vom System geholte Exception an</summary>
Friend Class QDuException
    Implements IQDControl, IQDPresentationAware, IQDCommandContext

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "IQDControl"
    ''' <summary>
    '''     Wird benötigt. Stellt sicher, das der Mauszeiger im UserControl immer als Pfeil dargestellt wird </summary>
    Public Shadows Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            ' The getter hands back the inherited cursor, while the setter below discards every
            ' value, so callers cannot change the cursor through this interface.
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
        End Set
    End Property
    Public Sub InitContextMenu(ByVal iPopupMenuManager As PopupMenusManager, ByVal iPopupMenu As PopupMenu) Implements IQDControl.InitContextMenu

    End Sub
    Public Sub InitImageLists() Implements IQDControl.InitImageLists

    End Sub
    Public Sub InitTexts() Implements IQDControl.InitTexts

    End Sub
    Public Sub InitCommands() Implements IQDControl.InitCommands

    End Sub
#End Region

#Region "IQDPresentationAware"
    ''' <summary>
    '''     Für IQDPresentationAware </summary>
    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDPresentationAware.TechnicalNamePresentation, IQDControl.TechnicalNamePresentation
        Get
            ' The setter is empty, so the value read back is Nil no matter what was assigned.
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
        End Set
    End Property
#End Region

#Region "IQDCommandConext"
    ''' <summary>
    '''     Referenz auf den MasterCommandContext </summary>
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CommandContext() As QDbCommandContext Implements IQDCommandContext.CommandContext
        Get
            Return Me.mCommandContext
        End Get
    End Property
    Private mCommandContext As QDbCommandContext = Nothing
#End Region

#Region "Behaviour"
    ''' <summary>
    ''' Always returns True. Its only work is remembering the exception, plus an entry trace in
    ''' debug builds when gDebugTraceUserFunction is set.
    ''' </summary>
    Public Function Init(ByVal iException As QDbException) As Boolean
        Const cFunctionName As String = QDgGlobal.cFunctionName & "Init" ' (iException : QDbException) : Boolean"
        Const cFunctionVersion As Int16 = 0

        Dim lResult As Boolean = True

#If DEBUG Then
        If gDebugTraceUserFunction Then
            QDgGlobal.TraceUserFunctionEntry(cFunctionName, cFunctionVersion)
        End If
#End If

        mException = iException

        Return lResult
    End Function
#End Region

#Region "Hinter Oberflaeche"
    Private mException As QDbException = Nothing
#End Region

End Class
