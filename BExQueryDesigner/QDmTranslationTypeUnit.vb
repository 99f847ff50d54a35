' Provides the value list for unit translation types under "1UOMNM", set to load on demand and not
' restricted to local values. CreateValue is overridden so that each entry is a
' QDbValueTranslationTypeUnit and no name is added twice. LoadValues places an entry with an empty
' key and empty text at index 0 after the base load succeeds.
Option Strict On
Option Explicit On

Friend Class QDmTranslationTypeUnit
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1UOMNM"

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pValuesLocalOnly = False
        pLoadOnDemand = True
    End Sub

    Public Shared Function Create() As QDmTranslationTypeUnit
        Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If iObj Is Nothing Then
            iObj = New QDmTranslationTypeUnit
        End If
        CreateTypeCheck(iObj, GetType(QDmTranslationTypeUnit))
        Return CType(iObj, QDmTranslationTypeUnit)
    End Function

    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Public Overrides Function CreateValue(ByVal iName As String, ByVal iText As String) As QDbValue
        ' A duplicate name returns the existing entry; nothing new is added.
        If Values.Contains(iName) Then
            Return Values(iName)
        End If
        CreateValue = New QDbValueTranslationTypeUnit(Me, iName, iText)
        Values.Add(CreateValue, False)
    End Function

    Public Overrides Function LoadValues() As Boolean
        ' An already loaded list returns True at once, without touching the base load.
        If Values.Loaded = True Then Return True
        LoadValues = MyBase.LoadValues()
        ' For example, if the base load yields "A" and "B", the list becomes "", "A", "B". A later
        ' load finds "" and inserts nothing, and the base result is returned.
        If LoadValues AndAlso Not Values.Contains("") Then
            Values.Insert(0, New QDbValueTranslationTypeUnit(Me, "", ""))
        End If
    End Function
End Class
