' A dialog for entering a hierarchy name, version, date and THJT value for a characteristic.
' Callers set Characteristic and the public fields, call ShowDialog, and read the fields back; OK
' copies the text boxes into the fields, and Cancel leaves them unchanged.
Partial Friend Class QDfHierarchySelect
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Characteristic As QDbCharacteristic = Nothing
    Public HierarchyName As String = Nothing
    Public HierarchyVersion As String = Nothing
    Public HierarchyDateTo As String = Nothing
    Public HierarchyTHJT As String = Nothing

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        oName.Text = HierarchyName
        oVersion.Text = HierarchyVersion
        oDateTo.Text = HierarchyDateTo
        oTHJT.Text = HierarchyTHJT
        ' Without a characteristic, each box keeps its designer enabled state. With one, a box is
        ' enabled only if hierarchies exist and its dependency flag is set; a time-dependent
        ' characteristic that is not version-dependent enables only the name and date.
        If Not Characteristic Is Nothing Then
            Dim lExist As Boolean = Characteristic.HierarchiesExist
            oName.Enabled = lExist
            oVersion.Enabled = (lExist AndAlso Characteristic.HierarchiesVersionDependent)
            oDateTo.Enabled = (lExist AndAlso (Characteristic.HierarchiesTimeDependent OrElse Characteristic.HierarchiesStructureTimeDependent))
            oTHJT.Enabled = (lExist AndAlso Characteristic.HierarchiesStructureTimeDependent AndAlso Characteristic.HierarchiesJoinable)
        End If
        Return MyBase.ShowDialog()
    End Function

    Private Sub oOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oOk.Click
        HierarchyName = oName.Text
        HierarchyVersion = oVersion.Text
        HierarchyDateTo = oDateTo.Text
        HierarchyTHJT = oTHJT.Text
        Me.Close()
    End Sub

    Private Sub oCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oCancel.Click
        Me.Close()
    End Sub

End Class
