Namespace BExSB

    Partial Public Class BExStatusBar
        Inherits Syncfusion.Windows.Forms.Tools.StatusBarAdv

        Friend WithEvents pnlText As Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
        Friend WithEvents pnlSystem As Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
        Friend WithEvents pnlBusy As Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
        Private components As System.ComponentModel.IContainer

#Region "Dispose"
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub
#End Region

#Region "Component Designer generated code"

        <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExStatusBar))

            Me.Alignment = Syncfusion.Windows.Forms.Tools.FlowAlignment.Justify
            Me.Border3DStyle = System.Windows.Forms.Border3DStyle.Flat
            Me.BorderColor = System.Drawing.Color.Transparent
            Me.BorderSides = System.Windows.Forms.Border3DSide.Top
            Me.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.CustomLayoutBounds = New System.Drawing.Rectangle(0, 0, 0, 0)
            Me.DockPadding.All = 2
            Me.Spacing = New System.Drawing.Size(0, 0)
            Me.pnlText = New Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
            Me.pnlSystem = New Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
            Me.pnlBusy = New Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
            Me.Name = "BEXStatusBAr"
            Me.Controls.Add(Me.pnlText)
            Me.Controls.Add(Me.pnlBusy)
            Me.Controls.Add(Me.pnlSystem)
            '
            'pnlText
            '
            Me.pnlText.Icon = CType(resources.GetObject("pnlText.Icon"), System.Drawing.Icon)
            Me.pnlText.Text = "..."
            Me.pnlText.Width = 355
            Me.pnlText.HAlign = Syncfusion.Windows.Forms.Tools.HorzFlowAlign.Justify
            Me.pnlText.Alignment = System.Windows.Forms.HorizontalAlignment.Left
            Me.pnlText.BorderColor = System.Drawing.Color.DarkGray
            Me.pnlText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlText.Name = "pnlMessage"
            '
            'pnlSystem
            '
            Me.pnlSystem.Text = "NC"
            Me.pnlSystem.Width = 100
            Me.pnlSystem.Alignment = System.Windows.Forms.HorizontalAlignment.Left
            Me.pnlSystem.HAlign = Syncfusion.Windows.Forms.Tools.HorzFlowAlign.Center
            Me.pnlSystem.BorderColor = System.Drawing.Color.DarkGray
            Me.pnlSystem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlSystem.Name = "pnlSystem"
            '
            'pnlBusy
            '
            Me.pnlBusy.Text = "  "
            Me.pnlBusy.Width = 27
            Me.pnlBusy.HAlign = Syncfusion.Windows.Forms.Tools.HorzFlowAlign.Center
            Me.pnlBusy.BorderColor = System.Drawing.Color.DarkGray
            Me.pnlBusy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlBusy.Name = "pnlBusy"
            BExSBMgr.RegisterSB(Me)
        End Sub

#End Region

    End Class

End Namespace
