Imports dramevel.bi.et.analyzer.api

Partial Class BExClippingDisplay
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

    Private WithEvents grpXCoord As System.Windows.Forms.GroupBox
    Private WithEvents grpYCoord As System.Windows.Forms.GroupBox
    Private WithEvents radScrollX As System.Windows.Forms.RadioButton
    Private WithEvents radScrollY As System.Windows.Forms.RadioButton
    Private WithEvents radFullsizeX As System.Windows.Forms.RadioButton
    Private WithEvents radClipX As System.Windows.Forms.RadioButton
    Private WithEvents radFullsizeY As System.Windows.Forms.RadioButton
    Private WithEvents radClipY As System.Windows.Forms.RadioButton
   
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpXCoord = New System.Windows.Forms.GroupBox
        Me.radScrollX = New System.Windows.Forms.RadioButton
        Me.radFullsizeX = New System.Windows.Forms.RadioButton
        Me.radClipX = New System.Windows.Forms.RadioButton
        Me.grpYCoord = New System.Windows.Forms.GroupBox
        Me.radScrollY = New System.Windows.Forms.RadioButton
        Me.radFullsizeY = New System.Windows.Forms.RadioButton
        Me.radClipY = New System.Windows.Forms.RadioButton
        Me.grpXCoord.SuspendLayout()
        Me.grpYCoord.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpXCoord
        '
        Me.grpXCoord.Controls.Add(Me.radScrollX)
        Me.grpXCoord.Controls.Add(Me.radFullsizeX)
        Me.grpXCoord.Controls.Add(Me.radClipX)
        Me.grpXCoord.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpXCoord.Location = New System.Drawing.Point(0, 0)
        Me.grpXCoord.Name = "grpXCoord"
        Me.grpXCoord.Size = New System.Drawing.Size(120, 112)
        Me.grpXCoord.TabIndex = 0
        Me.grpXCoord.TabStop = False
        Me.grpXCoord.Text = "X Coordinate"
        '
        'radScrollX
        '
        Me.radScrollX.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radScrollX.Location = New System.Drawing.Point(8, 80)
        Me.radScrollX.Name = "radScrollX"
        Me.radScrollX.TabIndex = 2
        Me.radScrollX.Text = "Scroll"
        '
        'radFullsizeX
        '
        Me.radFullsizeX.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radFullsizeX.Location = New System.Drawing.Point(8, 48)
        Me.radFullsizeX.Name = "radFullsizeX"
        Me.radFullsizeX.TabIndex = 1
        Me.radFullsizeX.Text = "Fullsize"
        '
        'radClipX
        '
        Me.radClipX.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radClipX.Location = New System.Drawing.Point(8, 16)
        Me.radClipX.Name = "radClipX"
        Me.radClipX.TabIndex = 0
        Me.radClipX.Text = "Clip"
        '
        'grpYCoord
        '
        Me.grpYCoord.Controls.Add(Me.radScrollY)
        Me.grpYCoord.Controls.Add(Me.radFullsizeY)
        Me.grpYCoord.Controls.Add(Me.radClipY)
        Me.grpYCoord.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpYCoord.Location = New System.Drawing.Point(128, 0)
        Me.grpYCoord.Name = "grpYCoord"
        Me.grpYCoord.Size = New System.Drawing.Size(144, 112)
        Me.grpYCoord.TabIndex = 1
        Me.grpYCoord.TabStop = False
        Me.grpYCoord.Text = "Y Coordinate"
        '
        'radScrollY
        '
        Me.radScrollY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radScrollY.Location = New System.Drawing.Point(8, 80)
        Me.radScrollY.Name = "radScrollY"
        Me.radScrollY.TabIndex = 2
        Me.radScrollY.Text = "Scroll"
        '
        'radFullsizeY
        '
        Me.radFullsizeY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radFullsizeY.Location = New System.Drawing.Point(8, 48)
        Me.radFullsizeY.Name = "radFullsizeY"
        Me.radFullsizeY.TabIndex = 1
        Me.radFullsizeY.Text = "Fullsize"
        '
        'radClipY
        '
        Me.radClipY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radClipY.Location = New System.Drawing.Point(8, 16)
        Me.radClipY.Name = "radClipY"
        Me.radClipY.TabIndex = 0
        Me.radClipY.Text = "Clip"
        '
        'BExClippingDisplay
        '
        Me.Controls.Add(Me.grpYCoord)
        Me.Controls.Add(Me.grpXCoord)
        Me.Name = "BExClippingDisplay"
        Me.Size = New System.Drawing.Size(272, 112)
        Me.grpXCoord.ResumeLayout(False)
        Me.grpYCoord.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
