Imports dramevel.bi.et.analyzer.api

Partial Class BExClippingYDisplay
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private WithEvents grpYCoord As System.Windows.Forms.GroupBox
    Private WithEvents radScrollY As System.Windows.Forms.RadioButton
    Private WithEvents radFullSizeY As System.Windows.Forms.RadioButton
    Private WithEvents radClipY As System.Windows.Forms.RadioButton

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.radScrollY = New System.Windows.Forms.RadioButton
        Me.radFullSizeY = New System.Windows.Forms.RadioButton
        Me.radClipY = New System.Windows.Forms.RadioButton
        Me.grpYCoord = New System.Windows.Forms.GroupBox
        Me.grpYCoord.SuspendLayout()
        Me.SuspendLayout()
        '
        'radScrollY
        '
        Me.radScrollY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radScrollY.Location = New System.Drawing.Point(16, 64)
        Me.radScrollY.Name = "radScrollY"
        Me.radScrollY.TabIndex = 2
        Me.radScrollY.Text = "Scroll"
        '
        'radFullSizeY
        '
        Me.radFullSizeY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radFullSizeY.Location = New System.Drawing.Point(16, 40)
        Me.radFullSizeY.Name = "radFullSizeY"
        Me.radFullSizeY.TabIndex = 1
        Me.radFullSizeY.Text = "Fullsize"
        '
        'radClipY
        '
        Me.radClipY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radClipY.Location = New System.Drawing.Point(16, 16)
        Me.radClipY.Name = "radClipY"
        Me.radClipY.TabIndex = 0
        Me.radClipY.Text = "Clip"
        '
        'grpYCoord
        '
        Me.grpYCoord.Controls.Add(Me.radClipY)
        Me.grpYCoord.Controls.Add(Me.radFullSizeY)
        Me.grpYCoord.Controls.Add(Me.radScrollY)
        Me.grpYCoord.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpYCoord.Location = New System.Drawing.Point(0, 0)
        Me.grpYCoord.Name = "grpYCoord"
        Me.grpYCoord.Size = New System.Drawing.Size(144, 96)
        Me.grpYCoord.TabIndex = 3
        Me.grpYCoord.TabStop = False
        Me.grpYCoord.Text = "Y-Coordinate"
        '
        'BExClippingYDisplay
        '
        Me.Controls.Add(Me.grpYCoord)
        Me.Name = "BExClippingYDisplay"
        Me.Size = New System.Drawing.Size(144, 96)
        Me.grpYCoord.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
