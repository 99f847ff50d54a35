''' <summary>
''' Supplies the shared "1EXCEPTION_TYPE" metadata object with two fixed options. Create reuses a
''' registered instance when one is present.
''' </summary>
Friend Class QDmExceptionType
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1EXCEPTION_TYPE"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmExceptionType
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmExceptionType
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmExceptionType))
        Return CType(infoObject, QDmExceptionType)
    End Function

    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' Entries are created with key 2 before key 1. Only these two keys exist, and they are
            ' added just when MyBase.LoadValues returns False.
            Me.CreateValue("2", QDgGlobal.TextPool("518", "Eception affects all values"))
            Me.CreateValue("1", QDgGlobal.TextPool("519", "Exception affects totals only"))
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
