''' <summary>
''' Provides the shared "1HIDDEN" metadata object with three visibility choices. Create reuses a
''' registered instance when one exists.
''' </summary>
Friend Class QDmHidden
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1HIDDEN"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmHidden
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmHidden
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmHidden))
        Return CType(infoObject, QDmHidden)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The keys are an empty string, Y and X. Text 295 is the same one used for Show in the
            ' two hierarchy suppression classes.
            Me.CreateValue("", QDgGlobal.TextPool("295", "Show"))
            Me.CreateValue("Y", QDgGlobal.TextPool("296", "Hide (can be shown later)"))
            Me.CreateValue("X", QDgGlobal.TextPool("297", "Always hide"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
