''' <summary>Represents the dimensions within a request.</summary>

<ComClass("29151B95-7974-4FA3-BBAB-456B5FF45F5A", "B91240F8-4B1B-4731-A296-51A114666BDE", "83DD701D-C7B3-4A1C-8B1A-B7D2B2DF5B17")> _
Public Class BExDimensions
    Implements System.Collections.IEnumerable

    '--- Constants ---
    Public Const ClassId As String = "29151B95-7974-4FA3-BBAB-456B5FF45F5A"
    ''' <summary>
    ''' The class, interface and events identifiers must stay equal to the three GUIDs passed to the
    ''' ComClass attribute above, since COM clients bind to these values.
    ''' </summary>
    Public Const InterfaceId As String = "B91240F8-4B1B-4731-A296-51A114666BDE"
    Public Const EventsId As String = "83DD701D-C7B3-4A1C-8B1A-B7D2B2DF5B17"

    '--- Members ---
    Private pRequest As BExRequest
    ''' <summary>
    ''' Every dimension of the request, keyed by its InfoObject name; CreateFromDeSer replaces it,
    ''' and every collection view below is built from it on each call.
    ''' </summary>
    Private pDic As System.Collections.IDictionary
    ''' <summary>
    ''' The first structure dimension met while deserializing; a later structure goes to
    ''' pStructure2.
    ''' </summary>
    Private pStructure1 As BExDimension
    Private pStructure2 As BExDimension
    ''' <summary>
    ''' Set only for formattable requests, by matching the two structures to the column and row
    ''' axes.
    ''' </summary>
    Private pStructureColumns As BExDimension
    Private pStructureRows As BExDimension

    ''' <summary>Returns the row dimensions collections.</summary>
    Public ReadOnly Property RowDimensions() As System.Collections.IEnumerable
        Get
            Dim lDimension As BExDimension
            ' The SortedList is keyed by Posit, so rows come back in ascending position order; two
            ' row dimensions with the same Posit would make Add throw.
            Dim lSortDim As System.Collections.SortedList = New Collections.SortedList

            For Each lDimension In pDic.Values
                If lDimension.Axis = BExDimension.BExAxis.Rows Then
                    lSortDim.Add(lDimension.Posit, lDimension)
                End If
            Next
            ' Returns an empty collection when no dimension lies on the rows axis.
            Return lSortDim.Values
        End Get
    End Property


    ''' <summary>Returns the column dimension collection.</summary>
    Public ReadOnly Property ColumnDimensions() As System.Collections.IEnumerable
        Get
            Dim lDimension As BExDimension
            ' Same ordering and duplicate-position rule as RowDimensions, applied to the columns
            ' axis.
            Dim lSortDim As System.Collections.SortedList = New Collections.SortedList

            For Each lDimension In pDic.Values
                If lDimension.Axis = BExDimension.BExAxis.Columns Then
                    lSortDim.Add(lDimension.Posit, lDimension)
                End If
            Next
            Return lSortDim.Values
        End Get
    End Property


    ''' <summary>Returns the Dimension containing Keyfigures.</summary>
    Public ReadOnly Property GetKeyfigureDimension() As BExDimension
        Get
            Dim ldim As BExDimension
            ' Hashtable order is not defined, so if several dimensions contain key figures, any
            ' one of them may be returned; with none, the result is Nothing.
            For Each ldim In pDic.Values
                If ldim.ContainsKeyfigure Then
                    GetKeyfigureDimension = ldim
                    Exit For
                End If
            Next
        End Get
    End Property

    ''' <summary>Accesses the dimension using its InfoObject name.</summary>
    ''' <param name="iInfoObject">The unique name of the InfoObject.</param>
    ''' <returns>The dimension object with the given InfoObject name.</returns>
    Default Public ReadOnly Property Item(ByVal iInfoObject As String) As BExDimension
        Get
            ' A Nothing name falls through without assigning, so the property returns Nothing; an
            ' unknown name also yields Nothing instead of throwing.
            If Not iInfoObject Is Nothing Then
                If pDic.Contains(iInfoObject) Then
                    Item = pDic(iInfoObject)
                Else
                    Item = Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>Returns the number of dimensions within this request.</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    ''' <summary>Returns the parent request of the collection.</summary>
    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property

    ''' <summary>Returns the first structure of the request.</summary>
    Public ReadOnly Property Structure1() As BExDimension
        Get
            Return pStructure1
        End Get
    End Property

    ''' <summary>Returns the second structure of the request.</summary>
    Public ReadOnly Property Structure2() As BExDimension
        Get
            Return pStructure2
        End Get
    End Property

    ''' <summary>Returns the structure of the columns of a request.</summary>
    Public ReadOnly Property StructureColumns() As BExDimension
        Get
            Return pStructureColumns
        End Get
    End Property

    ''' <summary>Returns the structure of the rows of the request.</summary>
    Public ReadOnly Property StructureRows() As BExDimension
        Get
            Return pStructureRows
        End Get
    End Property

    '--- Constructor ---
    Friend Sub New(ByVal iRequest As BExRequest)
        MyBase.new()
        pRequest = iRequest
        ' Starts empty so Count, Item and enumeration work before CreateFromDeSer runs.
        pDic = New Hashtable
    End Sub

    ''' <summary>Creates the dimension objects from the deserialized request.</summary>
    ''' <param name="iDim">Deserialized dimensions.</param>
    ''' <param name="iAtr">Deserialized attributes.</param>
    ''' <param name="iCon">Deserialized conditions.</param>
    ''' <param name="iFac">Deserialized factors.</param>
    ''' <param name="iMem">Deserialized members.</param>
    Friend Sub CreateFromDeSer(ByVal iDim() As BExDeSer_Dim, ByVal iAtr() As BExDeSer_Atr, ByVal iCon() As BExDeSer_Con, ByVal iFac() As BExDeSer_Fac, ByVal iMem() As BExDeSer_Mem)
        Dim lDimension As BExDimension
        Dim ActDim As BExDeSer_Dim
        ' The dictionary and both structure slots are rebuilt from scratch, so deserializing again
        ' does not add to the old dimensions.
        pDic = New Hashtable
        pStructure1 = Nothing
        pStructure2 = Nothing

        For Each ActDim In iDim
            lDimension = New BExDimension(pRequest)
            '--- Deserialize dimension
            Dim ActDimDim As BExDeSer_Dim
            ActDimDim = ActDim
            ' Each dimension gets the full attribute, condition, factor and member arrays plus its
            ' own hierarchy data from ActDim.
            lDimension.CreateFromDeSer(ActDimDim, iAtr, iCon, iFac, iMem, ActDim.HRYS, ActDim.HRY_TYPES)
            ' Add throws if two deserialized dimensions share an InfoObject name.
            pDic.Add(lDimension.InfoObject, lDimension)
            If lDimension.IsStructure Then
                ' The first structure found fills pStructure1; each later one overwrites
                ' pStructure2, so with three structures the third is kept.
                If pStructure1 Is Nothing Then
                    pStructure1 = lDimension
                Else
                    pStructure2 = lDimension
                End If
            End If
        Next

        ' For formattable requests pStructure1 must exist, or reading its Axis fails; pStructure2
        ' may be Nothing and then becomes the row or column structure as it stands.
        If pRequest.IsFormattable Then
            If pStructure1.Axis = BExDimension.BExAxis.Columns Then
                pStructureColumns = pStructure1
                pStructureRows = pStructure2
            Else
                pStructureColumns = pStructure2
                pStructureRows = pStructure1
            End If

        End If
    End Sub

    ''' <summary>Exchanges the axes of two dimensions an executes a Refresh.</summary>
    ''' <param name="iInfoObject1">The technical name of the first dimension.</param>
    ''' <param name="iInfoObject2">The technical name of the second dimension.</param>
    ''' <remarks>The axes of two dimensions get exchanged and a subsequent Refresh on the serverside is executed.</remarks>
    Public Sub Exchange(ByVal iInfoObject1 As String, ByVal iInfoObject2 As String)
        Dim lParam As New BExParameter

        ' Checks the server state before any parameters are built.
        pRequest.DataProvider.Application.ThrowServerStateNeeded()
        lParam.Add("WORKBOOK_NAME", pRequest.DataProvider.Application.Name)
        lParam.Add("DATA_PROVIDER", pRequest.DataProvider.Name)
        lParam.Add("CMD", "EXCHANGE")
        ' The numbered IOBJNM entries 1 and 2 name the pair whose axes are exchanged.
        lParam.Add("IOBJNM", 1, iInfoObject1)
        lParam.Add("IOBJNM", 2, iInfoObject2)
        lParam.Add("WORKBOOK_NAME", pRequest.DataProvider.Application.Name)
        ' Only the server is asked to exchange; the local dictionary keeps its old axes until it
        ' is deserialized again.
        pRequest.DataProvider.Application.Process(lParam)
    End Sub

    ''' <summary>Returns the enumerator of the Dimension collection.</summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Dim lDimension As BExDimension
        ' Gives each axis its own band of sort keys: slicers keep Posit, rows add Count, columns
        ' add 2×Count, structures add 3×Count. With 4 dimensions, a row at Posit 1 gets key 5, a
        ' column at Posit 0 gets 8 and a structure at Posit 1 gets 13. So enumeration yields
        ' slicers, then rows, columns and structures, as long as positions stay below Count.
        Dim lSortDim As System.Collections.SortedList = New Collections.SortedList(pDic.Count)

        For Each lDimension In pDic.Values
            If lDimension.IsStructure Then
                ' Two structures at the same position would collide, so the second one is shifted
                ' one key higher.
                If lSortDim.Contains(lDimension.Posit + (pDic.Count * 3)) Then
                    lSortDim.Add(lDimension.Posit + (pDic.Count * 3) + 1, lDimension)
                Else
                    lSortDim.Add(lDimension.Posit + (pDic.Count * 3), lDimension)

                End If

            Else
                ' A non-structure dimension on any other axis gets no key and is left out of the
                ' enumeration.
                Select Case lDimension.Axis
                    Case BExDimension.BExAxis.Slicer
                        lSortDim.Add(lDimension.Posit, lDimension)
                    Case BExDimension.BExAxis.Rows
                        lSortDim.Add(lDimension.Posit + (pDic.Count), lDimension)
                    Case BExDimension.BExAxis.Columns
                        lSortDim.Add(lDimension.Posit + (pDic.Count * 2), lDimension)
                End Select
            End If
        Next
        Return lSortDim.Values.GetEnumerator

    End Function

    ''' <summary>Serializes the dimension collection.</summary>
    ''' <returns>Array of serialized dimensions.</returns>
    Friend Function Serialize() As BExDeSer_Dim()
        Dim lIdx As Integer
        Dim lDimension As BExDimension
        Dim lDim As BExDeSer_Dim
        ' The array has one slot per dictionary entry and is filled in enumeration order.
        Dim lDimArr() As BExDeSer_Dim = Array.CreateInstance(GetType(BExDeSer_Dim), Me.Count)

        ' For Each over Me goes through GetEnumerator, so serialized dimensions follow the slicer,
        ' row, column, structure order.
        For Each lDimension In Me
            lDim = lDimension.Serialize
            lDimArr(lIdx) = lDim
            lIdx += 1
        Next
        Return lDimArr
    End Function

    ''' <summary>
    ''' Builds one flat numbered parameter list for all three axes: lCount keeps counting across the
    ''' axes, while lPosition restarts at 1 for each axis. For rows A, B and column C, entries 1 and
    ''' 2 are A and B on axis Y at positions 1 and 2, and entry 3 is C on axis X at position 1.
    ''' </summary>
    Public Overloads Sub SetNavigationState(ByVal iRowDimensions As IEnumerable, ByVal iColumnDimensions As IEnumerable, ByVal iSlicerDimensions As IEnumerable, Optional ByVal iAll As Boolean = True)
        Dim lParam As New BExParameter
        Dim lCount As Integer = 0
        Dim lValue As String
        Dim lPosition As Integer = 0
        Dim lAxis As Object

        ' The Boolean is sent as "X" for true and an empty string for false, the flag form used by
        ' the server commands here.
        If iAll Then
            lValue = "X"
        Else
            lValue = ""
        End If
        lParam.Add("ALL", lValue)
        For Each lAxis In iRowDimensions
            lCount += 1
            lPosition += 1
            ' Items are sent through ToString, so callers may pass names or any objects whose
            ' ToString gives the InfoObject name.
            lParam.Add("IOBJNM", lCount, lAxis.ToString)
            lParam.Add("AXIS", lCount, "Y")
            lParam.Add("POSITION", lCount, lPosition.ToString)
        Next
        lPosition = 0
        For Each lAxis In iColumnDimensions
            lPosition = lPosition + 1
            lCount += 1
            lParam.Add("IOBJNM", lCount, lAxis.ToString)
            lParam.Add("AXIS", lCount, "X")
            lParam.Add("POSITION", lCount, lPosition.ToString)
        Next
        lPosition = 0
        For Each lAxis In iSlicerDimensions
            lCount += 1
            lPosition = lPosition + 1
            lParam.Add("IOBJNM", lCount, lAxis.ToString)
            ' A single space marks the slicer axis, next to Y for rows and X for columns.
            lParam.Add("AXIS", lCount, " ")
            lParam.Add("POSITION", lCount, lPosition.ToString)
        Next
        lParam.Add("CMD", "SET_NAV_STATE")
        lParam.Add("DATA_PROVIDER", Me.pRequest.DataProvider.Name)
        lParam.Add("WORKBOOK_NAME", pRequest.DataProvider.Application.Name)
        pRequest.DataProvider.Application.Process(lParam)

    End Sub

    ''' <summary>The axes are swapped.</summary>
    Public Sub SwitchAxes()
        Dim lParam As New BExParameter

        ' Checks the server state first; the swap itself runs on the server through Process.
        pRequest.DataProvider.Application.ThrowServerStateNeeded()
        lParam.Add("WORKBOOK_NAME", pRequest.DataProvider.Application.Name)
        lParam.Add("DATA_PROVIDER", pRequest.DataProvider.Name)
        lParam.Add("CMD", "SWITCH_AXES")
        pRequest.DataProvider.Application.Process(lParam)
    End Sub



End Class
