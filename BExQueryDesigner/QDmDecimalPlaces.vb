''' <summary>
''' Builds the shared "1DECIMAL_PLACES" metadata object, whose ten values, keyed "0" to "9", each
''' show a sample number with that many decimals. LoadValues chooses between two text sources. When
''' QDgCapabilities.IsNumberInfoAvailable is True, it formats samples with the backend culture;
''' otherwise it takes texts from QDgGlobal.TextPool ids 197 to 206. Either way the list is filled
''' only when the base load returned False, and is then flagged as loaded.
''' </summary>
Friend Class QDmDecimalPlaces
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1DECIMAL_PLACES"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
    End Sub

    Public Shared Function Create() As QDmDecimalPlaces
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmDecimalPlaces
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmDecimalPlaces))
        Return CType(infoObject, QDmDecimalPlaces)
    End Function


    Public Overrides Function LoadValues() As Boolean
        If (Not MyBase.LoadValues()) Then
            ' The "n" format follows the backend culture's decimal separator. So key "2" formats
            ' 0.11 as "0.11" under an English culture or "0,11" under a German one.
            If (QDgCapabilities.IsNumberInfoAvailable) Then
                Dim culture As System.IFormatProvider = QDgGlobal.CultureInfoBackend
                Me.CreateValue("0", "0")
                ' Each sample has as many 1s as the format's precision, so the shown digits come
                ' out unrounded. For example, n3 on 0.111 gives 0.111 with the culture's
                ' separator.
                Me.CreateValue("1", String.Format(culture, "{0:n1}", New Object() {0.1}))
                Me.CreateValue("2", String.Format(culture, "{0:n2}", New Object() {0.11}))
                Me.CreateValue("3", String.Format(culture, "{0:n3}", New Object() {0.111}))
                Me.CreateValue("4", String.Format(culture, "{0:n4}", New Object() {0.1111}))
                Me.CreateValue("5", String.Format(culture, "{0:n5}", New Object() {0.11111}))
                Me.CreateValue("6", String.Format(culture, "{0:n6}", New Object() {0.111111}))
                Me.CreateValue("7", String.Format(culture, "{0:n7}", New Object() {0.1111111}))
                Me.CreateValue("8", String.Format(culture, "{0:n8}", New Object() {0.11111111}))
                Me.CreateValue("9", String.Format(culture, "{0:n9}", New Object() {0.111111111}))
            Else
                ' The literals passed here use a period separator and zeros instead of ones,
                ' whatever the backend culture is.
                Me.CreateValue("0", QDgGlobal.TextPool("197", "0"))
                Me.CreateValue("1", QDgGlobal.TextPool("198", "0.0"))
                Me.CreateValue("2", QDgGlobal.TextPool("199", "0.00"))
                Me.CreateValue("3", QDgGlobal.TextPool("200", "0.000"))
                Me.CreateValue("4", QDgGlobal.TextPool("201", "0.0000"))
                Me.CreateValue("5", QDgGlobal.TextPool("202", "0.00000"))
                Me.CreateValue("6", QDgGlobal.TextPool("203", "0.000000"))
                Me.CreateValue("7", QDgGlobal.TextPool("204", "0.0000000"))
                Me.CreateValue("8", QDgGlobal.TextPool("205", "0.00000000"))
                Me.CreateValue("9", QDgGlobal.TextPool("206", "0.000000000"))
            End If
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
