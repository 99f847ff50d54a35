' Holds one member of a dimension, built from deserialized rows: the member row itself and, for
' calculation members, the matching condition and factor rows. CreateFromDeSer must run after New,
' because most properties read the fields it fills; it turns the backend's one-letter codes into
' the enums below. For calculations, FormulaString rebuilds the formula by starting at factor 1
' and recursing through CreateTermFromFacEntry and GetFacEntry. Serialize hands the stored rows
' back out. Delete sends a REMOVE_MEMBER command through the owning container's data provider and
' application.
Imports dramevel.et.xml.de

''' <summary>
''' Container Class for all informations of a member
''' Member means characteristic value like material with Id
''' </summary>
Public Class BExMember

    ''' <summary>
    ''' CreateFromDeSer sets these values from the DRILLSTATE code; only "+" and "-" give anything
    ''' other than EndNode.
    ''' </summary>
    Public Enum BExDrillState
        ''' <summary>
        ''' No children
        ''' </summary>
        EndNode = 1
        ''' <summary>
        ''' List is compressed (children exist)
        ''' </summary>
        Expandable = 2
        ''' <summary>
        ''' List is expanded (children are shown)
        ''' </summary>
        Compressable = 3
    End Enum

    ''' <summary>
    ''' CreateFromDeSer maps S, F, D and C to the first four values; BExLocalFormula and
    ''' LocalFormula take the implicit values 5 and 6 and are never assigned in this class.
    ''' </summary>
    Public Enum BExMemberType
        Selection = 1
        Formula = 2
        ''' <summary>
        ''' CAs might create dimension members
        ''' </summary>
        DimensionMember = 3
        ''' <summary>
        ''' Customer member from formula editor
        ''' </summary>
        Calculation = 4
        BExLocalFormula
        LocalFormula
    End Enum

    ''' <summary>
    ''' All and VISIBILITY_ON take the implicit values 3 and 4; CreateFromDeSer only ever assigns
    ''' Hidden, VeryHidden or Visible.
    ''' </summary>
    Public Enum BExVisibility
        Hidden = 0
        VeryHidden = 1
        Visible = 2
        All
        VISIBILITY_ON
    End Enum


    ''' <summary>
    ''' Backs Member when the mapped name is empty; ElementUID reads the same CHAVL from pMem
    ''' instead.
    ''' </summary>
    Private pChaVl As String
    Private pChaVlTxt As String
    Private pPosit As Integer
    Private pMembers As BExMembers
    Private pHidden As BExVisibility
    ''' <summary>
    ''' Stays DimensionMember when MEM_TYPE is unrecognized, since that case only raises a message.
    ''' </summary>
    Private pMemType As BExMemberType = BExMemberType.DimensionMember
    Private pParent As String
    ''' <summary>
    ''' Stays EndNode when DRILLSTATE is unrecognized, for the same reason.
    ''' </summary>
    Private pDrillState As BExDrillState = BExDrillState.EndNode
    Private pHasDefaultDocu As Boolean
    ''' <summary>
    ''' Kept whole so Serialize can return exactly what was received and Member can check MAPNAME.
    ''' </summary>
    Private pMem As BExDeSer_Mem
    ''' <summary>
    ''' Filled only for calculation members that have a condition row whose ELTUID equals this
    ''' member's CHAVL; otherwise left unset.
    ''' </summary>
    Private pCon As BExDeSer_Con
    ''' <summary>
    ''' All factor rows sharing the calculation's ELTUID, in input order; GetFacEntry searches them
    ''' by FACTOR number.
    ''' </summary>
    Private pFac() As BExDeSer_Fac


    ''' <summary>
    ''' Only MPC or DataModel members do have this value
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property DrillState() As BExDrillState
        Get
            Return pDrillState
        End Get
    End Property


    ''' <summary>
    ''' Characteristic Value as given by the Backend
    ''' </summary>
    ''' <value></value>
    Public Shadows ReadOnly Property ElementUID() As String
        Get
            Return pMem.CHAVL
        End Get
    End Property

    ''' <summary>
    ''' Returns the formula string of a member if it is a calculation, 
    ''' otherwise empty string
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property FormulaString() As String
        Get
            ' Only calculations carry factor rows, so other types return an empty string without
            ' touching pFac.
            If Type <> BExMemberType.Calculation Then Return ""
            ' Factor 1 is the root of the formula tree. If row 1 is "+" with LOWEXT ELEMENT "A"
            ' and HIGHEXT CONSTANT "2", the result is the string form of member A's term added to
            ' 2.
            Return CreateTermFromFacEntry(GetFacEntry(1)).toString()
        End Get
    End Property

    ''' <summary>
    ''' Flag if member is de associated with default document
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property HasDefaultDocu() As Boolean
        Get
            Return pHasDefaultDocu
        End Get
    End Property

    ''' <summary>
    ''' What the user has chosen as member
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Member() As String
        Get
            ' A mapped name takes precedence; otherwise the characteristic value stored by
            ' CreateFromDeSer is returned.
            If pMem.MAPNAME = "" Then
                Return pChaVl
            Else
                Return pMem.MAPNAME
            End If
        End Get
    End Property

    ''' <summary>
    ''' Members container
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Members() As BExMembers
        Get
            Return pMembers
        End Get
    End Property

    ''' <summary>
    ''' Hierarchy position
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Position() As Integer
        Get
            Return pPosit
        End Get
    End Property

    ''' <summary>
    ''' Textual description for the UI
    ''' </summary>
    ''' <value></value>
    Public Shadows ReadOnly Property Text() As String
        Get
            Return pChaVlTxt
        End Get
    End Property

    ''' <summary>
    ''' Type of the member (see enumeration)
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Type() As BExMemberType
        Get
            Return pMemType
        End Get
    End Property
    ''' <summary>
    ''' Property to check visibility status of the member
    ''' </summary>
    ''' <value></value>
    Public ReadOnly Property Visiblity() As BExVisibility
        Get
            Return pHidden
        End Get
    End Property

#Region "internal methods"

    ''' <summary>
    ''' Only links the member to its container; no data is present until CreateFromDeSer runs.
    ''' </summary>
    Friend Sub New(ByVal iMembers As BExMembers)
        pMembers = iMembers
    End Sub


    Friend Sub CreateFromDeSer(ByVal iMem As BExDeSer_Mem, ByVal iCon() As BExDeSer_Con, ByVal iFac() As BExDeSer_Fac)
        pMem = iMem
        pChaVl = iMem.CHAVL
        pChaVlTxt = iMem.CHAVLTXT
        ' Integer.Parse throws on an empty or non-numeric POSIT, and nothing here catches it.
        pPosit = Integer.Parse(iMem.POSIT)
        ' "X" gives VeryHidden, "Y" gives Hidden, and any other value, including empty, gives
        ' Visible.
        Select Case iMem.HIDDEN
            Case "X"
                pHidden = BExVisibility.VeryHidden
            Case "Y"
                pHidden = BExVisibility.Hidden
            Case Else
                pHidden = BExVisibility.Visible
        End Select

        ' An unknown type code raises a message and continues, leaving pMemType at its previous
        ' value.
        Select Case iMem.MEM_TYPE
            Case "S"
                pMemType = BExMemberType.Selection
            Case "F"
                pMemType = BExMemberType.Formula
            Case "D"
                pMemType = BExMemberType.DimensionMember
            Case "C"
                pMemType = BExMemberType.Calculation
            Case Else
                ' just for debug 
                ' in real Live this could be ignored
                Dim xmessage As New Exception("BExMember.CreateFromDeSer: Invalid Member Type " + iMem.MEM_TYPE)
                BExXMessage.RaiseXMessage(xmessage)
        End Select

        pParent = iMem.PARENT
        ' A blank, a space, "L", "C" and "E" all mean end node; only "+" (children hidden) and "-"
        ' (children shown) differ.
        Select Case iMem.DRILLSTATE
            Case " "
                pDrillState = BExDrillState.EndNode
            Case "+"
                pDrillState = BExDrillState.Expandable
            Case "-"
                pDrillState = BExDrillState.Compressable
            Case ""
                pDrillState = BExDrillState.EndNode
            Case "L"
                pDrillState = BExDrillState.EndNode
            Case "C"
                pDrillState = BExDrillState.EndNode
            Case "E"
                pDrillState = BExDrillState.EndNode
            Case Else
                Dim xmessage As New Exception("Invalid DrillState")
                BExXMessage.RaiseXMessage(xmessage)
        End Select
        ' Only an exact "X" sets the flag; every other value clears it.
        If iMem.HASDEFAULTDOCU = "X" Then
            pHasDefaultDocu = True
        Else
            pHasDefaultDocu = False
        End If
        ' The first condition row whose ELTUID equals CHAVL is kept, and the loop stops there.
        ' iCon and iFac are only walked for calculations, so other member types may pass Nothing.
        If Type = BExMemberType.Calculation Then
            For Each con As BExDeSer_Con In iCon
                If con.ELTUID = pMem.CHAVL Then
                    pCon = con
                    Dim facs As New ArrayList
                    For Each fac As BExDeSer_Fac In iFac
                        If fac.ELTUID = con.ELTUID Then facs.Add(fac)
                    Next
                    ' ToArray with an element type produces an array of the row type that pFac can
                    ' hold.
                    pFac = facs.ToArray(GetType(BExDeSer_Fac))
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Each factor row is one node. ATTRINM names the operator, LOW and HIGH hold the operands, and
    ''' LOWEXT and HIGHEXT tell how to read them: FORMULA means the number of another factor row
    ''' (recursed into), ELEMENT means a member key looked up in pMembers, and CONSTANT means a
    ''' Double parsed with the current culture. Example: row 1 is "*" with LOW FORMULA "2" and HIGH
    ''' CONSTANT "100", and row 2 is "/" with LOW ELEMENT "A" and HIGH ELEMENT "B"; this gives (A /
    ''' B) * 100. An operator not listed returns Nothing.
    ''' </summary>
    Private Function CreateTermFromFacEntry(ByVal iFac As BExDeSer_Fac) As BExMembers.BExTerm
        ' Function: CreateTermFromFacEntry 
        ' Purpose : recursively create Term (tree) from data of one xmember
        Dim fac As BExDeSer_Fac
        Dim l As BExMembers.BExTerm
        Dim r As BExMembers.BExTerm

        Select Case iFac.ATTRINM
            Case "+"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Select Case iFac.HIGHEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.HIGH))
                        r = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        r = New BExMembers.BExTerm(pMembers(iFac.HIGH))
                    Case "CONSTANT"
                        r = New BExMembers.BExTerm(Double.Parse(iFac.HIGH))
                End Select
                ' Binary operators build both sides first, then combine the left term with the
                ' right.
                Return l.Add(r)
            Case "-"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Select Case iFac.HIGHEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.HIGH))
                        r = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        r = New BExMembers.BExTerm(pMembers(iFac.HIGH))
                    Case "CONSTANT"
                        r = New BExMembers.BExTerm(Double.Parse(iFac.HIGH))
                End Select
                Return l.Substract(r)
            ' Cases match whole strings, so "**" (power) and "*" (multiply) never collide.
            Case "**"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Select Case iFac.HIGHEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.HIGH))
                        r = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        r = New BExMembers.BExTerm(pMembers(iFac.HIGH))
                    Case "CONSTANT"
                        r = New BExMembers.BExTerm(Double.Parse(iFac.HIGH))
                End Select
                Return l.Power(r)
            Case "*"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Select Case iFac.HIGHEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.HIGH))
                        r = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        r = New BExMembers.BExTerm(pMembers(iFac.HIGH))
                    Case "CONSTANT"
                        r = New BExMembers.BExTerm(Double.Parse(iFac.HIGH))
                End Select
                Return l.Mulitply(r)
            Case "/"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Select Case iFac.HIGHEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.HIGH))
                        r = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        r = New BExMembers.BExTerm(pMembers(iFac.HIGH))
                    Case "CONSTANT"
                        r = New BExMembers.BExTerm(Double.Parse(iFac.HIGH))
                End Select
                Return l.Divide(r)
            ' "=" is an identity node: it returns its LOW operand unchanged and ignores HIGH.
            Case "="
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Return l
            ' EXP and the functions below are unary: only the LOW operand is read.
            Case "EXP"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Return l.Exp()
            Case "LOG"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Return l.LOG()
            Case "LOG10"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Return l.LOG10()
            Case "NODIM"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Return l.NODIM()
            Case "SQRT"
                Select Case iFac.LOWEXT
                    Case "FORMULA"
                        fac = GetFacEntry(Int32.Parse(iFac.LOW))
                        l = CreateTermFromFacEntry(fac)
                    Case "ELEMENT"
                        l = New BExMembers.BExTerm(pMembers(iFac.LOW))
                    Case "CONSTANT"
                        l = New BExMembers.BExTerm(Double.Parse(iFac.LOW))
                End Select
                Return l.SQRT()
        End Select

    End Function

