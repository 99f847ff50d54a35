' Lets the user pick a data provider for a parameter and broadcasts each change, so that dependent
' editors can refill themselves. The constructor stores the parameter and uses its name as the
' key, then sets up the display. The display's change event updates the value and notifies the
' other editors through BExCWContext.
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.api

Public Class BExCWCtrlDPSelection
    Inherits BExCWBaseParamSelection

    Private pSelectedKey As String
    Private pSelectedValue As String

    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Friend Sub New(ByVal iItemParam As BExCWItemParam)

        Me.New()

        pItemParam = iItemParam
        pSelectedKey = iItemParam.Name

        InitControls(iItemParam)

    End Sub

    Private Sub InitControls(ByVal iItemParam As BExCWItemParam)

        Dim lParam As New BExParameter()
        ' The display is set up from the shared context item and a fresh default parameter object;
        ' nothing from iItemParam is passed to it.
        utlDataProviderDisplay.SetSettings(BExCWContext.Item, lParam)

    End Sub
    Private Sub utlDataProviderDisplay_DataProviderChanged() Handles utlDataProviderDisplay.DataProviderChanged
        ' VB string comparison treats Nothing as empty, so a first change to an empty name raises
        ' no event; only a real change notifies listeners.
        If pSelectedValue <> utlDataProviderDisplay.DataProviderName Then
            pSelectedValue = utlDataProviderDisplay.DataProviderName
            BExCWContext.RaiseSelectionChanged(Me)
        End If
    End Sub

    Friend Overrides Property SelectedKey() As String
        Get
            Return pSelectedKey
        End Get
        Set(ByVal Value As String)
            pSelectedKey = Value
        End Set
    End Property

    Friend Overrides Property SelectedValue() As String
        Get
            Return pSelectedValue
        End Get
        Set(ByVal Value As String)
            pSelectedValue = Value
        End Set
    End Property

    Friend Overrides Property ItemParam() As BExCWItemParam
        Get
            Return pItemParam
        End Get
        Set(ByVal Value As BExCWItemParam)
            pItemParam = Value
        End Set
    End Property

    ''' <summary>
    ''' Left empty, so this editor ignores every notification, including the one it raised itself.
    ''' </summary>
    Friend Overrides Sub HandleSelectionChanged(ByVal iSender As BExCWBaseParamSelection)
    End Sub
End Class
