''' <summary>
''' Tracks user edits to grid cells so that reads can show unsaved values over the data provider's
''' grid, and so that callers can tell whether a round trip is needed. AddChange checks a value
''' against a type code and then stores or replaces one BExChange per (column, row) Point key.
''' CurrentValue returns a stored change when one exists and otherwise reads the grid. PendingChange
''' combines stored edits, the answer from DoNewLinesExist handlers and the request's invalid state.
''' Clear empties the log only while the request is not invalid.
''' </summary>
Public Class BExChangeLog

    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' The flag is passed ByRef, so a handler reports new lines by setting it to True, and
    ''' PendingChange then folds that answer into the pending flag.
    ''' </summary>
    Public Event DoNewLinesExist(ByRef cNewLines As Boolean)

    Private pDic As System.Collections.IDictionary

    Private pPendingChange As Boolean
    Private pDataProvider As BExDataProvider
    ''' <summary>
    ''' While this is True, PendingChange skips raising DoNewLinesExist, so outside code must set it
    ''' back to False before the next round trip can ask again.
    ''' </summary>
    Public pAskedForNewLineInThisRoundTrip As Boolean = False

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    ''' <summary>
    ''' The lookup key is the position returned by CellColumn/CellRow, while the fallback reads Data
    ''' at the untranslated coordinates; a stored change always wins over grid data.
    ''' </summary>
    Default Public ReadOnly Property CurrentValue(ByVal iColumn As Integer, ByVal iRow As Integer) As Object
        Get
            Dim myP As System.Drawing.Point
            Dim myResult As Object
            With myP
                .X = pDataProvider.Result.Grid.CellColumn(iColumn, iRow)
                .Y = pDataProvider.Result.Grid.CellRow(iColumn, iRow)
            End With
            If pDic.Contains(myP) Then
                myResult = CType(pDic.Item(myP), BExChange).Value
            Else
                myResult = pDataProvider.Result.Grid.Data(iColumn, iRow)
            End If
            Return myResult
        End Get
    End Property

    Public ReadOnly Property PendingChange() As Boolean
        Get
            Dim myNewLines As Boolean = False
            If pAskedForNewLineInThisRoundTrip = False Then
                RaiseEvent DoNewLinesExist(myNewLines)
                ' The OR keeps an earlier pending state, so once the flag is True only Clear can
                ' reset it.
                pPendingChange = (myNewLines) Or (pPendingChange)
                pAskedForNewLineInThisRoundTrip = True
            End If
            ' An invalid request reports a pending change even when no edits or new lines exist.
            Return pPendingChange Or pDataProvider.Request.State.Invalid
        End Get
    End Property


    Public Sub New(ByVal iDataProvider As BExDataProvider)
        pDic = New System.Collections.Hashtable
        pDataProvider = iDataProvider
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pDic.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Codes "F" and "P" require a value that converts to Double, and "D" and "T" require one that
    ''' converts to Date; any other code accepts any value. A failed conversion is reported through
    ''' RaiseXMessage, nothing is stored and the method returns False. Unlike CurrentValue, the key
    ''' here is the raw (iColumn, iRow).
    ''' </summary>
    Public Function AddChange(ByVal iValue As Object, ByVal iOldValue As Object, ByVal iColumn As Integer, ByVal iRow As Integer, ByVal iDataType As Char) As Boolean

        Dim myP As System.Drawing.Point
        Dim myDataTypeOk As Boolean = False
        If CStr(iDataType) = "F" Or CStr(iDataType) = "P" Then

            Try
                Dim dum As Double = Convert.ToDouble(iValue)
                myDataTypeOk = True
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        ElseIf CStr(iDataType) = "D" Or CStr(iDataType) = "T" Then
            Try
                Dim dum As Date = Convert.ToDateTime(iValue)
                myDataTypeOk = True
            Catch e As Exception
                BExXMessage.RaiseXMessage(e)
            End Try
        Else
            myDataTypeOk = True
        End If
        If myDataTypeOk Then
            With myP
                .X = iColumn
                .Y = iRow
            End With
            ' Hashtable.Add throws on an existing key, so the old entry is removed first; a second
            ' edit to the same cell replaces the first, old value included.
            If pDic.Contains(myP) Then
                pDic.Remove(myP)
            End If
            pDic.Add(myP, New BExChange(iValue, iOldValue, iColumn, iRow))
        End If
        ' This runs whether or not the value passed the type check.
        pPendingChange = True
        Return myDataTypeOk

    End Function
    ''' <summary>
    ''' While the request is invalid the changes and the pending flag are kept, so they remain for
    ''' the next attempt.
    ''' </summary>
    Public Sub Clear()
        If pDataProvider.Request.State.Invalid Then
        Else
            pDic.Clear()
            pPendingChange = False
        End If
    End Sub

End Class
