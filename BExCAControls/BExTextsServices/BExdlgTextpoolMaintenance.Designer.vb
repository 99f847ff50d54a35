Namespace BExTextsServices

    Partial Public Class BExdlgTextpoolMaintenance
        Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Friend WithEvents dtsTexts As dtsBExTextPoolTexts
        Friend WithEvents dtgTextpool As System.Windows.Forms.DataGrid
        Friend WithEvents btnSave As System.Windows.Forms.Button
        Friend WithEvents btnCancel As System.Windows.Forms.Button
        Friend WithEvents btnOK As System.Windows.Forms.Button
        Friend WithEvents dtvTexts As System.Data.DataView
        Friend WithEvents style As System.Windows.Forms.DataGridTableStyle
        Friend WithEvents dcoKey As System.Windows.Forms.DataGridTextBoxColumn
        Friend WithEvents dcoText As System.Windows.Forms.DataGridTextBoxColumn
        Friend WithEvents txtTopName As System.Windows.Forms.Label
        Friend WithEvents txtTopdescription As System.Windows.Forms.Label
        Friend WithEvents pnlBottom As System.Windows.Forms.Panel
        Friend WithEvents pnlTop As System.Windows.Forms.Panel
        Friend WithEvents pctLogo As System.Windows.Forms.PictureBox
        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExdlgTextpoolMaintenance))
            Me.dtsTexts = New dtsBExTextPoolTexts
            Me.dtgTextpool = New System.Windows.Forms.DataGrid
            Me.dtvTexts = New System.Data.DataView
            Me.style = New System.Windows.Forms.DataGridTableStyle
            Me.dcoKey = New System.Windows.Forms.DataGridTextBoxColumn
            Me.dcoText = New System.Windows.Forms.DataGridTextBoxColumn
            Me.btnSave = New System.Windows.Forms.Button
            Me.btnCancel = New System.Windows.Forms.Button
            Me.btnOK = New System.Windows.Forms.Button
            Me.pnlBottom = New System.Windows.Forms.Panel
            Me.pnlTop = New System.Windows.Forms.Panel
            Me.txtTopName = New System.Windows.Forms.Label
            Me.pctLogo = New System.Windows.Forms.PictureBox
            Me.txtTopdescription = New System.Windows.Forms.Label
            CType(Me.dtsTexts, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.dtgTextpool, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.dtvTexts, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.pnlBottom.SuspendLayout()
            Me.pnlTop.SuspendLayout()
            Me.SuspendLayout()
            '
            'dtsTexts
            '
            Me.dtsTexts.DataSetName = "DataSet1"
            Me.dtsTexts.Locale = New System.Globalization.CultureInfo("de-DE")
            '
            'dtgTextpool
            '
            Me.dtgTextpool.AllowDrop = True
            Me.dtgTextpool.AlternatingBackColor = System.Drawing.Color.GhostWhite
            Me.dtgTextpool.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            Me.dtgTextpool.BackColor = System.Drawing.Color.GhostWhite
            Me.dtgTextpool.BackgroundColor = System.Drawing.SystemColors.InactiveCaption
            Me.dtgTextpool.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.dtgTextpool.CaptionBackColor = System.Drawing.Color.RoyalBlue
            Me.dtgTextpool.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
            Me.dtgTextpool.CaptionForeColor = System.Drawing.Color.White
            Me.dtgTextpool.CaptionText = "BEx Textpool"
            Me.dtgTextpool.CaptionVisible = False
            Me.dtgTextpool.DataMember = ""
            Me.dtgTextpool.DataSource = Me.dtvTexts
            Me.dtgTextpool.FlatMode = True
            Me.dtgTextpool.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
            Me.dtgTextpool.ForeColor = System.Drawing.Color.MidnightBlue
            Me.dtgTextpool.GridLineColor = System.Drawing.Color.RoyalBlue
            Me.dtgTextpool.HeaderBackColor = System.Drawing.Color.MidnightBlue
            Me.dtgTextpool.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.dtgTextpool.HeaderForeColor = System.Drawing.Color.Lavender
            Me.dtgTextpool.LinkColor = System.Drawing.Color.Teal
            Me.dtgTextpool.Location = New System.Drawing.Point(10, 80)
            Me.dtgTextpool.Name = "dtgTextpool"
            Me.dtgTextpool.ParentRowsBackColor = System.Drawing.Color.Lavender
            Me.dtgTextpool.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
            Me.dtgTextpool.SelectionBackColor = System.Drawing.Color.Teal
            Me.dtgTextpool.SelectionForeColor = System.Drawing.Color.PaleGreen
            Me.dtgTextpool.Size = New System.Drawing.Size(675, 440)
            Me.dtgTextpool.TabIndex = 20010
            Me.dtgTextpool.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.style})
            '
            'dtvTexts
            '
            Me.dtvTexts.Table = Me.dtsTexts.DTABEXTEXTPOOL
            '
            'style
            '
            Me.style.DataGrid = Me.dtgTextpool
            Me.style.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.dcoKey, Me.dcoText})
            Me.style.HeaderForeColor = System.Drawing.SystemColors.ControlText
            Me.style.MappingName = "DTABEXTEXTPOOL"
            '
            'dcoKey
            '
            Me.dcoKey.Format = ""
            Me.dcoKey.FormatInfo = Nothing
            Me.dcoKey.HeaderText = "Key"
            Me.dcoKey.MappingName = "KEY"
            Me.dcoKey.Width = 75
            '
            'dcoText
            '
            Me.dcoText.Format = ""
            Me.dcoText.FormatInfo = Nothing
            Me.dcoText.HeaderText = "Text"
            Me.dcoText.MappingName = "TEXT"
            Me.dcoText.Width = 400
            '
            'btnSave
            '
            Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.btnSave.Location = New System.Drawing.Point(370, 10)
            Me.btnSave.Name = "btnSave"
            Me.btnSave.Size = New System.Drawing.Size(120, 22)
            Me.btnSave.TabIndex = 90010
            Me.btnSave.Text = "Save Changes"
            '
            'btnCancel
            '
            Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnCancel.Location = New System.Drawing.Point(600, 10)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(90, 22)
            Me.btnCancel.TabIndex = 90030
            Me.btnCancel.Text = "Cancel"
            '
            'btnOK
            '
            Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnOK.Location = New System.Drawing.Point(500, 10)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(90, 22)
            Me.btnOK.TabIndex = 90020
            Me.btnOK.Text = "OK"
            '
            'pnlBottom
            '
            Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlBottom.Controls.Add(Me.btnSave)
            Me.pnlBottom.Controls.Add(Me.btnCancel)
            Me.pnlBottom.Controls.Add(Me.btnOK)
            Me.pnlBottom.Location = New System.Drawing.Point(-8, 528)
            Me.pnlBottom.Name = "pnlBottom"
            Me.pnlBottom.Size = New System.Drawing.Size(708, 48)
            Me.pnlBottom.TabIndex = 15
            '
            'pnlTop
            '
            Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
            Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlTop.Controls.Add(Me.txtTopName)
            Me.pnlTop.Controls.Add(Me.pctLogo)
            Me.pnlTop.Controls.Add(Me.txtTopdescription)
            Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
            Me.pnlTop.Name = "pnlTop"
            Me.pnlTop.Size = New System.Drawing.Size(694, 70)
            Me.pnlTop.TabIndex = 16
            '
            'txtTopName
            '
            Me.txtTopName.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
            Me.txtTopName.Location = New System.Drawing.Point(20, 5)
            Me.txtTopName.Name = "txtTopName"
            Me.txtTopName.Size = New System.Drawing.Size(612, 20)
            Me.txtTopName.TabIndex = 10010
            Me.txtTopName.Text = "Select the Text Key"
            Me.txtTopName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'pctLogo
            '
            Me.pctLogo.Image = CType(resources.GetObject("pctLogo.Image"), System.Drawing.Image)
            Me.pctLogo.Location = New System.Drawing.Point(641, 14)
            Me.pctLogo.Name = "pctLogo"
            Me.pctLogo.Size = New System.Drawing.Size(32, 32)
            Me.pctLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.pctLogo.TabIndex = 0
            Me.pctLogo.TabStop = False
            '
            'txtTopdescription
            '
            Me.txtTopdescription.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.txtTopdescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
            Me.txtTopdescription.Location = New System.Drawing.Point(40, 25)
            Me.txtTopdescription.Name = "txtTopdescription"
            Me.txtTopdescription.Size = New System.Drawing.Size(592, 42)
            Me.txtTopdescription.TabIndex = 10020
            Me.txtTopdescription.Text = "You can select here the text key that should be used. You can also add new, edit " & _
            "or delete existing texts if you have required autorisations for it. Your authoris" & _
            "ation for change: &1. Your authorisation for delete: &1."
            '
            'BExdlgTextpoolMaintenance
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New System.Drawing.Size(692, 571)
            Me.Controls.Add(Me.pnlTop)
            Me.Controls.Add(Me.pnlBottom)
            Me.Controls.Add(Me.dtgTextpool)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Name = "BExdlgTextpoolMaintenance"
            Me.Text = "BEx Textpool"
            CType(Me.dtsTexts, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.dtgTextpool, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.dtvTexts, System.ComponentModel.ISupportInitialize).EndInit()
            Me.pnlBottom.ResumeLayout(False)
            Me.pnlTop.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

#End Region

    End Class

End Namespace
