<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QDfTestLayout
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
        Finally
                MyBase.Dispose(disposing)
            End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oGroupTextPresentation As QDiGroupBox
    Friend WithEvents oValuePresentation As QDuPropItemComboBoxKeyed
    Friend WithEvents oValuePresentationText As QDuPropItemComboBoxKeyed
    Friend WithEvents QDuPropItemDefaultGroup1 As QDuPropItemDefaultGroup

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        Me.oGroupTextPresentation = New QDiGroupBox
        Me.oValuePresentation = New QDuPropItemComboBoxKeyed
        Me.oValuePresentationText = New QDuPropItemComboBoxKeyed
        Me.QDuPropItemDefaultGroup1 = New QDuPropItemDefaultGroup
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupTextPresentation.SuspendLayout()
        CType(Me.oValuePresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oValuePresentationText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QDuPropItemDefaultGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QDuPropItemDefaultGroup1.SuspendLayout()
        Me.SuspendLayout()
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.ItemSpace = 20
        Me.oLayoutGeneral.LayoutContainer = Nothing
        '
        'oGroupTextPresentation
        '
        Me.oGroupTextPresentation.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupTextPresentation.Controls.Add(Me.QDuPropItemDefaultGroup1)
        Me.oGroupTextPresentation.Controls.Add(Me.oValuePresentation)
        Me.oGroupTextPresentation.GroupLayout.LayoutDirection = Global.dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupTextPresentation.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupTextPresentation.Location = New System.Drawing.Point(48, 36)
        Me.oGroupTextPresentation.Name = "oGroupTextPresentation"
        Me.oGroupTextPresentation.Size = New System.Drawing.Size(273, 146)
        Me.oGroupTextPresentation.TabIndex = 8
        Me.oGroupTextPresentation.Text = "QDuGroupBox1"
        '
        'oValuePresentation
        '
        Me.oValuePresentation.ErrorProvider = Nothing
        Me.oValuePresentation.GlobalDefault = Nothing
        Me.oValuePresentation.Location = New System.Drawing.Point(0, 91)
        Me.oValuePresentation.Name = "oValuePresentation"
        Me.oValuePresentation.PreventChangedEvent = False
        Me.oValuePresentation.Size = New System.Drawing.Size(273, 55)
        Me.oValuePresentation.TabIndex = 0
        Me.oValuePresentation.Text = "Display as..."
        Me.oValuePresentation.TextDefault = "Use keyfigure setting"
        Me.oValuePresentation.WithVariables = True
        '
        'oValuePresentationText
        '
        Me.oValuePresentationText.ErrorProvider = Nothing
        Me.oValuePresentationText.GlobalDefault = Nothing
        Me.oValuePresentationText.Location = New System.Drawing.Point(1, 31)
        Me.oValuePresentationText.Name = "oValuePresentationText"
        Me.oValuePresentationText.PreventChangedEvent = False
        Me.oValuePresentationText.Size = New System.Drawing.Size(272, 55)
        Me.oValuePresentationText.TabIndex = 1
        Me.oValuePresentationText.Text = "Text kind"
        Me.oValuePresentationText.TextDefault = "Use keyfigure setting"
        Me.oValuePresentationText.WithVariables = True
        '
        'QDuPropItemDefaultGroup1
        '
        Me.QDuPropItemDefaultGroup1.Checked = False
        Me.QDuPropItemDefaultGroup1.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.QDuPropItemDefaultGroup1.Controls.Add(Me.oValuePresentationText)
        Me.QDuPropItemDefaultGroup1.ErrorProvider = Nothing
        Me.QDuPropItemDefaultGroup1.GlobalDefault = Nothing
        Me.QDuPropItemDefaultGroup1.GroupRendering = True
        Me.QDuPropItemDefaultGroup1.Location = New System.Drawing.Point(0, 0)
        Me.QDuPropItemDefaultGroup1.Name = "QDuPropItemDefaultGroup1"
        Me.QDuPropItemDefaultGroup1.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.QDuPropItemDefaultGroup1.PreventChangedEvent = False
        Me.QDuPropItemDefaultGroup1.Size = New System.Drawing.Size(273, 86)
        Me.QDuPropItemDefaultGroup1.TabIndex = 2
        Me.QDuPropItemDefaultGroup1.Text = "Label"
        Me.QDuPropItemDefaultGroup1.ThreeState = False
        '
        'QDfTestLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 388)
        Me.Controls.Add(Me.oGroupTextPresentation)
        Me.Name = "QDfTestLayout"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Text = "QDfTestLayout"
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupTextPresentation.ResumeLayout(False)
        CType(Me.oValuePresentation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oValuePresentationText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QDuPropItemDefaultGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QDuPropItemDefaultGroup1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
