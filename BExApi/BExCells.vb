' Holds the cells of one request in a hashtable keyed by the pair of element unique ids that each
' cell carries. CreateFromDeSer turns deserialized records into BExCell objects, each also given
' the condition and factor records. The default QueryCell property looks cells up by the same id
' pair. Serialize walks the stored cells back into a record array, and enumeration yields cells in
' the hashtable's own order.
Option Strict On
Option Explicit On 

Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.communication
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Public Class BExCells
    Implements IEnumerable

    Public ReadOnly Property Count() As Integer
        Get
            Return pCel.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pCel.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' The ids are packed into a CellDescription, whose default structure equality compares both
    ''' strings, so only an identical pair matches. An omitted second id uses the fixed default
    ''' string, and an unknown pair returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property QueryCell(ByVal iMember1 As String, Optional ByVal iMember2 As String = "0000000000000000000000000") As BExCell
        Get
            Dim CellDesc As CellDescription
            CellDesc.ElementUniqueId1 = iMember1
            CellDesc.ElementUniqueId2 = iMember2
            Return CType(pCel.Item(CellDesc), BExCell)
        End Get
    End Property

    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property

    Friend Sub New(ByVal iRequest As BExRequest)
        pRequest = iRequest
        pCel = New Hashtable
    End Sub

    Friend Sub CreateFromDeSer(ByVal iCel() As BExDeSer_Cel, ByVal iCon() As BExDeSer_Con, ByVal iFac() As BExDeSer_Fac)
        Dim Cel As BExCell
        Dim CellDesc As CellDescription
        Dim celDeSer, DeSerCell As BExDeSer_Cel

        Dim e As System.Exception

        For Each celDeSer In iCel
            DeSerCell = New BExDeSer_Cel
            DeSerCell = celDeSer

            Cel = New BExCell(Me)
            Cel.CreateFromDeSer(celDeSer, iCon, iFac)

            ' A missing id is stored as "!", so a lookup for such a cell must pass "!" for that
            ' id.
            If celDeSer.ELTUID1 Is Nothing Then
                CellDesc.ElementUniqueId1 = "!"
            Else
                CellDesc.ElementUniqueId1 = celDeSer.ELTUID1
            End If

            If celDeSer.ELTUID2 Is Nothing Then
                CellDesc.ElementUniqueId2 = "!"
            Else
                CellDesc.ElementUniqueId2 = celDeSer.ELTUID2
            End If
            ' A second record with the same id pair makes Add throw; the exception is swallowed,
            ' so the first cell stays and the later one is dropped.
            Try
                pCel.Add(CellDesc, Cel)
            Catch e
                ' this case analyzer can create two identical cells with new dims explore
            End Try
        Next

    End Sub

    Friend Function Serialize() As BExDeSer_Cel()
        Dim Cel As BExCell
        Dim Celdeser() As BExDeSer_Cel
        Dim CellCounter As Integer = 0
        ' With no cells the array is never created, and the function returns Nothing rather than
        ' an empty array.
        If Me.Count > 0 Then
            Celdeser = CType(Array.CreateInstance(GetType(BExDeSer_Cel), Me.Count), BExDeSer_Cel())
            For Each Cel In Me
                Celdeser(CellCounter) = Cel.Serialize()
                CellCounter = CellCounter + 1
            Next
        End If
        Serialize = Celdeser
    End Function

    Private Structure CellDescription
        Public ElementUniqueId1 As String
        Public ElementUniqueId2 As String
    End Structure

#Region "Arrays"
#End Region

    Private pCel As IDictionary
    Private pRequest As BExRequest

End Class
