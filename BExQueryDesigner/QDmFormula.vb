' Provides the shared "1FORMULA" metadata object, whose selection and navigation modes stay Free
' and whose value list is empty. The import supplies the RSZ_X_COBPRO and RSZ_X_IOBJ_CMPTable
' types used by FromTable.
Imports dramevel.bi.et.Communication.RZX0

''' <summary>
''' Create returns the registered instance or a new one. The constructor sets both modes to Free
''' right after MyBase.New.
''' </summary>
Friend Class QDmFormula
    Inherits QDmMetaBase

    Private Const cInfoObjectName As String = "1FORMULA"
    Protected Overrides ReadOnly Property InfoObjectName() As String
        Get
            Return cInfoObjectName
        End Get
    End Property

    Protected Sub New()
        MyBase.New(cInfoObjectName)
        pLoadOnDemand = True
        Me.SelectionMode = QDeSelectionMode.Free
        Me.NavigationMode = QDeNavigationMode.Free
    End Sub

    Public Shared Function Create() As QDmFormula
        Dim infoObject As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
        If infoObject Is Nothing Then
            infoObject = New QDmFormula
        End If
        QDbInfoObject.CreateTypeCheck(infoObject, GetType(QDmFormula))
        Return CType(infoObject, QDmFormula)
    End Function

    Friend Overrides Sub FromTable(ByVal isInfoObject As RSZ_X_COBPRO, ByVal itCompound As RSZ_X_IOBJ_CMPTable)
        ' The base FromTable runs first, so setting both modes again afterwards keeps them Free
        ' whatever the table data put there.
        MyBase.FromTable(isInfoObject, itCompound)
        Me.SelectionMode = QDeSelectionMode.Free
        Me.NavigationMode = QDeNavigationMode.Free
    End Sub

    Public Overrides Function LoadValues() As Boolean
        ' No entries are added; the list is only flagged loaded, so an empty list counts as
        ' loaded.
        If (Not MyBase.LoadValues()) Then
            Me.Values.Loaded = True
        End If
        Return Me.Values.Loaded
    End Function
End Class
