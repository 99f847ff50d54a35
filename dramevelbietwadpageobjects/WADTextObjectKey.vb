' Wraps an object key string and reads a row and column position from its last pipe-separated
' segment, caching both. Row and Col parse the key only on first read, while HasRowPos parses it
' again on every call.
Imports dramevel.bi.et.common.appl

Public Class WADTextObjectKey

#Region "Attributes"
    Private mKey As String
    Private mRow As Integer
    Private mCol As Integer
#End Region

#Region "Construction"
    Public Sub New(ByVal iKeyStr As String)
        mKey = iKeyStr
        ' -2 means not yet parsed; a failed parse stores -1, so it is not retried.
        mRow = -2
        mCol = -2
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property KeyString() As String
        Get
            Return mKey
        End Get
    End Property
    Public ReadOnly Property HasRowPos() As Boolean
        Get
            ' Each call re-parses the key and overwrites both cached fields.
            Return ExtractRowPos(mKey, mRow, mCol)
        End Get
    End Property
    Public ReadOnly Property Row() As Integer
        Get
            If mRow = -2 Then
                ExtractRowPos(mKey, mRow, mCol)
            End If
            Return mRow
        End Get
    End Property
    Public ReadOnly Property Col() As Integer
        Get
            If mCol = -2 Then
                ExtractRowPos(mKey, mRow, mCol)
            End If
            Return mCol
        End Get
    End Property
#End Region

    Private Shared Function ExtractRowPos(ByVal iKey As String, ByRef eRow As Integer, ByRef eCol As Integer) As Boolean
        'requires unique object keys are keys are build from objecttype|objectname|rowname.colname|rownum,colnum
        Try
            ' For "T|name|r.c|3,4" the last segment "3,4" gives row 3 and column 4; a segment
            ' without a comma or with non-integers falls into the Catch.
            Dim lParts() As String = iKey.Split("|"c)
            Dim lPosStr As String = lParts(lParts.Length - 1)
            Dim lRow As Integer = Integer.Parse(lPosStr.Split(","c)(0))
            Dim lCol As Integer = Integer.Parse(lPosStr.Split(","c)(1))
            eRow = lRow
            eCol = lCol
            Return True
        Catch theIgnorableException As Exception
            eRow = -1
            eCol = -1
            Log.Push("$ failed: " & iKey)
            Return False
        End Try
    End Function

End Class
