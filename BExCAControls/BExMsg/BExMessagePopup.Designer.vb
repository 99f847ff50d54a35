Option Strict On
Option Explicit On 
Imports System
Imports System.Windows.Forms

Namespace BExMsg

    Partial Class BExMessagePopup
        Inherits System.Windows.Forms.Form

        Friend WithEvents ttpMessagePopup As System.Windows.Forms.ToolTip
        Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
        Friend WithEvents ListView1 As System.Windows.Forms.ListView
        Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
        Friend WithEvents chkShowAutomatically As System.Windows.Forms.CheckBox
        Friend WithEvents clhType As System.Windows.Forms.ColumnHeader
        Friend WithEvents clhDescription As System.Windows.Forms.ColumnHeader
        Friend WithEvents clhMsgClass As System.Windows.Forms.ColumnHeader
        Friend WithEvents clhNumber As System.Windows.Forms.ColumnHeader
        Friend WithEvents cmdOk As System.Windows.Forms.Button
        Friend WithEvents lblSummaryMessage As System.Windows.Forms.Label
        Friend WithEvents hlpError As System.Windows.Forms.HelpProvider

        'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
        'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExMessagePopup))
            Me.cmdOk = New System.Windows.Forms.Button()
            Me.ListBox1 = New System.Windows.Forms.ListBox()
            Me.ttpMessagePopup = New System.Windows.Forms.ToolTip(Me.components)
            Me.ListView1 = New System.Windows.Forms.ListView()
            Me.clhType = New System.Windows.Forms.ColumnHeader()
            Me.clhMsgClass = New System.Windows.Forms.ColumnHeader()
            Me.clhNumber = New System.Windows.Forms.ColumnHeader()
            Me.clhDescription = New System.Windows.Forms.ColumnHeader()
            Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
            Me.chkShowAutomatically = New System.Windows.Forms.CheckBox()
            Me.hlpError = New System.Windows.Forms.HelpProvider()
            Me.lblSummaryMessage = New System.Windows.Forms.Label()
            Me.SuspendLayout()
            '
            'cmdOk
            '
            Me.cmdOk.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
            Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.cmdOk.Location = New System.Drawing.Point(456, 267)
            Me.cmdOk.Name = "cmdOk"
            Me.cmdOk.Size = New System.Drawing.Size(80, 22)
            Me.cmdOk.TabIndex = 9
            Me.cmdOk.Text = "OK"
            '
            'ListBox1
            '
            Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ListBox1.HorizontalScrollbar = True
            Me.ListBox1.IntegralHeight = False
            Me.ListBox1.Location = New System.Drawing.Point(8, 80)
            Me.ListBox1.Name = "ListBox1"
            Me.ListBox1.Size = New System.Drawing.Size(352, 96)
            Me.ListBox1.Sorted = True
            Me.ListBox1.TabIndex = 11
            Me.ListBox1.Visible = False
            '
            'ListView1
            '
            Me.ListView1.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right)
            Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clhType, Me.clhMsgClass, Me.clhNumber, Me.clhDescription})
            Me.ListView1.FullRowSelect = True
            Me.ListView1.LargeImageList = Me.ImageList1
            Me.ListView1.Location = New System.Drawing.Point(8, 56)
            Me.ListView1.MultiSelect = False
            Me.ListView1.Name = "ListView1"
            Me.ListView1.Size = New System.Drawing.Size(528, 200)
            Me.ListView1.SmallImageList = Me.ImageList1
            Me.ListView1.TabIndex = 12
            Me.ListView1.View = System.Windows.Forms.View.Details
            '
            'clhType
            '
            Me.clhType.Text = "Type"
            Me.clhType.Width = 41
            '
            'clhMsgClass
            '
            Me.clhMsgClass.Text = "Message Class"
            Me.clhMsgClass.Width = 1
            '
            'clhNumber
            '
            Me.clhNumber.Text = "Message Number"
            Me.clhNumber.Width = 0
            '
            'clhDescription
            '
            Me.clhDescription.Text = "Description"
            Me.clhDescription.Width = 484
            '
            'ImageList1
            '
            Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
            Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
            '
            'chkShowAutomatically
            '
            Me.chkShowAutomatically.Location = New System.Drawing.Point(16, 272)
            Me.chkShowAutomatically.Name = "chkShowAutomatically"
            Me.chkShowAutomatically.Size = New System.Drawing.Size(184, 16)
            Me.chkShowAutomatically.TabIndex = 13
            Me.chkShowAutomatically.Text = "Show automatically"
            Me.chkShowAutomatically.Visible = False
            '
            'lblSummaryMessage
            '
            Me.lblSummaryMessage.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right)
            Me.lblSummaryMessage.Location = New System.Drawing.Point(8, 8)
            Me.lblSummaryMessage.Name = "lblSummaryMessage"
            Me.lblSummaryMessage.Size = New System.Drawing.Size(528, 40)
            Me.lblSummaryMessage.TabIndex = 14
            '
            'BExMessagePopup
            '
            Me.AcceptButton = Me.cmdOk
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(546, 298)
            Me.Controls.Add(Me.lblSummaryMessage)
            Me.Controls.Add(Me.chkShowAutomatically)
            Me.Controls.Add(Me.ListView1)
            Me.Controls.Add(Me.ListBox1)
            Me.Controls.Add(Me.cmdOk)
            Me.HelpButton = True
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Name = "BExMessagePopup"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Error Messages"
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
