Partial Public Class BExDataProviderDisplay
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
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
    Private WithEvents cmdDataProviderCreate As System.Windows.Forms.Button
    Private WithEvents cmdDataProviderChange As System.Windows.Forms.Button
    Private WithEvents cmdDataProviderDelete As System.Windows.Forms.Button
    Private WithEvents lblDataProvider As System.Windows.Forms.Label
    Private WithEvents cbxDataProviderName As System.Windows.Forms.ComboBox
    Friend WithEvents ttpDataProv As System.Windows.Forms.ToolTip
    Friend WithEvents pcbDeleteDataprovider As System.Windows.Forms.PictureBox
    Friend WithEvents pcbChangeDataProvider As System.Windows.Forms.PictureBox
    Friend WithEvents pcbCreateDataprovider As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExDataProviderDisplay))
        Me.lblDataProvider = New System.Windows.Forms.Label
        Me.cbxDataProviderName = New System.Windows.Forms.ComboBox
        Me.cmdDataProviderDelete = New System.Windows.Forms.Button
        Me.cmdDataProviderChange = New System.Windows.Forms.Button
        Me.cmdDataProviderCreate = New System.Windows.Forms.Button
        Me.ttpDataProv = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblDataProvider
        '
        Me.lblDataProvider.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDataProvider.Location = New System.Drawing.Point(0, 0)
        Me.lblDataProvider.Name = "lblDataProvider"
        Me.lblDataProvider.Size = New System.Drawing.Size(88, 16)
        Me.lblDataProvider.TabIndex = 1
        Me.lblDataProvider.Text = "Dataprovider"
        '
        'cbxDataProviderName
        '
        Me.cbxDataProviderName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDataProviderName.Location = New System.Drawing.Point(0, 18)
        Me.cbxDataProviderName.Name = "cbxDataProviderName"
        Me.cbxDataProviderName.Size = New System.Drawing.Size(128, 21)
        Me.cbxDataProviderName.TabIndex = 2
        '
        'cmdDataProviderDelete
        '
        Me.cmdDataProviderDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDataProviderDelete.Image = CType(resources.GetObject("cmdDataProviderDelete.Image"), System.Drawing.Image)
        Me.cmdDataProviderDelete.Location = New System.Drawing.Point(176, 16)
        Me.cmdDataProviderDelete.Name = "cmdDataProviderDelete"
        Me.cmdDataProviderDelete.Size = New System.Drawing.Size(22, 22)
        Me.cmdDataProviderDelete.TabIndex = 5
        '
        'cmdDataProviderChange
        '
        Me.cmdDataProviderChange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDataProviderChange.Image = CType(resources.GetObject("cmdDataProviderChange.Image"), System.Drawing.Image)
        Me.cmdDataProviderChange.Location = New System.Drawing.Point(152, 16)
        Me.cmdDataProviderChange.Name = "cmdDataProviderChange"
        Me.cmdDataProviderChange.Size = New System.Drawing.Size(22, 22)
        Me.cmdDataProviderChange.TabIndex = 4
        '
        'cmdDataProviderCreate
        '
        Me.cmdDataProviderCreate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDataProviderCreate.Image = CType(resources.GetObject("cmdDataProviderCreate.Image"), System.Drawing.Image)
        Me.cmdDataProviderCreate.Location = New System.Drawing.Point(128, 16)
        Me.cmdDataProviderCreate.Name = "cmdDataProviderCreate"
        Me.cmdDataProviderCreate.Size = New System.Drawing.Size(22, 22)
        Me.cmdDataProviderCreate.TabIndex = 3
        '
        'BExDataProviderDisplay
        '
        Me.Controls.Add(Me.cmdDataProviderDelete)
        Me.Controls.Add(Me.cmdDataProviderChange)
        Me.Controls.Add(Me.cmdDataProviderCreate)
        Me.Controls.Add(Me.lblDataProvider)
        Me.Controls.Add(Me.cbxDataProviderName)
        Me.Location = New System.Drawing.Point(4, 22)
        Me.Name = "BExDataProviderDisplay"
        Me.Size = New System.Drawing.Size(200, 40)
        Me.ResumeLayout(False)

    End Sub

End Class
