Imports System.ComponentModel

Partial Class QDuPropPages
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Dispose
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        OnDispose()

        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Dialogdefinition on page
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents oPropQuery As dramevel.bi.et.QueryDesigner.QDuPropPageQuery
    Friend WithEvents oPropStructureMember As QDuPropPageStructureMember
    Friend WithEvents oPropDrilldown As dramevel.bi.et.QueryDesigner.QDuPropPageDrilldown
    Friend WithEvents oPropEmpty As dramevel.bi.et.QueryDesigner.QDuPropPageEmpty
    Friend WithEvents oPropAttribute As QDuPropPageAttribute
    Friend WithEvents oPropVariable As QDuPropPageVariable
    Friend WithEvents oPropStructure As QDuPropPageStructure
    Friend WithEvents oToolbar As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oPropFilter As QDuPropPageFilter
    Friend WithEvents oPropFilterState As QDuPropPageFilterState
    Friend WithEvents oPropFilterSpace As QDuPropPageFilterSpace
    Friend WithEvents oPropRowsCols As QDuPropPageRowsCols
    Friend WithEvents oPropCondition As QDuPropPageCondition
    Friend WithEvents oPropException As QDuPropPageException

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    '''
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oPropQuery = New dramevel.bi.et.QueryDesigner.QDuPropPageQuery
        Me.oPropStructureMember = New dramevel.bi.et.QueryDesigner.QDuPropPageStructureMember
        Me.oPropDrilldown = New dramevel.bi.et.QueryDesigner.QDuPropPageDrilldown
        Me.oPropEmpty = New dramevel.bi.et.QueryDesigner.QDuPropPageEmpty
        Me.oPropAttribute = New dramevel.bi.et.QueryDesigner.QDuPropPageAttribute
        Me.oPropVariable = New dramevel.bi.et.QueryDesigner.QDuPropPageVariable
        Me.oPropStructure = New dramevel.bi.et.QueryDesigner.QDuPropPageStructure
        Me.oToolbar = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oPropFilter = New dramevel.bi.et.QueryDesigner.QDuPropPageFilter
        Me.oPropFilterState = New dramevel.bi.et.QueryDesigner.QDuPropPageFilterState
        Me.oPropFilterSpace = New dramevel.bi.et.QueryDesigner.QDuPropPageFilterSpace
        Me.oPropRowsCols = New dramevel.bi.et.QueryDesigner.QDuPropPageRowsCols
        Me.oPropCondition = New dramevel.bi.et.QueryDesigner.QDuPropPageCondition
        Me.oPropException = New dramevel.bi.et.QueryDesigner.QDuPropPageException
        CType(Me.oPropQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropStructureMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropDrilldown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropEmpty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropAttribute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropVariable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropStructure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropFilterState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropFilterSpace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropRowsCols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPropException, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oPropQuery
        '
        Me.oPropQuery.BackColor = System.Drawing.SystemColors.Window
        Me.oEventDispatcher.SetDispatchEvents(Me.oPropQuery, True)
        Me.oPropQuery.Location = New System.Drawing.Point(372, 358)
        Me.oPropQuery.MultilineTabs = False
        Me.oPropQuery.Name = "oPropQuery"
        Me.oPropQuery.ReadOnly = False
        Me.oPropQuery.Size = New System.Drawing.Size(184, 297)
        Me.oPropQuery.TabIndex = 3
        Me.oPropQuery.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropQuery.Visible = False
        '
        'oPropStructureMember
        '
        Me.oPropStructureMember.BackColor = System.Drawing.SystemColors.Window
        Me.oPropStructureMember.DetailEditor = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oPropStructureMember, True)
        Me.oPropStructureMember.Location = New System.Drawing.Point(562, 40)
        Me.oPropStructureMember.MultilineTabs = False
        Me.oPropStructureMember.Name = "oPropStructureMember"
        Me.oPropStructureMember.ReadOnly = False
        Me.oPropStructureMember.Size = New System.Drawing.Size(176, 279)
        Me.oPropStructureMember.TabIndex = 0
        Me.oPropStructureMember.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropStructureMember.Visible = False
        Me.oPropStructureMember.WithTechnicalName = True
        '
        'oPropDrilldown
        '
        Me.oPropDrilldown.BackColor = System.Drawing.SystemColors.Window
        Me.oPropDrilldown.Location = New System.Drawing.Point(372, 215)
        Me.oPropDrilldown.MultilineTabs = False
        Me.oPropDrilldown.Name = "oPropDrilldown"
        Me.oPropDrilldown.ReadOnly = False
        Me.oPropDrilldown.Size = New System.Drawing.Size(184, 137)
        Me.oPropDrilldown.TabIndex = 1
        Me.oPropDrilldown.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropDrilldown.Visible = False
        Me.oPropDrilldown.WithTechnicalName = True
        '
        'oPropEmpty
        '
        Me.oPropEmpty.BackColor = System.Drawing.SystemColors.Window
        Me.oPropEmpty.Location = New System.Drawing.Point(0, 40)
        Me.oPropEmpty.MultilineTabs = False
        Me.oPropEmpty.Name = "oPropEmpty"
        Me.oPropEmpty.ReadOnly = False
        Me.oPropEmpty.Size = New System.Drawing.Size(176, 120)
        Me.oPropEmpty.TabIndex = 2
        Me.oPropEmpty.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oPropAttribute
        '
        Me.oPropAttribute.BackColor = System.Drawing.SystemColors.Window
        Me.oPropAttribute.Location = New System.Drawing.Point(0, 327)
        Me.oPropAttribute.MultilineTabs = False
        Me.oPropAttribute.Name = "oPropAttribute"
        Me.oPropAttribute.ReadOnly = False
        Me.oPropAttribute.Size = New System.Drawing.Size(176, 132)
        Me.oPropAttribute.TabIndex = 1
        Me.oPropAttribute.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropAttribute.Visible = False
        Me.oPropAttribute.WithTechnicalName = True
        '
        'oPropVariable
        '
        Me.oPropVariable.BackColor = System.Drawing.SystemColors.Window
        Me.oPropVariable.Location = New System.Drawing.Point(562, 325)
        Me.oPropVariable.MultilineTabs = False
        Me.oPropVariable.Name = "oPropVariable"
        Me.oPropVariable.ReadOnly = False
        Me.oPropVariable.Size = New System.Drawing.Size(176, 378)
        Me.oPropVariable.TabIndex = 1
        Me.oPropVariable.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropVariable.Visible = False
        '
        'oPropStructure
        '
        Me.oPropStructure.BackColor = System.Drawing.SystemColors.Window
        Me.oPropStructure.Location = New System.Drawing.Point(182, 40)
        Me.oPropStructure.MultilineTabs = False
        Me.oPropStructure.Name = "oPropStructure"
        Me.oPropStructure.ReadOnly = False
        Me.oPropStructure.Size = New System.Drawing.Size(184, 199)
        Me.oPropStructure.TabIndex = 4
        Me.oPropStructure.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropStructure.Visible = False
        '
        'oToolbar
        '
        Me.oToolbar.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.oToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.oToolbar.Location = New System.Drawing.Point(0, 0)
        Me.oToolbar.Name = "oToolbar"
        Me.oToolbar.Size = New System.Drawing.Size(753, 23)
        Me.oToolbar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oToolbar.TabIndex = 5
        Me.oToolbar.Text = "XpToolBar1"
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oPropFilter
        '
        Me.oPropFilter.BackColor = System.Drawing.SystemColors.Window
        Me.oPropFilter.Location = New System.Drawing.Point(372, 40)
        Me.oPropFilter.MultilineTabs = False
        Me.oPropFilter.Name = "oPropFilter"
        Me.oPropFilter.ReadOnly = False
        Me.oPropFilter.Size = New System.Drawing.Size(184, 169)
        Me.oPropFilter.TabIndex = 6
        Me.oPropFilter.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropFilter.Visible = False
        '
        'oPropFilterState
        '
        Me.oPropFilterState.BackColor = System.Drawing.SystemColors.Window
        Me.oPropFilterState.Location = New System.Drawing.Point(182, 245)
        Me.oPropFilterState.MultilineTabs = False
        Me.oPropFilterState.Name = "oPropFilterState"
        Me.oPropFilterState.ReadOnly = False
        Me.oPropFilterState.Size = New System.Drawing.Size(184, 249)
        Me.oPropFilterState.TabIndex = 6
        Me.oPropFilterState.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropFilterState.Visible = False
        '
        'oPropFilterSpace
        '
        Me.oPropFilterSpace.BackColor = System.Drawing.SystemColors.Window
        Me.oPropFilterSpace.Location = New System.Drawing.Point(182, 500)
        Me.oPropFilterSpace.MultilineTabs = False
        Me.oPropFilterSpace.Name = "oPropFilterSpace"
        Me.oPropFilterSpace.ReadOnly = False
        Me.oPropFilterSpace.Size = New System.Drawing.Size(184, 230)
        Me.oPropFilterSpace.TabIndex = 6
        Me.oPropFilterSpace.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropFilterSpace.Visible = False
        '
        'oPropRowsCols
        '
        Me.oPropRowsCols.BackColor = System.Drawing.SystemColors.Window
        Me.oPropRowsCols.Location = New System.Drawing.Point(0, 602)
        Me.oPropRowsCols.MultilineTabs = False
        Me.oPropRowsCols.Name = "oPropRowsCols"
        Me.oPropRowsCols.ReadOnly = False
        Me.oPropRowsCols.Size = New System.Drawing.Size(176, 138)
        Me.oPropRowsCols.TabIndex = 7
        Me.oPropRowsCols.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropRowsCols.Visible = False
        '
        'oPropCondition
        '
        Me.oPropCondition.BackColor = System.Drawing.SystemColors.Window
        Me.oPropCondition.DetailEditor = Nothing
        Me.oPropCondition.Location = New System.Drawing.Point(0, 166)
        Me.oPropCondition.MultilineTabs = False
        Me.oPropCondition.Name = "oPropCondition"
        Me.oPropCondition.ReadOnly = False
        Me.oPropCondition.Size = New System.Drawing.Size(176, 153)
        Me.oPropCondition.TabIndex = 8
        Me.oPropCondition.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropCondition.Visible = False
        '
        'oPropException
        '
        Me.oPropException.BackColor = System.Drawing.SystemColors.Window
        Me.oPropException.DetailEditor = Nothing
        Me.oPropException.DetailEditor2 = Nothing
        Me.oPropException.Location = New System.Drawing.Point(0, 465)
        Me.oPropException.MultilineTabs = False
        Me.oPropException.Name = "oPropException"
        Me.oPropException.ReadOnly = False
        Me.oPropException.Size = New System.Drawing.Size(176, 131)
        Me.oPropException.TabIndex = 9
        Me.oPropException.TechnicalNamePresentation = QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oPropException.Visible = False
        '
        'QDuPropPages
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oPropException)
        Me.Controls.Add(Me.oPropCondition)
        Me.Controls.Add(Me.oPropRowsCols)
        Me.Controls.Add(Me.oPropFilter)
        Me.Controls.Add(Me.oPropFilterState)
        Me.Controls.Add(Me.oPropFilterSpace)
        Me.Controls.Add(Me.oToolbar)
        Me.Controls.Add(Me.oPropStructure)
        Me.Controls.Add(Me.oPropEmpty)
        Me.Controls.Add(Me.oPropDrilldown)
        Me.Controls.Add(Me.oPropStructureMember)
        Me.Controls.Add(Me.oPropQuery)
        Me.Controls.Add(Me.oPropAttribute)
        Me.Controls.Add(Me.oPropVariable)
        Me.Name = "QDuPropPages"
        Me.Size = New System.Drawing.Size(753, 743)
        CType(Me.oPropQuery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropStructureMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropDrilldown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropEmpty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropAttribute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropVariable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropStructure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropFilterState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropFilterSpace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropRowsCols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPropException, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
End Class
