Partial Class SelUICtrlCalendarView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbFrame As System.Windows.Forms.GroupBox
    Friend WithEvents mCalendar As System.Windows.Forms.MonthCalendar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbFrame = New System.Windows.Forms.GroupBox
        Me.mCalendar = New System.Windows.Forms.MonthCalendar
        Me.gbFrame.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFrame
        '
        Me.gbFrame.Controls.Add(Me.mCalendar)
        Me.gbFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFrame.Location = New System.Drawing.Point(0, 0)
        Me.gbFrame.Name = "gbFrame"
        Me.gbFrame.Size = New System.Drawing.Size(256, 256)
        Me.gbFrame.TabIndex = 1
        Me.gbFrame.TabStop = False
        '
        'mCalendar
        '
        Me.mCalendar.Anchor = CType(0, System.Windows.Forms.AnchorStyles)
        Me.mCalendar.Location = New System.Drawing.Point(48, 44)
        Me.mCalendar.MaxSelectionCount = 1
        Me.mCalendar.MinDate = New Date(1800, 1, 1, 0, 0, 0, 0)
        Me.mCalendar.Name = "mCalendar"
        Me.mCalendar.ShowWeekNumbers = True
        Me.mCalendar.TabIndex = 1
        Me.mCalendar.TitleBackColor = System.Drawing.SystemColors.ControlDark
        '
        'SelUICtrlCalendarView
        '
        Me.Controls.Add(Me.gbFrame)
        Me.Name = "SelUICtrlCalendarView"
        Me.Size = New System.Drawing.Size(256, 256)
        Me.gbFrame.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
