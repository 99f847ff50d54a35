' Base user control whose hooks do nothing by default: InitContextMenu adds no entries, and
' TechnicalNamePresentation always reports Nil and ignores writes.
Option Strict Off
Option Explicit On

Imports Syncfusion.Windows.Forms.Tools.XPMenus

Friend Class QDiControl
    Inherits UserControl

#Region "QDiControl"
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuViewer As PopupMenusManager, ByVal iPopupMenu As PopupMenu)

    End Sub

#End Region

#Region "QDIPresentationAware"
    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
        End Set
    End Property
#End Region
End Class
