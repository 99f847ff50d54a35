''' <summary>
''' Supplies the shared "1ENTRY_TYPE" metadata object and its three entry-requirement options, keyed
''' "0", "1" and "2". Create reuses a registered instance if QDgGlobal.InfoObjects already has one.
''' </summary>
Friend Class QDmEntryType
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1ENTRY_TYPE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmEntryType
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmEntryType
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmEntryType))
        Return CType(infoObject, QDmEntryType)
    End Function

    Public Overrides Function LoadValues() As Boolean
        ' The fixed entries are added only when MyBase.LoadValues returns False. The texts use
        ' letter ids ZYN, ZYM and ZYL, given in descending order.
        If (Not MyBase.LoadValues()) Then
            Me.CreateValue("0", QDgGlobal.TextPool("ZYN", "Optional"))
            Me.CreateValue("1", QDgGlobal.TextPool("ZYM", "Mandatory"))
            Me.CreateValue("2", QDgGlobal.TextPool("ZYL", "Mandatory, Initial Value not Allowed"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
