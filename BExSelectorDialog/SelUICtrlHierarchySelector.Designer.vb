Imports System.ComponentModel
Partial Class SelUICtrlHierarchySelector
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmbHierarchies As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmbHierarchies = New System.Windows.Forms.ComboBox
        Me.ttHierSelector = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'cmbHierarchies
        '
        Me.cmbHierarchies.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmbHierarchies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHierarchies.Location = New System.Drawing.Point(0, 0)
        Me.cmbHierarchies.Name = "cmbHierarchies"
        Me.cmbHierarchies.Size = New System.Drawing.Size(161, 21)
        Me.cmbHierarchies.TabIndex = 0
        '
        'SelUICtrlHierarchySelector
        '
        Me.Controls.Add(Me.cmbHierarchies)
        Me.Name = "SelUICtrlHierarchySelector"
        Me.Size = New System.Drawing.Size(160, 21)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttHierSelector As System.Windows.Forms.ToolTip

End Class
