''' <summary>
''' Supplies the shared "1DISPLAY_RESULT" metadata object with three letter-keyed display choices:
''' Z, C and U. Create reuses the registry entry or constructs a new one. LoadValues fills the fixed
''' list only when the base load returned False.
''' </summary>
Friend Class QDmDisplayResult
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DISPLAY_RESULT"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDisplayResult
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDisplayResult
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDisplayResult))
        Return CType(infoObject, QDmDisplayResult)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The keys are letters that do not spell out their texts, so lookups must use Z, C or
            ' U rather than the text.
            Me.CreateValue("Z", QDgGlobal.TextPool("266", "Always"))
            Me.CreateValue("C", QDgGlobal.TextPool("267", "If more than one entry"))
            Me.CreateValue("U", QDgGlobal.TextPool("268", "Never"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
