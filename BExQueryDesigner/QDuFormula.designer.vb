Option Explicit On
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Partial Class QDuFormula
    Inherits UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private WithEvents oDoubleTree As QDuDoubleTree

    Private WithEvents oTopPanel As System.Windows.Forms.Panel
    Private WithEvents oKeypadPanel As System.Windows.Forms.Panel
    Private WithEvents oButtonOperandsPanel As System.Windows.Forms.Panel
    Private WithEvents oKey9 As QDiButtonOperator
    Private WithEvents oKey8 As QDiButtonOperator
    Private WithEvents oKey7 As QDiButtonOperator
    Private WithEvents oKey6 As QDiButtonOperator
    Private WithEvents oKey5 As QDiButtonOperator
    Private WithEvents oKey4 As QDiButtonOperator
    Private WithEvents oKey3 As QDiButtonOperator
    Private WithEvents oKey2 As QDiButtonOperator
    Private WithEvents oKey1 As QDiButtonOperator
    Private WithEvents oKey0 As QDiButtonOperator
    Private WithEvents oKeyBracketLeft As QDiButtonOperator
    Private WithEvents oKeyBracketRight As QDiButtonOperator
    Private WithEvents oKeyDot As QDiButtonOperator
    Private WithEvents oKeyPotenz As QDiButtonOperator
    Private WithEvents oKeyDivide As QDiButtonOperator
    Private WithEvents oKeyMultiply As QDiButtonOperator
    Private WithEvents oKeySubtract As QDiButtonOperator
    Private WithEvents oKeyAdd As QDiButtonOperator
    Private WithEvents oKeyComma As QDiButtonOperator
    Private WithEvents oKeyUser1 As QDiButtonOperator
    Private WithEvents oKeyUser2 As QDiButtonOperator
    Friend WithEvents oEditPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents oEditControl As QDiEditControl
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents Button1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim config3 As Syncfusion.Windows.Forms.Edit.Implementation.Config.Config = New Syncfusion.Windows.Forms.Edit.Implementation.Config.Config
        Me.oTopPanel = New System.Windows.Forms.Panel
        Me.oKeypadPanel = New System.Windows.Forms.Panel
        Me.oKeyDot = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey0 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey9 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey8 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey7 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey6 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey5 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey4 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey3 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey2 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKey1 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oEditPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
        Me.oEditControl = New dramevel.bi.et.QueryDesigner.QDiEditControl
        Me.oKeyBracketLeft = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyBracketRight = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oButtonOperandsPanel = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.oKeyUser1 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyUser2 = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyComma = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyPotenz = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyDivide = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyMultiply = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeySubtract = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oKeyAdd = New dramevel.bi.et.QueryDesigner.QDiButtonOperator
        Me.oDoubleTree = New dramevel.bi.et.QueryDesigner.QDuDoubleTree
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oTopPanel.SuspendLayout()
        Me.oKeypadPanel.SuspendLayout()
        CType(Me.oEditPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oEditPanel.SuspendLayout()
        CType(Me.oEditControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oButtonOperandsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'oTopPanel
        '
        Me.oTopPanel.Controls.Add(Me.oKeypadPanel)
        Me.oTopPanel.Controls.Add(Me.oEditPanel)
        Me.oTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.oTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.oTopPanel.Name = "oTopPanel"
        Me.oTopPanel.Size = New System.Drawing.Size(430, 115)
        Me.oTopPanel.TabIndex = 0
        '
        'oKeypadPanel
        '
        Me.oKeypadPanel.Controls.Add(Me.oKeyDot)
        Me.oKeypadPanel.Controls.Add(Me.oKey0)
        Me.oKeypadPanel.Controls.Add(Me.oKey9)
        Me.oKeypadPanel.Controls.Add(Me.oKey8)
        Me.oKeypadPanel.Controls.Add(Me.oKey7)
        Me.oKeypadPanel.Controls.Add(Me.oKey6)
        Me.oKeypadPanel.Controls.Add(Me.oKey5)
        Me.oKeypadPanel.Controls.Add(Me.oKey4)
        Me.oKeypadPanel.Controls.Add(Me.oKey3)
        Me.oKeypadPanel.Controls.Add(Me.oKey2)
        Me.oKeypadPanel.Controls.Add(Me.oKey1)
        Me.oKeypadPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.oKeypadPanel.Location = New System.Drawing.Point(342, 0)
        Me.oKeypadPanel.Name = "oKeypadPanel"
        Me.oKeypadPanel.Size = New System.Drawing.Size(88, 115)
        Me.oKeypadPanel.TabIndex = 1
        '
        'oKeyDot
        '
        Me.oKeyDot.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyDot.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyDot.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyDot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyDot.IsMouseDown = False
        Me.oKeyDot.Location = New System.Drawing.Point(59, 86)
        Me.oKeyDot.Name = "oKeyDot"
        Me.oKeyDot.Offset = 0
        Me.oKeyDot.Size = New System.Drawing.Size(25, 25)
        Me.oKeyDot.TabIndex = 10
        Me.oKeyDot.Text = "Decimal Separator"
        Me.oKeyDot.UseVisualStyle = True
        '
        'oKey0
        '
        Me.oKey0.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey0.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey0.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey0.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey0.IsMouseDown = False
        Me.oKey0.Location = New System.Drawing.Point(4, 86)
        Me.oKey0.Name = "oKey0"
        Me.oKey0.Offset = 0
        Me.oKey0.Size = New System.Drawing.Size(52, 25)
        Me.oKey0.TabIndex = 9
        Me.oKey0.Text = "0"
        Me.oKey0.UseVisualStyle = True
        '
        'oKey9
        '
        Me.oKey9.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey9.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey9.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey9.IsMouseDown = False
        Me.oKey9.Location = New System.Drawing.Point(59, 58)
        Me.oKey9.Name = "oKey9"
        Me.oKey9.Offset = 0
        Me.oKey9.Size = New System.Drawing.Size(25, 25)
        Me.oKey9.TabIndex = 8
        Me.oKey9.Text = "9"
        Me.oKey9.UseVisualStyle = True
        '
        'oKey8
        '
        Me.oKey8.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey8.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey8.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey8.IsMouseDown = False
        Me.oKey8.Location = New System.Drawing.Point(31, 58)
        Me.oKey8.Name = "oKey8"
        Me.oKey8.Offset = 0
        Me.oKey8.Size = New System.Drawing.Size(25, 25)
        Me.oKey8.TabIndex = 7
        Me.oKey8.Text = "8"
        Me.oKey8.UseVisualStyle = True
        '
        'oKey7
        '
        Me.oKey7.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey7.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey7.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey7.IsMouseDown = False
        Me.oKey7.Location = New System.Drawing.Point(4, 58)
        Me.oKey7.Name = "oKey7"
        Me.oKey7.Offset = 0
        Me.oKey7.Size = New System.Drawing.Size(25, 25)
        Me.oKey7.TabIndex = 6
        Me.oKey7.Text = "7"
        Me.oKey7.UseVisualStyle = True
        '
        'oKey6
        '
        Me.oKey6.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey6.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey6.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey6.IsMouseDown = False
        Me.oKey6.Location = New System.Drawing.Point(59, 31)
        Me.oKey6.Name = "oKey6"
        Me.oKey6.Offset = 0
        Me.oKey6.Size = New System.Drawing.Size(25, 25)
        Me.oKey6.TabIndex = 5
        Me.oKey6.Text = "6"
        Me.oKey6.UseVisualStyle = True
        '
        'oKey5
        '
        Me.oKey5.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey5.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey5.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey5.IsMouseDown = False
        Me.oKey5.Location = New System.Drawing.Point(31, 31)
        Me.oKey5.Name = "oKey5"
        Me.oKey5.Offset = 0
        Me.oKey5.Size = New System.Drawing.Size(25, 25)
        Me.oKey5.TabIndex = 4
        Me.oKey5.Text = "5"
        Me.oKey5.UseVisualStyle = True
        '
        'oKey4
        '
        Me.oKey4.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey4.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey4.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey4.IsMouseDown = False
        Me.oKey4.Location = New System.Drawing.Point(4, 31)
        Me.oKey4.Name = "oKey4"
        Me.oKey4.Offset = 0
        Me.oKey4.Size = New System.Drawing.Size(25, 25)
        Me.oKey4.TabIndex = 3
        Me.oKey4.Text = "4"
        Me.oKey4.UseVisualStyle = True
        '
        'oKey3
        '
        Me.oKey3.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey3.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey3.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey3.IsMouseDown = False
        Me.oKey3.Location = New System.Drawing.Point(59, 4)
        Me.oKey3.Name = "oKey3"
        Me.oKey3.Offset = 0
        Me.oKey3.Size = New System.Drawing.Size(25, 25)
        Me.oKey3.TabIndex = 2
        Me.oKey3.Text = "3"
        Me.oKey3.UseVisualStyle = True
        '
        'oKey2
        '
        Me.oKey2.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey2.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey2.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey2.IsMouseDown = False
        Me.oKey2.Location = New System.Drawing.Point(31, 4)
        Me.oKey2.Name = "oKey2"
        Me.oKey2.Offset = 0
        Me.oKey2.Size = New System.Drawing.Size(25, 25)
        Me.oKey2.TabIndex = 1
        Me.oKey2.Text = "2"
        Me.oKey2.UseVisualStyle = True
        '
        'oKey1
        '
        Me.oKey1.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKey1.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKey1.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKey1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKey1.IsMouseDown = False
        Me.oKey1.Location = New System.Drawing.Point(4, 4)
        Me.oKey1.Name = "oKey1"
        Me.oKey1.Offset = 0
        Me.oKey1.Size = New System.Drawing.Size(25, 25)
        Me.oKey1.TabIndex = 0
        Me.oKey1.Text = "1"
        Me.oKey1.UseVisualStyle = True
        '
        'oEditPanel
        '
        Me.oEditPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oEditPanel.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oEditPanel.BorderColor = System.Drawing.SystemColors.Highlight
        Me.oEditPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.oEditPanel.Controls.Add(Me.oEditControl)
        Me.oEditPanel.Location = New System.Drawing.Point(0, 0)
        Me.oEditPanel.Name = "oEditPanel"
        Me.oEditPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.oEditPanel.Size = New System.Drawing.Size(342, 115)
        Me.oEditPanel.TabIndex = 11
        '
        'oEditControl
        '
        Me.oEditControl.AllowDrop = True
        Me.oEditControl.BackColor = System.Drawing.SystemColors.Window
        Me.oEditControl.Configurator = config3
        Me.oEditControl.ContextMenuEnabled = False
        Me.oEventDispatcher.SetDispatchEvents(Me.oEditControl, True)
        Me.oEditControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oEditControl.DropAllFiles = False
        Me.oEditControl.FileExtensions = New String() {".cs", ".vb", ".sql", ".xml", ".java", ".pas", ".html", ".htm", ".vbs", ".js"}
        Me.oEditControl.LoadConfigFile = False
        Me.oEditControl.Location = New System.Drawing.Point(2, 2)
        Me.oEditControl.Name = "oEditControl"
        Me.oEditControl.SaveOnClose = False
        Me.oEditControl.ShowHorizontalScroller = False
        Me.oEditControl.ShowHorizontalSplitters = False
        Me.oEditControl.ShowIndicatorMargin = False
        Me.oEditControl.ShowLineNumbers = False
        Me.oEditControl.ShowOutliningCollapsers = False
        Me.oEditControl.ShowSelectionMargin = False
        Me.oEditControl.ShowVerticalSplitters = False
        Me.oEditControl.Size = New System.Drawing.Size(336, 109)
        Me.oEditControl.StatusBarSettings.StatusPanel.MinWidth = 70
        Me.oEditControl.StatusBarSettings.TextPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.oEditControl.TabIndex = 1
        Me.oEditControl.Text = "edtCode"
        '
        'oKeyBracketLeft
        '
        Me.oKeyBracketLeft.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyBracketLeft.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyBracketLeft.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyBracketLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyBracketLeft.IsMouseDown = False
        Me.oKeyBracketLeft.Location = New System.Drawing.Point(154, 4)
        Me.oKeyBracketLeft.Name = "oKeyBracketLeft"
        Me.oKeyBracketLeft.Offset = 0
        Me.oKeyBracketLeft.Size = New System.Drawing.Size(25, 25)
        Me.oKeyBracketLeft.TabIndex = 6
        Me.oKeyBracketLeft.Text = "("
        Me.oKeyBracketLeft.UseVisualStyle = True
        '
        'oKeyBracketRight
        '
        Me.oKeyBracketRight.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyBracketRight.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyBracketRight.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyBracketRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyBracketRight.IsMouseDown = False
        Me.oKeyBracketRight.Location = New System.Drawing.Point(214, 4)
        Me.oKeyBracketRight.Name = "oKeyBracketRight"
        Me.oKeyBracketRight.Offset = 0
        Me.oKeyBracketRight.Size = New System.Drawing.Size(25, 25)
        Me.oKeyBracketRight.TabIndex = 8
        Me.oKeyBracketRight.Text = ")"
        Me.oKeyBracketRight.UseVisualStyle = True
        '
        'oButtonOperandsPanel
        '
        Me.oButtonOperandsPanel.Controls.Add(Me.Button1)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyUser1)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyUser2)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyBracketRight)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyComma)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyBracketLeft)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyPotenz)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyDivide)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyMultiply)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeySubtract)
        Me.oButtonOperandsPanel.Controls.Add(Me.oKeyAdd)
        Me.oButtonOperandsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.oButtonOperandsPanel.Location = New System.Drawing.Point(0, 115)
        Me.oButtonOperandsPanel.Name = "oButtonOperandsPanel"
        Me.oButtonOperandsPanel.Size = New System.Drawing.Size(430, 32)
        Me.oButtonOperandsPanel.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(352, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Button1"
        '
        'oKeyUser1
        '
        Me.oKeyUser1.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyUser1.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyUser1.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyUser1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyUser1.IsMouseDown = False
        Me.oKeyUser1.Location = New System.Drawing.Point(244, 4)
        Me.oKeyUser1.Name = "oKeyUser1"
        Me.oKeyUser1.Offset = 0
        Me.oKeyUser1.Size = New System.Drawing.Size(25, 25)
        Me.oKeyUser1.TabIndex = 10
        Me.oKeyUser1.Text = "%"
        Me.oKeyUser1.UseVisualStyle = True
        '
        'oKeyUser2
        '
        Me.oKeyUser2.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyUser2.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyUser2.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyUser2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyUser2.IsMouseDown = False
        Me.oKeyUser2.Location = New System.Drawing.Point(274, 4)
        Me.oKeyUser2.Name = "oKeyUser2"
        Me.oKeyUser2.Offset = 0
        Me.oKeyUser2.Size = New System.Drawing.Size(30, 25)
        Me.oKeyUser2.TabIndex = 9
        Me.oKeyUser2.Text = "%A"
        Me.oKeyUser2.UseVisualStyle = True
        '
        'oKeyComma
        '
        Me.oKeyComma.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyComma.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyComma.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyComma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyComma.IsMouseDown = False
        Me.oKeyComma.Location = New System.Drawing.Point(184, 4)
        Me.oKeyComma.Name = "oKeyComma"
        Me.oKeyComma.Offset = 0
        Me.oKeyComma.Size = New System.Drawing.Size(25, 25)
        Me.oKeyComma.TabIndex = 7
        Me.oKeyComma.Text = "Comma"
        Me.oKeyComma.UseVisualStyle = True
        '
        'oKeyPotenz
        '
        Me.oKeyPotenz.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyPotenz.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyPotenz.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyPotenz.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyPotenz.IsMouseDown = False
        Me.oKeyPotenz.Location = New System.Drawing.Point(124, 4)
        Me.oKeyPotenz.Name = "oKeyPotenz"
        Me.oKeyPotenz.Offset = 0
        Me.oKeyPotenz.Size = New System.Drawing.Size(25, 25)
        Me.oKeyPotenz.TabIndex = 5
        Me.oKeyPotenz.Text = "**"
        Me.oKeyPotenz.UseVisualStyle = True
        '
        'oKeyDivide
        '
        Me.oKeyDivide.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyDivide.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyDivide.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyDivide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyDivide.IsMouseDown = False
        Me.oKeyDivide.Location = New System.Drawing.Point(94, 4)
        Me.oKeyDivide.Name = "oKeyDivide"
        Me.oKeyDivide.Offset = 0
        Me.oKeyDivide.Size = New System.Drawing.Size(25, 25)
        Me.oKeyDivide.TabIndex = 4
        Me.oKeyDivide.Text = "/"
        Me.oKeyDivide.UseVisualStyle = True
        '
        'oKeyMultiply
        '
        Me.oKeyMultiply.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyMultiply.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyMultiply.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyMultiply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyMultiply.IsMouseDown = False
        Me.oKeyMultiply.Location = New System.Drawing.Point(64, 4)
        Me.oKeyMultiply.Name = "oKeyMultiply"
        Me.oKeyMultiply.Offset = 0
        Me.oKeyMultiply.Size = New System.Drawing.Size(25, 25)
        Me.oKeyMultiply.TabIndex = 3
        Me.oKeyMultiply.Text = "*"
        Me.oKeyMultiply.UseVisualStyle = True
        '
        'oKeySubtract
        '
        Me.oKeySubtract.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeySubtract.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeySubtract.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeySubtract.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeySubtract.IsMouseDown = False
        Me.oKeySubtract.Location = New System.Drawing.Point(34, 4)
        Me.oKeySubtract.Name = "oKeySubtract"
        Me.oKeySubtract.Offset = 0
        Me.oKeySubtract.Size = New System.Drawing.Size(25, 25)
        Me.oKeySubtract.TabIndex = 2
        Me.oKeySubtract.Text = "-"
        Me.oKeySubtract.UseVisualStyle = True
        '
        'oKeyAdd
        '
        Me.oKeyAdd.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oKeyAdd.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.Bump
        Me.oKeyAdd.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oKeyAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oKeyAdd.IsMouseDown = False
        Me.oKeyAdd.Location = New System.Drawing.Point(4, 4)
        Me.oKeyAdd.Name = "oKeyAdd"
        Me.oKeyAdd.Offset = 0
        Me.oKeyAdd.Size = New System.Drawing.Size(25, 25)
        Me.oKeyAdd.TabIndex = 1
        Me.oKeyAdd.Text = "+"
        Me.oKeyAdd.UseVisualStyle = True
        '
        'oDoubleTree
        '
        Me.oEventDispatcher.SetDispatchEvents(Me.oDoubleTree, True)
        Me.oDoubleTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oDoubleTree.Location = New System.Drawing.Point(0, 147)
        Me.oDoubleTree.Name = "oDoubleTree"
        Me.oDoubleTree.Size = New System.Drawing.Size(430, 201)
        Me.oDoubleTree.TabIndex = 5
        Me.oDoubleTree.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Text
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'QDuFormula
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.oDoubleTree)
        Me.Controls.Add(Me.oButtonOperandsPanel)
        Me.Controls.Add(Me.oTopPanel)
        Me.Name = "QDuFormula"
        Me.Size = New System.Drawing.Size(430, 348)
        Me.oTopPanel.ResumeLayout(False)
        Me.oKeypadPanel.ResumeLayout(False)
        CType(Me.oEditPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oEditPanel.ResumeLayout(False)
        CType(Me.oEditControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oButtonOperandsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
