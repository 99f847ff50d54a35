' Holds the format ranges of a result grid as an ordered list of BExFormat rectangles using
' 1-based cell coordinates. The list is filled from serialized records or from RRX_RANGES table
' rows, and both paths drop "PANE" entries. Row and column insertion keep the list consistent with
' the grid: they shift ranges past the insert point, stretch or split ranges that cross it, and
' fill the new cells with the format found in a reference row or column. SubSet cuts a window out
' of the list and rebases it to start at 1.
Imports dramevel.bi.et.Communication

Public Class BExFormats
    Implements System.Collections.IEnumerable


    Private pDic As System.Collections.IList

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    Friend Sub New()
        MyBase.New()
        pDic = New System.Collections.ArrayList
    End Sub
    ''' <summary>
    ''' Copies each field of a table row into a BExDeSer_Ranges record, so both load paths can build
    ''' BExFormat the same way.
    ''' </summary>
    Private Overloads Shared Function ConvertToDeSer(ByVal iRange As RSR_XLS_RFC.RRX_RANGES) As BExDeSer_Ranges
        Dim pRange As BExDeSer_Ranges

        pRange.CONTENT = iRange.Content
        pRange.VBFORMAT = iRange.Vbformat
        pRange.X1 = iRange.X1
        pRange.X2 = iRange.X2
        pRange.Y1 = iRange.Y1
        pRange.Y2 = iRange.Y2

        Return pRange

    End Function
    ''' <summary>
    ''' iMaxX and iMaxY are not used here.
    ''' </summary>
    Friend Overloads Sub CreateFromDeSer(ByVal iRanges() As BExDeSer_Ranges, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        Dim BExRange As BExFormat
        For Each Range As BExDeSer_Ranges In iRanges
            BExRange = New BExFormat(Range)
            ' "PANE" records are not kept in the list.
            If Range.CONTENT = "PANE" Then
            Else
                pDic.Add(BExRange)
            End If
        Next Range
    End Sub
    Friend Overloads Sub CreateFromDeSerAbap(ByVal iRanges As RSR_XLS_RFC.RRX_RANGESTable, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        Dim BExRange As BExFormat
        Dim Range As RSR_XLS_RFC.RRX_RANGES
        Dim DeSerRange As BExDeSer_Ranges
        For Each Range In iRanges
            DeSerRange = ConvertToDeSer(Range)
            BExRange = New BExFormat(DeSerRange)
            If Range.Content = "PANE" Then
            Else
                pDic.Add(BExRange)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The formats in reference row iRefRow are collected per column, and then each column gets a
    ''' one-column range covering rows iMaxY+1 to iMaxY+iNumber with that column's content and
    ''' format. For example, iMaxY=10 and iNumber=2 give Y1=11 and Y2=12 in every column from 1 to
    ''' iMaxX.
    ''' </summary>
    Friend Sub AppendRows(ByVal iNumber As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer, ByVal iRefRow As Integer)
        Dim i As Integer
        Dim enum_Anonym As System.Collections.IEnumerator
        Dim myRange As BExFormat
        ' Indexes 1..iMaxX are used as columns; when several ranges cover the same column in the
        ' reference row, the last one in the list wins.
        Dim myRanges(iMaxX) As BExFormat
        enum_Anonym = pDic.GetEnumerator
        Do While enum_Anonym.MoveNext
            myRange = enum_Anonym.Current
            If myRange.Y1 <= iRefRow And myRange.Y2 >= iRefRow And myRange.Content <> "PANE" Then
                For i = myRange.X1 To myRange.X2
                    myRanges(i) = myRange
                Next i

            End If
        Loop
        Dim ipNew As BExDeSer_Ranges
        Dim pOld As BExFormat
        For i = 1 To iMaxX
            ipNew = New BExDeSer_Ranges
            pOld = myRanges(i)
            ipNew.X1 = i
            ipNew.X2 = i
            ipNew.Y1 = iMaxY + 1
            ipNew.Y2 = iMaxY + iNumber
            ipNew.CONTENT = pOld.Content
            ipNew.VBFORMAT = pOld.VBFormat
            myRange = New BExFormat(ipNew)
            pDic.Add(myRange)
        Next i
    End Sub
    ''' <summary>
    ''' Inserts iNumber rows after row iPos and works in three passes: first it records the
    ''' reference row's format per column, then it shifts, stretches or splits the existing ranges,
    ''' and last it fills the new rows for each column that no stretched range already covers. If
    ''' iPos is at or beyond the last row, the work is handed to AppendRows.
    ''' </summary>
    Friend Sub InsertRows(ByVal iPos As Integer, ByVal iNumber As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer, ByVal iRefRow As Integer)
        Dim counter As Integer
        Dim j As Integer
        Dim enum_Anonym As System.Collections.IEnumerator
        Dim myRange As BExFormat
        Dim myList As New ArrayList
        If iPos >= iMaxY Then
            AppendRows(iNumber, iMaxX, iMaxY, iRefRow)
        Else
            Dim dumNew As Boolean
            Dim ipNew As BExDeSer_Ranges
            Dim pNew As BExFormat
            Dim pOld As BExFormat
            Dim myRanges(iMaxX) As BExFormat
            Dim myRepeats(iMaxX) As Boolean

            For j = 1 To iMaxX
                myRepeats(j) = False
            Next j
            enum_Anonym = pDic.GetEnumerator
            Do While enum_Anonym.MoveNext
                myRange = enum_Anonym.Current
                ' This snapshot is iterated while new split pieces are inserted into pDic, so the
                ' inserts do not disturb the enumeration.
                myList.Add(enum_Anonym.Current)
                If myRange.Y1 <= iRefRow And myRange.Y2 >= iRefRow And myRange.Content <> "PANE" Then
                    For j = myRange.X1 To myRange.X2
                        myRanges(j) = myRange
                    Next j

                End If
            Loop
            enum_Anonym = myList.GetEnumerator
            ' counter tracks the current item's position in pDic: it counts snapshot items plus
            ' pieces already inserted, so Insert(counter) places a new piece directly after the
            ' range it was split from.
            counter = 0
            Do While enum_Anonym.MoveNext
                counter = counter + 1
                myRange = enum_Anonym.Current
                ' Ranges that start below the insert point move down by iNumber, and ranges ending
                ' above it stay as they are.
                If myRange.Y1 > iPos Then
                    myRange.Y1 = myRange.Y1 + iNumber
                    myRange.Y2 = myRange.Y2 + iNumber
                ElseIf myRange.Y1 <= iPos And iPos <= myRange.Y2 Then
                    dumNew = False
                    For j = myRange.X1 To myRange.X2
                        pOld = myRanges(j)
                        ' A range that crosses iPos stretches over the new rows if its content
                        ' matches the reference-row content in at least one of its columns.
                        If myRange.Content = pOld.Content Then
                            dumNew = True
                        End If
                    Next j
                    If dumNew Then
                        ' For example, with iPos=5 and iNumber=2, a range over rows 3..8 becomes
                        ' 3..10, and its columns are marked so the last pass adds no fill there.
                        myRange.Y2 = myRange.Y2 + iNumber
                        For j = myRange.X1 To myRange.X2
                            myRepeats(j) = True
                        Next j
                    Else
                        ' Otherwise the range is cut at iPos and the part below moves down. With
                        ' iPos=5 and iNumber=2, rows 3..8 become 3..5 plus a new piece over rows
                        ' 8..10, leaving rows 6..7 to the fill pass. When iPos equals Y2 there is
                        ' nothing below to move, so no piece is made.
                        If iPos < myRange.Y2 Then
                        ipNew = New BExDeSer_Ranges
                        ipNew.Y1 = iPos + iNumber + 1
                        ipNew.Y2 = myRange.Y2 + iNumber
                        ipNew.X1 = myRange.X1
                        ipNew.X2 = myRange.X2
                        ipNew.CONTENT = myRange.Content
                        ipNew.VBFORMAT = myRange.VBFormat
                        pNew = New BExFormat(ipNew)
                        pDic.Insert(counter, pNew)
                        counter += 1
                        End If
                        myRange.Y2 = iPos
                    End If
                End If
            Loop

            ' Each column not covered by a stretched range gets a one-column range over rows
            ' iPos+1..iPos+iNumber that copies the reference row's format.
            For j = 1 To iMaxX
                ipNew = New BExDeSer_Ranges
                pOld = myRanges(j)
                If Not myRepeats(j) Then
                    ipNew.X1 = j
                    ipNew.X2 = j
                    ipNew.Y1 = iPos + 1
                    ipNew.Y2 = iPos + iNumber
                    ipNew.CONTENT = pOld.Content
                    ipNew.VBFORMAT = pOld.VBFormat
                    myRange = New BExFormat(ipNew)
                    pDic.Add(myRange)
                End If
            Next j
        End If
    End Sub
    ''' <summary>
    ''' Mirrors AppendRows with the axes swapped: the formats in reference column iRefColumn are
    ''' collected per row, and each row gets a one-row range over columns iMaxX+1..iMaxX+iNumber.
    ''' </summary>
    Friend Sub AppendColumns(ByVal iNumber As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer, ByVal iRefColumn As Integer)

        Dim i As Integer
        Dim enum_Anonym As System.Collections.IEnumerator
        Dim myRange As BExFormat
        Dim myRanges(iMaxY) As BExFormat

        enum_Anonym = pDic.GetEnumerator
        Do While enum_Anonym.MoveNext
            myRange = enum_Anonym.Current
            If myRange.X1 <= iRefColumn And myRange.X2 >= iRefColumn And myRange.Content <> "PANE" Then
                For i = myRange.Y1 To myRange.Y2
                    myRanges(i) = myRange
                Next i
            End If
        Loop
        Dim ipNew As BExDeSer_Ranges
        Dim pOld As BExFormat
        For i = 1 To iMaxY
            ipNew = New BExDeSer_Ranges
            pOld = myRanges(i)
            ipNew.Y1 = i
            ipNew.Y2 = i
            ipNew.X1 = iMaxX + 1
            ipNew.X2 = iMaxX + iNumber
            ipNew.CONTENT = pOld.Content
            ipNew.VBFORMAT = pOld.VBFormat
            myRange = New BExFormat(ipNew)
            pDic.Add(myRange)
        Next i
    End Sub
    ''' <summary>
    ''' Mirrors InsertRows with the axes swapped: it inserts iNumber columns after column iPos and
    ''' takes the fill formats from column iRefColumn. If iPos is at or beyond the last column, the
    ''' work is handed to AppendColumns.
    ''' </summary>
    Friend Sub InsertColumns(ByVal iPos As Integer, ByVal iNumber As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer, ByVal iRefColumn As Integer)

        Dim counter As Integer
        Dim j As Integer
        Dim enum_Anonym As System.Collections.IEnumerator
        Dim myRange As BExFormat
        Dim myList As New ArrayList

        If iPos >= iMaxX Then
            AppendColumns(iNumber, iMaxX, iMaxY, iRefColumn)
        Else

            Dim dumNew As Boolean
            Dim ipNew As BExDeSer_Ranges
            Dim pNew As BExFormat
            Dim pOld As BExFormat
            Dim myRanges(iMaxY) As BExFormat
            Dim myRepeats(iMaxY) As Boolean

            For j = 1 To iMaxY
                myRepeats(j) = False
            Next j
            enum_Anonym = pDic.GetEnumerator
            Do While enum_Anonym.MoveNext
                myRange = enum_Anonym.Current
                myList.Add(enum_Anonym.Current)
                If myRange.X1 <= iRefColumn And myRange.X2 >= iRefColumn And myRange.Content <> "PANE" Then
                    For j = myRange.Y1 To myRange.Y2
                        myRanges(j) = myRange
                    Next j
                End If
            Loop
            enum_Anonym = myList.GetEnumerator
            counter = 0
            Do While enum_Anonym.MoveNext
                counter = counter + 1
                myRange = enum_Anonym.Current
                ' Ranges to the right of iPos move by iNumber, and a range crossing iPos stretches
                ' when its content matches the reference column in at least one of its rows.
                If myRange.X1 > iPos Then
                    myRange.X1 = myRange.X1 + iNumber
                    myRange.X2 = myRange.X2 + iNumber
                ElseIf myRange.X1 <= iPos And iPos <= myRange.X2 Then
                    dumNew = False
                    For j = myRange.Y1 To myRange.Y2
                        pOld = myRanges(j)
                        If myRange.Content = pOld.Content Then
                            dumNew = True
                        End If
                    Next j
                    If dumNew Then
                        myRange.X2 = myRange.X2 + iNumber
                        For j = myRange.Y1 To myRange.Y2
                            myRepeats(j) = True
                        Next j
                    Else
                        ' A range that does not match is cut at iPos, and its right part moves to
                        ' start at iPos+iNumber+1. Unlike the row case, this split happens even
                        ' when iPos equals X2.
                        ipNew = New BExDeSer_Ranges
                        ipNew.X1 = iPos + iNumber + 1
                        ipNew.X2 = myRange.X2 + iNumber
                        ipNew.Y1 = myRange.Y1
                        ipNew.Y2 = myRange.Y2
                        ipNew.CONTENT = myRange.Content
                        ipNew.VBFORMAT = myRange.VBFormat
                        pNew = New BExFormat(ipNew)
                        pDic.Insert(counter, pNew)
                        counter += 1
                        myRange.X2 = iPos
                    End If
                End If
            Loop

            For j = 1 To iMaxY
                ipNew = New BExDeSer_Ranges
                pOld = myRanges(j)
                If Not myRepeats(j) Then
                    ipNew.Y1 = j
                    ipNew.Y2 = j
                    ipNew.X1 = iPos + 1
                    ipNew.X2 = iPos + iNumber
                    ipNew.CONTENT = pOld.Content
                    ipNew.VBFORMAT = pOld.VBFormat
                    myRange = New BExFormat(ipNew)
                    pDic.Add(myRange)
                End If
            Next j
        End If
    End Sub
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pDic.GetEnumerator
    End Function
    ''' <summary>
    ''' The window covers 1-based columns iX1+1..iX2+1 and rows iY1+1..iY2+1. Each overlapping range
    ''' is clipped to the window and shifted so the window starts at 1. For example, with iX1=2 and
    ''' iX2=5, a range over X=1..4 becomes X1 = Max(1,3)-2 = 1 and X2 = Min(4,6)-2 = 2.
    ''' </summary>
    Default Public ReadOnly Property SubSet(ByVal iX1 As Integer, ByVal iY1 As Integer, ByVal iX2 As Integer, ByVal iY2 As Integer) As BExFormat()
        Get
            Dim myList As New ArrayList
            Dim myRange As BExFormat
            Dim myNewRange As BExFormat
            Dim ipNewRange As BExDeSer_Ranges
            For Each myRange In Me
                If myRange.X1 <= iX2 + 1 _
                    And myRange.X2 >= iX1 + 1 _
                    And myRange.Y1 <= iY2 + 1 _
                    And myRange.Y2 >= iY1 + 1 Then
                    ipNewRange.X1 = BExFormats.Max(myRange.X1, iX1 + 1) - iX1
                    ipNewRange.X2 = BExFormats.Min(myRange.X2, iX2 + 1) - iX1
                    ipNewRange.Y1 = BExFormats.Max(myRange.Y1, iY1 + 1) - iY1
                    ipNewRange.Y2 = BExFormats.Min(myRange.Y2, iY2 + 1) - iY1
                    ipNewRange.VBFORMAT = myRange.VBFormat
                    ipNewRange.CONTENT = myRange.Content
                    myNewRange = New BExFormat(ipNewRange)
                    myList.Add(myNewRange)
                End If
            Next
            ' The result is a new typed array of new BExFormat objects, so changing them leaves
            ' this list untouched.
            Return CType(myList.ToArray(GetType(BExFormat)), BExFormat())
        End Get
    End Property
    ''' <summary>
    ''' With equal inputs, either one is returned, so ties need no special case.
    ''' </summary>
    Private Shared Function Min(ByVal iX As Integer, ByVal iY As Integer) As Integer

        If iX > iY Then
            Return iY
        Else
            Return iX
        End If

    End Function
    Private Shared Function Max(ByVal iX As Integer, ByVal iY As Integer) As Integer

        If iX > iY Then
            Return iX
        Else
            Return iY
        End If

    End Function
End Class
