Partial Friend Class OSDialogCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mSearchPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomSearch As System.Windows.Forms.Panel
    Friend WithEvents btnStartSearch As System.Windows.Forms.Button
    Friend WithEvents mSearchOptions As OSCtrlSearchOptions
    Friend WithEvents pnlNodeInfoArea As System.Windows.Forms.Panel
    Friend WithEvents mListView As System.Windows.Forms.ListView
    Friend WithEvents pnlPropArea As System.Windows.Forms.Panel
    Friend WithEvents txtProps As System.Windows.Forms.TextBox
    Friend WithEvents splSplitter As System.Windows.Forms.Splitter
    Friend WithEvents pnlAdvancedSearch As System.Windows.Forms.Panel
    Friend WithEvents lblSearchMethod As System.Windows.Forms.Label
    Friend WithEvents pnlBasicSearch As System.Windows.Forms.Panel
    Friend WithEvents edtSearchString As System.Windows.Forms.TextBox
    Friend WithEvents chkSearchDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkSearchKey As System.Windows.Forms.CheckBox
    Friend WithEvents cbxSearchMethod As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mSearchPanel = New System.Windows.Forms.Panel()
        Me.lblSearchMethod = New System.Windows.Forms.Label()
        Me.cbxSearchMethod = New System.Windows.Forms.ComboBox()
        Me.pnlBasicSearch = New System.Windows.Forms.Panel()
        Me.chkSearchKey = New System.Windows.Forms.CheckBox()
        Me.chkSearchDescription = New System.Windows.Forms.CheckBox()
        Me.edtSearchString = New System.Windows.Forms.TextBox()
        Me.pnlAdvancedSearch = New System.Windows.Forms.Panel()
        Me.mSearchOptions = New dramevel.bi.et.BExOpenSaveServices.OSCtrlSearchOptions()
        Me.pnlBottomSearch = New System.Windows.Forms.Panel()
        Me.btnStartSearch = New System.Windows.Forms.Button()
        Me.pnlNodeInfoArea = New System.Windows.Forms.Panel()
        Me.pnlPropArea = New System.Windows.Forms.Panel()
        Me.txtProps = New System.Windows.Forms.TextBox()
        Me.splSplitter = New System.Windows.Forms.Splitter()
        Me.mListView = New System.Windows.Forms.ListView()
        Me.mSearchPanel.SuspendLayout()
        Me.pnlBasicSearch.SuspendLayout()
        Me.pnlAdvancedSearch.SuspendLayout()
        Me.pnlBottomSearch.SuspendLayout()
        Me.pnlNodeInfoArea.SuspendLayout()
        Me.pnlPropArea.SuspendLayout()
        Me.SuspendLayout()
        '
        'mSearchPanel
        '
        Me.mSearchPanel.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.mSearchPanel.BackColor = System.Drawing.SystemColors.Control
        Me.mSearchPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.mSearchPanel.Controls.Add(Me.lblSearchMethod)
        Me.mSearchPanel.Controls.Add(Me.cbxSearchMethod)
        Me.mSearchPanel.Controls.Add(Me.pnlBasicSearch)
        Me.mSearchPanel.Controls.Add(Me.pnlAdvancedSearch)
        Me.mSearchPanel.Controls.Add(Me.pnlBottomSearch)
        Me.mSearchPanel.Location = New System.Drawing.Point(0, 0)
        Me.mSearchPanel.Name = "mSearchPanel"
        Me.mSearchPanel.Size = New System.Drawing.Size(400, 168)
        Me.mSearchPanel.TabIndex = 1
        Me.mSearchPanel.Visible = False
        '
        'lblSearchMethod
        '
        Me.lblSearchMethod.Location = New System.Drawing.Point(8, 11)
        Me.lblSearchMethod.Name = "lblSearchMethod"
        Me.lblSearchMethod.Size = New System.Drawing.Size(128, 21)
        Me.lblSearchMethod.TabIndex = 0
        Me.lblSearchMethod.Text = "Search Method"
        '
        'cbxSearchMethod
        '
        Me.cbxSearchMethod.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.cbxSearchMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSearchMethod.Location = New System.Drawing.Point(136, 8)
        Me.cbxSearchMethod.Name = "cbxSearchMethod"
        Me.cbxSearchMethod.Size = New System.Drawing.Size(248, 21)
        Me.cbxSearchMethod.TabIndex = 1
        '
        'pnlBasicSearch
        '
        Me.pnlBasicSearch.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlBasicSearch.Controls.Add(Me.chkSearchKey)
        Me.pnlBasicSearch.Controls.Add(Me.chkSearchDescription)
        Me.pnlBasicSearch.Controls.Add(Me.edtSearchString)
        Me.pnlBasicSearch.Location = New System.Drawing.Point(0, 32)
        Me.pnlBasicSearch.Name = "pnlBasicSearch"
        Me.pnlBasicSearch.Size = New System.Drawing.Size(396, 64)
        Me.pnlBasicSearch.TabIndex = 2
        '
        'chkSearchKey
        '
        Me.chkSearchKey.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.chkSearchKey.Checked = True
        Me.chkSearchKey.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSearchKey.Location = New System.Drawing.Point(12, 48)
        Me.chkSearchKey.Name = "chkSearchKey"
        Me.chkSearchKey.Size = New System.Drawing.Size(372, 16)
        Me.chkSearchKey.TabIndex = 4
        Me.chkSearchKey.Text = "Search in Technical Name"
        '
        'chkSearchDescription
        '
        Me.chkSearchDescription.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.chkSearchDescription.Checked = True
        Me.chkSearchDescription.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSearchDescription.Location = New System.Drawing.Point(12, 24)
        Me.chkSearchDescription.Name = "chkSearchDescription"
        Me.chkSearchDescription.Size = New System.Drawing.Size(372, 16)
        Me.chkSearchDescription.TabIndex = 3
        Me.chkSearchDescription.Text = "Search in Description"
        '
        'edtSearchString
        '
        Me.edtSearchString.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.edtSearchString.Location = New System.Drawing.Point(12, 0)
        Me.edtSearchString.Name = "edtSearchString"
        Me.edtSearchString.Size = New System.Drawing.Size(372, 20)
        Me.edtSearchString.TabIndex = 2
        Me.edtSearchString.Text = ""
        '
        'pnlAdvancedSearch
        '
        Me.pnlAdvancedSearch.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlAdvancedSearch.Controls.Add(Me.mSearchOptions)
        Me.pnlAdvancedSearch.Location = New System.Drawing.Point(0, 64)
        Me.pnlAdvancedSearch.Name = "pnlAdvancedSearch"
        Me.pnlAdvancedSearch.Size = New System.Drawing.Size(396, 72)
        Me.pnlAdvancedSearch.TabIndex = 3
        '
        'mSearchOptions
        '
        Me.mSearchOptions.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.mSearchOptions.Location = New System.Drawing.Point(8, 0)
        Me.mSearchOptions.Name = "mSearchOptions"
        Me.mSearchOptions.Size = New System.Drawing.Size(380, 104)
        Me.mSearchOptions.TabIndex = 1
        '
        'pnlBottomSearch
        '
        Me.pnlBottomSearch.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlBottomSearch.Controls.Add(Me.btnStartSearch)
        Me.pnlBottomSearch.Location = New System.Drawing.Point(0, 140)
        Me.pnlBottomSearch.Name = "pnlBottomSearch"
        Me.pnlBottomSearch.Size = New System.Drawing.Size(396, 24)
        Me.pnlBottomSearch.TabIndex = 5
        '
        'btnStartSearch
        '
        Me.btnStartSearch.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnStartSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStartSearch.Location = New System.Drawing.Point(296, 0)
        Me.btnStartSearch.Name = "btnStartSearch"
        Me.btnStartSearch.Size = New System.Drawing.Size(88, 22)
        Me.btnStartSearch.TabIndex = 1
        Me.btnStartSearch.Text = "Search"
        '
        'pnlNodeInfoArea
        '
        Me.pnlNodeInfoArea.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlNodeInfoArea.BackColor = System.Drawing.SystemColors.Control
        Me.pnlNodeInfoArea.Controls.Add(Me.pnlPropArea)
        Me.pnlNodeInfoArea.Controls.Add(Me.mListView)
        Me.pnlNodeInfoArea.Location = New System.Drawing.Point(0, 168)
        Me.pnlNodeInfoArea.Name = "pnlNodeInfoArea"
        Me.pnlNodeInfoArea.Size = New System.Drawing.Size(400, 128)
        Me.pnlNodeInfoArea.TabIndex = 2
        '
        'pnlPropArea
        '
        Me.pnlPropArea.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlPropArea.Controls.Add(Me.txtProps)
        Me.pnlPropArea.Controls.Add(Me.splSplitter)
        Me.pnlPropArea.Location = New System.Drawing.Point(200, 0)
        Me.pnlPropArea.Name = "pnlPropArea"
        Me.pnlPropArea.Size = New System.Drawing.Size(200, 128)
        Me.pnlPropArea.TabIndex = 2
        '
        'txtProps
        '
        Me.txtProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProps.Location = New System.Drawing.Point(3, 0)
        Me.txtProps.Multiline = True
        Me.txtProps.Name = "txtProps"
        Me.txtProps.ReadOnly = True
        Me.txtProps.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProps.Size = New System.Drawing.Size(197, 128)
        Me.txtProps.TabIndex = 1
        Me.txtProps.Text = ""
        '
        'splSplitter
        '
        Me.splSplitter.Location = New System.Drawing.Point(0, 0)
        Me.splSplitter.Name = "splSplitter"
        Me.splSplitter.Size = New System.Drawing.Size(3, 128)
        Me.splSplitter.TabIndex = 0
        Me.splSplitter.TabStop = False
        '
        'mListView
        '
        Me.mListView.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left)
        Me.mListView.FullRowSelect = True
        Me.mListView.HideSelection = False
        Me.mListView.Location = New System.Drawing.Point(0, 0)
        Me.mListView.MultiSelect = False
        Me.mListView.Name = "mListView"
        Me.mListView.Size = New System.Drawing.Size(200, 128)
        Me.mListView.TabIndex = 1
        Me.mListView.View = System.Windows.Forms.View.Details
        '
        'OSDialogCtrl
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlNodeInfoArea)
        Me.Controls.Add(Me.mSearchPanel)
        Me.Name = "OSDialogCtrl"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.mSearchPanel.ResumeLayout(False)
        Me.pnlBasicSearch.ResumeLayout(False)
        Me.pnlAdvancedSearch.ResumeLayout(False)
        Me.pnlBottomSearch.ResumeLayout(False)
        Me.pnlNodeInfoArea.ResumeLayout(False)
        Me.pnlPropArea.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
