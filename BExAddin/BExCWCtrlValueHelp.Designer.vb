<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BExCWCtrlValueHelp
    Inherits BExCWBaseParamSelection

    'UserControl-Dispose überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents utlValueHelpDD As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.utlValueHelpDD = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.SuspendLayout()
        '
        'utlValueHelpDD
        '
        Me.utlValueHelpDD.IsEditable = False
        Me.utlValueHelpDD.Location = New System.Drawing.Point(8, 8)
        Me.utlValueHelpDD.Name = "utlValueHelpDD"
        Me.utlValueHelpDD.Selections = Nothing
        Me.utlValueHelpDD.SelectorContext = Nothing
        Me.utlValueHelpDD.Size = New System.Drawing.Size(200, 21)
        Me.utlValueHelpDD.TabIndex = 0
        '
        'BExCWCtrlValueHelp
        '
        Me.Controls.Add(Me.utlValueHelpDD)
        Me.Name = "BExCWCtrlValueHelp"
        Me.Size = New System.Drawing.Size(224, 64)
        Me.ResumeLayout(False)

    End Sub

End Class
