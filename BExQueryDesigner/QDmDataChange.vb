''' <summary>
''' Provides the shared "1DATA_CHANGE" metadata object and its four fixed data-change options.
''' Create looks the name up in QDgGlobal.InfoObjects and constructs a new instance only when the
''' lookup yields Nothing. LoadValues fills the list once the base load has returned False.
''' </summary>
Friend Class QDmDataChange
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DATA_CHANGE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDataChange
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDataChange
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDataChange))
        Return CType(infoObject, QDmDataChange)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The default entry uses a one-space key. Text id 209 is shared with the default entry
            ' in QDmFormulaCollision, which uses key "3" instead.
            Me.CreateValue(" ", QDgGlobal.TextPool("209", "(default value)"))
            Me.CreateValue("0", QDgGlobal.TextPool("229", "Do not allow data change"))
            Me.CreateValue("1", QDgGlobal.TextPool("231", "Allow data change by planning function"))
            Me.CreateValue("2", QDgGlobal.TextPool("230", "Allow data change by user entry or planning function"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
