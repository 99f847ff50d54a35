' Hosts one parameter editor, chosen from the parameter's category, and relays shared
' selection-change notifications to it. Reads and writes of the key and value pass straight to the
' hosted editor. The subscription made in the constructor is removed when this control is
' disposed.
Imports System.Windows.Forms
Public Class BExCWCtrlParamSelection
    Inherits System.Windows.Forms.UserControl

    Private WithEvents pControl As BExCWBaseParamSelection
    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Friend Sub New(ByVal iItemParam As BExCWItemParam)

        Me.New()

        ' Single values and dimension/key figure lists share the combo-box editor; data providers
        ' and characteristic values each get their own editor.
        Select Case iItemParam.ParamCategory
            Case CWTParamCategory.SingleValue
                pControl = New BExCWCtrlSingleSelection(iItemParam)
            Case CWTParamCategory.MultipleValue
            Case CWTParamCategory.DataProvider
                pControl = New BExCWCtrlDPSelection(iItemParam)
            Case CWTParamCategory.DimensionAndKeyFigureList
                pControl = New BExCWCtrlSingleSelection(iItemParam)
            Case CWTParamCategory.CharacteristicValues
                pControl = New BExCWCtrlValueHelp(iItemParam)
        End Select
        ' The inner editor fills this host from its top-left corner, at the host's size as it
        ' stands during construction.
        pControl.Location = New Point(0, 0)
        pControl.Size = Me.Size
        Me.Controls.Add(pControl)
        AddHandler BExCWContext.SelectionChanged, AddressOf HandleSelectionChanged

    End Sub

    Friend Property SelectedKey() As String
        Get
            Return pControl.SelectedKey
        End Get
        Set(ByVal Value As String)
            pControl.SelectedKey = Value
        End Set
    End Property

    Friend Property SelectedValue() As String
        Get
            Return pControl.SelectedValue
        End Get
        Set(ByVal Value As String)
            pControl.SelectedValue = Value
        End Set
    End Property

    Private Sub HandleSelectionChanged(ByVal iSender As BExCWBaseParamSelection)
        pControl.HandleSelectionChanged(iSender)
    End Sub

    Private Sub ReleaseSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Detaching here keeps the shared event from calling into a disposed control.
        RemoveHandler BExCWContext.SelectionChanged, AddressOf HandleSelectionChanged
    End Sub

End Class
