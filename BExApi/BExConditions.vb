' Builds and holds the conditions of one request, keyed by element unique id. CreateFromDeSer
' makes one BExCondition per distinct id among records of condition type "1", passing each the
' full record and factor arrays so it can gather its own characteristics and factors. Serialize
' asks each condition to append its record and factors to shared lists.
Option Strict On
Option Explicit On

Public Class BExConditions
    Implements IEnumerable

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    Default Public ReadOnly Property Condition(ByVal iElementUId As String) As BExCondition
        Get
            ' An unknown id returns Nothing from the hashtable.
            Return CType(pDic.Item(iElementUId), BExCondition)
        End Get
    End Property

    Friend Sub New(ByVal iRequest As BExRequest)
        pDic = New Hashtable()
        pRequest = iRequest
    End Sub

    Friend Sub CreateFromDeSer(ByRef iCon() As BExDeSer_Con, ByRef iFac() As BExDeSer_Fac, ByVal iRequest As BExRequest)
        
        Dim Con As BExCondition
        Dim conDeser As BExDeSer_Con

        ' A null record array leaves the collection empty.
        If Not iCon Is Nothing Then
            Dim eltUidHash As Hashtable = New Hashtable
            ' Create conditions from all con objects whose contype = "1"
            '-----------------------------------------------------------------------
            For Each conDeser In iCon
                ' Only the first type "1" record for an id creates the condition and supplies its
                ' description and state; eltUidHash skips any later one, which would otherwise
                ' make pDic.Add throw.
                If conDeser.CONTYPE = "1" _
                    AndAlso eltUidHash.Contains(conDeser.ELTUID) = False Then
                    eltUidHash.Add(conDeser.ELTUID, Nothing)
                    Con = New BExCondition(pRequest)
                    Con.CreateFromDeSer(conDeser, iCon, iFac, conDeser.ELTUID)
                    pDic.Add(conDeser.ELTUID, Con)
                End If
            Next

        End If
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pDic.Values.GetEnumerator
    End Function

    Private pDic As IDictionary
    Private pRequest As BExRequest

    ''' <summary>
    ''' Appended records follow hashtable enumeration order, not the order they were loaded in.
    ''' </summary>
    Friend Sub Serialize(ByVal iCon As ArrayList, ByVal iFac As ArrayList)
        Dim Con As BExCondition
        If Me.Count > 0 Then
            For Each Con In Me
                Con.Serialize(iCon, iFac)
            Next
        End If
    End Sub
End Class