#End Region


#Region "public methods"

    ''' <summary>
    ''' Deletes member from Backend and Frontend
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Delete()
        ' Only calculation members can be deleted; other types throw before any server call is
        ' made.
        If Type <> BExMemberType.Calculation Then
            Throw New System.NotSupportedException
        End If
        Dim params As New BExParameter
        ' The server-state check runs before the command parameters are assembled and sent.
        Members.Dimension.Request.DataProvider.Application.ThrowServerStateNeeded()
        params.Add(BExConstants.cParameterCmd, "REMOVE_MEMBER")
        ' The backend identifies the member by its raw CHAVL, not by the mapped name Member may
        ' return.
        params.Add(BExConstants.cParameterMember, pMem.CHAVL)
        ' The data provider and application names are reached through the container chain Members,
        ' Dimension, Request and DataProvider.
        params.Add(BExConstants.cParameterDataProviderName, Members.Dimension.Request.DataProvider.Name)
        params.Add(BExConstants.cParameterApplicationName, Members.Dimension.Request.DataProvider.Application.Name)
        Members.Dimension.Request.DataProvider.Application.Process(params)
        ' do not WaitForStateChangeIfNotComplete(if state become complete the member is really '
        ' deleted and the event could no more be catch, but in this case we have already deletet
        ' Clean UI until next refresh nothing has to be done, because members() is up to date '
        ' if we are in state nonC we first wait until complete and then we remove the member and '
        ' because member list is up to date nothing needs to be done
    End Sub

    ''' <summary>
    ''' For calculations, appends this member's condition and factor rows to the caller's lists, so
    ''' that the collected lists match what CreateFromDeSer consumed; the member row itself is
    ''' returned unchanged.
    ''' </summary>
    Friend Function Serialize(ByVal iCon As ArrayList, ByVal iFac As ArrayList) As BExDeSer_Mem
        If Type = BExMemberType.Calculation Then
            iCon.Add(pCon)
            iFac.AddRange(pFac)
        End If
        Return pMem
    End Function

#End Region

#Region "public overridable methods"

    ''' <summary>
    ''' This function is overridable 
    ''' deriving classes can what kind of information they want to append for this member
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This function could be overwritten from CA</remarks>
    Public Overridable Shadows Function toString() As String
        ' Returns the UI text by default; derived classes may override this to build a different
        ' string.
        Return Text
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Linear search that parses each row's FACTOR as an integer, so a non-numeric FACTOR makes
    ''' Int32.Parse throw. If no row matches, a message is raised and the function ends without a
    ''' Return, yielding the default value of the row type.
    ''' </summary>
    Private Function GetFacEntry(ByVal iFactor As Integer) As BExDeSer_Fac
        For Each fac As BExDeSer_Fac In pFac
            If Int32.Parse(fac.FACTOR) = iFactor Then Return fac
        Next
        BExXMessage.RaiseXMessage(New Exception("BExMember.CreateTermFromFacEntry: Invalid Factor: " & iFactor.ToString))
    End Function

#End Region

End Class
