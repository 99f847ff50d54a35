Partial Class QDuPropPageFilterState
  Inherits QDuPropPageBase

    Private components As System.ComponentModel.IContainer

    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oGroupSort As QDuPropItemDefaultGroup
    Friend WithEvents oGroupBoxSort As QDiGroupBox
    Friend WithEvents oSortInfo As QDiLabel
    Friend WithEvents oSortInfo2 As QDiLabel
    Friend WithEvents oActive As QDuPropItemCheckBox

    'The UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
    End Sub 'Dispose

    'Required by the Windows Form Designer
    'Do not modify the following procedure.
    'You can modify it using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oTabControl = New System.Windows.Forms.TabControl
        Me.oPageGeneral = New QDiTabPage
        Me.oGroupSort = New QDuPropItemDefaultGroup
        Me.oGroupBoxSort = New QDiGroupBox
        Me.oSortInfo = New QDiLabel
        Me.oActive = New QDuPropItemCheckBox
        Me.oSortInfo2 = New QDiLabel
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        DirectCast(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oGroupSort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSort.SuspendLayout()
        Me.oGroupBoxSort.SuspendLayout()
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(149, 327)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oGroupSort)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(141, 301)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oGroupSort
        '
        Me.oGroupSort.Checked = False
        Me.oGroupSort.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oGroupSort.Controls.Add(Me.oGroupBoxSort)
        Me.oGroupSort.ErrorProvider = Nothing
        Me.oGroupSort.GlobalDefault = Nothing
        Me.oGroupSort.GroupRendering = True
        Me.oGroupSort.Location = New System.Drawing.Point(5, 5)
        Me.oGroupSort.Name = "oGroupSort"
        Me.oGroupSort.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oGroupSort.PreventChangedEvent = False
        Me.oGroupSort.Size = New System.Drawing.Size(131, 225)
        Me.oGroupSort.TabIndex = 4
        Me.oGroupSort.Text = "Sorting support"
        Me.oGroupSort.ThreeState = False
        Me.oGroupSort.WithDefault = False
        '
        'oGroupBoxSort
        '
        Me.oGroupBoxSort.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupBoxSort.Controls.Add(Me.oSortInfo)
        Me.oGroupBoxSort.Controls.Add(Me.oActive)
        Me.oGroupBoxSort.Controls.Add(Me.oSortInfo2)
        Me.oGroupBoxSort.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupBoxSort.Location = New System.Drawing.Point(2, 15)
        Me.oGroupBoxSort.Name = "oGroupBoxSort"
        Me.oGroupBoxSort.Size = New System.Drawing.Size(129, 208)
        Me.oGroupBoxSort.TabIndex = 4
        Me.oGroupBoxSort.Text = "Sorting support"
        '
        'oSortInfo
        '
        Me.oSortInfo.AutoHeight = True
        Me.oSortInfo.Location = New System.Drawing.Point(0, 0)
        Me.oSortInfo.Name = "oSortInfo"
        Me.oSortInfo.Size = New System.Drawing.Size(129, 100)
        Me.oSortInfo.TabIndex = 0
        Me.oSortInfo.Text = "Your backend supports sorted display of navigation block. If you select this func" & _
            "tionality, the navigation block will be sorted in the order given in the area 'D" & _
            "efault values'."
        '
        'oActive
        '
        Me.oActive.Checked = False
        Me.oActive.ErrorProvider = Nothing
        Me.oActive.GlobalDefault = Nothing
        Me.oGroupBoxSort.SetLayoutExtension(Me.oActive, New QDhLayoutExtension(False, 0, 20, 0, 0, 0, False, False))
        Me.oActive.Location = New System.Drawing.Point(20, 105)
        Me.oActive.Name = "oActive"
        Me.oActive.PreventChangedEvent = False
        Me.oActive.Size = New System.Drawing.Size(109, 22)
        Me.oActive.TabIndex = 4
        Me.oActive.Text = "Active"
        Me.oActive.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oActive.WithDefault = False
        '
        'oSortInfo2
        '
        Me.oSortInfo2.AutoHeight = True
        Me.oGroupBoxSort.SetLayoutExtension(Me.oSortInfo2, New QDhLayoutExtension(False, 0, 20, 0, 0, 0, False, False))
        Me.oSortInfo2.Location = New System.Drawing.Point(20, 132)
        Me.oSortInfo2.Name = "oSortInfo2"
        Me.oSortInfo2.Size = New System.Drawing.Size(109, 76)
        Me.oSortInfo2.TabIndex = 0
        Me.oSortInfo2.Text = "Please note that the local filter now contains also all structures contained in q" & _
            "uery to allow sorting"
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'QDuPropPageFilterState
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageFilterState"
        Me.Size = New System.Drawing.Size(149, 327)
        DirectCast(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oGroupSort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSort.ResumeLayout(False)
        Me.oGroupBoxSort.ResumeLayout(False)
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
