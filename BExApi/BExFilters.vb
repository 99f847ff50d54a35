' Models the filter state of one dimension and turns filter requests into command parameter sets
' passed to the application's Process method. BExFilters holds one BExFilter per deserialized
' factor record, keyed by TERM_FACTOR in a SortedList, and uses them to build display text and
' serialization output. Filter setting splits on Dimension.IsStructure: characteristics send
' indexed sign, operator and value parameters, while structures send the final set of element IDs
' left after exclusions are removed. AddFilterValues merges the current filter with new values and
' then goes through SetFilterValues. BExFactors separately collects BExFactor objects for "1VALUE"
' records in a Hashtable keyed by the record itself.
Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices
Imports dramevel.bi.et.analyzer.common.table

''' <summary>
''' Exposed to COM under the three identifiers declared below; enumeration yields BExFilter objects
''' in the SortedList's key order.
''' </summary>
<ComClass(BExFilters.ClassId, BExFilters.InterfaceId, BExFilters.EventsId)> Public Class BExFilters
    Implements IEnumerable

    ''' <summary>
    ''' These identifiers fix the registered COM class, interface and event identity, so changing
    ''' them changes what COM clients bind to.
    ''' </summary>
    Public Const ClassId As String = "8B6BEEDB-406A-4951-8F12-9BB10DA7D05E"
    Public Const InterfaceId As String = "582100DD-9C88-433F-93EE-114E00996285"
    Public Const EventsId As String = "A419897F-5551-471F-B239-CADC595D2313"

    ''' <summary>
    ''' One select-option row; the two string properties turn the enums into the same one- and
    ''' two-letter codes that BExFilter parses from its record.
    ''' </summary>
    Public Structure BExSelectOptionLine
        Public Sign As BExFilters.BExSign
        Public [Operator] As BExFilters.BExOperator
        Public LowExt As String
        Public HighExt As String
        ''' <summary>
        ''' BExSign has only the two distinct values 0 and 1, so every Sign value maps to "E" or
        ''' "I".
        ''' </summary>
        Public ReadOnly Property SignString() As String
            Get
                Select Case Sign
                    Case BExFilters.BExSign.Excluding : Return "E"
                    Case BExFilters.BExSign.Including : Return "I"
                End Select
            End Get
        End Property
        ''' <summary>
        ''' All eight distinct operator values are covered, so each maps to a code; for example
        ''' Between gives "BT".
        ''' </summary>
        Public ReadOnly Property OperatorString() As String
            Get
                Select Case [Operator]
                    Case BExFilters.BExOperator.Between : Return "BT"
                    Case BExFilters.BExOperator.Equal : Return "EQ"
                    Case BExFilters.BExOperator.GreaterOrEqual : Return "GE"
                    Case BExFilters.BExOperator.GreaterThan : Return "GT"
                    Case BExFilters.BExOperator.LessOrEqual : Return "LE"
                    Case BExFilters.BExOperator.LessThan : Return "LT"
                    Case BExFilters.BExOperator.NotBetween : Return "NB"
                    Case BExFilters.BExOperator.NotEqual : Return "NE"
                End Select
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' OP_EQ is an alias with value 0, so a Select Case on it matches Equal.
    ''' </summary>
    Public Enum BExOperator
        Equal = 0
        NotEqual = 1
        Between = 2
        NotBetween = 3
        GreaterOrEqual = 4
        GreaterThan = 5
        LessThan = 6
        LessOrEqual = 7
        OP_EQ = Equal
    End Enum

    ''' <summary>
    ''' Inbound, SIGN_I and cIncludes all equal 1, so they behave exactly like Including in every
    ''' comparison here.
    ''' </summary>
    Public Enum BExSign
        Excluding = 0
        Including = 1
        Inbound = Including
        SIGN_I = Including
        cIncludes = Including
    End Enum

    'Structure facilitating to supply additional Information for set_Filter Command
    '----------------------------------------------------------------------
    Public Structure BexFilterDescription
        '   Displayed Value
        Public Value As String
        '   Node Name for variables on hyerarchies
        Public NodeName As String
        '   Excluding/Including (for structures facilitation of setFilterValue and cFilter.Values
        Public Sign As BExFilters.BExSign
    End Structure

    ''' <summary>
    ''' Set by CreateFromDeSer to the last matching connection record and returned by SerializeCon.
    ''' </summary>
    Private pCon As BExDeSer_Con
    Private pDimension As BExDimension
    ''' <summary>
    ''' SortedList keyed by strings such as "2_1", so enumeration follows string order: "10_1" comes
    ''' before "2_1".
    ''' </summary>
    Private pDic As IDictionary
    Private Const cContinue As String = "..."
    ''' <summary>
    ''' Compared through CStr, so it matches a CONTYPE of "3".
    ''' </summary>
    Private Const cContypeFilter As Double = 3

    ''' <summary>
    ''' Walks the enumerator until the position matches, so lookup cost grows with the index; a
    ''' negative or too-large index returns Nothing.
    ''' </summary>
    Default _
            Public ReadOnly Property Item(ByVal iIndex As Integer) As BExFilter
        Get
            Dim cFilter As BExFilter
            Dim cIndex As Integer
            Dim cEnumerator As IEnumerator
            cEnumerator = Me.GetEnumerator()
            Do While cEnumerator.MoveNext()
                cFilter = CType(cEnumerator.Current, BExFilter)
                If iIndex = cIndex Then
                    Return cFilter
                End If
                cIndex = 1 + cIndex
            Loop
            Return Nothing
        End Get
    End Property
#Region "Eigenschaften"

    Default _
            Public ReadOnly Property Item(ByVal iEltuid As String) As BExFilter
        Get
            ' A missing key gives Nothing from the SortedList indexer, and CType passes Nothing
            ' through; a Nothing key raises ArgumentNullException.
            Return CType(pDic.Item(iEltuid), BExFilter)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    Public ReadOnly Property Dimension() As BExDimension
        Get
            Return pDimension
        End Get
    End Property

    Public ReadOnly Property FilterList() As ICollection
        Get
            ' The keys are the TERM & "_" & FACTOR strings built in CreateFromDeSer.
            Return pDic.Keys
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds the full filter list, current state plus iValues, and sends it through
    ''' SetFilterValues with collapse off. For a structure with visible members A and B and values
    ''' {C Including, A Excluding} as BexFilterDescription, the list becomes B, C.
    ''' </summary>
    Public Sub AddFilterValues(ByVal iValues As ICollection, Optional ByVal iCollapseAxis As Boolean = True)

        Dim cEffectiveFilterList As New ArrayList
        Dim cFilter As BExFilter
        Dim cMember As BExMember
        Dim cValue As Object
        Dim cFilterDescription, cFilterDesc2 As BexFilterDescription

        ' Checked before members or filters are read to build the merged list.
        Me.pDimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        ' Build up current filtervalue list
        If Dimension.IsStructure Then
            ' Structures start from the ElementUIDs of visible members rather than from the stored
            ' filter records.
            For Each cMember In pDimension.Members
                If cMember.Visiblity = BExMember.BExVisibility.Visible Then
                    cEffectiveFilterList.Add(cMember.ElementUID)
                End If
            Next
        Else
            For Each cFilter In Me
                ' Characteristics start from each stored filter as a select-option line, which
                ' SetFilterValuesCharacteristics sends with sign and operator.
                cEffectiveFilterList.Add(cFilter.SelectOptionLine)
            Next
        End If
        ' Add next value
        For Each cValue In iValues
            If Dimension.IsStructure Then
                If TypeOf cValue Is BexFilterDescription Then
                    cFilterDesc2 = CType(cValue, BexFilterDescription)
                    If cFilterDesc2.Sign = BExSign.Including Then
                        cEffectiveFilterList.Add(CType(cValue, BexFilterDescription).Value)
                    Else
                        ' ArrayList.Remove drops only the first equal entry and does nothing when
                        ' the value is absent.
                        cEffectiveFilterList.Remove(CType(cValue, BexFilterDescription).Value)
                    End If
                Else
                    cEffectiveFilterList.Add(cValue)
                End If
            Else
                ' For characteristics nothing is removed; each value, whatever its sign, is
                ' appended to the existing lines.
                cEffectiveFilterList.Add(cValue)
            End If
        Next
        ' Call SetFilterValues with effective filterlist
        Me.SetFilterValues(cEffectiveFilterList, False)
    End Sub

    Friend Sub New(ByVal iDimension As BExDimension)
        ' Sorted storage gives the enumerator, the integer indexer and SerializeFac the same fixed
        ' order.
        pDic = New SortedList
        pDimension = iDimension
    End Sub

    ''' <summary>
    ''' Finds connection records for iIobjnm with CONTYPE "3" and wraps every factor record sharing
    ''' their ELTUID in a BExFilter. A Nothing array makes the method return without change.
    ''' SortedList.Add throws ArgumentException if two factors produce the same TERM_FACTOR key.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByRef iCon() As BExDeSer_Con, ByRef iFac() As BExDeSer_Fac, ByVal iIobjnm As String)
        If iCon Is Nothing Then
            Exit Sub
        End If
        If iFac Is Nothing Then
            Exit Sub
        End If
        Dim cCon As BExDeSer_Con
        Dim cFac As BExDeSer_Fac
        Dim cFilter As BExFilter
        For Each cCon In iCon
            ' VB's And evaluates both comparisons; only records passing both become pCon.
            If cCon.IOBJNM = iIobjnm And cCon.CONTYPE = CStr(cContypeFilter) Then
                pCon = cCon
                For Each cFac In iFac
                    If cFac.ELTUID = pCon.ELTUID Then
                        cFilter = New BExFilter
                        cFilter.CreateFromDeSer(cFac)
                        pDic.Add(cFac.TERM & "_" & cFac.FACTOR, cFilter)
                    End If
                Next cFac
            End If
        Next cCon
    End Sub

    ''' <summary>
    ''' Joins the non-empty texts of all filters with commas in key order. When iMaxLen is positive
    ''' and the next text would push the length past it, "..." is appended and the method returns.
    ''' With iMaxLen 10, result "A,B" (3) and next text "CCCCCC" (6), 6+3+2=11 exceeds 10, so
    ''' "A,B..." is returned; a first text that is too long gives just "...".
    ''' </summary>
    Friend Function GetFilterText(ByVal iMaxLen As Integer, ByVal iIobjprsnt As String) As String
        Const cSep As String = ","
        Dim cResult As String = ""
        Dim cFilterValues As ICollection = pDic.Values
        Dim cFilter As BExFilter
        For Each cFilter In cFilterValues
            Dim cText As String = cFilter.GetFilterText(iIobjprsnt)
            If cText.Length > 0 Then
                Dim maxLen As Integer = cText.Length + cResult.Length + 2
                ' An iMaxLen of zero or less turns the length limit off.
                If iMaxLen > 0 And maxLen > iMaxLen Then
                    cResult += cContinue
                    Return cResult
                Else
                    If cResult.Length > 0 Then
                        cResult = cResult & cSep & cText
                    Else
                        cResult = cText
                    End If
                End If
            End If
        Next
        Return cResult
    End Function


    ''' <summary>
    ''' Enumerates the dictionary's values, so For Each over this object yields BExFilter items and
    ''' not DictionaryEntry pairs.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return pDic.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Takes two round trips on the same parameter object. The first opens the selector; Process
    ''' writes DIALOG_STATE back, and OKAY resends the parameters with SET_FILTER, CANCELED with
    ''' REMOVE_FILTER, and any other state ends the method with no second call.
    ''' </summary>
    Public Sub InvokeSelector()
        Dim cParam As New BExParameter

        pDimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        cParam.Add("IOBJNM", pDimension.InfoObject)
        cParam.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)
        cParam.Add("INFOCUBE", pDimension.Request.DataProvider.InfoCube)
        cParam.Add("DATA_PROVIDER", pDimension.Request.DataProvider.Name)
        cParam.Add("CMD", "INVOKE_SELECTOR")
        cParam.Add("FILTER_COLLAPS", "")
        pDimension.Request.DataProvider.Application.Process(cParam)
        ' DIALOG_STATE is read from the parameters after Process has filled them in.
        If cParam("DIALOG_STATE", 0) = "OKAY" Then
            cParam.Add("CMD", "SET_FILTER")
        ElseIf cParam("DIALOG_STATE", 0) = "CANCELED" Then
            cParam.Add("CMD", "REMOVE_FILTER")
        Else : Exit Sub
        End If
        pDimension.Request.DataProvider.Application.Process(cParam)

    End Sub

    ''' <summary>
    ''' Sends REMOVE_FILTER for this dimension's info object in one call.
    ''' </summary>
    Public Sub RemoveFilter()
        Dim cParam As New BExParameter

        pDimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        cParam.Add("IOBJNM", pDimension.InfoObject)
        cParam.Add("DATA_PROVIDER", pDimension.Request.DataProvider.Name)
        cParam.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)
        cParam.Add("CMD", "REMOVE_FILTER")
        pDimension.Request.DataProvider.Application.Process(cParam)
    End Sub

    ''' <summary>
    ''' Returns the stored connection record only when it still belongs to this dimension's info
    ''' object; otherwise a new empty record is returned.
    ''' </summary>
    Friend Function SerializeCon() As BExDeSer_Con
        If Me.pCon.IOBJNM = Me.pDimension.InfoObject Then
            Return Me.pCon
        End If
        Return New BExDeSer_Con
    End Function

    ''' <summary>
    ''' Collects the underlying factor records in key order, the same order the enumerator gives.
    ''' </summary>
    Friend Function SerializeFac() As ICollection
        Dim cFactors As New ArrayList
        Dim cFilter As BExFilter
        For Each cFilter In Me
            cFactors.Add(cFilter.Factor)
        Next
        Return cFactors
    End Function

    ''' <summary>If filters have to be removed, please use the methods RemoveFilter!</summary>
    Public Sub SetFilterAndDrillDown(ByVal Value As String, ByVal IObjnm As String)
        Dim cParam As New BExParameter

        Me.pDimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        cParam.Add("CMD", "EXPAND")
        cParam.Add("FILTER_IOBJNM", IObjnm)
        cParam.Add("FILTER_VALUE_EXT", Value)
        cParam.Add("IOBJNM", Me.pDimension.InfoObject)
        cParam.Add("DATA_PROVIDER", Me.pDimension.Request.DataProvider.Name)
        cParam.Add("FILTER_COLLAPS", "X")
        cParam.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)
        pDimension.Request.DataProvider.Application.Process(cParam)
    End Sub

    Public Sub SetFilterValue(ByVal iValue As String)
        ' Delegates with no node name, so no FILTER_NODE_IOBJNM parameter is sent.
        SetFilterValue(iValue, Nothing)
    End Sub

    ''' <summary>
    ''' Sends a single external value with FILTER_COLLAPS empty; the parameters are only built
    ''' locally before the server state check, so the check still runs before anything is processed.
    ''' </summary>
    Public Sub SetFilterValue(ByVal iValue As String, ByVal iNodeName As String)
        Dim cParam As New BExParameter
        cParam.Add("CMD", "SET_FILTER")
        cParam.Add("FILTER_IOBJNM", pDimension.InfoObject)
        cParam.Add("FILTER_VALUE_EXT", iValue)
        Me.pDimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        ' The node name is added only when one is given.
        If Not iNodeName Is Nothing Then
            cParam.Add("FILTER_NODE_IOBJNM", iNodeName)
        End If
        cParam.Add("DATA_PROVIDER", pDimension.Request.DataProvider.Name)
        cParam.Add("FILTER_COLLAPS", "")
        cParam.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)
        pDimension.Request.DataProvider.Application.Process(cParam)
    End Sub

#Region "Filter.Values"
    ''' <summary>
    ''' Chooses the parameter layout by dimension kind; both branches send one SET_FILTER command.
    ''' </summary>
    Public Sub SetFilterValues(ByVal iValues As ICollection, Optional ByVal iCollapseAxis As Boolean = True)
        Select Case Me.Dimension.IsStructure

            Case Is = False
                SetFilterValuesCharacteristics(iValues, iCollapseAxis)

            Case Is = True

                SetFilterValuesStructure(iValues, iCollapseAxis)
        End Select
    End Sub

    ''' <summary>
    ''' Each value gets its own parameter index starting at 1, paired with FILTER_IOBJNM. For {"A",
    ''' Including Between 1..5} this sends FILTER_VALUE 1 = "A", then at index 2 FILTER_SIGN "I",
    ''' FILTER_OPERATOR "BT", FILTER_VALUE_LOW_EXT "1" and FILTER_VALUE_HIGH_EXT "5".
    ''' </summary>
    Private Sub SetFilterValuesCharacteristics(ByVal iValues As ICollection, Optional ByVal iCollapseAxis As Boolean = True)
        Dim cParam As New BExParameter
        Dim cIndex As Integer = 1
        Dim cValue As Object
        Dim cSel As BExSelectOptionLine
        Dim cFilterDescription As BexFilterDescription
        Dim cFilterDescription2 As BexFilterDescription

        Me.pDimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        cParam.Add("CMD", "SET_FILTER")


        For Each cValue In iValues

            cParam.Add("FILTER_IOBJNM", cIndex, Me.pDimension.InfoObject)
            ' Select-option lines carry their own sign and operator, so one index can express a
            ' range or comparison.
            If TypeOf cValue Is BExSelectOptionLine Then
                cSel = CType(cValue, BExSelectOptionLine)
                cParam.Add("FILTER_SIGN", cIndex, cSel.SignString)
                cParam.Add("FILTER_OPERATOR", cIndex, cSel.OperatorString)
                If Me.Dimension.IsStructure Then
                    cParam.Add("FILTER_VALUE_LOW", cIndex, cSel.LowExt)
                    cParam.Add("FILTER_VALUE_HIGH", cIndex, cSel.HighExt)
                Else
                    cParam.Add("FILTER_VALUE_LOW_EXT", cIndex, cSel.LowExt)
                    cParam.Add("FILTER_VALUE_HIGH_EXT", cIndex, cSel.HighExt)
                End If
            ElseIf TypeOf cValue Is BexFilterDescription Then
                cParam.Add("FILTER_VALUE_EXT", cIndex, CType(cValue, BexFilterDescription).Value)
                cFilterDescription = CType(cValue, BexFilterDescription)
                ' In VB a Nothing NodeName compares equal to "", so neither gives a node
                ' parameter.
                If cFilterDescription.NodeName <> "" Then
                    cParam.Add("FILTER_NODE_IOBJNM", cIndex, CType(cValue, BexFilterDescription).NodeName)
                End If
                ' Only an excluding description adds FILTER_SIGN; an including one is sent without
                ' a sign. cSel is used here just to produce the "E" code.
                If CType(cValue, BexFilterDescription).Sign = BExSign.Excluding Then
                    cFilterDescription2 = CType(cValue, BexFilterDescription)
                    cSel.Sign = cFilterDescription2.Sign
                    cParam.Add("FILTER_SIGN", cIndex, cSel.SignString)
                End If
            Else
                ' Any other value is sent through ToString as a plain FILTER_VALUE.
                If Me.Dimension.IsStructure Then
                    cParam.Add("FILTER_VALUE", cIndex, cValue.ToString)
                Else
                    cParam.Add("FILTER_VALUE", cIndex, cValue.ToString)
                End If
            End If

            cIndex = cIndex + 1
        Next
        cParam.Add("DATA_PROVIDER", Me.pDimension.Request.DataProvider.Name)
        cParam.Add("WORKBOOK_NAME", Me.pDimension.Request.DataProvider.Application.Name)
        ' Collapse true sends "X" and false sends an empty string.
        If iCollapseAxis Then
            cParam.Add("FILTER_COLLAPS", "X")
        Else
            cParam.Add("FILTER_COLLAPS", "")
        End If

        Me.pDimension.Request.DataProvider.Application.Process(cParam)
    End Sub

    ''' <summary>
    ''' Builds an include list and an exclude list, replaces an empty include list with all members
    ''' that are not VeryHidden, removes the excluded values and sends the rest as indexed
    ''' FILTER_VALUE entries. With members A, B, C and only an Excluding line for A, the result is
    ''' B, C.
    ''' </summary>
    Private Sub SetFilterValuesStructure(ByVal iValues As ICollection, Optional ByVal iCollapseAxis As Boolean = True)
        Dim cParam As New BExParameter
        Dim cFilterValues As New ArrayList
        Dim cFilterValuesNot As New ArrayList
        Dim cFilterValuesToBeSet As New ArrayList
        Dim cIndex As Integer = 1
        Dim cSel As BExSelectOptionLine
        Dim cValue As Object
        Dim cFlCheck As String
        Dim cMemb As BExMember
        Dim cFilterDescription As BexFilterDescription

        cParam.Add("CMD", "SET_FILTER")
        For Each cValue In iValues
            If TypeOf cValue Is BExSelectOptionLine Then
                cSel = CType(cValue, BExSelectOptionLine)
                Select Case cSel.Sign
                    Case BExSign.Excluding
                        ' From select-option lines only LowExt is used; operator and HighExt play
                        ' no part for structures.
                        cFilterValuesNot.Add(cSel.LowExt)
                    Case BExSign.Including
                        cFilterValues.Add(cSel.LowExt)
                End Select
            ElseIf TypeOf cValue Is BexFilterDescription Then
                ' Descriptions go to the include list whatever their Sign, so only select-option
                ' lines can exclude here.
                cFilterValues.Add(CType(cValue, BexFilterDescription).Value)
            Else
                cFilterValues.Add(cValue)
            End If
        Next
        ' No included values means start from every member that is not VeryHidden, so exclusions
        ' alone still leave a full remaining set.
        If cFilterValues.Count = 0 Then
            For Each cMemb In Me.Dimension.Members
                If Not cMemb.Visiblity = +BExMember.BExVisibility.VeryHidden Then
                    cFilterValues.Add(cMemb.ElementUID)
                End If
            Next
        End If
        For Each cFlCheck In cFilterValues
            ' ArrayList.Contains uses Equals, so string matches are exact and case-sensitive.
            If Not cFilterValuesNot.Contains(cFlCheck) Then
                cFilterValuesToBeSet.Add(cFlCheck)
            End If
        Next
        ' Duplicates in the include list are sent once per occurrence, each with its own index.
        For Each cFlCheck In cFilterValuesToBeSet

            cParam.Add("FILTER_IOBJNM", cIndex, Me.Dimension.InfoObject)
            cParam.Add("FILTER_VALUE", cIndex, cFlCheck)
            cIndex = cIndex + 1
        Next
        cParam.Add("DATA_PROVIDER", Me.pDimension.Request.DataProvider.Name)
        cParam.Add("WORKBOOK_NAME", Me.pDimension.Request.DataProvider.Application.Name)

        If iCollapseAxis Then
            cParam.Add("FILTER_COLLAPS", "X")
        Else
            cParam.Add("FILTER_COLLAPS", "")
        End If
        Me.pDimension.Request.DataProvider.Application.Process(cParam)
    End Sub

#End Region

End Class


 ''' <summary>
 ''' Read-only view of one factor record: plain properties return record fields, while Operator and
 ''' Sign parse the record's codes into enums.
 ''' </summary>
 Public Class BExFilter

    ''' <summary>
    ''' Assigned once in CreateFromDeSer; every property reads from it.
    ''' </summary>
    Private pFac As BExDeSer_Fac
    Private Const cContinue As String = "..."
    Private Const cOptEQ As String = "EQ"
    Private Const cOptLT As String = "LT"
    Private Const cOptLE As String = "LE"
    Private Const cOptGT As String = "GT"
    Private Const cOptGE As String = "GE"
    Private Const cOptBT As String = "BT"
    Private Const cSignE As String = "E"

    Public ReadOnly Property High() As String
        Get
            Return pFac.HIGH
        End Get
    End Property

    Public ReadOnly Property HighExt() As String
        Get
            Return pFac.HIGHEXT
        End Get
    End Property

    Public ReadOnly Property HighText() As String
        Get
            Return pFac.HIGHTXTLG
        End Get
    End Property

    Public ReadOnly Property Low() As String
        Get
            Return pFac.LOW
        End Get
    End Property

    Public ReadOnly Property LowExt() As String
        Get
            Return pFac.LOWEXT
        End Get
    End Property

    Public ReadOnly Property LowText() As String
        Get
            Return pFac.LOWTXTLG
        End Get
    End Property

    ''' <summary>
    ''' A code not listed leaves the function with the enum default, Equal.
    ''' </summary>
    Public ReadOnly Property [Operator]() As BExFilters.BExOperator
        Get
            Select Case pFac.OPT
                Case cOptEQ : Return BExFilters.BExOperator.Equal
                Case "NE" : Return BExFilters.BExOperator.NotEqual
                Case cOptBT : Return BExFilters.BExOperator.Between
                Case "NB" : Return BExFilters.BExOperator.NotBetween
                Case cOptGE : Return BExFilters.BExOperator.GreaterOrEqual
                Case cOptGT : Return BExFilters.BExOperator.GreaterThan
                Case cOptLT : Return BExFilters.BExOperator.LessThan
                Case cOptLE : Return BExFilters.BExOperator.LessOrEqual
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Goes through Operator, so an unlisted OPT code comes back as "EQ".
    ''' </summary>
    Public ReadOnly Property OperatorString() As String
        Get
            Select Case [Operator]
                Case BExFilters.BExOperator.Between : Return cOptBT
                Case BExFilters.BExOperator.Equal : Return cOptEQ
                Case BExFilters.BExOperator.GreaterOrEqual : Return cOptGE
                Case BExFilters.BExOperator.GreaterThan : Return cOptGT
                Case BExFilters.BExOperator.LessOrEqual : Return cOptLE
                Case BExFilters.BExOperator.LessThan : Return cOptLT
                Case BExFilters.BExOperator.NotBetween : Return "NB"
                Case BExFilters.BExOperator.NotEqual : Return "NE"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Carries only the external low/high values; Low, High and the long texts are left out.
    ''' </summary>
    Public ReadOnly Property SelectOptionLine() As BExFilters.BExSelectOptionLine
        Get
            Dim cLine As BExFilters.BExSelectOptionLine
            cLine.HighExt = Me.HighExt
            cLine.LowExt = Me.LowExt
            cLine.Sign = Me.Sign
            cLine.Operator = Me.Operator
            Return cLine
        End Get
    End Property

    ''' <summary>
    ''' Only "I" and "E" are matched; any other code returns the default value 0, Excluding.
    ''' </summary>
    Public ReadOnly Property Sign() As BExFilters.BExSign
        Get
            Select Case pFac.SIGN
                Case "I" : Return BExFilters.BExSign.Including
                Case cSignE : Return BExFilters.BExSign.Excluding
            End Select
        End Get
    End Property

    Public ReadOnly Property SignString() As String
        Get
            Select Case Sign
                Case BExFilters.BExSign.Excluding : Return cSignE
                Case BExFilters.BExSign.Including : Return "I"
            End Select
        End Get
    End Property

    Friend Sub CreateFromDeSer(ByVal iFac As BExDeSer_Fac)
        pFac = iFac
    End Sub

    Friend ReadOnly Property Factor() As BExDeSer_Fac
        Get
            Return pFac
        End Get
    End Property

#Region "interne Methoden"
    ''' <summary>
    ''' iIobjprsnt selects the form of each bound: "2" or " " gives the external key, "0" key then
    ''' text, "3" text then key, and anything else the text, or the key when the text is empty.
    ''' Comparison operators add a prefix, BT joins low and high with "..", other codes give "...",
    ''' and excluding filters are wrapped as "]...[".
    ''' </summary>
    Friend Function GetFilterText(ByVal iIobjprsnt As String) As String
        Dim Result As String
        Dim compText As String
        Dim LowHigh As String

        Select Case iIobjprsnt
            Case "2", " "
                LowHigh = pFac.LOWEXT
            Case "0"
                LowHigh = pFac.LOWEXT & " " & pFac.LOWTXTLG
            Case "3"
                LowHigh = pFac.LOWTXTLG & " " & pFac.LOWEXT
            Case Else
                If pFac.LOWTXTLG.Length > 0 Then
                    LowHigh = pFac.LOWTXTLG
                Else
                    LowHigh = pFac.LOWEXT
                End If
        End Select

        Select Case pFac.OPT
            Case cOptEQ
                compText = LowHigh
            Case cOptLT
                compText = "< " & LowHigh
            Case cOptLE
                compText = "<= " & LowHigh
            Case cOptGT
                compText = "> " & LowHigh
            Case cOptGE
                compText = ">= " & LowHigh
            ' For OPT BT, presentation "2", LOWEXT "10", HIGHEXT "20" and SIGN "E", the result is
            ' "]10..20[".
            Case cOptBT
                compText = LowHigh
                Select Case iIobjprsnt
                    Case "2", " "
                        LowHigh = pFac.HIGHEXT
                    Case "0"
                        LowHigh = pFac.HIGHEXT & " " & pFac.HIGHTXTLG
                    Case "3"
                        LowHigh = pFac.HIGHTXTLG & " " & pFac.HIGHEXT
                    Case Else
                        If pFac.HIGHTXTLG.Length > 0 Then
                            LowHigh = pFac.HIGHTXTLG
                        Else
                            LowHigh = pFac.HIGHEXT
                        End If
                End Select
                compText = compText & ".." & LowHigh
            ' NE, NB and unknown codes all display as the continuation marker.
            Case Else
                compText = cContinue
        End Select

        If pFac.SIGN = cSignE Then
            compText = "]" & compText & "["
        End If
        Return compText
    End Function
#End Region

End Class


''' <summary>
''' Holds BExFactor objects keyed by their source factor record in a Hashtable, so order follows the
''' hash and not insertion.
''' </summary>
Public Class BExFactors
    Implements IEnumerable


    Private pDic As IDictionary

    ''' <summary>
    ''' Keeps only records with the given ELTUID and IOBJNM "1VALUE", and passes each one together
    ''' with the full array to BExFactor.CreateFromDeSer; Hashtable.Add throws on a key already
    ''' present.
    ''' </summary>
    Public Sub CreateFromDeSer(ByRef iFac() As BExDeSer_Fac, ByVal iEltuid As String)
        Dim cFac As BExDeSer_Fac
        Dim cFactor As BExFactor
        For Each cFac In iFac
            If cFac.ELTUID = iEltuid And cFac.IOBJNM = "1VALUE" Then
                cFactor = New BExFactor
                cFactor.CreateFromDeSer(cFac, iFac)
                pDic.Add(cFac, cFactor)
            End If
        Next cFac
    End Sub

    Public ReadOnly Property FacList() As ICollection
        Get
            Return pDic.Keys
        End Get
    End Property

    ''' <summary>
    ''' Walks the values in hashtable order, so a given index need not match the order records were
    ''' read.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iIndex As Integer) As BExFactor
        Get
            Dim cFactor As BExFactor
            Dim cIndex As Integer
            For Each cFactor In pDic.Values
                If iIndex = cIndex Then
                    Return cFactor
                End If
                cIndex = 1 + cIndex
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    ''' <summary>
    ''' Unlike BExFilters, this returns the dictionary's own enumerator, so For Each yields
    ''' DictionaryEntry items whose Value is the BExFactor.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return pDic.GetEnumerator
    End Function

    ''' <summary>
    ''' Friend, so only code in this assembly can create instances, though CreateFromDeSer is
    ''' public.
    ''' </summary>
    Friend Sub New()
        pDic = New Hashtable
    End Sub
End Class
