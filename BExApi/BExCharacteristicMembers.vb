' Collects the distinct key values of one dimension, plus an index from display text to key, so
' that text can be turned back into a key. AddCharacteristicMember records each new key once in
' both an ordered list and a sorted list and registers its text. ResulveKey tries the key first
' and the text index second, and reports through BExLookUp which path succeeded.
Option Strict On
Option Explicit On 


Public Class BExCharacteristicMembers
    Implements IEnumerable

    ''' <summary>
    ''' A key that is already present is ignored entirely, including its text, so the first text
    ''' seen for a key wins.
    ''' </summary>
    Friend Sub AddCharacteristicMember(ByVal iKeyText As KeyTextTuple)
        If Not pList.Contains(iKeyText.ChaVl) Then
            pSortedList.Add(iKeyText.ChaVl, Nothing)
            pList.Add(iKeyText.ChaVl)
            If iKeyText.HasText Then
                Dim strText As String
                strText = iKeyText.Text
                ' One leading apostrophe is stripped, so text stored with that prefix resolves the
                ' same as text without it.
                If strText.StartsWith("'") Then
                    strText = strText.Substring(1)
                End If
                Dim tuText As TextUnique
                If pTestKey.Contains(strText) Then
                    tuText = CType(pTestKey(strText), TextUnique)
                    ' When a different key arrives with the same text, the entry is marked not
                    ' unique but keeps the first key. For example, keys A and B both with text
                    ' North leave North mapped to A with IsUnique False. TextUnique is a
                    ' structure, so the changed copy must be written back, which the remove and
                    ' re-add do.
                    If tuText.ChaVl <> iKeyText.ChaVl Then
                        If tuText.IsUnique Then
                            tuText.IsUnique = False
                            pTestKey.Remove(strText)
                            If Not pTestKey.Contains(strText) Then
                                pTestKey.Add(strText, tuText)
                            End If
                        End If
                    End If
                Else
                    tuText.ChaVl = iKeyText.ChaVl
                    tuText.IsUnique = True
                    pTestKey.Add(strText, tuText)
                End If
            End If
        End If
    End Sub

    Friend Sub New(ByVal iDimension As BExDimension)
        pDimension = iDimension
        pSortedList = New SortedList(1000)
        pList = New ArrayList(1000)
        pTestKey = New Hashtable
    End Sub
    
    Public Function Contains(ByVal iMember As String) As Boolean
        Return pList.Contains(iMember)
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pList.GetEnumerator
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return pList.Count
        End Get
    End Property

#Region "Key Translation"

    ''' <summary>
    ''' A direct key match takes priority over text. On NotExists cString is left untouched; on
    ''' NotUnique it holds the first key registered for that text.
    ''' </summary>
    Public Function ResulveKey(ByVal iString As String, ByRef cString As String) As BExLookUp
        If Contains(iString) Then
            cString = iString
            Return BExLookUp.KeyReturned
        Else
            Dim tuText As TextUnique
            If pTestKey.Contains(iString) Then
                tuText = CType(pTestKey(iString), TextUnique)
                If tuText.IsUnique Then
                    cString = tuText.ChaVl
                    Return BExLookUp.TextResolved
                Else
                    cString = tuText.ChaVl
                    Return BExLookUp.NotUnique
                End If
            Else
                Return BExLookUp.NotExists
            End If
        End If
    End Function

    Public Enum BExLookUp
        NotUnique = 0
        NotExists = 1
        TextResolved = 2
        KeyReturned = 3
    End Enum

#End Region

#Region "Data"
    ' (readonly)
    Private pDimension As BExDimension
    ' (readonly)
    Private pSortedList As SortedList
    Private pList As IList
#End Region

#Region "AddDeSerialize"

    Friend Structure KeyTextTuple
        Public ChaVl As String
        Public Text As String
        Public HasText As Boolean
    End Structure

    Private Structure TextUnique
        Public ChaVl As String
        Public IsUnique As Boolean
    End Structure

    Private pTestKey As IDictionary
#End Region

End Class
