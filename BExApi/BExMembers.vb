' Holds the members of one dimension in a hashtable keyed by each member's Member value, and hands
' them out in Position order by rebuilding that order on every enumeration. Local formulas are
' built as a tree of BExTerm nodes, each with an integer step name. AddFacPart flattens the tree
' into rows of a BExParameter, which goes to the owning application's Process as SET_FORMULA or
' CHECK_FORMULA. SetMembers sends a SET_MEMBER request with one MEMBER/HIDDEN/POSITION row per
' member, and GetFilterText renders the visible members as a comma list. Every server call goes
' through pDimension.Request.DataProvider.Application, so that whole chain must be set before
' these methods run.
Imports dramevel.bi.et.analyzer.client
Public Class BExMembers
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Created in the constructor as a Hashtable, keyed by BExMember.Member. Its iteration order is
    ''' undefined, which is why GetEnumerator re-sorts by Position.
    ''' </summary>
    Private pDic As System.Collections.IDictionary
    ''' <summary>
    ''' The owning dimension; it supplies the InfoObject for formulas and the data provider and
    ''' application names sent with every request.
    ''' </summary>
    Private pDimension As BExDimension

    ''' <summary>
    ''' Appended by GetFilterText once the text passes the length limit.
    ''' </summary>
    Private Const cContinue As String = "..."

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

    ''' <summary>
    ''' Looks the member up first by its dictionary key. Only if that fails does it scan every
    ''' member in Position order for a matching ElementUID. If neither matches, the property returns
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iMember As String) As BExMember
        Get
            Dim lResult As BExMember

            ' Hashtable returns Nothing for a missing key instead of throwing, so the fallback
            ' scan below can run.
            lResult = pDic.Item(iMember)
            If lResult Is Nothing Then
                ' The scan enumerates through GetEnumerator, so each miss on the key costs a full
                ' sort plus a linear search.
                For Each lMember As BExMember In Me
                    If lMember.ElementUID = iMember Then
                        Item = lMember
                        Exit Property
                    End If
                Next
            Else
                Item = lResult
            End If
        End Get
    End Property

    ''' <summary>
    ''' The keys come back in hashtable order, not in the Position order the enumerator uses.
    ''' </summary>
    Public ReadOnly Property MemberList() As System.Collections.ICollection
        Get
            MemberList = pDic.Keys
        End Get
    End Property


    ''' <summary>
    ''' Writes one formula step per non-leaf node, plus one for a root or unary operand that is a
    ''' leaf. Each row is indexed by the term's Name, so names must be unique within the tree. The
    ''' BExTerm constructors and builders keep them unique. Example: ('A'+2)*'B' gets names Times=1,
    ''' Plus=2, A=3, 2=4, B=5. Here step 1 is FORMULA "2" * ELEMENT B. Step 2 is ELEMENT A +
    ''' CONSTANT "2". Names 3 to 5 get no step, because the leaves are inlined into their parents.
    ''' </summary>
    Private Sub AddFacPart(ByVal iTerm As BExMembers.BExTerm, ByVal iParameter As BExParameter)
        iParameter.Add("FORMULA_STEP", iTerm.Name, iTerm.Name.ToString)
        Select Case iTerm.Operator
            ' A leaf reaches here only as the root or as the operand of a unary operator. It
            ' becomes its own step with the "=" operator and no second operand.
            Case BExOperator.Member
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Member)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "ELEMENT")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "=")
            Case BExOperator.Number
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Number.ToString)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "CONSTANT")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "=")
            ' Unary operators always refer to their single operand as a FORMULA step and recurse,
            ' even when that operand is a leaf. So a leaf under EXP gets its own "=" step.
            Case BExOperator.EXP
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Name.ToString)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "FORMULA")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "EXP")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                AddFacPart(iTerm.Operand1, iParameter)
            Case BExOperator.LOG
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Name.ToString)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "FORMULA")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "LOG")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                AddFacPart(iTerm.Operand1, iParameter)
            Case BExOperator.LOG10
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Name.ToString)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "FORMULA")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "LOG10")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                AddFacPart(iTerm.Operand1, iParameter)
            Case BExOperator.SQRT
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Name.ToString)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "FORMULA")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "SQRT")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                AddFacPart(iTerm.Operand1, iParameter)
            Case BExOperator.NODIM
                iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Name.ToString)
                iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "FORMULA")
                iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "NODIM")
                iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "NULL")
                AddFacPart(iTerm.Operand1, iParameter)
            ' The remaining operators are the binary ones: Plus, Minus, Times, By and POWER. Each
            ' side is handled separately.
            Case Else
                ' A Number or Member operand is inlined as CONSTANT or ELEMENT and gets no step of
                ' its own. Any other operand is referenced by its step name and then written out
                ' by recursion.
                Select Case iTerm.Operand1.Operator
                    Case BExOperator.Number
                        iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Number.ToString)
                        iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "CONSTANT")
                    Case BExOperator.Member
                        iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Member)
                        iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "ELEMENT")
                    Case Else
                        iParameter.Add("FORMULA_OPERANT_1", iTerm.Name, iTerm.Operand1.Name.ToString)
                        iParameter.Add("FORMULA_OPERANT_TYPE_1", iTerm.Name, "FORMULA")
                        AddFacPart(iTerm.Operand1, iParameter)
                End Select
                Select Case iTerm.Operand2.Operator
                    Case BExOperator.Number
                        iParameter.Add("FORMULA_OPERANT_2", iTerm.Name, iTerm.Operand2.Number.ToString)
                        iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "CONSTANT")
                    Case BExOperator.Member
                        iParameter.Add("FORMULA_OPERANT_2", iTerm.Name, iTerm.Operand2.Member)
                        iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "ELEMENT")
                    Case Else
                        iParameter.Add("FORMULA_OPERANT_2", iTerm.Name, iTerm.Operand2.Name.ToString)
                        iParameter.Add("FORMULA_OPERANT_TYPE_2", iTerm.Name, "FORMULA")
                        AddFacPart(iTerm.Operand2, iParameter)
                End Select
                ' The operator row is added after both operands' rows, so it follows the rows of
                ' any nested steps written by the recursion.
                Select Case iTerm.Operator
                    Case BExOperator.By
                        iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "/")
                    Case BExOperator.Minus
                        iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "-")
                    Case BExOperator.Plus
                        iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "+")
                    Case BExOperator.Times
                        iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "*")
                    ' POWER is sent as "**", while toString shows it as "^".
                    Case BExOperator.POWER
                        iParameter.Add("FORMULA_OPERATOR", iTerm.Name, "**")
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Builds a SET_FORMULA request from the term tree and hands it to the application without
    ''' checking any result. CheckLocalFormula builds the same request with the CHECK_FORMULA
    ''' command.
    ''' </summary>
    Public Sub AddLocalFormula(ByVal iName As String, ByVal iDescription As String, ByVal iTermTree As BExMembers.BExTerm)
        Dim lParameter As BExParameter

        lParameter = New BExParameter
        lParameter.Add("FORMULA_ID", iName)
        lParameter.Add("FORMULA_DESCRIPTION", iDescription)
        ' The formula is tied to this dimension's InfoObject, so a tree should only contain
        ' members of this dimension.
        lParameter.Add("FORMULA_STRUCTURE", Dimension.InfoObject)
        lParameter.Add("CMD", "SET_FORMULA")

        AddFacPart(iTermTree, lParameter)

        lParameter.Add("DATA_PROVIDER", pDimension.Request.DataProvider.Name)
        lParameter.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)

        Dimension.Request.DataProvider.Application.Process(lParameter)
    End Sub

    ''' <summary>
    ''' Returns False if the application's message collection holds any Error message after
    ''' processing the CHECK_FORMULA request, otherwise True. Warnings and information messages do
    ''' not make it fail.
    ''' </summary>
    Public Function CheckLocalFormula(ByVal iName As String, ByVal iDescription As String, ByVal iTermTree As BExMembers.BExTerm) As Boolean
        Dim lParameter As BExParameter

        lParameter = New BExParameter
        lParameter.Add("FORMULA_ID", iName)
        lParameter.Add("FORMULA_DESCRIPTION", iDescription)
        lParameter.Add("FORMULA_STRUCTURE", Dimension.InfoObject)
        lParameter.Add("CMD", "CHECK_FORMULA")

        AddFacPart(iTermTree, lParameter)

        lParameter.Add("DATA_PROVIDER", pDimension.Request.DataProvider.Name)
        lParameter.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)

        ' Clears earlier messages first, so the loop below judges only what this check produced.
        Dimension.Request.DataProvider.Application.Messages.ClearBEMessages()
        Dimension.Request.DataProvider.Application.Process(lParameter)

        Dim lMessage As BExMessage
        For Each lMessage In Dimension.Request.DataProvider.Application.Messages
            If lMessage.MsgTy = BExMessage.MessageType.Error Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds members only from the records whose IOBJNM equals iIobjnm. The connection and formula
    ''' arrays are passed through whole, and each member picks out what it needs.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iMem() As BExDeSer_Mem, ByVal iIobjnm As String, ByVal iCon() As BExDeSer_Con, ByVal iFac() As BExDeSer_Fac)
        Dim lMem As BExDeSer_Mem
        Dim lDeSerMember As BExMember

        For Each lMem In iMem
            If lMem.IOBJNM = iIobjnm Then
                lDeSerMember = New BExMember(Me)
                lDeSerMember.CreateFromDeSer(lMem, iCon, iFac)
                ' Hashtable.Add throws an ArgumentException on a duplicate key. Two records that
                ' produce the same Member value therefore stop the load at the second one.
                pDic.Add(lDeSerMember.Member, lDeSerMember)
            End If
        Next
    End Sub

    Friend Sub New(ByVal iDimension As BExDimension)
        MyBase.New()
        pDic = New System.Collections.Hashtable
        pDimension = iDimension
    End Sub

    ''' <summary>
    ''' Joins the Text of visible members in Position order with commas. It returns an empty string
    ''' when no member is hidden, which means no restriction applies. An iMaxLen of 0 or less
    ''' disables truncation.
    ''' </summary>
    Friend Function GetFilterText(ByVal iMaxLen As Integer) As String
        Dim lDelimeter As String
        Dim lResult As String
        Dim lDimension As BExMember

        lDelimeter = ","
        lResult = ""

        ' lFirst stays True only while every member seen is visible. One hidden member turns it
        ' False, and that alone lets the text survive the check after the loop.
        Dim lFirst As Boolean = True
        Dim lCut As Boolean = False

        For Each lDimension In Me
            ' Each text is added with a leading comma, and the first comma is stripped at the end.
            ' Once lCut is set, no further text is added.
            If lDimension.Visiblity = BExMember.BExVisibility.Visible And Not lCut Then
                lResult = lResult & lDelimeter & lDimension.Text
                ' The check runs after appending, and the length counts the leading comma. So the
                ' cut comes after the member that crosses the limit, and the result can exceed
                ' iMaxLen. Example: iMaxLen 5 with visible A, BB, CCC builds ",A,BB,CCC" (9
                ' characters), then appends "...", and the final text is "A,BB,CCC...".
                If iMaxLen > 0 And lResult.Length > iMaxLen Then
                    lResult = lResult & cContinue
                    lCut = True
                End If
            ElseIf lDimension.Visiblity <> BExMember.BExVisibility.Visible Then
                lFirst = False
            End If
        Next
        If lFirst Then
            lResult = ""
        End If
        ' Removes the leading delimiter added before the first visible text.
        If lResult.Length > 1 Then
            lResult = lResult.Substring(1)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Rebuilds a SortedList keyed by Position on every call, so changes to a member's Position
    ''' show up on the next enumeration.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Dim lOrdered As SortedList
        Dim lMember As BExMember
        Dim lIndex As Integer

        lOrdered = New SortedList(pDic.Count)
        For Each lMember In pDic.Values
            lIndex = 0
            ' Members that share a Position are moved to the next free integer key. Example:
            ' positions 3, 3, 4 become keys 3, 4, 5. Which of the tied members gets 3 depends on
            ' hashtable order.
            Do While lOrdered.Contains(lMember.Position + lIndex)
                lIndex = lIndex + 1
            Loop
            lOrdered.Add(lMember.Position + lIndex, lMember)
        Next
        GetEnumerator = lOrdered.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Each entry of iMembers may be a BexFilterDescription, whose Value is used, or any object,
    ''' whose ToString is used as an ElementUID. Every member of the dimension is sent. Listed ones
    ''' are shown, ordered by their place in the list, and all others are marked hidden.
    ''' </summary>
    Public Sub SetMembers(ByVal iMembers As System.Collections.IEnumerable)
        Dim lRow As Integer
        Dim lMember As BExMember
        Dim lFRIDs As System.Collections.ArrayList
        Dim lFRID As String
        Dim lFilterDescription As BexFilters.BexFilterDescription
        Dim lRegisteredFilter As Object
        Dim lParameter As BExParameter

        lFRIDs = New System.Collections.ArrayList

        lParameter = New BExParameter
        ' Runs before anything is sent. What it requires of the server state is decided by the
        ' application.
        Dimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        lParameter.Add("CMD", "SET_MEMBER")
        lParameter.Add("DATA_PROVIDER", pDimension.Request.DataProvider.Name)
        lParameter.Add("WORKBOOK_NAME", pDimension.Request.DataProvider.Application.Name)

        For Each lRegisteredFilter In iMembers

            If TypeOf (lRegisteredFilter) Is BexFilters.BexFilterDescription Then
                lFilterDescription = CType(lRegisteredFilter, BexFilters.BexFilterDescription)
                lFRID = lFilterDescription.Value
            Else
                lFRID = lRegisteredFilter.ToString
            End If

            ' Duplicates are dropped, so the first occurrence fixes the member's index. IDs that
            ' match no member are kept here but never produce a row.
            If Not lFRIDs.Contains(lFRID) Then
                lFRIDs.Add(lFRID)
            End If
        Next

        ' Rows are numbered from 0 in Position order. lRow starts at the Integer default of 0.
        For Each lMember In Me

            If lFRIDs.Contains(lMember.ElementUID) Then
                lParameter.Add("MEMBER", lRow, lMember.ElementUID)
                lParameter.Add("HIDDEN", lRow, "")
                ' A shown member's POSITION is its index in the request list. Example: members A,
                ' B, C at positions 0, 1, 2 with iMembers {C, A} give A → "", "1"; B → "X", "1"; C
                ' → "", "0".
                lParameter.Add("POSITION", lRow, lFRIDs.IndexOf(lMember.ElementUID).ToString)
            Else
                lParameter.Add("MEMBER", lRow, lMember.ElementUID)
                lParameter.Add("HIDDEN", lRow, "X")
                ' Hidden members keep their current Position, so their number can equal a shown
                ' member's index, as B and A do in the example above.
                lParameter.Add("POSITION", lRow, lMember.Position.ToString)
            End If
            lRow += 1
        Next

        Dimension.Request.DataProvider.Application.Process(lParameter)
    End Sub

    ''' <summary>
    ''' A node of a formula tree. Leaves hold a number or a member, unary nodes use only Operand1,
    ''' and binary nodes use both operands. Combining terms renumbers the operand trees in place, so
    ''' a term passed into two combinations carries the names of the latest one.
    ''' </summary>
    Public Class BExTerm
        Private pOperand1 As BExMembers.BExTerm
        Private pOperand2 As BExMembers.BExTerm
        Private pMember As BExMember
        Private pNumber As Double
        Private pOperator As BExOperator
        ''' <summary>
        ''' The node's step name, exposed as Name. The root of a tree is 1, and the constructors and
        ''' AdjustName keep names unique within one tree.
        ''' </summary>
        Private pGUID As Integer

        ''' <summary>
        ''' The largest name anywhere in this subtree. Binary builders shift the right operand by it
        ''' so that its names land above the left operand's names.
        ''' </summary>
        Public ReadOnly Property MaximumName() As Integer
            Get
                Dim lResult As Integer

                lResult = Name
                If Not Operand1 Is Nothing Then
                    lResult = Math.Max(lResult, Operand1.MaximumName)
                End If
                If Not Operand2 Is Nothing Then
                    lResult = Math.Max(lResult, Operand2.MaximumName)
                End If
                Return lResult
            End Get
        End Property
        ''' <summary>
        ''' Throws if pMember is Nothing. AddFacPart reads it only for Member terms.
        ''' </summary>
        Public ReadOnly Property Member() As String
            Get
                Return pMember.ElementUID
            End Get
        End Property
        Public ReadOnly Property Name() As Integer
            Get
                Return pGUID
            End Get
        End Property
        ''' <summary>
        ''' Swaps a comma decimal separator for a dot, so the value reaches the server in the same
        ''' form under any culture.
        ''' </summary>
        Public ReadOnly Property Number() As String
            Get
                Return pNumber.ToString.Replace(",", ".")
            End Get
        End Property

        Public ReadOnly Property Operand1() As BExMembers.BExTerm
            Get
                Return pOperand1
            End Get
        End Property

        Public ReadOnly Property Operand2() As BExMembers.BExTerm
            Get
                Return pOperand2
            End Get
        End Property

        Public ReadOnly Property [Operator]() As BExOperator
            Get
                Return pOperator
            End Get
        End Property

        ''' <summary>
        ''' Me becomes the left operand and iTerm the right. Example: two leaves (name 1 each) give
        ''' the right leaf name 2. The constructor then adds 1 to both sides, giving a root of 1, a
        ''' left of 2 and a right of 3.
        ''' </summary>
        Public Function Add(ByVal iTerm As BExMembers.BExTerm) As BExMembers.BExTerm
            iTerm.AdjustName(MaximumName)
            Return New BExTerm(BExMembers.BExOperator.Plus, Me, iTerm)
        End Function

        ''' <summary>
        ''' Adds iNumber to every name in this subtree, changing this object and its operands in
        ''' place.
        ''' </summary>
        Private Sub AdjustName(ByVal iNumber As Integer)
            pGUID = pGUID + iNumber
            If Not Operand1 Is Nothing Then
                Operand1.AdjustName(iNumber)
            End If
            If Not Operand2 Is Nothing Then
                Operand2.AdjustName(iNumber)
            End If
        End Sub

        ''' <summary>
        ''' A numeric leaf. Its name 1 is shifted later when the leaf is combined.
        ''' </summary>
        Public Sub New(ByVal iNumber As Double)
            MyBase.New()
            pNumber = iNumber
            pOperator = BExOperator.Number
            pGUID = 1
        End Sub

        Public Sub New(ByVal iMember As BExMember)
            MyBase.New()
            pOperator = BExOperator.Member
            pMember = iMember
            pGUID = 1
        End Sub

        ''' <summary>
        ''' Makes the new node the root (name 1) and shifts each operand subtree up by 1. For binary
        ''' nodes this happens after the public builder has already moved the right side above the
        ''' left side's names.
        ''' </summary>
        Private Sub New(ByVal iOperator As BExOperator, ByVal iOperand1 As BExMembers.BExTerm, ByVal iOperand2 As BExMembers.BExTerm)
            MyBase.New()
            pOperator = iOperator
            pOperand1 = iOperand1
            pOperand2 = iOperand2
            If Not iOperand1 Is Nothing Then
                iOperand1.AdjustName(1)
            End If
            If Not iOperand2 Is Nothing Then
                iOperand2.AdjustName(1)
            End If
            pGUID = 1
        End Sub

        Public Function Divide(ByVal iTerm As BExMembers.BExTerm) As BExMembers.BExTerm
            iTerm.AdjustName(MaximumName)
            Return New BExTerm(BExMembers.BExOperator.By, Me, iTerm)
        End Function

        ''' <summary>
        ''' The unary builders shift Me once in the constructor and once more here. Example: a leaf
        ''' under Exp ends with name 3 under a root of 1, and name 2 goes unused, which AddFacPart
        ''' tolerates because it only needs distinct names.
        ''' </summary>
        Public Function Exp() As BExMembers.BExTerm
            Dim lResult As BExMembers.BExTerm

            lResult = New BExTerm(BExOperator.EXP, Me, Nothing)
            AdjustName(1)
            Return lResult
        End Function

        Public Function LOG() As BExMembers.BExTerm
            Dim lResult As BExMembers.BExTerm

            lResult = New BExTerm(BExOperator.LOG, Me, Nothing)
            AdjustName(1)
            Return lResult
        End Function

        Public Function LOG10() As BExMembers.BExTerm
            Dim lResult As BExMembers.BExTerm

            lResult = New BExTerm(BExOperator.LOG10, Me, Nothing)
            AdjustName(1)
            Return lResult
        End Function

        Public Function Mulitply(ByVal iTerm As BExMembers.BExTerm) As BExMembers.BExTerm
            iTerm.AdjustName(MaximumName)
            Return New BExTerm(BExMembers.BExOperator.Times, Me, iTerm)
        End Function

        Public Function NODIM() As BExMembers.BExTerm
            Dim lResult As BExMembers.BExTerm

            lResult = New BExTerm(BExOperator.NODIM, Me, Nothing)
            AdjustName(1)
            Return lResult
        End Function

        Public Function Power(ByVal iTerm As BExMembers.BExTerm) As BExMembers.BExTerm
            iTerm.AdjustName(MaximumName)
            Return New BExTerm(BExMembers.BExOperator.POWER, Me, iTerm)
        End Function

        Public Function SQRT() As BExMembers.BExTerm
            Dim lResult As BExMembers.BExTerm

            lResult = New BExTerm(BExOperator.SQRT, Me, Nothing)
            AdjustName(1)
            Return lResult
        End Function

        Public Function Substract(ByVal iTerm As BExMembers.BExTerm) As BExMembers.BExTerm
            iTerm.AdjustName(MaximumName)
            Return New BExTerm(BExMembers.BExOperator.Minus, Me, iTerm)
        End Function

        ''' <summary>
        ''' Renders the tree as readable text, with members as their quoted Text and numbers as
        ''' pNumber.ToString (without the dot replacement). The root itself is never wrapped in
        ''' parentheses.
        ''' </summary>
        Public Function toString() As String
            Select Case [Operator]
                Case BExOperator.Number
                    Return Me.pNumber.ToString
                Case BExOperator.Member
                    Return "'" & pMember.Text & "'"
                Case BExOperator.Plus
                    Return Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator)
                Case BExOperator.Minus
                    ' The left operand is passed without iLeft, so a Plus or Minus on the left of
                    ' a root Minus goes through the wrapping branch. Example: (a+b)-c shows as
                    ' ('a'+'b')-'c'.
                    Return Me.Operand1.toString(Me.Operator) & "-" & Me.Operand2.toString(Me.Operator)
                Case BExOperator.Times
                    Return Me.Operand1.toString(Me.Operator) & "*" & Me.Operand2.toString(Me.Operator)
                Case BExOperator.By
                    Return Me.Operand1.toString(Me.Operator) & "/" & Me.Operand2.toString(Me.Operator)
                Case BExOperator.POWER
                    Return Me.Operand1.toString(Me.Operator) & "^" & Me.Operand2.toString(Me.Operator)
                Case BExOperator.EXP
                    Return "EXP(" & Me.Operand1.toString(Me.Operator) & ")"
                Case BExOperator.LOG
                    Return "LOG(" & Me.Operand1.toString(Me.Operator) & ")"
                Case BExOperator.LOG10
                    Return "LOG10(" & Me.Operand1.toString(Me.Operator) & ")"
                Case BExOperator.NODIM
                    Return "NODIM(" & Me.Operand1.toString(Me.Operator) & ")"
                Case BExOperator.SQRT
                    Return "SQRT(" & Me.Operand1.toString(Me.Operator) & ")"
                Case Else
                    ' Reached only for an operator value the cases above do not list; the function
                    ' then has no string to return.
                    BExXMessage.RaiseXMessage(New Exception("Invalid Operator: " & [Operator].ToString))
            End Select
        End Function

        ''' <summary>
        ''' Parentheses depend on the parent operator. Under POWER every binary child is wrapped,
        ''' and under Plus none are. Under Times and By, Plus, Minus and By children are wrapped,
        ''' and under By a Times child is wrapped too.
        ''' Under Minus only a Plus or Minus child is wrapped, and only on the right side; iLeft marks the
        ''' left side. Example: (a+b)-(c+d) shows as 'a'+'b'-('c'+'d').
        ''' </summary>
        Private Function toString(ByVal iParentOperator As BExOperator, Optional ByVal iLeft As Boolean = False) As String
            ' Only binary and unary operators ever arrive as iParentOperator, since leaves call no
            ' child. For any other value, or a child operator with no case, the function returns
            ' Nothing.
            Select Case iParentOperator
                Case BExOperator.POWER
                    Select Case [Operator]
                        Case BExOperator.Number
                            Return Me.pNumber.ToString
                        Case BExOperator.Member
                            Return "'" & pMember.Text & "'"
                        Case BExOperator.Plus
                            Return "(" & Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.Minus
                            ' Inside a wrapped Minus the left child is passed with iLeft True.
                            ' Example: (a-b)-c inside a product shows as ('a'-'b'-'c').
                            Return "(" & Me.Operand1.toString(Me.Operator, True) & "-" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.Times
                            Return "(" & Me.Operand1.toString(Me.Operator) & "*" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.By
                            Return "(" & Me.Operand1.toString(Me.Operator) & "/" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.POWER
                            Return "(" & Me.Operand1.toString(Me.Operator) & "^" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.EXP
                            Return "EXP(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG
                            Return "LOG(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG10
                            Return "LOG10(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.NODIM
                            Return "NODIM(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.SQRT
                            Return "SQRT(" & Me.Operand1.toString(Me.Operator) & ")"
                    End Select
                Case BExOperator.Plus
                    Select Case [Operator]
                        Case BExOperator.Number
                            Return Me.pNumber.ToString
                        Case BExOperator.Member
                            Return "'" & pMember.Text & "'"
                        Case BExOperator.Plus
                            Return Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.Minus
                            Return Me.Operand1.toString(Me.Operator, True) & "-" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.Times
                            Return Me.Operand1.toString(Me.Operator) & "*" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.By
                            Return Me.Operand1.toString(Me.Operator) & "/" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.POWER
                            Return Me.Operand1.toString(Me.Operator) & "^" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.EXP
                            Return "EXP(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG
                            Return "LOG(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG10
                            Return "LOG10(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.NODIM
                            Return "NODIM(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.SQRT
                            Return "SQRT(" & Me.Operand1.toString(Me.Operator) & ")"
                    End Select
                Case BExOperator.Minus
                    Select Case [Operator]
                        Case BExOperator.Number
                            Return Me.pNumber.ToString
                        Case BExOperator.Member
                            Return "'" & pMember.Text & "'"
                        Case BExOperator.Plus
                            If iLeft Then
                                Return Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator)
                            Else
                                Return "(" & Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator) & ")"
                            End If
                        Case BExOperator.Minus
                            If iLeft Then
                                Return Me.Operand1.toString(Me.Operator, True) & "-" & Me.Operand2.toString(Me.Operator)
                            Else
                                Return "(" & Me.Operand1.toString(Me.Operator, True) & "-" & Me.Operand2.toString(Me.Operator) & ")"
                            End If
                        Case BExOperator.Times
                            Return Me.Operand1.toString(Me.Operator) & "*" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.By
                            Return Me.Operand1.toString(Me.Operator) & "/" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.POWER
                            Return Me.Operand1.toString(Me.Operator) & "^" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.EXP
                            Return "EXP(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG
                            Return "LOG(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG10
                            Return "LOG10(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.NODIM
                            Return "NODIM(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.SQRT
                            Return "SQRT(" & Me.Operand1.toString(Me.Operator) & ")"
                    End Select
                Case BExOperator.Times
                    Select Case [Operator]
                        Case BExOperator.Number
                            Return Me.pNumber.ToString
                        Case BExOperator.Member
                            Return "'" & pMember.Text & "'"
                        Case BExOperator.Plus
                            Return "(" & Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.Minus
                            Return "(" & Me.Operand1.toString(Me.Operator, True) & "-" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.Times
                            Return Me.Operand1.toString(Me.Operator) & "*" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.By
                            Return "(" & Me.Operand1.toString(Me.Operator) & "/" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.POWER
                            Return Me.Operand1.toString(Me.Operator) & "^" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.EXP
                            Return "EXP(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG
                            Return "LOG(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG10
                            Return "LOG10(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.NODIM
                            Return "NODIM(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.SQRT
                            Return "SQRT(" & Me.Operand1.toString(Me.Operator) & ")"
                    End Select
                Case BExOperator.By
                    Select Case [Operator]
                        Case BExOperator.Number
                            Return Me.pNumber.ToString
                        Case BExOperator.Member
                            Return "'" & pMember.Text & "'"
                        Case BExOperator.Plus
                            Return "(" & Me.Operand1.toString(Me.Operator) & "+" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.Minus
                            Return "(" & Me.Operand1.toString(Me.Operator, True) & "-" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.Times
                            Return "(" & Me.Operand1.toString(Me.Operator) & "*" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.By
                            Return "(" & Me.Operand1.toString(Me.Operator) & "/" & Me.Operand2.toString(Me.Operator) & ")"
                        Case BExOperator.POWER
                            Return Me.Operand1.toString(Me.Operator) & "^" & Me.Operand2.toString(Me.Operator)
                        Case BExOperator.EXP
                            Return "EXP(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG
                            Return "LOG(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.LOG10
                            Return "LOG10(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.NODIM
                            Return "NODIM(" & Me.Operand1.toString(Me.Operator) & ")"
                        Case BExOperator.SQRT
                            Return "SQRT(" & Me.Operand1.toString(Me.Operator) & ")"
                    End Select
                ' A unary parent already puts its operand inside function parentheses, so the
                ' child is rendered as if it were a root with no wrapping.
                Case BExOperator.EXP
                    Return Me.toString
                Case BExOperator.LOG
                    Return Me.toString
                Case BExOperator.LOG10
                    Return Me.toString
                Case BExOperator.NODIM
                    Return Me.toString
                Case BExOperator.SQRT
                    Return Me.toString
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Member and Number mark leaves. LOG, LOG10, EXP, SQRT and NODIM are unary and use only
    ''' Operand1. Plus, Times, Minus, By and POWER are binary.
    ''' </summary>
    Public Enum BExOperator
        Plus
        Times
        Minus
        By
        Member
        Number
        LOG
        LOG10
        EXP
        POWER
        SQRT
        NODIM
    End Enum
End Class
