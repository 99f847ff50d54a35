Partial Class SelSingleDropDown
    Inherits SelDropDownBase

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pSelectionView As SelUICtrlTableView

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pSelectionView = New SelUICtrlTableView
        Me.SuspendLayout()
        '
        'pSelectionView
        '
        Me.pSelectionView.Location = New System.Drawing.Point(0, 0)
        Me.pSelectionView.Name = "pSelectionView"
        Me.pSelectionView.Size = New System.Drawing.Size(160, 90)
        Me.pSelectionView.TabIndex = 4
        '
        'SelSingleDropDown
        '
        Me.Controls.Add(Me.pSelectionView)
        Me.Name = "SelSingleDropDown"
        Me.Size = New System.Drawing.Size(160, 95)
        Me.ResumeLayout(False)

    End Sub

End Class
