' Area that lists the query's input-ready variables; its members are recomputed from the query
' rather than stored. UsingRefreshGet gives the base both the current members and the members
' derived from the query. OnElementChanged marks the query as changed once the base handling is
' done.
Option Explicit On
Option Strict On
Friend Class QDbAreaQueryVariable
    Inherits QDbArea

    Private mQuery As QDbQuery = Nothing

    Public Sub New(ByVal iText As String, ByVal iIconId As Integer, ByVal iAreaType As QDeAreaType, ByVal iQuery As QDbQuery)
        MyBase.New(iText, iIconId, iAreaType)
        mQuery = iQuery

    End Sub

    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        ' Without a query, both lists are left as the caller passed them.
        If mQuery Is Nothing Then Exit Sub
        Dim wElement As QDbElement = Nothing

        Dim wElements As QDcElement = Nothing
        Dim wVariable As QDbVariable = Nothing

        wElements = mQuery.UsingDeep()
        ' Both lists are cleared first, so any earlier contents are discarded. The old list gets
        ' the current members, and the new list gets each variable in the query's deep usage that
        ' has VarInput set.
        eElementsOld.Clear()
        eElementsNew.Clear()

        'make a copy
        For Each wElement In Me.Using
            eElementsOld.Add(wElement, True)
        Next wElement

        'Find variables in the new list. Attributes are currently not possible as variables
        For Each wElement In wElements
            If TypeOf wElement Is QDbVariable Then
                wVariable = CType(wElement, QDbVariable)
                If wVariable.VarInput.Value Then
                    eElementsNew.Add(wVariable, True)
                End If
            End If
        Next wElement

        'Check  key date
        If TypeOf mQuery.KeyDate.Value Is QDbVariable Then
            eElementsNew.Add(CType(mQuery.KeyDate.Value, QDbElement), True)
        End If

    End Sub

    Protected Overrides Sub OnElementChanged(ByVal iEventArgs As QDaChangeDetailEventArgs)
        MyBase.OnElementChanged(iEventArgs)
        ' The base constructor names the area before mQuery is set.
        If mQuery IsNot Nothing Then mQuery.Changed(False) = True
    End Sub
End Class
