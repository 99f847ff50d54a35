Imports BExCommunication.dramevel.et.xml.de

''' <summary>
''' Container for hierarchies
''' </summary>
Public Class BExHierarchies
    Implements IEnumerable

#Region "Attributes"

    Private pHrys As IDictionary
    Private pDimension As BExDimension

#End Region

#Region "Properties"

    ''' <summary>
    ''' Keys have the form name!version!dateto. Item("H1", "000") looks up "H1!000!31.12.9999", so
    ''' an entry with another DATETO needs iDateTo passed explicitly. The "no hierarchy" entry is
    ''' found with three empty strings.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iName As String, ByVal iVersion As String, Optional ByVal iDateTo As String = "31.12.9999") As BExHierarchy
        Get
            Return DirectCast(pHrys(iName & "!" & iVersion & "!" & iDateTo), BExHierarchy)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return pHrys.Count()
        End Get
    End Property
    ''' <summary>
    ''' Returns an enumerator to enumarte all BExHierachy objects which are 
    ''' contained within the dimension.
    ''' This is the underlying method called in a for each loop.
    ''' </summary>
    ''' <returns>Enumerator to enumerate all BExHierarchy objects in the collection</returns>
    ''' <remarks></remarks>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pHrys.Values.GetEnumerator
    End Function


#End Region

#Region "Constructor"

    Friend Sub New(ByVal iDimension As BExDimension)
        pDimension = iDimension
        ' This empty Hashtable is replaced by a SortedList once CreateFromDeSer runs.
        pHrys = New Hashtable 'actually should be Dictionary, but this does not iterated according insertion order
    End Sub

#End Region

#Region "Internal methods"


    Friend Sub CreateFromDeSer(ByVal iHrys() As BExDeSer_Hrys)
        ' A SortedList enumerates in key order, not in the order the server sent the hierarchies.
        ' Any entries from an earlier call are discarded.
        pHrys = New SortedList
        If iHrys Is Nothing Then
            Exit Sub
        Else
            ' An empty array yields no entries at all, not even the "no hierarchy" one.
            If iHrys.Length <> 0 Then
                'if hierarchies are switched on append an entry with no hierarchy
                Dim hier As BExDeSer_Hrys
                hier.DATETO = ""
                hier.HIENM = ""
                hier.TEXT = BExAPITexts.NoHierarchy
                hier.VERSION = ""
                ' dataprovider have requested described hierarchies
                If pHrys.Contains(hier.HIENM & "!" & hier.VERSION) = False Then
                    pHrys.Add(hier.HIENM & "!" & hier.VERSION & "!" & hier.DATETO, _
                        New BExHierarchy(pDimension, hier))
                End If
            End If
        End If
        For Each hier As BExDeSer_Hrys In iHrys
            ' SortedList.Add throws on a duplicate key. The error is passed to RaiseXMessage, and
            ' the remaining hierarchies are still processed.
            Try
                If pHrys.Contains(hier.HIENM & "!" & hier.VERSION & "!" & hier.DATETO) = False Then
                    pHrys.Add(hier.HIENM & "!" & hier.VERSION & "!" & hier.DATETO, _
                        New BExHierarchy(pDimension, hier))
                End If
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        Next
    End Sub

#End Region

End Class
