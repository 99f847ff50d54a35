<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BExCWCtrlSingleSelection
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

    Friend WithEvents cmbSingleSelection As System.Windows.Forms.ComboBox
    Friend WithEvents lblParamName As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbSingleSelection = New System.Windows.Forms.ComboBox
        Me.lblParamName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmbSingleSelection
        '
        Me.cmbSingleSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSingleSelection.Location = New System.Drawing.Point(150, 0)
        Me.cmbSingleSelection.Name = "cmbSingleSelection"
        Me.cmbSingleSelection.Size = New System.Drawing.Size(152, 21)
        Me.cmbSingleSelection.TabIndex = 0
        '
        'lblParamName
        '
        Me.lblParamName.Location = New System.Drawing.Point(0, 0)
        Me.lblParamName.Name = "lblParamName"
        Me.lblParamName.Size = New System.Drawing.Size(150, 24)
        Me.lblParamName.TabIndex = 1
        Me.lblParamName.Text = "Param Name"
        Me.lblParamName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BExCWCtrlSingleSelection
        '
        Me.Controls.Add(Me.lblParamName)
        Me.Controls.Add(Me.cmbSingleSelection)
        Me.Name = "BExCWCtrlSingleSelection"
        Me.Size = New System.Drawing.Size(300, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
