<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QDuAssistant
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents WizardContainer1 As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents oAssistantStart As QDAssistant
    Friend WithEvents oHeadDocu As QDuAssistantLabel
    Friend WithEvents oParaDocu As QDuAssistantLabel
    Friend WithEvents oLinkDocuOverview As QDuAssistantLabel
    Friend WithEvents oLinkDocu As QDuAssistantLabel
    Friend WithEvents oHeadNew As QDuAssistantLabel
    Friend WithEvents oParaNew As QDuAssistantLabel
    Friend WithEvents oLinkNew As QDuAssistantLabel
    Friend WithEvents oHeadOpen As QDuAssistantLabel
    Friend WithEvents oParaOpenRecent As QDuAssistantLabel
    Friend WithEvents oLinkRecent1 As QDuAssistantLabel
    Friend WithEvents oLinkRecent2 As QDuAssistantLabel
    Friend WithEvents oLinkRecent3 As QDuAssistantLabel
    Friend WithEvents oLinkRecent4 As QDuAssistantLabel
    Friend WithEvents oParaOpen As QDuAssistantLabel
    Friend WithEvents oLinkOpen As QDuAssistantLabel
    Friend WithEvents oAssistantFilter As QDAssistant
    Friend WithEvents oParaFilterSpace As QDuAssistantLabel
    Friend WithEvents oLinkFilterSpace As QDuAssistantLabel
    Friend WithEvents oParaFilterStart As QDuAssistantLabel
    Friend WithEvents oLinkFilterStart As QDuAssistantLabel
    Friend WithEvents oTaskPageStart As Syncfusion.Windows.Forms.Tools.XPTaskPage
    Friend WithEvents oTaskPageFilter As Syncfusion.Windows.Forms.Tools.XPTaskPage
    Friend WithEvents oHeadFilterSpace As QDuAssistantLabel
    Friend WithEvents oHeadFilterStart As QDuAssistantLabel
    Friend WithEvents oTaskPageView As Syncfusion.Windows.Forms.Tools.XPTaskPage
    Friend WithEvents oAssistantView As QDAssistant
    Friend WithEvents oHeadAggregated As QDuAssistantLabel
    Friend WithEvents oParaAggregated As QDuAssistantLabel
    Friend WithEvents oLinkAggregated As QDuAssistantLabel
    Friend WithEvents oHeadRows As QDuAssistantLabel
    Friend WithEvents oParaRows As QDuAssistantLabel
    Friend WithEvents oLinkRows As QDuAssistantLabel
    Friend WithEvents oHeadColumns As QDuAssistantLabel
    Friend WithEvents oParaColumns As QDuAssistantLabel
    Friend WithEvents oLinkColumns As QDuAssistantLabel
    Friend WithEvents oAssistantPages As Syncfusion.Windows.Forms.Tools.XPTaskPane
    Friend WithEvents oTaskPageMessageHelp As Syncfusion.Windows.Forms.Tools.XPTaskPage
    Friend WithEvents oAssistantMessageHelp As QDAssistant
    Friend WithEvents oHeadMessageHelp As QDuAssistantLabel
    Friend WithEvents oParaMessageLocate As QDuAssistantLabel
    Friend WithEvents oLinkMessageLocate As QDuAssistantLabel
    Friend WithEvents oParaMessageHelp As QDuAssistantLabel
    Friend WithEvents oLinkMessageHelp As QDuAssistantLabel
    Friend WithEvents oHeadMessageSolve As QDuAssistantLabel
    Friend WithEvents oParaMessageSolve As QDuAssistantLabel
    Friend WithEvents oLinkMessageSolve1 As QDuAssistantLabel
    Friend WithEvents oLinkMessageSolve3 As QDuAssistantLabel
    Friend WithEvents oLinkMessageSolve2 As QDuAssistantLabel
    Friend WithEvents oLinkMessageSolve4 As QDuAssistantLabel

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDuAssistant))
        Me.oAssistantPages = New Syncfusion.Windows.Forms.Tools.XPTaskPane
        Me.WizardContainer1 = New Syncfusion.Windows.Forms.Tools.WizardContainer
        Me.oTaskPageStart = New Syncfusion.Windows.Forms.Tools.XPTaskPage
        Me.oAssistantStart = New dramevel.bi.et.QueryDesigner.QDAssistant
        Me.oHeadDocu = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaDocu = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkDocuOverview = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkDocu = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oHeadNew = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaNew = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkNew = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oHeadOpen = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaOpenRecent = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkRecent1 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkRecent2 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkRecent3 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkRecent4 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaOpen = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkOpen = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oTaskPageFilter = New Syncfusion.Windows.Forms.Tools.XPTaskPage
        Me.oAssistantFilter = New dramevel.bi.et.QueryDesigner.QDAssistant
        Me.oHeadFilterSpace = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaFilterSpace = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkFilterSpace = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oHeadFilterStart = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaFilterStart = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkFilterStart = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oTaskPageView = New Syncfusion.Windows.Forms.Tools.XPTaskPage
        Me.oAssistantView = New dramevel.bi.et.QueryDesigner.QDAssistant
        Me.oHeadAggregated = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaAggregated = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkAggregated = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oHeadRows = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaRows = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkRows = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oHeadColumns = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaColumns = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkColumns = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oTaskPageMessageHelp = New Syncfusion.Windows.Forms.Tools.XPTaskPage
        Me.oAssistantMessageHelp = New dramevel.bi.et.QueryDesigner.QDAssistant
        Me.oHeadMessageHelp = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaMessageLocate = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkMessageLocate = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaMessageHelp = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkMessageHelp = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oHeadMessageSolve = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oParaMessageSolve = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkMessageSolve1 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkMessageSolve2 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkMessageSolve3 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        Me.oLinkMessageSolve4 = New dramevel.bi.et.QueryDesigner.QDuAssistantLabel
        CType(Me.oAssistantPages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oAssistantPages.SuspendLayout()
        Me.WizardContainer1.SuspendLayout()
        CType(Me.oTaskPageStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTaskPageStart.SuspendLayout()
        Me.oAssistantStart.SuspendLayout()
        CType(Me.oTaskPageFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTaskPageFilter.SuspendLayout()
        Me.oAssistantFilter.SuspendLayout()
        CType(Me.oTaskPageView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTaskPageView.SuspendLayout()
        Me.oAssistantView.SuspendLayout()
        CType(Me.oTaskPageMessageHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTaskPageMessageHelp.SuspendLayout()
        Me.oAssistantMessageHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'oAssistantPages
        '
        Me.oAssistantPages.AccessibleDescription = "0"
        Me.oAssistantPages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oAssistantPages.Controls.Add(Me.WizardContainer1)
        '
        '
        '
        Me.oAssistantPages.DownScroll.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oAssistantPages.DownScroll.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantPages.DownScroll.Name = "DownScrollBar"
        Me.oAssistantPages.DownScroll.Size = New System.Drawing.Size(192, 10)
        Me.oAssistantPages.DownScroll.TabIndex = 5
        Me.oAssistantPages.DownScroll.Visible = False
        Me.oAssistantPages.Header.Controls.Add(Me.oAssistantPages.HeaderLabel)
        Me.oAssistantPages.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.oAssistantPages.Header.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantPages.Header.Name = "header"
        Me.oAssistantPages.Header.Size = New System.Drawing.Size(208, 22)
        Me.oAssistantPages.Header.TabIndex = 2
        '
        'oAssistantPages.HeaderMenuItem
        '
        Me.oAssistantPages.HeaderMenuItem.CategoryIndex = -1
        Me.oAssistantPages.HeaderMenuItem.ID = ""
        Me.oAssistantPages.HeaderMenuItem.ImageIndex = 2
        Me.oAssistantPages.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantPages.Name = "oAssistantPages"
        Me.oAssistantPages.SelectedPage = Me.oTaskPageStart
        Me.oAssistantPages.Size = New System.Drawing.Size(208, 504)
        Me.oAssistantPages.TabIndex = 0
        Me.oAssistantPages.TaskPages = New Syncfusion.Windows.Forms.Tools.XPTaskPage() {Me.oTaskPageStart, Me.oTaskPageFilter, Me.oTaskPageView, Me.oTaskPageMessageHelp}
        Me.oAssistantPages.TaskPanePageContainer = Me.WizardContainer1
        '
        '
        '
        Me.oAssistantPages.UpScroll.Location = New System.Drawing.Point(0, 22)
        Me.oAssistantPages.UpScroll.Name = "UpScrollBar"
        Me.oAssistantPages.UpScroll.Size = New System.Drawing.Size(192, 10)
        Me.oAssistantPages.UpScroll.TabIndex = 4
        Me.oAssistantPages.UpScroll.Visible = False
        '
        'WizardContainer1
        '
        Me.WizardContainer1.Controls.Add(Me.oTaskPageStart)
        Me.WizardContainer1.Controls.Add(Me.oTaskPageFilter)
        Me.WizardContainer1.Controls.Add(Me.oTaskPageView)
        Me.WizardContainer1.Controls.Add(Me.oTaskPageMessageHelp)
        Me.WizardContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardContainer1.Location = New System.Drawing.Point(0, 22)
        Me.WizardContainer1.Name = "WizardContainer1"
        Me.WizardContainer1.Size = New System.Drawing.Size(208, 482)
        Me.WizardContainer1.TabIndex = 3
        '
        'oTaskPageStart
        '
        Me.oTaskPageStart.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTaskPageStart.BorderColor = System.Drawing.Color.Black
        Me.oTaskPageStart.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oTaskPageStart.Controls.Add(Me.oAssistantStart)
        Me.oTaskPageStart.LayoutName = "StartPage"
        Me.oTaskPageStart.Location = New System.Drawing.Point(0, 0)
        Me.oTaskPageStart.Name = "oTaskPageStart"
        Me.oTaskPageStart.NextPage = Me.oTaskPageFilter
        Me.oTaskPageStart.PreviousPage = Nothing
        Me.oTaskPageStart.Size = New System.Drawing.Size(208, 482)
        Me.oTaskPageStart.TabIndex = 0
        Me.oTaskPageStart.Title = "Start query definition"
        '
        'oAssistantStart
        '
        Me.oAssistantStart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oAssistantStart.AutoScroll = True
        Me.oAssistantStart.BackColor = System.Drawing.SystemColors.Window
        Me.oAssistantStart.Controls.Add(Me.oHeadDocu)
        Me.oAssistantStart.Controls.Add(Me.oParaDocu)
        Me.oAssistantStart.Controls.Add(Me.oLinkDocuOverview)
        Me.oAssistantStart.Controls.Add(Me.oLinkDocu)
        Me.oAssistantStart.Controls.Add(Me.oHeadNew)
        Me.oAssistantStart.Controls.Add(Me.oParaNew)
        Me.oAssistantStart.Controls.Add(Me.oLinkNew)
        Me.oAssistantStart.Controls.Add(Me.oHeadOpen)
        Me.oAssistantStart.Controls.Add(Me.oParaOpenRecent)
        Me.oAssistantStart.Controls.Add(Me.oLinkRecent1)
        Me.oAssistantStart.Controls.Add(Me.oLinkRecent2)
        Me.oAssistantStart.Controls.Add(Me.oLinkRecent3)
        Me.oAssistantStart.Controls.Add(Me.oLinkRecent4)
        Me.oAssistantStart.Controls.Add(Me.oParaOpen)
        Me.oAssistantStart.Controls.Add(Me.oLinkOpen)
        Me.oAssistantStart.ImageList = Nothing
        Me.oAssistantStart.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantStart.Name = "oAssistantStart"
        Me.oAssistantStart.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.oAssistantStart.Size = New System.Drawing.Size(208, 482)
        Me.oAssistantStart.TabIndex = 2
        '
        'oHeadDocu
        '
        Me.oHeadDocu.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadDocu.Command = Nothing
        Me.oHeadDocu.IgnoreCommandText = False
        Me.oHeadDocu.Image = Nothing
        Me.oHeadDocu.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadDocu.ImageIndex = -1
        Me.oHeadDocu.ImageList = Nothing
        Me.oHeadDocu.Indent = 0
        Me.oHeadDocu.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadDocu.Location = New System.Drawing.Point(10, 0)
        Me.oHeadDocu.Name = "oHeadDocu"
        Me.oHeadDocu.ParentLabel = Nothing
        Me.oHeadDocu.Showable = True
        Me.oHeadDocu.Size = New System.Drawing.Size(188, 33)
        Me.oHeadDocu.Skip = 10
        Me.oHeadDocu.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadDocu.TabIndex = 0
        Me.oHeadDocu.Text = "Before you start"
        Me.oHeadDocu.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadDocu.TextIndent = -1
        Me.oHeadDocu.Underline = True
        '
        'oParaDocu
        '
        Me.oParaDocu.BackColor = System.Drawing.SystemColors.Window
        Me.oParaDocu.Command = Nothing
        Me.oParaDocu.IgnoreCommandText = False
        Me.oParaDocu.Image = Nothing
        Me.oParaDocu.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaDocu.ImageIndex = -1
        Me.oParaDocu.ImageList = Nothing
        Me.oParaDocu.Indent = 5
        Me.oParaDocu.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaDocu.Location = New System.Drawing.Point(10, 33)
        Me.oParaDocu.Name = "oParaDocu"
        Me.oParaDocu.ParentLabel = Me.oHeadDocu
        Me.oParaDocu.Showable = True
        Me.oParaDocu.Size = New System.Drawing.Size(188, 58)
        Me.oParaDocu.Skip = 0
        Me.oParaDocu.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaDocu.TabIndex = 1
        Me.oParaDocu.Text = "If you need any information about the Query Designer you can use these documenta" & _
            "tion links"
        Me.oParaDocu.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaDocu.TextIndent = -1
        Me.oParaDocu.Underline = False
        '
        'oLinkDocuOverview
        '
        Me.oLinkDocuOverview.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkDocuOverview.Command = Nothing
        Me.oLinkDocuOverview.IgnoreCommandText = False
        Me.oLinkDocuOverview.Image = Nothing
        Me.oLinkDocuOverview.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkDocuOverview.ImageIndex = -1
        Me.oLinkDocuOverview.ImageList = Nothing
        Me.oLinkDocuOverview.Indent = 20
        Me.oLinkDocuOverview.LinkArea = New System.Windows.Forms.LinkArea(0, 23)
        Me.oLinkDocuOverview.Location = New System.Drawing.Point(10, 91)
        Me.oLinkDocuOverview.Name = "oLinkDocuOverview"
        Me.oLinkDocuOverview.ParentLabel = Me.oParaDocu
        Me.oLinkDocuOverview.Showable = True
        Me.oLinkDocuOverview.Size = New System.Drawing.Size(188, 18)
        Me.oLinkDocuOverview.Skip = 0
        Me.oLinkDocuOverview.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkDocuOverview.TabIndex = 2
        Me.oLinkDocuOverview.Text = "Query Designer overview"
        Me.oLinkDocuOverview.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkDocuOverview.TextIndent = -1
        Me.oLinkDocuOverview.Underline = False
        '
        'oLinkDocu
        '
        Me.oLinkDocu.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkDocu.Command = Nothing
        Me.oLinkDocu.IgnoreCommandText = False
        Me.oLinkDocu.Image = Nothing
        Me.oLinkDocu.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkDocu.ImageIndex = -1
        Me.oLinkDocu.ImageList = Nothing
        Me.oLinkDocu.Indent = 20
        Me.oLinkDocu.LinkArea = New System.Windows.Forms.LinkArea(0, 32)
        Me.oLinkDocu.Location = New System.Drawing.Point(10, 109)
        Me.oLinkDocu.Name = "oLinkDocu"
        Me.oLinkDocu.ParentLabel = Me.oParaDocu
        Me.oLinkDocu.Showable = True
        Me.oLinkDocu.Size = New System.Drawing.Size(188, 31)
        Me.oLinkDocu.Skip = 0
        Me.oLinkDocu.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkDocu.TabIndex = 3
        Me.oLinkDocu.Tag = "Help"
        Me.oLinkDocu.Text = "Full documentaion Query Designer"
        Me.oLinkDocu.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkDocu.TextIndent = -1
        Me.oLinkDocu.Underline = False
        '
        'oHeadNew
        '
        Me.oHeadNew.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadNew.Command = Nothing
        Me.oHeadNew.IgnoreCommandText = False
        Me.oHeadNew.Image = Nothing
        Me.oHeadNew.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadNew.ImageIndex = -1
        Me.oHeadNew.ImageList = Nothing
        Me.oHeadNew.Indent = 0
        Me.oHeadNew.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadNew.Location = New System.Drawing.Point(10, 140)
        Me.oHeadNew.Name = "oHeadNew"
        Me.oHeadNew.ParentLabel = Nothing
        Me.oHeadNew.Showable = True
        Me.oHeadNew.Size = New System.Drawing.Size(188, 33)
        Me.oHeadNew.Skip = 10
        Me.oHeadNew.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadNew.TabIndex = 4
        Me.oHeadNew.Text = "Create new query"
        Me.oHeadNew.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadNew.TextIndent = -1
        Me.oHeadNew.Underline = True
        '
        'oParaNew
        '
        Me.oParaNew.BackColor = System.Drawing.SystemColors.Window
        Me.oParaNew.Command = Nothing
        Me.oParaNew.IgnoreCommandText = False
        Me.oParaNew.Image = Nothing
        Me.oParaNew.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaNew.ImageIndex = -1
        Me.oParaNew.ImageList = Nothing
        Me.oParaNew.Indent = 5
        Me.oParaNew.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaNew.Location = New System.Drawing.Point(10, 173)
        Me.oParaNew.Name = "oParaNew"
        Me.oParaNew.ParentLabel = Me.oHeadNew
        Me.oParaNew.Showable = True
        Me.oParaNew.Size = New System.Drawing.Size(188, 31)
        Me.oParaNew.Skip = 0
        Me.oParaNew.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaNew.TabIndex = 5
        Me.oParaNew.Text = "To create a new query you need to choose an InfoProvider first"
        Me.oParaNew.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaNew.TextIndent = -1
        Me.oParaNew.Underline = False
        '
        'oLinkNew
        '
        Me.oLinkNew.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkNew.Command = Nothing
        Me.oLinkNew.IgnoreCommandText = False
        Me.oLinkNew.Image = Nothing
        Me.oLinkNew.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkNew.ImageIndex = -1
        Me.oLinkNew.ImageList = Nothing
        Me.oLinkNew.Indent = 20
        Me.oLinkNew.LinkArea = New System.Windows.Forms.LinkArea(0, 23)
        Me.oLinkNew.Location = New System.Drawing.Point(10, 204)
        Me.oLinkNew.Name = "oLinkNew"
        Me.oLinkNew.ParentLabel = Me.oParaNew
        Me.oLinkNew.Showable = True
        Me.oLinkNew.Size = New System.Drawing.Size(188, 18)
        Me.oLinkNew.Skip = 0
        Me.oLinkNew.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkNew.TabIndex = 6
        Me.oLinkNew.Tag = "NewQuery"
        Me.oLinkNew.Text = "Choose InfoProvider ..."
        Me.oLinkNew.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkNew.TextIndent = -1
        Me.oLinkNew.Underline = False
        '
        'oHeadOpen
        '
        Me.oHeadOpen.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadOpen.Command = Nothing
        Me.oHeadOpen.IgnoreCommandText = False
        Me.oHeadOpen.Image = Nothing
        Me.oHeadOpen.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadOpen.ImageIndex = -1
        Me.oHeadOpen.ImageList = Nothing
        Me.oHeadOpen.Indent = 0
        Me.oHeadOpen.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadOpen.Location = New System.Drawing.Point(10, 222)
        Me.oHeadOpen.Name = "oHeadOpen"
        Me.oHeadOpen.ParentLabel = Nothing
        Me.oHeadOpen.Showable = True
        Me.oHeadOpen.Size = New System.Drawing.Size(188, 33)
        Me.oHeadOpen.Skip = 10
        Me.oHeadOpen.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadOpen.TabIndex = 7
        Me.oHeadOpen.Text = "Open existing Query"
        Me.oHeadOpen.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadOpen.TextIndent = -1
        Me.oHeadOpen.Underline = True
        '
        'oParaOpenRecent
        '
        Me.oParaOpenRecent.BackColor = System.Drawing.SystemColors.Window
        Me.oParaOpenRecent.Command = Nothing
        Me.oParaOpenRecent.IgnoreCommandText = False
        Me.oParaOpenRecent.Image = Nothing
        Me.oParaOpenRecent.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaOpenRecent.ImageIndex = -1
        Me.oParaOpenRecent.ImageList = Nothing
        Me.oParaOpenRecent.Indent = 5
        Me.oParaOpenRecent.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaOpenRecent.Location = New System.Drawing.Point(10, 255)
        Me.oParaOpenRecent.Name = "oParaOpenRecent"
        Me.oParaOpenRecent.ParentLabel = Me.oHeadOpen
        Me.oParaOpenRecent.Showable = True
        Me.oParaOpenRecent.Size = New System.Drawing.Size(188, 45)
        Me.oParaOpenRecent.Skip = 0
        Me.oParaOpenRecent.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaOpenRecent.TabIndex = 8
        Me.oParaOpenRecent.Text = "To open an existing query you can choose one of the recent queries"
        Me.oParaOpenRecent.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaOpenRecent.TextIndent = -1
        Me.oParaOpenRecent.Underline = False
        '
        'oLinkRecent1
        '
        Me.oLinkRecent1.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkRecent1.Command = Nothing
        Me.oLinkRecent1.IgnoreCommandText = False
        Me.oLinkRecent1.Image = Nothing
        Me.oLinkRecent1.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkRecent1.ImageIndex = -1
        Me.oLinkRecent1.ImageList = Nothing
        Me.oLinkRecent1.Indent = 20
        Me.oLinkRecent1.LinkArea = New System.Windows.Forms.LinkArea(0, 14)
        Me.oLinkRecent1.Location = New System.Drawing.Point(10, 300)
        Me.oLinkRecent1.Name = "oLinkRecent1"
        Me.oLinkRecent1.ParentLabel = Me.oParaOpenRecent
        Me.oLinkRecent1.Showable = True
        Me.oLinkRecent1.Size = New System.Drawing.Size(188, 18)
        Me.oLinkRecent1.Skip = 0
        Me.oLinkRecent1.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkRecent1.TabIndex = 9
        Me.oLinkRecent1.Text = "WP: Many cells"
        Me.oLinkRecent1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkRecent1.TextIndent = -1
        Me.oLinkRecent1.Underline = False
        '
        'oLinkRecent2
        '
        Me.oLinkRecent2.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkRecent2.Command = Nothing
        Me.oLinkRecent2.IgnoreCommandText = False
        Me.oLinkRecent2.Image = Nothing
        Me.oLinkRecent2.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkRecent2.ImageIndex = -1
        Me.oLinkRecent2.ImageList = Nothing
        Me.oLinkRecent2.Indent = 20
        Me.oLinkRecent2.LinkArea = New System.Windows.Forms.LinkArea(0, 13)
        Me.oLinkRecent2.Location = New System.Drawing.Point(10, 318)
        Me.oLinkRecent2.Name = "oLinkRecent2"
        Me.oLinkRecent2.ParentLabel = Me.oParaOpenRecent
        Me.oLinkRecent2.Showable = True
        Me.oLinkRecent2.Size = New System.Drawing.Size(188, 18)
        Me.oLinkRecent2.Skip = 0
        Me.oLinkRecent2.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkRecent2.TabIndex = 10
        Me.oLinkRecent2.Text = "Balance sheet"
        Me.oLinkRecent2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkRecent2.TextIndent = -1
        Me.oLinkRecent2.Underline = False
        '
        'oLinkRecent3
        '
        Me.oLinkRecent3.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkRecent3.Command = Nothing
        Me.oLinkRecent3.IgnoreCommandText = False
        Me.oLinkRecent3.Image = Nothing
        Me.oLinkRecent3.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkRecent3.ImageIndex = -1
        Me.oLinkRecent3.ImageList = Nothing
        Me.oLinkRecent3.Indent = 20
        Me.oLinkRecent3.LinkArea = New System.Windows.Forms.LinkArea(0, 18)
        Me.oLinkRecent3.Location = New System.Drawing.Point(10, 336)
        Me.oLinkRecent3.Name = "oLinkRecent3"
        Me.oLinkRecent3.ParentLabel = Me.oParaOpenRecent
        Me.oLinkRecent3.Showable = True
        Me.oLinkRecent3.Size = New System.Drawing.Size(188, 18)
        Me.oLinkRecent3.Skip = 0
        Me.oLinkRecent3.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkRecent3.TabIndex = 11
        Me.oLinkRecent3.Text = "JP: Test flat mode"
        Me.oLinkRecent3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkRecent3.TextIndent = -1
        Me.oLinkRecent3.Underline = False
        '
        'oLinkRecent4
        '
        Me.oLinkRecent4.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkRecent4.Command = Nothing
        Me.oLinkRecent4.IgnoreCommandText = False
        Me.oLinkRecent4.Image = Nothing
        Me.oLinkRecent4.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkRecent4.ImageIndex = -1
        Me.oLinkRecent4.ImageList = Nothing
        Me.oLinkRecent4.Indent = 20
        Me.oLinkRecent4.LinkArea = New System.Windows.Forms.LinkArea(0, 18)
        Me.oLinkRecent4.Location = New System.Drawing.Point(10, 354)
        Me.oLinkRecent4.Name = "oLinkRecent4"
        Me.oLinkRecent4.ParentLabel = Me.oParaOpenRecent
        Me.oLinkRecent4.Showable = True
        Me.oLinkRecent4.Size = New System.Drawing.Size(188, 18)
        Me.oLinkRecent4.Skip = 0
        Me.oLinkRecent4.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkRecent4.TabIndex = 12
        Me.oLinkRecent4.Text = "WP: Document links"
        Me.oLinkRecent4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkRecent4.TextIndent = -1
        Me.oLinkRecent4.Underline = False
        '
        'oParaOpen
        '
        Me.oParaOpen.BackColor = System.Drawing.SystemColors.Window
        Me.oParaOpen.Command = Nothing
        Me.oParaOpen.IgnoreCommandText = False
        Me.oParaOpen.Image = Nothing
        Me.oParaOpen.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaOpen.ImageIndex = -1
        Me.oParaOpen.ImageList = Nothing
        Me.oParaOpen.Indent = 5
        Me.oParaOpen.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaOpen.Location = New System.Drawing.Point(10, 372)
        Me.oParaOpen.Name = "oParaOpen"
        Me.oParaOpen.ParentLabel = Me.oHeadOpen
        Me.oParaOpen.Showable = True
        Me.oParaOpen.Size = New System.Drawing.Size(188, 31)
        Me.oParaOpen.Skip = 0
        Me.oParaOpen.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaOpen.TabIndex = 13
        Me.oParaOpen.Text = "Or you choose a query with the open dialog"
        Me.oParaOpen.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaOpen.TextIndent = -1
        Me.oParaOpen.Underline = False
        '
        'oLinkOpen
        '
        Me.oLinkOpen.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkOpen.Command = Nothing
        Me.oLinkOpen.IgnoreCommandText = False
        Me.oLinkOpen.Image = Nothing
        Me.oLinkOpen.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkOpen.ImageIndex = -1
        Me.oLinkOpen.ImageList = Nothing
        Me.oLinkOpen.Indent = 20
        Me.oLinkOpen.LinkArea = New System.Windows.Forms.LinkArea(0, 16)
        Me.oLinkOpen.Location = New System.Drawing.Point(10, 403)
        Me.oLinkOpen.Name = "oLinkOpen"
        Me.oLinkOpen.ParentLabel = Me.oParaOpen
        Me.oLinkOpen.Showable = True
        Me.oLinkOpen.Size = New System.Drawing.Size(188, 18)
        Me.oLinkOpen.Skip = 0
        Me.oLinkOpen.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkOpen.TabIndex = 14
        Me.oLinkOpen.Tag = "OpenQuery"
        Me.oLinkOpen.Text = "Choose query ..."
        Me.oLinkOpen.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkOpen.TextIndent = -1
        Me.oLinkOpen.Underline = False
        '
        'oTaskPageFilter
        '
        Me.oTaskPageFilter.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTaskPageFilter.BorderColor = System.Drawing.Color.Black
        Me.oTaskPageFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oTaskPageFilter.Controls.Add(Me.oAssistantFilter)
        Me.oTaskPageFilter.LayoutName = "FilterPage"
        Me.oTaskPageFilter.Location = New System.Drawing.Point(0, 0)
        Me.oTaskPageFilter.Name = "oTaskPageFilter"
        Me.oTaskPageFilter.NextPage = Nothing
        Me.oTaskPageFilter.PreviousPage = Me.oTaskPageStart
        Me.oTaskPageFilter.Size = New System.Drawing.Size(208, 482)
        Me.oTaskPageFilter.TabIndex = 1
        Me.oTaskPageFilter.Title = "Define filter"
        '
        'oAssistantFilter
        '
        Me.oAssistantFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oAssistantFilter.AutoScroll = True
        Me.oAssistantFilter.BackColor = System.Drawing.SystemColors.Window
        Me.oAssistantFilter.Controls.Add(Me.oHeadFilterSpace)
        Me.oAssistantFilter.Controls.Add(Me.oParaFilterSpace)
        Me.oAssistantFilter.Controls.Add(Me.oLinkFilterSpace)
        Me.oAssistantFilter.Controls.Add(Me.oHeadFilterStart)
        Me.oAssistantFilter.Controls.Add(Me.oParaFilterStart)
        Me.oAssistantFilter.Controls.Add(Me.oLinkFilterStart)
        Me.oAssistantFilter.ImageList = Nothing
        Me.oAssistantFilter.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantFilter.Name = "oAssistantFilter"
        Me.oAssistantFilter.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.oAssistantFilter.Size = New System.Drawing.Size(208, 482)
        Me.oAssistantFilter.TabIndex = 4
        '
        'oHeadFilterSpace
        '
        Me.oHeadFilterSpace.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadFilterSpace.Command = Nothing
        Me.oHeadFilterSpace.IgnoreCommandText = False
        Me.oHeadFilterSpace.Image = Nothing
        Me.oHeadFilterSpace.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadFilterSpace.ImageIndex = -1
        Me.oHeadFilterSpace.ImageList = Nothing
        Me.oHeadFilterSpace.Indent = 0
        Me.oHeadFilterSpace.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadFilterSpace.Location = New System.Drawing.Point(10, 0)
        Me.oHeadFilterSpace.Name = "oHeadFilterSpace"
        Me.oHeadFilterSpace.ParentLabel = Nothing
        Me.oHeadFilterSpace.Showable = True
        Me.oHeadFilterSpace.Size = New System.Drawing.Size(188, 33)
        Me.oHeadFilterSpace.Skip = 10
        Me.oHeadFilterSpace.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadFilterSpace.TabIndex = 0
        Me.oHeadFilterSpace.Text = "Define selection space"
        Me.oHeadFilterSpace.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadFilterSpace.TextIndent = -1
        Me.oHeadFilterSpace.Underline = False
        '
        'oParaFilterSpace
        '
        Me.oParaFilterSpace.BackColor = System.Drawing.SystemColors.Window
        Me.oParaFilterSpace.Command = Nothing
        Me.oParaFilterSpace.IgnoreCommandText = False
        Me.oParaFilterSpace.Image = Nothing
        Me.oParaFilterSpace.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaFilterSpace.ImageIndex = -1
        Me.oParaFilterSpace.ImageList = Nothing
        Me.oParaFilterSpace.Indent = 5
        Me.oParaFilterSpace.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaFilterSpace.Location = New System.Drawing.Point(10, 33)
        Me.oParaFilterSpace.Name = "oParaFilterSpace"
        Me.oParaFilterSpace.ParentLabel = Me.oHeadFilterSpace
        Me.oParaFilterSpace.Showable = True
        Me.oParaFilterSpace.Size = New System.Drawing.Size(188, 126)
        Me.oParaFilterSpace.Skip = 0
        Me.oParaFilterSpace.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaFilterSpace.TabIndex = 2
        Me.oParaFilterSpace.Text = resources.GetString("oParaFilterSpace.Text")
        Me.oParaFilterSpace.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaFilterSpace.TextIndent = -1
        Me.oParaFilterSpace.Underline = False
        '
        'oLinkFilterSpace
        '
        Me.oLinkFilterSpace.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkFilterSpace.Command = Nothing
        Me.oLinkFilterSpace.IgnoreCommandText = False
        Me.oLinkFilterSpace.Image = Nothing
        Me.oLinkFilterSpace.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkFilterSpace.ImageIndex = -1
        Me.oLinkFilterSpace.ImageList = Nothing
        Me.oLinkFilterSpace.Indent = 20
        Me.oLinkFilterSpace.LinkArea = New System.Windows.Forms.LinkArea(0, 22)
        Me.oLinkFilterSpace.Location = New System.Drawing.Point(10, 159)
        Me.oLinkFilterSpace.Name = "oLinkFilterSpace"
        Me.oLinkFilterSpace.ParentLabel = Me.oParaFilterSpace
        Me.oLinkFilterSpace.Showable = True
        Me.oLinkFilterSpace.Size = New System.Drawing.Size(188, 18)
        Me.oLinkFilterSpace.Skip = 0
        Me.oLinkFilterSpace.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkFilterSpace.TabIndex = 3
        Me.oLinkFilterSpace.Text = "Create selection space"
        Me.oLinkFilterSpace.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkFilterSpace.TextIndent = -1
        Me.oLinkFilterSpace.Underline = False
        '
        'oHeadFilterStart
        '
        Me.oHeadFilterStart.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadFilterStart.Command = Nothing
        Me.oHeadFilterStart.IgnoreCommandText = False
        Me.oHeadFilterStart.Image = Nothing
        Me.oHeadFilterStart.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadFilterStart.ImageIndex = -1
        Me.oHeadFilterStart.ImageList = Nothing
        Me.oHeadFilterStart.Indent = 0
        Me.oHeadFilterStart.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadFilterStart.Location = New System.Drawing.Point(10, 177)
        Me.oHeadFilterStart.Name = "oHeadFilterStart"
        Me.oHeadFilterStart.ParentLabel = Nothing
        Me.oHeadFilterStart.Showable = True
        Me.oHeadFilterStart.Size = New System.Drawing.Size(188, 33)
        Me.oHeadFilterStart.Skip = 10
        Me.oHeadFilterStart.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadFilterStart.TabIndex = 6
        Me.oHeadFilterStart.Text = "Define start values"
        Me.oHeadFilterStart.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadFilterStart.TextIndent = -1
        Me.oHeadFilterStart.Underline = False
        '
        'oParaFilterStart
        '
        Me.oParaFilterStart.BackColor = System.Drawing.SystemColors.Window
        Me.oParaFilterStart.Command = Nothing
        Me.oParaFilterStart.IgnoreCommandText = False
        Me.oParaFilterStart.Image = Nothing
        Me.oParaFilterStart.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaFilterStart.ImageIndex = -1
        Me.oParaFilterStart.ImageList = Nothing
        Me.oParaFilterStart.Indent = 5
        Me.oParaFilterStart.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaFilterStart.Location = New System.Drawing.Point(10, 210)
        Me.oParaFilterStart.Name = "oParaFilterStart"
        Me.oParaFilterStart.ParentLabel = Me.oHeadFilterStart
        Me.oParaFilterStart.Showable = True
        Me.oParaFilterStart.Size = New System.Drawing.Size(188, 113)
        Me.oParaFilterStart.Skip = 0
        Me.oParaFilterStart.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaFilterStart.TabIndex = 4
        Me.oParaFilterStart.Text = resources.GetString("oParaFilterStart.Text")
        Me.oParaFilterStart.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaFilterStart.TextIndent = -1
        Me.oParaFilterStart.Underline = False
        '
        'oLinkFilterStart
        '
        Me.oLinkFilterStart.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkFilterStart.Command = Nothing
        Me.oLinkFilterStart.IgnoreCommandText = False
        Me.oLinkFilterStart.Image = Nothing
        Me.oLinkFilterStart.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkFilterStart.ImageIndex = -1
        Me.oLinkFilterStart.ImageList = Nothing
        Me.oLinkFilterStart.Indent = 20
        Me.oLinkFilterStart.LinkArea = New System.Windows.Forms.LinkArea(0, 19)
        Me.oLinkFilterStart.Location = New System.Drawing.Point(10, 323)
        Me.oLinkFilterStart.Name = "oLinkFilterStart"
        Me.oLinkFilterStart.ParentLabel = Me.oParaFilterStart
        Me.oLinkFilterStart.Showable = True
        Me.oLinkFilterStart.Size = New System.Drawing.Size(188, 18)
        Me.oLinkFilterStart.Skip = 0
        Me.oLinkFilterStart.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkFilterStart.TabIndex = 5
        Me.oLinkFilterStart.Text = "Create start values"
        Me.oLinkFilterStart.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkFilterStart.TextIndent = -1
        Me.oLinkFilterStart.Underline = False
        '
        'oTaskPageView
        '
        Me.oTaskPageView.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTaskPageView.BorderColor = System.Drawing.Color.Black
        Me.oTaskPageView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oTaskPageView.Controls.Add(Me.oAssistantView)
        Me.oTaskPageView.LayoutName = "Card3"
        Me.oTaskPageView.Location = New System.Drawing.Point(0, 0)
        Me.oTaskPageView.Name = "oTaskPageView"
        Me.oTaskPageView.NextPage = Nothing
        Me.oTaskPageView.PreviousPage = Nothing
        Me.oTaskPageView.Size = New System.Drawing.Size(208, 482)
        Me.oTaskPageView.TabIndex = 2
        Me.oTaskPageView.Title = "Define query view"
        '
        'oAssistantView
        '
        Me.oAssistantView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oAssistantView.AutoScroll = True
        Me.oAssistantView.BackColor = System.Drawing.SystemColors.Window
        Me.oAssistantView.Controls.Add(Me.oHeadAggregated)
        Me.oAssistantView.Controls.Add(Me.oParaAggregated)
        Me.oAssistantView.Controls.Add(Me.oLinkAggregated)
        Me.oAssistantView.Controls.Add(Me.oHeadRows)
        Me.oAssistantView.Controls.Add(Me.oParaRows)
        Me.oAssistantView.Controls.Add(Me.oLinkRows)
        Me.oAssistantView.Controls.Add(Me.oHeadColumns)
        Me.oAssistantView.Controls.Add(Me.oParaColumns)
        Me.oAssistantView.Controls.Add(Me.oLinkColumns)
        Me.oAssistantView.ImageList = Nothing
        Me.oAssistantView.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantView.Name = "oAssistantView"
        Me.oAssistantView.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.oAssistantView.Size = New System.Drawing.Size(208, 482)
        Me.oAssistantView.TabIndex = 0
        '
        'oHeadAggregated
        '
        Me.oHeadAggregated.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadAggregated.Command = Nothing
        Me.oHeadAggregated.IgnoreCommandText = False
        Me.oHeadAggregated.Image = Nothing
        Me.oHeadAggregated.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadAggregated.ImageIndex = -1
        Me.oHeadAggregated.ImageList = Nothing
        Me.oHeadAggregated.Indent = 0
        Me.oHeadAggregated.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadAggregated.Location = New System.Drawing.Point(10, 0)
        Me.oHeadAggregated.Name = "oHeadAggregated"
        Me.oHeadAggregated.ParentLabel = Nothing
        Me.oHeadAggregated.Showable = True
        Me.oHeadAggregated.Size = New System.Drawing.Size(188, 33)
        Me.oHeadAggregated.Skip = 10
        Me.oHeadAggregated.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadAggregated.TabIndex = 0
        Me.oHeadAggregated.Text = "Aggregated area"
        Me.oHeadAggregated.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadAggregated.TextIndent = -1
        Me.oHeadAggregated.Underline = False
        '
        'oParaAggregated
        '
        Me.oParaAggregated.BackColor = System.Drawing.SystemColors.Window
        Me.oParaAggregated.Command = Nothing
        Me.oParaAggregated.IgnoreCommandText = False
        Me.oParaAggregated.Image = Nothing
        Me.oParaAggregated.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaAggregated.ImageIndex = -1
        Me.oParaAggregated.ImageList = Nothing
        Me.oParaAggregated.Indent = 5
        Me.oParaAggregated.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaAggregated.Location = New System.Drawing.Point(10, 33)
        Me.oParaAggregated.Name = "oParaAggregated"
        Me.oParaAggregated.ParentLabel = Me.oHeadAggregated
        Me.oParaAggregated.Showable = True
        Me.oParaAggregated.Size = New System.Drawing.Size(188, 72)
        Me.oParaAggregated.Skip = 0
        Me.oParaAggregated.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaAggregated.TabIndex = 1
        Me.oParaAggregated.Text = "In this area you put all characteristics, which should be aggregated at query sta" & _
            "rtup, but should allow a drilldown for the user."
        Me.oParaAggregated.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaAggregated.TextIndent = -1
        Me.oParaAggregated.Underline = False
        '
        'oLinkAggregated
        '
        Me.oLinkAggregated.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkAggregated.Command = Nothing
        Me.oLinkAggregated.IgnoreCommandText = False
        Me.oLinkAggregated.Image = Nothing
        Me.oLinkAggregated.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkAggregated.ImageIndex = -1
        Me.oLinkAggregated.ImageList = Nothing
        Me.oLinkAggregated.Indent = 20
        Me.oLinkAggregated.LinkArea = New System.Windows.Forms.LinkArea(0, 29)
        Me.oLinkAggregated.Location = New System.Drawing.Point(10, 105)
        Me.oLinkAggregated.Name = "oLinkAggregated"
        Me.oLinkAggregated.ParentLabel = Me.oParaAggregated
        Me.oLinkAggregated.Showable = True
        Me.oLinkAggregated.Size = New System.Drawing.Size(188, 31)
        Me.oLinkAggregated.Skip = 0
        Me.oLinkAggregated.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkAggregated.TabIndex = 2
        Me.oLinkAggregated.Text = "Add aggregated characteristic"
        Me.oLinkAggregated.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkAggregated.TextIndent = -1
        Me.oLinkAggregated.Underline = False
        '
        'oHeadRows
        '
        Me.oHeadRows.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadRows.Command = Nothing
        Me.oHeadRows.IgnoreCommandText = False
        Me.oHeadRows.Image = Nothing
        Me.oHeadRows.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadRows.ImageIndex = -1
        Me.oHeadRows.ImageList = Nothing
        Me.oHeadRows.Indent = 0
        Me.oHeadRows.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadRows.Location = New System.Drawing.Point(10, 136)
        Me.oHeadRows.Name = "oHeadRows"
        Me.oHeadRows.ParentLabel = Nothing
        Me.oHeadRows.Showable = True
        Me.oHeadRows.Size = New System.Drawing.Size(188, 33)
        Me.oHeadRows.Skip = 10
        Me.oHeadRows.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadRows.TabIndex = 3
        Me.oHeadRows.Text = "Rows area"
        Me.oHeadRows.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadRows.TextIndent = -1
        Me.oHeadRows.Underline = False
        '
        'oParaRows
        '
        Me.oParaRows.BackColor = System.Drawing.SystemColors.Window
        Me.oParaRows.Command = Nothing
        Me.oParaRows.IgnoreCommandText = False
        Me.oParaRows.Image = Nothing
        Me.oParaRows.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaRows.ImageIndex = -1
        Me.oParaRows.ImageList = Nothing
        Me.oParaRows.Indent = 5
        Me.oParaRows.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaRows.Location = New System.Drawing.Point(10, 169)
        Me.oParaRows.Name = "oParaRows"
        Me.oParaRows.ParentLabel = Me.oHeadRows
        Me.oParaRows.Showable = True
        Me.oParaRows.Size = New System.Drawing.Size(188, 31)
        Me.oParaRows.Skip = 0
        Me.oParaRows.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaRows.TabIndex = 4
        Me.oParaRows.Text = "Each characterisitc in this area shows all its members in rows."
        Me.oParaRows.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaRows.TextIndent = -1
        Me.oParaRows.Underline = False
        '
        'oLinkRows
        '
        Me.oLinkRows.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkRows.Command = Nothing
        Me.oLinkRows.IgnoreCommandText = False
        Me.oLinkRows.Image = Nothing
        Me.oLinkRows.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkRows.ImageIndex = -1
        Me.oLinkRows.ImageList = Nothing
        Me.oLinkRows.Indent = 20
        Me.oLinkRows.LinkArea = New System.Windows.Forms.LinkArea(0, 26)
        Me.oLinkRows.Location = New System.Drawing.Point(10, 200)
        Me.oLinkRows.Name = "oLinkRows"
        Me.oLinkRows.ParentLabel = Me.oParaRows
        Me.oLinkRows.Showable = True
        Me.oLinkRows.Size = New System.Drawing.Size(188, 18)
        Me.oLinkRows.Skip = 0
        Me.oLinkRows.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkRows.TabIndex = 5
        Me.oLinkRows.Text = "Add characteristic to rows"
        Me.oLinkRows.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkRows.TextIndent = -1
        Me.oLinkRows.Underline = False
        '
        'oHeadColumns
        '
        Me.oHeadColumns.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadColumns.Command = Nothing
        Me.oHeadColumns.IgnoreCommandText = False
        Me.oHeadColumns.Image = Nothing
        Me.oHeadColumns.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadColumns.ImageIndex = -1
        Me.oHeadColumns.ImageList = Nothing
        Me.oHeadColumns.Indent = 0
        Me.oHeadColumns.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadColumns.Location = New System.Drawing.Point(10, 218)
        Me.oHeadColumns.Name = "oHeadColumns"
        Me.oHeadColumns.ParentLabel = Nothing
        Me.oHeadColumns.Showable = True
        Me.oHeadColumns.Size = New System.Drawing.Size(188, 33)
        Me.oHeadColumns.Skip = 10
        Me.oHeadColumns.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadColumns.TabIndex = 6
        Me.oHeadColumns.Text = "Columns area"
        Me.oHeadColumns.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadColumns.TextIndent = -1
        Me.oHeadColumns.Underline = False
        '
        'oParaColumns
        '
        Me.oParaColumns.BackColor = System.Drawing.SystemColors.Window
        Me.oParaColumns.Command = Nothing
        Me.oParaColumns.IgnoreCommandText = False
        Me.oParaColumns.Image = Nothing
        Me.oParaColumns.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaColumns.ImageIndex = -1
        Me.oParaColumns.ImageList = Nothing
        Me.oParaColumns.Indent = 5
        Me.oParaColumns.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaColumns.Location = New System.Drawing.Point(10, 251)
        Me.oParaColumns.Name = "oParaColumns"
        Me.oParaColumns.ParentLabel = Me.oHeadColumns
        Me.oParaColumns.Showable = True
        Me.oParaColumns.Size = New System.Drawing.Size(188, 45)
        Me.oParaColumns.Skip = 0
        Me.oParaColumns.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaColumns.TabIndex = 7
        Me.oParaColumns.Text = "Each characterisitc in this area shows all its members in columns."
        Me.oParaColumns.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaColumns.TextIndent = -1
        Me.oParaColumns.Underline = False
        '
        'oLinkColumns
        '
        Me.oLinkColumns.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkColumns.Command = Nothing
        Me.oLinkColumns.IgnoreCommandText = False
        Me.oLinkColumns.Image = Nothing
        Me.oLinkColumns.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkColumns.ImageIndex = -1
        Me.oLinkColumns.ImageList = Nothing
        Me.oLinkColumns.Indent = 20
        Me.oLinkColumns.LinkArea = New System.Windows.Forms.LinkArea(0, 29)
        Me.oLinkColumns.Location = New System.Drawing.Point(10, 296)
        Me.oLinkColumns.Name = "oLinkColumns"
        Me.oLinkColumns.ParentLabel = Me.oParaColumns
        Me.oLinkColumns.Showable = True
        Me.oLinkColumns.Size = New System.Drawing.Size(188, 18)
        Me.oLinkColumns.Skip = 0
        Me.oLinkColumns.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkColumns.TabIndex = 8
        Me.oLinkColumns.Text = "Add characteristic to columns"
        Me.oLinkColumns.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkColumns.TextIndent = -1
        Me.oLinkColumns.Underline = False
        '
        'oTaskPageMessageHelp
        '
        Me.oTaskPageMessageHelp.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTaskPageMessageHelp.BorderColor = System.Drawing.Color.Black
        Me.oTaskPageMessageHelp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oTaskPageMessageHelp.Controls.Add(Me.oAssistantMessageHelp)
        Me.oTaskPageMessageHelp.LayoutName = "Card4"
        Me.oTaskPageMessageHelp.Location = New System.Drawing.Point(0, 0)
        Me.oTaskPageMessageHelp.Name = "oTaskPageMessageHelp"
        Me.oTaskPageMessageHelp.NextPage = Nothing
        Me.oTaskPageMessageHelp.PreviousPage = Nothing
        Me.oTaskPageMessageHelp.Size = New System.Drawing.Size(208, 482)
        Me.oTaskPageMessageHelp.TabIndex = 3
        Me.oTaskPageMessageHelp.Title = "Problem help"
        '
        'oAssistantMessageHelp
        '
        Me.oAssistantMessageHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oAssistantMessageHelp.AutoScroll = True
        Me.oAssistantMessageHelp.BackColor = System.Drawing.SystemColors.Window
        Me.oAssistantMessageHelp.Controls.Add(Me.oHeadMessageHelp)
        Me.oAssistantMessageHelp.Controls.Add(Me.oParaMessageLocate)
        Me.oAssistantMessageHelp.Controls.Add(Me.oLinkMessageLocate)
        Me.oAssistantMessageHelp.Controls.Add(Me.oParaMessageHelp)
        Me.oAssistantMessageHelp.Controls.Add(Me.oLinkMessageHelp)
        Me.oAssistantMessageHelp.Controls.Add(Me.oHeadMessageSolve)
        Me.oAssistantMessageHelp.Controls.Add(Me.oParaMessageSolve)
        Me.oAssistantMessageHelp.Controls.Add(Me.oLinkMessageSolve1)
        Me.oAssistantMessageHelp.Controls.Add(Me.oLinkMessageSolve2)
        Me.oAssistantMessageHelp.Controls.Add(Me.oLinkMessageSolve3)
        Me.oAssistantMessageHelp.Controls.Add(Me.oLinkMessageSolve4)
        Me.oAssistantMessageHelp.ImageList = Nothing
        Me.oAssistantMessageHelp.Location = New System.Drawing.Point(0, 0)
        Me.oAssistantMessageHelp.Name = "oAssistantMessageHelp"
        Me.oAssistantMessageHelp.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.oAssistantMessageHelp.Size = New System.Drawing.Size(208, 482)
        Me.oAssistantMessageHelp.TabIndex = 5
        '
        'oHeadMessageHelp
        '
        Me.oHeadMessageHelp.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadMessageHelp.Command = Nothing
        Me.oHeadMessageHelp.IgnoreCommandText = False
        Me.oHeadMessageHelp.Image = Nothing
        Me.oHeadMessageHelp.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadMessageHelp.ImageIndex = -1
        Me.oHeadMessageHelp.ImageList = Nothing
        Me.oHeadMessageHelp.Indent = 0
        Me.oHeadMessageHelp.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadMessageHelp.Location = New System.Drawing.Point(10, 0)
        Me.oHeadMessageHelp.Name = "oHeadMessageHelp"
        Me.oHeadMessageHelp.ParentLabel = Nothing
        Me.oHeadMessageHelp.Showable = True
        Me.oHeadMessageHelp.Size = New System.Drawing.Size(188, 33)
        Me.oHeadMessageHelp.Skip = 10
        Me.oHeadMessageHelp.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadMessageHelp.TabIndex = 0
        Me.oHeadMessageHelp.Text = "Problem related help"
        Me.oHeadMessageHelp.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadMessageHelp.TextIndent = -1
        Me.oHeadMessageHelp.Underline = False
        '
        'oParaMessageLocate
        '
        Me.oParaMessageLocate.BackColor = System.Drawing.SystemColors.Window
        Me.oParaMessageLocate.Command = Nothing
        Me.oParaMessageLocate.IgnoreCommandText = False
        Me.oParaMessageLocate.Image = Nothing
        Me.oParaMessageLocate.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaMessageLocate.ImageIndex = -1
        Me.oParaMessageLocate.ImageList = Nothing
        Me.oParaMessageLocate.Indent = 5
        Me.oParaMessageLocate.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaMessageLocate.Location = New System.Drawing.Point(10, 33)
        Me.oParaMessageLocate.Name = "oParaMessageLocate"
        Me.oParaMessageLocate.ParentLabel = Me.oHeadMessageHelp
        Me.oParaMessageLocate.Showable = True
        Me.oParaMessageLocate.Size = New System.Drawing.Size(188, 31)
        Me.oParaMessageLocate.Skip = 0
        Me.oParaMessageLocate.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaMessageLocate.TabIndex = 2
        Me.oParaMessageLocate.Text = "The link below helps you to locate the error"
        Me.oParaMessageLocate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaMessageLocate.TextIndent = -1
        Me.oParaMessageLocate.Underline = False
        '
        'oLinkMessageLocate
        '
        Me.oLinkMessageLocate.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkMessageLocate.Command = Nothing
        Me.oLinkMessageLocate.IgnoreCommandText = False
        Me.oLinkMessageLocate.Image = Nothing
        Me.oLinkMessageLocate.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkMessageLocate.ImageIndex = -1
        Me.oLinkMessageLocate.ImageList = Nothing
        Me.oLinkMessageLocate.Indent = 20
        Me.oLinkMessageLocate.LinkArea = New System.Windows.Forms.LinkArea(0, 21)
        Me.oLinkMessageLocate.Location = New System.Drawing.Point(10, 64)
        Me.oLinkMessageLocate.Name = "oLinkMessageLocate"
        Me.oLinkMessageLocate.ParentLabel = Me.oParaMessageLocate
        Me.oLinkMessageLocate.Showable = True
        Me.oLinkMessageLocate.Size = New System.Drawing.Size(188, 18)
        Me.oLinkMessageLocate.Skip = 0
        Me.oLinkMessageLocate.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkMessageLocate.TabIndex = 3
        Me.oLinkMessageLocate.Tag = "MessageNavigate"
        Me.oLinkMessageLocate.Text = "Navigate to the error"
        Me.oLinkMessageLocate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkMessageLocate.TextIndent = -1
        Me.oLinkMessageLocate.Underline = False
        '
        'oParaMessageHelp
        '
        Me.oParaMessageHelp.BackColor = System.Drawing.SystemColors.Window
        Me.oParaMessageHelp.Command = Nothing
        Me.oParaMessageHelp.IgnoreCommandText = False
        Me.oParaMessageHelp.Image = Nothing
        Me.oParaMessageHelp.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaMessageHelp.ImageIndex = -1
        Me.oParaMessageHelp.ImageList = Nothing
        Me.oParaMessageHelp.Indent = 5
        Me.oParaMessageHelp.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaMessageHelp.Location = New System.Drawing.Point(10, 82)
        Me.oParaMessageHelp.Name = "oParaMessageHelp"
        Me.oParaMessageHelp.ParentLabel = Me.oHeadMessageHelp
        Me.oParaMessageHelp.Showable = True
        Me.oParaMessageHelp.Size = New System.Drawing.Size(188, 72)
        Me.oParaMessageHelp.Skip = 0
        Me.oParaMessageHelp.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaMessageHelp.TabIndex = 2
        Me.oParaMessageHelp.Text = "Using the link below, you will get a more detailed description of this error. Us" & _
            "ually you will also get an Information how to solve this problem."
        Me.oParaMessageHelp.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaMessageHelp.TextIndent = -1
        Me.oParaMessageHelp.Underline = False
        '
        'oLinkMessageHelp
        '
        Me.oLinkMessageHelp.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkMessageHelp.Command = Nothing
        Me.oLinkMessageHelp.IgnoreCommandText = False
        Me.oLinkMessageHelp.Image = Nothing
        Me.oLinkMessageHelp.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkMessageHelp.ImageIndex = -1
        Me.oLinkMessageHelp.ImageList = Nothing
        Me.oLinkMessageHelp.Indent = 20
        Me.oLinkMessageHelp.LinkArea = New System.Windows.Forms.LinkArea(0, 20)
        Me.oLinkMessageHelp.Location = New System.Drawing.Point(10, 154)
        Me.oLinkMessageHelp.Name = "oLinkMessageHelp"
        Me.oLinkMessageHelp.ParentLabel = Me.oParaMessageHelp
        Me.oLinkMessageHelp.Showable = True
        Me.oLinkMessageHelp.Size = New System.Drawing.Size(188, 18)
        Me.oLinkMessageHelp.Skip = 0
        Me.oLinkMessageHelp.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkMessageHelp.TabIndex = 3
        Me.oLinkMessageHelp.Tag = "MessageExplain"
        Me.oLinkMessageHelp.Text = "Explain this problem"
        Me.oLinkMessageHelp.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkMessageHelp.TextIndent = -1
        Me.oLinkMessageHelp.Underline = False
        '
        'oHeadMessageSolve
        '
        Me.oHeadMessageSolve.BackColor = System.Drawing.SystemColors.Window
        Me.oHeadMessageSolve.Command = Nothing
        Me.oHeadMessageSolve.IgnoreCommandText = False
        Me.oHeadMessageSolve.Image = Nothing
        Me.oHeadMessageSolve.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.oHeadMessageSolve.ImageIndex = -1
        Me.oHeadMessageSolve.ImageList = Nothing
        Me.oHeadMessageSolve.Indent = 0
        Me.oHeadMessageSolve.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oHeadMessageSolve.Location = New System.Drawing.Point(10, 172)
        Me.oHeadMessageSolve.Name = "oHeadMessageSolve"
        Me.oHeadMessageSolve.ParentLabel = Nothing
        Me.oHeadMessageSolve.Showable = True
        Me.oHeadMessageSolve.Size = New System.Drawing.Size(188, 33)
        Me.oHeadMessageSolve.Skip = 10
        Me.oHeadMessageSolve.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Header
        Me.oHeadMessageSolve.TabIndex = 6
        Me.oHeadMessageSolve.Text = "Solution help"
        Me.oHeadMessageSolve.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oHeadMessageSolve.TextIndent = -1
        Me.oHeadMessageSolve.Underline = False
        '
        'oParaMessageSolve
        '
        Me.oParaMessageSolve.BackColor = System.Drawing.SystemColors.Window
        Me.oParaMessageSolve.Command = Nothing
        Me.oParaMessageSolve.IgnoreCommandText = True
        Me.oParaMessageSolve.Image = Nothing
        Me.oParaMessageSolve.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oParaMessageSolve.ImageIndex = -1
        Me.oParaMessageSolve.ImageList = Nothing
        Me.oParaMessageSolve.Indent = 5
        Me.oParaMessageSolve.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.oParaMessageSolve.Location = New System.Drawing.Point(10, 205)
        Me.oParaMessageSolve.Name = "oParaMessageSolve"
        Me.oParaMessageSolve.ParentLabel = Me.oHeadMessageSolve
        Me.oParaMessageSolve.Showable = True
        Me.oParaMessageSolve.Size = New System.Drawing.Size(188, 99)
        Me.oParaMessageSolve.Skip = 0
        Me.oParaMessageSolve.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Paragraph
        Me.oParaMessageSolve.TabIndex = 4
        Me.oParaMessageSolve.Tag = "MessageCorrect"
        Me.oParaMessageSolve.Text = "The links below start actions which allow you to solve the problem. If the automa" & _
            "tic solution does not bring the intended result, you can always use the undo fun" & _
            "tion to revert the automatic step."
        Me.oParaMessageSolve.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oParaMessageSolve.TextIndent = -1
        Me.oParaMessageSolve.Underline = False
        '
        'oLinkMessageSolve1
        '
        Me.oLinkMessageSolve1.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkMessageSolve1.Command = Nothing
        Me.oLinkMessageSolve1.IgnoreCommandText = False
        Me.oLinkMessageSolve1.Image = Nothing
        Me.oLinkMessageSolve1.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkMessageSolve1.ImageIndex = -1
        Me.oLinkMessageSolve1.ImageList = Nothing
        Me.oLinkMessageSolve1.Indent = 20
        Me.oLinkMessageSolve1.LinkArea = New System.Windows.Forms.LinkArea(0, 7)
        Me.oLinkMessageSolve1.Location = New System.Drawing.Point(10, 304)
        Me.oLinkMessageSolve1.Name = "oLinkMessageSolve1"
        Me.oLinkMessageSolve1.ParentLabel = Me.oParaMessageSolve
        Me.oLinkMessageSolve1.Showable = True
        Me.oLinkMessageSolve1.Size = New System.Drawing.Size(188, 18)
        Me.oLinkMessageSolve1.Skip = 0
        Me.oLinkMessageSolve1.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkMessageSolve1.TabIndex = 5
        Me.oLinkMessageSolve1.Text = "Repair1"
        Me.oLinkMessageSolve1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkMessageSolve1.TextIndent = -1
        Me.oLinkMessageSolve1.Underline = False
        '
        'oLinkMessageSolve2
        '
        Me.oLinkMessageSolve2.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkMessageSolve2.Command = Nothing
        Me.oLinkMessageSolve2.IgnoreCommandText = False
        Me.oLinkMessageSolve2.Image = Nothing
        Me.oLinkMessageSolve2.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkMessageSolve2.ImageIndex = -1
        Me.oLinkMessageSolve2.ImageList = Nothing
        Me.oLinkMessageSolve2.Indent = 20
        Me.oLinkMessageSolve2.LinkArea = New System.Windows.Forms.LinkArea(0, 7)
        Me.oLinkMessageSolve2.Location = New System.Drawing.Point(10, 322)
        Me.oLinkMessageSolve2.Name = "oLinkMessageSolve2"
        Me.oLinkMessageSolve2.ParentLabel = Me.oParaMessageSolve
        Me.oLinkMessageSolve2.Showable = True
        Me.oLinkMessageSolve2.Size = New System.Drawing.Size(188, 18)
        Me.oLinkMessageSolve2.Skip = 0
        Me.oLinkMessageSolve2.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkMessageSolve2.TabIndex = 8
        Me.oLinkMessageSolve2.Text = "Repair2"
        Me.oLinkMessageSolve2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkMessageSolve2.TextIndent = -1
        Me.oLinkMessageSolve2.Underline = False
        '
        'oLinkMessageSolve3
        '
        Me.oLinkMessageSolve3.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkMessageSolve3.Command = Nothing
        Me.oLinkMessageSolve3.IgnoreCommandText = False
        Me.oLinkMessageSolve3.Image = Nothing
        Me.oLinkMessageSolve3.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkMessageSolve3.ImageIndex = -1
        Me.oLinkMessageSolve3.ImageList = Nothing
        Me.oLinkMessageSolve3.Indent = 20
        Me.oLinkMessageSolve3.LinkArea = New System.Windows.Forms.LinkArea(0, 7)
        Me.oLinkMessageSolve3.Location = New System.Drawing.Point(10, 340)
        Me.oLinkMessageSolve3.Name = "oLinkMessageSolve3"
        Me.oLinkMessageSolve3.ParentLabel = Me.oParaMessageSolve
        Me.oLinkMessageSolve3.Showable = True
        Me.oLinkMessageSolve3.Size = New System.Drawing.Size(188, 18)
        Me.oLinkMessageSolve3.Skip = 0
        Me.oLinkMessageSolve3.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkMessageSolve3.TabIndex = 7
        Me.oLinkMessageSolve3.Text = "Repair3"
        Me.oLinkMessageSolve3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkMessageSolve3.TextIndent = -1
        Me.oLinkMessageSolve3.Underline = False
        '
        'oLinkMessageSolve4
        '
        Me.oLinkMessageSolve4.BackColor = System.Drawing.SystemColors.Window
        Me.oLinkMessageSolve4.Command = Nothing
        Me.oLinkMessageSolve4.IgnoreCommandText = False
        Me.oLinkMessageSolve4.Image = Nothing
        Me.oLinkMessageSolve4.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.oLinkMessageSolve4.ImageIndex = -1
        Me.oLinkMessageSolve4.ImageList = Nothing
        Me.oLinkMessageSolve4.Indent = 20
        Me.oLinkMessageSolve4.LinkArea = New System.Windows.Forms.LinkArea(0, 7)
        Me.oLinkMessageSolve4.Location = New System.Drawing.Point(10, 358)
        Me.oLinkMessageSolve4.Name = "oLinkMessageSolve4"
        Me.oLinkMessageSolve4.ParentLabel = Me.oParaMessageSolve
        Me.oLinkMessageSolve4.Showable = True
        Me.oLinkMessageSolve4.Size = New System.Drawing.Size(188, 18)
        Me.oLinkMessageSolve4.Skip = 0
        Me.oLinkMessageSolve4.Style = dramevel.bi.et.QueryDesigner.QDeAssistantLabelStyle.Link
        Me.oLinkMessageSolve4.TabIndex = 9
        Me.oLinkMessageSolve4.Text = "Repair4"
        Me.oLinkMessageSolve4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.oLinkMessageSolve4.TextIndent = -1
        Me.oLinkMessageSolve4.Underline = False
        '
        'QDuAssistant
        '
        Me.Controls.Add(Me.oAssistantPages)
        Me.Name = "QDuAssistant"
        Me.Size = New System.Drawing.Size(208, 504)
        CType(Me.oAssistantPages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oAssistantPages.ResumeLayout(False)
        Me.WizardContainer1.ResumeLayout(False)
        CType(Me.oTaskPageStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTaskPageStart.ResumeLayout(False)
        Me.oAssistantStart.ResumeLayout(False)
        CType(Me.oTaskPageFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTaskPageFilter.ResumeLayout(False)
        Me.oAssistantFilter.ResumeLayout(False)
        CType(Me.oTaskPageView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTaskPageView.ResumeLayout(False)
        Me.oAssistantView.ResumeLayout(False)
        CType(Me.oTaskPageMessageHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTaskPageMessageHelp.ResumeLayout(False)
        Me.oAssistantMessageHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
