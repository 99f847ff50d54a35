' A form that shows the global options object in a property grid with its help panel hidden, so
' those options can be edited. The container interface members and the checkbox handler have empty
' bodies.
Option Explicit On
Option Strict On

Partial Friend Class QDfTest
    Implements IQDPropPageContainer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Shadows the base ShowDialog overloads with one that shows the form modally and returns no
    ''' result.
    ''' </summary>
    Public Shadows Sub ShowDialog()
        MyBase.ShowDialog()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub QDfTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid edits the properties of QDgGlobal.Options itself.
        Me.oGrid.SelectedObject = QDgGlobal.Options
        Me.oGrid.HelpVisible = False
    End Sub

    Public Sub BeginInitCommand() Implements IQDPropPageContainer.BeginInitCommand

    End Sub

    Public Sub EndInitCommand() Implements IQDPropPageContainer.EndInitCommand

    End Sub

    Public Sub PropertyItemChangedHandler(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Implements IQDPropPageContainer.PropertyItemChangedHandler

    End Sub

    Public Sub ToolbarClickedHandler(ByRef iCancel As Boolean) Implements IQDPropPageContainer.ToolbarClickedHandler

    End Sub

End Class
