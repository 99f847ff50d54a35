' Keeps the variables of a query or workbook in a list sorted by name and exchanges them with the
' backend through BExApplication.BackendCall. CheckVariables, SubmitVariables,
' DeletePersonalizeVariable and PersonalizeVariable walk the variables and turn each value into a
' numbered row of a BExParameter request. When the XML answer holds a CONTAINER element, they
' deserialize it and rebuild the variables and messages through CreateFromDeSer and
' VariableFactory; SetVariant rebuilds the same way. The variant commands use ParentType and
' ParentName, and LoadVariants or SaveVariant reach the backend only when ParentType is set to
' something other than None. GetF4Parameters fetches value-help parameters for one variable,
' converts them into selector structures and reports the first hierarchy through ActiveHierarchy.
Imports System.Collections
Imports System.Exception
Imports System.Xml
Imports System.Xml.Serialization


Imports dramevel.bi.et.analyzer.api.exceptions
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.common.trace
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.selector.api.SelVHParameters

Namespace variables

    ''' <summary>
    ''' Enumerating the container with For Each yields the BExVariable values of pVariables in key
    ''' order, and every request builder below walks the variables this way.
    ''' </summary>
    Public Class BExVariables
        Implements IEnumerable

#Region "Member"
        ''' <summary>
        ''' Maps variable name (VAR_ID.VNAM) to BExVariable. Every assignment in the class creates a
        ''' SortedList, which keeps enumeration sorted by key and lets SingleVariables return the
        ''' field as a SortedList.
        ''' </summary>
        Private pVariables As IDictionary
        ''' <summary>
        ''' Set from the NECESSARY flag of the last container that carried definitions, and True
        ''' only when that flag is "X".
        ''' </summary>
        Private pVarNecessary As Boolean
        ''' <summary>
        ''' Set from the POSSIBLE flag of the last container that carried definitions, and True only
        ''' when that flag is "X".
        ''' </summary>
        Private pVarPossible As Boolean
        Private pApplication As BExApplication
        ''' <summary>
        ''' Shared map from the type code strings "1" to "5" to the variable classes, filled once by
        ''' the shared constructor.
        ''' </summary>
        Private Shared psVarTypeMap As IDictionary
        ''' <summary>
        ''' Starts as None in both constructors; LoadVariants returns early for None and SaveVariant
        ''' throws for it.
        ''' </summary>
        Private pParentType As BExParentType
        ''' <summary>
        ''' Kept upper case by the ParentName setter and sent as APPNAME in the variant commands.
        ''' </summary>
        Private pParentName As String
        ''' <summary>
        ''' The alias members share values with the three base members: LocalWorkbook equals
        ''' Workbook, and SAPMethod and BExCUBE_BW equal Query. A Select Case on a base member
        ''' therefore also matches its aliases.
        ''' </summary>
        Public Enum BExParentType
            Workbook
            Query
            None
            _None = None
            LocalWorkbook = Workbook
            SAPMethod = Query
            BExCUBE_BW = Query
        End Enum
        ''' <summary>
        ''' Maps variant name (Paramnm) to long text (TxtLg) from the last catalog loaded by
        ''' LoadVariants, and starts empty.
        ''' </summary>
        Private pVariants As IDictionary
        ''' <summary>
        ''' Backend messages of the last loaded container; each rebuild destroys the old object and
        ''' creates a new one.
        ''' </summary>
        Private pMessages As BExMessages

#End Region

#Region "Interface"
        ''' <summary>
        ''' Describes the first hierarchy of an F4 response and is filled by
        ''' CreateStructureForSelector when GetF4Parameters converts the answer.
        ''' </summary>
        Public Structure ActiveHierarchy
            Public Name As String
            Public Version As String
            Public HierDate As String
            Public HierDateToFlag As String
            Public HierNameFlag As String
            Public HierSID As Integer
            Public VersionFlag As String
            Public SVer As String
        End Structure

        Public ReadOnly Property Application() As [BExApplication]
            Get
                Return pApplication
            End Get
        End Property

        Public ReadOnly Property Messages() As BExMessages
            Get
                Return pMessages
            End Get
        End Property

        ''' <summary>
        ''' Check if filling of all neccessary variables has already been done.
        ''' </summary>
        ''' <value>true, if all neccessary variables are filled.</value>
        ''' <remarks></remarks>
        Public ReadOnly Property Neccessary() As Boolean
            Get
                ' Reflects only the last container that had definitions, so a later container
                ' without definitions leaves the old value in place.
                Return pVarNecessary
            End Get
        End Property

        Public Property ParentName() As String
            Get
                Return pParentName
            End Get
            Set(ByVal Value As String)
                ' TypeOf Nothing Is String is False, so a Nothing value is stored unchanged. Any
                ' real string is upper-cased, so "myQuery" becomes "MYQUERY".
                If TypeOf Value Is String Then
                    pParentName = Value.ToUpper
                Else
                    pParentName = Value
                End If
            End Set
        End Property

        Public Property ParentType() As BExParentType
            Get
                Return pParentType
            End Get
            Set(ByVal Value As BExParentType)
                pParentType = Value
            End Set
        End Property

        Public ReadOnly Property Possible() As Boolean
            Get
                ' Like Neccessary, this flag changes only when a container with definitions is
                ' loaded.
                Return pVarPossible
            End Get
        End Property

        ''' <summary>
        ''' Dictionary of variables
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' Key: VariableName
        ''' Value: BExCharacteristicValueVariable
        ''' </remarks>
        Public ReadOnly Property SingleVariables() As SortedList
            Get
                ' pVariables is declared as IDictionary. Returning it as SortedList is a narrowing
                ' conversion that succeeds because every assignment creates a SortedList.
                Return Me.pVariables
            End Get
        End Property

        Public ReadOnly Property Variants() As IDictionary
            Get
                ' Returns the current Hashtable object, and LoadVariants may swap in a new one. A
                ' reference taken earlier then no longer sees the reloaded catalog.
                Return pVariants
            End Get
        End Property

        ''' <summary>
        ''' Return Container of Variables
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' Return Me
        ''' </remarks>
        Public ReadOnly Property VariabelConatiner() As BExVariables
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Check variable values which where set by user. This is necessary e.g. to allow F4 selection.
        ''' </summary>
        ''' <returns>Return a ref to itself.</returns>
        ''' <remarks>
        ''' Calls Jrfc or SAP R/3 with CheckVariables command
        '''   at the present state of implementation at JRFC.   
        ''' </remarks>
        Public Function CheckVariables() As BExVariables
            ' Rows are numbered from VAR_Default_Count in steps of two, and each variable's lines
            ' count up from VAR_Default_Line.
            Const VAR_Default_Line As Integer = 1
            Const VAR_Default_Count As Integer = 2
            Dim DeSerCont As BExDeSer_VariableContainer
            Dim Param As BExParameter
            Dim Sxml As XmlDocument
            Dim C, CNt, Line, L As Integer
            Dim xnList As XmlNodeList
            Dim OuterXml, REQ As String
            Dim sStream As XmlTextReader
            Dim xml_Serializer As XmlSerializer
            ' Counts how many values of each variable name have been sent so far; that count
            ' becomes the VAR_LINES number of the row.
            Dim tmpValuesHt As New Hashtable
            Dim Enumerator As IEnumerator
            Dim val As BExValue
            Dim VarId As String
            Dim SellDef As String
            Dim bt(1) As Byte
            Dim rset As [String] = ""

            Try


                Line = VAR_Default_Line
                CNt = VAR_Default_Count

                Sxml = New XmlDocument
                ' With no resolver, loading the response does not fetch external resources such as
                ' a referenced DTD.
                Sxml.XmlResolver = Nothing
                Param = New BExParameter
                ' CMD and SUBCMD select the variable check on the backend, and the value rows are
                ' added after them.
                Param.Add("CMD", "PROCESS_VARIABLES")
                Param.Add("SUBCMD", "VAR_CHECK")

                Dim v As BExVariable
                Dim Index, HilfsIndex As [String]
                ' Walks the variables in key order; a variable without values adds no rows.
                For Each v In Me
                    If REQ Is Nothing Then REQ = v.Handle
                    Dim value As BExValue
                    For Each value In v.VariableValues

                        Index = v.Name
                        If tmpValuesHt.ContainsKey(Index) Then
                            Line = CType(tmpValuesHt.Item(Index), Integer)
                            tmpValuesHt.Remove(Index)
                            Line += 1
                            tmpValuesHt.Add(Index, Line)
                        Else
                            Line = VAR_Default_Line
                            tmpValuesHt.Add(Index, Line)
                        End If
                        VarId = Index
                        L = Len(Index)
                        REQ = v.Handle
                        ' The ID is the name padded with spaces to 30 characters, followed by the
                        ' handle; for example, "VAR1" gets 26 spaces. A name longer than 30
                        ' characters gives Space a negative count, and it raises an
                        ' ArgumentException.
                        Index = Index & Space(30 - L) & v.Handle
                        ' The same CNt value ties every field of one value to one row number.
                        Param.Add("VAR_ID", CNt, Index)
                        Param.Add("VAR_LINES", CNt, Line.ToString)


                        ' The fields sent depend on the selection kind. A single value sends the
                        ' external value plus, when non-empty, the node object name held in
                        ' HighInt. A select option sends low, high, operator and sign. A multiple
                        ' value sends only the value, and an interval sends low and high. Any
                        ' other kind sends just the ID and the line.
                        If v.ParameterSelection = BExVariable.VariableParameterSelection.SingleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)

                            If value.GetValue.HighInt <> "" Then
                                Param.Add("VAR_NODE_IOBJNM", CNt, value.GetValue.HighInt)
                            End If
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.SelectOption Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)
                            Param.Add("VAR_OPERATOR", CNt, value.GetValue.Operator)
                            Param.Add("VAR_SIGN", CNt, value.GetValue.Sign)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.MultipleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.Interval Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)

                        End If

                        CNt += 2
                    Next value
                Next

                ' REQ holds the handle of the last variable that had at least one value. If no
                ' variable has a value, no VAR_ID rows are sent and REQUEST_NO takes the handle of
                ' the first variable.
                Param.Add("REQUEST_NO", REQ)
                ' The workbook name is taken from the owning application.
                Param.Add("WORKBOOK_NAME", Application.Name)

                ' The response XML is read from rset after the call returns.
                pApplication.BackendCall(Param.ToString, rset, bt, True)
                ' No emptiness check is made here, so an empty response makes LoadXml raise an
                ' XmlException.
                Sxml.LoadXml(rset)

                ' Only the first CONTAINER element is used; without one, the variables and
                ' messages stay as they were.
                xnList = Sxml.GetElementsByTagName("CONTAINER")
                If xnList.Count > 0 Then
                    OuterXml = xnList.Item(0).OuterXml
                    ' The element's outer XML is reparsed as a fragment, and the serializer is
                    ' built for the same container type the result is cast to.
                    sStream = New XmlTextReader(OuterXml, XmlNodeType.Element, Nothing)
                    xml_Serializer = New XmlSerializer(DeSerCont.GetType)
                    DeSerCont = CType(xml_Serializer.Deserialize(sStream), BExDeSer_VariableContainer)
                    ' The list is emptied before rebuilding because VariableFactory uses
                    ' SortedList.Add, which throws on a name that is already present.
                    pVariables = New SortedList
                    ' The old messages are destroyed before a fresh object receives the messages
                    ' of the new container.
                    pMessages.Destroy()
                    pMessages = New BExMessages
                    ' Rebuilding creates new BExVariable objects, so references obtained before
                    ' this call belong to the discarded set.
                    CreateFromDeSer(DeSerCont)
                End If

                ' Returns the same container so calls can be chained; after a CONTAINER answer,
                ' its contents are the backend's version.
                Return Me
            Catch ex As BExApplication.BExConnectionLostException
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Number of variables.
        ''' </summary>
        ''' <returns>number of variables</returns>
        ''' <remarks>
        ''' Previous implementation used an Index and called it Count. I renamed it to Count instead of Index.Count
        ''' </remarks>
        Function Count() As Integer
            ' Counts the entries of pVariables, the same set that For Each over the container
            ' walks.
            Return pVariables.Count
        End Function

#End Region


#Region "Implementation"

        ''' <summary>
        ''' Runs once before the class is first used, so psVarTypeMap is filled before any instance
        ''' exists.
        ''' </summary>
        Shared Sub New()
            psVarTypeMap = New Hashtable()
            psVarTypeMap.Add("1", GetType(BExCharacteristicValueVariable))
            psVarTypeMap.Add("2", GetType(BExHierarchyNodeVariable))
            psVarTypeMap.Add("3", GetType(BExTextVariable))
            psVarTypeMap.Add("4", GetType(BExFormulaVariable))
            psVarTypeMap.Add("5", GetType(BExHierarchyVariable))
        End Sub

        ''' <summary>
        ''' Construction used to create a new Variable
        ''' </summary>
        ''' <remarks>
        ''' Use this constructor to create a new Variable when SAP returns a message that variables are needed.
        ''' </remarks>
        Friend Sub New(ByVal iApplication As BExApplication)

            ' The collections are created before anything can add to them. ParentType starts at
            ' None, so the variant commands need it set first.
            pVariables = New SortedList
            pApplication = iApplication
            pParentType = BExParentType.None
            pVariants = New Hashtable
            pMessages = New BExMessages

        End Sub


        ''' <summary>
        ''' Construction used to create object from XML-Serializer
        ''' </summary>
        ''' <param name="iVariableContainer">Deserialization Container to contain variables</param>
        ''' <remarks>
        ''' Use this constructor to use XML serialization approach
        ''' </remarks>
        Public Sub New(ByRef iVariableContainer As BExDeSer_VariableContainer, ByVal iApplication As BExApplication)
            ' pVariables and pMessages must exist before CreateFromDeSer runs, since it adds to
            ' both. pApplication is still Nothing while the container is being processed.
            pVariables = New SortedList
            pMessages = New BExMessages()
            CreateFromDeSer(iVariableContainer)
            pApplication = iApplication
            pParentType = BExParentType.None
            pVariants = New Hashtable
        End Sub

#Region "Private Methods"
        ''' <summary>
        ''' Create Variables from TTS-Serialization structure.
        ''' </summary>
        ''' <param name="iVariableContainer">Deserialized Variable Container.</param>
        ''' <remarks>
        ''' Create in Memory representation of Variables from its Serialized representation.
        ''' </remarks>
        Private Sub CreateFromDeSer(ByVal iVariableContainer As BExDeSer_VariableContainer)

            Dim VariableDefinition As New BExDeSer_VariableDefinition
            Dim oVariableValues As New BExDeSer_VariableValues
            Dim message As New BExDeSer_Message


            'Check if Variables are present
            If TypeOf iVariableContainer.Definitions Is BExDeSer_VariableDefinition() Then

                ' These flags follow the latest container, so a container without "X" clears an
                ' earlier True.
                pVarPossible = (iVariableContainer.POSSIBLE = "X")

                pVarNecessary = (iVariableContainer.NECESSARY = "X")

                ' This loop is reached only when Definitions is a non-Nothing array, because
                ' TypeOf is False for Nothing. Each definition becomes one variable through
                ' VariableFactory, which receives the container's full value array together with
                ' the definition.
                For Each VariableDefinition In iVariableContainer.Definitions
                    VariableFactory(VariableDefinition, iVariableContainer.Values)
                Next VariableDefinition

                'Create Messages
                If TypeOf iVariableContainer.Messages Is BExDeSer_Message() Then
                    ' Messages are read only when definitions were present and the message array
                    ' exists and is non-empty.
                    If iVariableContainer.Messages.Length > 0 Then
                        pMessages.CreateFromDeSer(iVariableContainer.Messages)
                    End If
                End If
            End If
        End Sub


        ''' <summary>
        ''' Create a Structure for the Selector Call
        ''' </summary>
        ''' <param name="iVariableF4Param"></param>
        ''' <returns>Info for Selector Call</returns>
        ''' <remarks></remarks>
        Private Function CreateStructureForSelector(ByVal iVariableF4Param As BExDeSer_VariableF4Parameters, ByRef cActiveHierarchy As ActiveHierarchy) As Sel_VHParameters
            ' j indexes the outer arrays (first the hierarchies, then the SelDr entries), and y
            ' indexes the arrays inside each SelDr entry.
            Dim j As Integer
            j = 0
            Dim y As Integer
            y = 0
            Dim SelV_VHparam As Sel_VHParameters
            ' The scalar F4 fields and the variable ID are copied field by field into the selector
            ' structure.
            SelV_VHparam.F4_MODE = iVariableF4Param.F4_MODE
            SelV_VHparam.F4_TYPE = iVariableF4Param.F4_TYPE
            SelV_VHparam.INFOPROV = iVariableF4Param.INFOPROV
            SelV_VHparam.IOBJNM = iVariableF4Param.IOBJNM
            SelV_VHparam.KEY_DATE = iVariableF4Param.KEY_DATE
            SelV_VHparam.PRSNT1 = iVariableF4Param.PRSNT1
            SelV_VHparam.VAR_ID.HANDLE = iVariableF4Param.VAR_ID.HANDLE
            SelV_VHparam.VAR_ID.VNAM = iVariableF4Param.VAR_ID.VNAM
            ' Starts as an empty array, so a response without hierarchies yields zero elements.
            ' Each pass grows the array by one with ReDim Preserve before the new slot is filled.
            SelV_VHparam.Hierarchies = New Sel_Hierarchy() {}
            For Each hierarchy As BExDeSer_Dim In iVariableF4Param.Hierarchies
                Dim selV_hier As Sel_Hierarchy
                ReDim Preserve SelV_VHparam.Hierarchies(j)
                selV_hier.DATETO = hierarchy.DATETO
                selV_hier.DATETOFLAG = hierarchy.DATETOFLAG
                selV_hier.HIENM = hierarchy.HIENM
                selV_hier.HIENMFLAG = hierarchy.HIENMFLAG
                selV_hier.HIESID = hierarchy.HIESID
                selV_hier.SVER = hierarchy.SVER
                selV_hier.VERSION = hierarchy.VERSION
                selV_hier.VERSIONFLAG = hierarchy.VERSIONFLAG
                ' Get Active Hierarchy Infos
                If j = 0 Then
                    ' Only the first hierarchy is copied into cActiveHierarchy. With no
                    ' hierarchies, the caller's structure keeps whatever values it had.
                    cActiveHierarchy.HierDate = hierarchy.DATETO
                    cActiveHierarchy.HierDateToFlag = hierarchy.DATETOFLAG
                    cActiveHierarchy.Name = hierarchy.HIENM
                    cActiveHierarchy.HierNameFlag = hierarchy.HIENMFLAG
                    cActiveHierarchy.HierSID = hierarchy.HIESID
                    cActiveHierarchy.SVer = hierarchy.SVER
                    cActiveHierarchy.Version = hierarchy.VERSION
                    cActiveHierarchy.VersionFlag = hierarchy.VERSIONFLAG
                End If
                Try
                    ' A failure while storing the element is handed to BExXMessage.RaiseXMessage.
                    SelV_VHparam.Hierarchies.SetValue(selV_hier, j)
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try

                j += 1
            Next
            ' j is reset so the SelDr array is filled from index zero.
            j = 0
            SelV_VHparam.SelDr = New Sel_SelDr() {}
            ' Each SelDr entry is converted together with its node, range, equal-SID and table
            ' arrays.
            For Each selDR As BExDeSer_SelDr In iVariableF4Param.SelDr
                ReDim Preserve SelV_VHparam.SelDr(j)
                Dim selv_Seldr As Sel_SelDr
                selv_Seldr.CHANM = selDR.CHANM
                selv_Seldr.CHANMID = selDR.CHANMID
                selv_Seldr.CONSTSEL = selDR.CONSTSEL
                selv_Seldr.CUM_USED = selDR.CUM_USED
                selv_Seldr.FDIBFL = selDR.FDIBFL
                selv_Seldr.FEMS = selDR.FEMS
                selv_Seldr.FEMSN = selDR.FEMSN
                selv_Seldr.LOCK = selDR.LOCK
                selv_Seldr.NCUM_USED = selDR.NCUM_USED
                selv_Seldr.SELTYP = selDR.SELTYP
                selv_Seldr.SID = selDR.SID
                selv_Seldr.STRUC = selDR.STRUC

                'NODEDR
                selv_Seldr.NODEDR.BUFL = selDR.RSDD_SX_NODEDR.BUFL
                selv_Seldr.NODEDR.EXCL = selDR.RSDD_SX_NODEDR.EXCL
                selv_Seldr.NODEDR.HIESID = selDR.RSDD_SX_NODEDR.HIESID
                selv_Seldr.NODEDR.HIEUNIQUE = selDR.RSDD_SX_NODEDR.HIEUNIQUE
                selv_Seldr.NODEDR.MAXLEVEL = selDR.RSDD_SX_NODEDR.MAXLEVEL
                selv_Seldr.NODEDR.RESOLVE = selDR.RSDD_SX_NODEDR.RESOLVE
                selv_Seldr.NODEDR.RETURNL_C = selDR.RSDD_SX_NODEDR.RETURNL_C
                selv_Seldr.NODEDR.SVER = selDR.RSDD_SX_NODEDR.SVER
                ' Each SelDr entry is given new inner arrays, so entries do not share their node,
                ' range, SID or table arrays.
                selv_Seldr.NODEDR.NodeDrs = New Sel_NodeDr() {}
                For Each seldrnode As BExDeSer_NodeDr In selDR.RSDD_SX_NODEDR.NodeDrs
                    ReDim Preserve selv_Seldr.NODEDR.NodeDrs(y)
                    Dim selv_NodeDr As Sel_NodeDr
                    selv_NodeDr.FLAG = seldrnode.FLAG
                    selv_NodeDr.HIESID = seldrnode.HIESID
                    selv_NodeDr.NODELEVEL = seldrnode.NODELEVEL
                    selv_NodeDr.RETURNLEVEL = seldrnode.RETURNLEVEL
                    selv_NodeDr.SID = seldrnode.SID
                    selv_NodeDr.SNID = seldrnode.SNID
                    selv_NodeDr.SVER = seldrnode.SVER
                    selv_Seldr.NODEDR.NodeDrs.SetValue(selv_NodeDr, y)
                    y += 1
                Next
                ' y returns to zero after each inner array. Without the reset, the next array
                ' would be grown to the previous count plus its own and would begin with empty
                ' slots.
                y = 0

                selv_Seldr.RANGE.KEYFL1 = selDR.RSDD_SX_RANGE.KEYFL1
                selv_Seldr.RANGE.Range = New Sel_RangeSID() {}
                For Each selrange As BExDeSer_RangeSID In selDR.RSDD_SX_RANGE.Range
                    Dim selv_rangeID As Sel_RangeSID
                    ReDim Preserve selv_Seldr.RANGE.Range(y)
                    selv_rangeID.HIGH = selrange.HIGH
                    selv_rangeID.HIGHFLAG = selrange.HIGHFLAG
                    selv_rangeID.KEYFL = selrange.KEYFL
                    selv_rangeID.LOW = selrange.LOW
                    selv_rangeID.LOWFLAG = selrange.LOWFLAG
                    selv_rangeID.OPT = selrange.OPT
                    selv_rangeID.SIDHIGH = selrange.SIDHIGH
                    selv_rangeID.SIDLOW = selrange.SIDLOW
                    selv_rangeID.SIGN = selrange.SIGN
                    selv_Seldr.RANGE.Range.SetValue(selv_rangeID, y)
                    y += 1
                Next
                y = 0
                selv_Seldr.EqSids = New Sel_Sids() {}
                For Each eqsid As BExDeSer_Sids In selDR.EqSids
                    Dim selrssid As Sel_Sids
                    ReDim Preserve selv_Seldr.EqSids(y)
                    selrssid.RSSID = eqsid.RSSID
                    selv_Seldr.EqSids.SetValue(selrssid, y)
                    y += 1
                Next
                y = 0
                selv_Seldr.TableDr = New Sel_TablDr() {}
                For Each tablDr As BExDeSer_TablDr In selDR.TableDr
                    ReDim Preserve selv_Seldr.TableDr(y)
                    Dim selTablDr As Sel_TablDr
                    selTablDr.KEYFL = tablDr.KEYFL
                    selTablDr.TABFIELD = tablDr.TABFIELD
                    selTablDr.TABLNM = tablDr.TABLNM
                    selv_Seldr.TableDr.SetValue(selTablDr, y)
                    y += 1
                Next
                y = 0
                ' The finished entry is stored at j, the slot just added by ReDim Preserve for
                ' this pass.
                SelV_VHparam.SelDr.SetValue(selv_Seldr, j)
                j += 1
            Next
            Return SelV_VHparam
        End Function

        ''' <summary>
        ''' Sends DELETE_VARIANT for the named variant and does not read the response. pVariants
        ''' keeps the entry until LoadVariants rebuilds it.
        ''' </summary>
        Public Sub DeleteVariant(ByVal iVariantName As String)
            Dim rset As String
            Dim param As BExParameter
            Dim bt As Byte()
            Dim Sxml As XmlDocument


            Sxml = New XmlDocument
            param = New BExParameter

            param.Add("APPLICATION", "VARIANTS")
            param.Add("CMD", "DELETE_VARIANT")
            param.Add("OBJNM", iVariantName)
            param.Add("WORKBOOK_NAME", Application.Name)

            pApplication.BackendCall(param.ToString, rset, bt, True)
        End Sub

        ''' <summary>
        ''' Builds a VAR_DEL_VAR request from the values of the variable whose Name equals iVarId.
        ''' It then rebuilds the container from the response's CONTAINER, as CheckVariables does.
        ''' </summary>
        Public Function DeletePersonalizeVariable(ByVal iVarId As String) As BExVariables
            Const VAR_Default_Line As Integer = 1
            Const VAR_Default_Count As Integer = 2
            Dim DeSerCont As BExDeSer_VariableContainer
            Dim Param As BExParameter
            Dim Sxml As XmlDocument
            Dim C, CNt, Line, L As Integer
            Dim xnList As XmlNodeList
            Dim OuterXml, REQ As String
            Dim sStream As XmlTextReader
            Dim xml_Serializer As XmlSerializer
            Dim tmpValuesHt As New Hashtable
            Dim Enumerator As IEnumerator
            Dim val As BExValue
            Dim VarId As String
            Dim SellDef As String
            Dim bt(1) As Byte
            Dim rset As [String] = ""
            Dim Index, HilfsIndex As [String]

            Line = VAR_Default_Line
            CNt = VAR_Default_Count

            Sxml = New XmlDocument
            Sxml.XmlResolver = Nothing
            Param = New BExParameter
            Param.Add("CMD", "PROCESS_VARIABLES")
            Param.Add("SUBCMD", "VAR_DEL_VAR")


            For Each v As BExVariable In Me
                HilfsIndex = v.Name
                ' Other variables add no rows. If no variable matches, or the match has no values,
                ' no VAR_ID row is sent and REQUEST_NO gets a REQ that is still Nothing.
                If HilfsIndex = iVarId Then
                    For Each value As BExValue In v.VariableValues

                        If tmpValuesHt.ContainsKey(HilfsIndex) Then
                            Line = CType(tmpValuesHt.Item(HilfsIndex), Integer)
                            tmpValuesHt.Remove(HilfsIndex)
                            Line += 1
                            tmpValuesHt.Add(HilfsIndex, Line)
                        Else
                            Line = VAR_Default_Line
                            tmpValuesHt.Add(HilfsIndex, Line)
                        End If
                        VarId = HilfsIndex
                        L = Len(HilfsIndex)
                        REQ = v.Handle
                        Index = HilfsIndex
                        Index = Index & Space(30 - L) & v.Handle
                        Param.Add("VAR_ID", CNt, Index)
                        ' PERS_VAR_NAME carries the padded ID without a row number and is added
                        ' once more for each value.
                        Param.Add("PERS_VAR_NAME", Index)
                        Param.Add("VAR_LINES", CNt, Line.ToString)


                        If v.ParameterSelection = BExVariable.VariableParameterSelection.SingleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)

                            If value.GetValue.HighInt <> "" Then
                                Param.Add("VAR_NODE_IOBJNM", CNt, value.GetValue.HighInt)
                            End If
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.SelectOption Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)
                            Param.Add("VAR_OPERATOR", CNt, value.GetValue.Operator)
                            Param.Add("VAR_SIGN", CNt, value.GetValue.Sign)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.MultipleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.Interval Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)

                        End If

                        CNt += 2
                    Next
                End If
            Next

            Param.Add("REQUEST_NO", REQ)
            Param.Add("WORKBOOK_NAME", Application.Name)

            pApplication.BackendCall(Param.ToString, rset, bt, True)
            ' Loaded without an emptiness check, so an empty response raises an XmlException.
            Sxml.LoadXml(rset)

            xnList = Sxml.GetElementsByTagName("CONTAINER")
            If xnList.Count > 0 Then
                OuterXml = xnList.Item(0).OuterXml
                sStream = New XmlTextReader(OuterXml, XmlNodeType.Element, Nothing)
                xml_Serializer = New XmlSerializer(DeSerCont.GetType)
                DeSerCont = CType(xml_Serializer.Deserialize(sStream), BExDeSer_VariableContainer)
                ' Cleared before CreateFromDeSer refills it, because SortedList.Add rejects a name
                ' that is already present.
                pVariables = New SortedList
                pMessages.Destroy()
                pMessages = New BExMessages
                CreateFromDeSer(DeSerCont)
            End If

            Return Me

        End Function

        ''' <summary>
        ''' Returns Enumerator to allow "for each"-loop over variables.
        ''' </summary>
        ''' <returns>Return the enumerator to enable "for each"-loop over variables</returns>
        ''' <remarks>
        ''' This is an implementation of the interface IEnumerable.
        ''' </remarks>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

            ' Enumerates the values of the sorted list, so For Each over the container yields
            ' BExVariable objects in key order rather than key/value pairs.
            Return pVariables.Values.GetEnumerator

        End Function

        ''' <summary>
        ''' Gets the F4-parameters of the Variable to call the selector.
        ''' </summary>
        ''' <param name="iVarId"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' Creation of Selector structure with parameters for F4.
        ''' </remarks>
        Public Function GetF4Parameters(ByVal iVarId As String, ByRef cActiveHierarchy As ActiveHierarchy) As SelVHParameters
            Const VAR_Default_Line As String = "1"
            Const VAR_Default_Count As String = "2"
            Dim C, Cnt As Integer
            Dim xnList As XmlNodeList
            Dim OuterXml As String
            Dim rset As String = ""
            Dim bt(1) As Byte
            Dim F4Parameters As SelVHParameters
            Dim sStream As XmlTextReader
            Dim xml_Serializer As XmlSerializer
            Dim SelV_VHpar As Sel_VHParameters
            Dim DeSerCont As BExDeSer_VariableF4Parameters
            Dim VarId As String
            Dim SellDef As String
            Dim REQ As String
            Dim xmlDoc As New XmlDocument
            Dim param As New BExParameter
            Dim Index As [String]
            ' Only a variable whose Name equals iVarId triggers the VAR_GET_F4_PARAMETERS call,
            ' which sends its padded ID at row 0.
            For Each v As BExVariable In Me
                If v.Name = iVarId Then
                    C = Len(iVarId)
                    REQ = v.Handle
                    Index = iVarId
                    ' Uses the same 30-character padding as the other requests; for example,
                    ' "VAR1" is followed by 26 spaces and then the handle.
                    Index = Index & Space(30 - C) & v.Handle
                    param.Add("CMD", "PROCESS_VARIABLES")
                    param.Add("SUBCMD", "VAR_GET_F4_PARAMETERS")
                    param.Add("VAR_ID", 0, Index)
                    param.Add("REQUEST_NO", REQ)
                    param.Add("WORKBOOK_NAME", Application.Name)
                    pApplication.BackendCall(param.ToString, rset, bt, True)
                End If
            Next
            ' rset stays "" when no variable matched; in that case nothing is parsed and the
            ' result is never assigned.
            If rset <> "" Then
                xmlDoc.XmlResolver = Nothing
                xmlDoc.LoadXml(rset)
                ' Only the first F4_PARAMETERS element is read. cActiveHierarchy is filled as a
                ' side effect of the conversion.
                xnList = xmlDoc.GetElementsByTagName("F4_PARAMETERS")
                If xnList.Count > 0 Then
                    OuterXml = xnList.Item(0).OuterXml
                    sStream = New XmlTextReader(OuterXml, XmlNodeType.Element, Nothing)
                    xml_Serializer = New XmlSerializer(DeSerCont.GetType)
                    DeSerCont = CType(xml_Serializer.Deserialize(sStream), BExDeSer_VariableF4Parameters)
                    SelV_VHpar = CreateStructureForSelector(DeSerCont, cActiveHierarchy)
                    F4Parameters = New SelVHParameters(SelV_VHpar)
                End If
            End If
            ' Returns the default value of SelVHParameters when no variable matched or the
            ' response held no F4_PARAMETERS element.
            Return F4Parameters
        End Function
        ''' <summary>
        ''' Get a Variable Value
        ''' </summary>
        ''' <param name="iVarID">iVarID of Variable Value to be Got</param>
        ''' <returns>Variable Value</returns>
        ''' <remarks>
        ''' Include the functionality to retrieve the variable by name.
        ''' </remarks>
        Public Function Item(ByVal iVarID As String) As BExVariable
            Try
                ' The sorted list returns Nothing for an unknown key, so a missing name yields
                ' Nothing. An exception, such as one from a Nothing key, is passed to
                ' RaiseXMessage, and the function then ends returning Nothing.
                Return CType(pVariables.Item(iVarID), BExVariable)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End Function
        ''' <summary>
        ''' Load existing Variables for current object
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub LoadVariants()
            Dim rset As String
            Dim param As BExParameter
            Dim bt As Byte()
            Dim Sxml As XmlDocument
            Dim xnList As XmlNodeList
            Dim OuterXML As String
            Dim serializer As XmlSerializer
            Dim action As VariantCatalog
            Dim oVariant As [Variant]

            ' Requests the variant catalog of the parent object and replaces pVariants with its
            ' entries.
            Sxml = New XmlDocument
            Sxml.XmlResolver = Nothing
            action = Nothing
            oVariant = Nothing
            param = New BExParameter
            ' Like the other variant commands, this is sent with APPLICATION set to VARIANTS.
            param.Add("CMD", "GET_VARIANT_CATALOG")
            param.Add("APPLICATION", "VARIANTS")
            ' None ends the call without contacting the backend. Query and its aliases send
            ' APPTYPE "01", and Workbook and its alias send "02". Only a value outside the enum
            ' reaches Case Else.
            Select Case ParentType
                Case BExVariables.BExParentType.None
                    Exit Sub
                Case BExVariables.BExParentType.Query
                    param.Add("APPTYPE", "01")
                Case BExVariables.BExParentType.Workbook
                    param.Add("APPTYPE", "02")
                Case Else
                    Throw New Exception("Invalid State: invalid parent type")
            End Select
            ' ParentName is already upper case because the property setter converts it.
            param.Add("APPNAME", ParentName)
            pApplication.BackendCall(param.ToString, rset, bt, True)

            ' VB treats Nothing as equal to "", so an empty or unassigned response leaves
            ' pVariants as it was.
            If rset = "" Then Exit Sub

            Sxml.LoadXml(rset)

            ' Without a VARIANTS element, or when the catalog's Variants is Nothing, pVariants
            ' keeps its previous entries.
            xnList = Sxml.GetElementsByTagName("VARIANTS")
            If xnList.Count > 0 Then
                OuterXML = xnList.Item(0).OuterXml
                Dim sStream As XmlTextReader = New XmlTextReader(OuterXML, XmlNodeType.Element, Nothing)
                serializer = New XmlSerializer(action.GetType)
                action = CType(serializer.Deserialize(sStream), VariantCatalog)
                If action.Variants Is Nothing Then Exit Sub
                ' A non-empty list replaces the map, and Hashtable.Add throws an ArgumentException
                ' if two variants share a Paramnm. An empty list leaves an empty map.
                If action.Variants.Length > 0 Then
                    pVariants = New Hashtable

                    For Each oVariant In action.Variants
                        pVariants.Add(oVariant.Paramnm, oVariant.TxtLg)
                    Next
                Else
                    pVariants = New Hashtable
                End If
            End If
        End Sub
        ''' <summary>
        ''' Sends one VAR_PERS_VAR request for each variable whose name is in lVariableNames, each
        ''' with its own BExParameter. It then rebuilds the container from the last response only.
        ''' </summary>
        Public Function PersonalizeVariable(ByVal lVariableNames As ArrayList) As BExVariables
            Const VAR_Default_Line As Integer = 1
            Const VAR_Default_Count As Integer = 2
            Dim DeSerCont As BExDeSer_VariableContainer
            Dim Param As BExParameter
            Dim Sxml As XmlDocument
            Dim C, CNt, Line, L As Integer
            Dim xnList As XmlNodeList
            Dim OuterXml, REQ As String
            Dim sStream As XmlTextReader
            Dim xml_Serializer As XmlSerializer
            Dim tmpValuesHt As New Hashtable
            Dim Enumerator As IEnumerator
            Dim val As BExValue
            Dim VarId As String
            Dim SellDef As String
            Dim bt(1) As Byte
            Dim rset As [String] = ""
            Dim Index, HilfsIndex As [String]

            Line = VAR_Default_Line
            CNt = VAR_Default_Count

            Sxml = New XmlDocument
            Sxml.XmlResolver = Nothing
            Param = New BExParameter
            For Each v As BExVariable In Me
                HilfsIndex = v.Name
                ' ArrayList.Contains compares with Equals, so names match by string value.
                If lVariableNames.Contains(HilfsIndex) Then
                    Param = New BExParameter
                    Param.Add("CMD", "PROCESS_VARIABLES")
                    Param.Add("SUBCMD", "VAR_PERS_VAR")
                    For Each value As BExValue In v.VariableValues
                        ' tmpValuesHt and CNt are not reset between variables, so row numbers
                        ' continue across the separate requests. A first variable with two values
                        ' uses rows 2 and 4, and the next variable starts at 6.
                        If tmpValuesHt.ContainsKey(HilfsIndex) Then
                            Line = CType(tmpValuesHt.Item(HilfsIndex), Integer)
                            tmpValuesHt.Remove(HilfsIndex)
                            Line += 1
                            tmpValuesHt.Add(HilfsIndex, Line)
                        Else
                            Line = VAR_Default_Line
                            tmpValuesHt.Add(HilfsIndex, Line)
                        End If
                        VarId = HilfsIndex
                        L = Len(HilfsIndex)
                        REQ = v.Handle
                        Index = HilfsIndex
                        Index = Index & Space(30 - L) & v.Handle

                        Param.Add("VAR_ID", CNt, Index)
                        Param.Add("PERS_VAR_NAME", Index)
                        Param.Add("VAR_LINES", CNt, Line.ToString)


                        If v.ParameterSelection = BExVariable.VariableParameterSelection.SingleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)

                            If value.GetValue.HighInt <> "" Then
                                Param.Add("VAR_NODE_IOBJNM", CNt, value.GetValue.HighInt)
                            End If
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.SelectOption Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)
                            Param.Add("VAR_OPERATOR", CNt, value.GetValue.Operator)
                            Param.Add("VAR_SIGN", CNt, value.GetValue.Sign)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.MultipleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.Interval Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)

                        End If

                        CNt += 2
                    Next


                    ' REQ holds this variable's handle if it had a value. A listed variable
                    ' without values sends the handle kept from an earlier variable, or Nothing.
                    Param.Add("REQUEST_NO", REQ)
                    Param.Add("WORKBOOK_NAME", Application.Name)

                    ' Each call overwrites rset, so only the answer to the last request survives
                    ' the loop.
                    pApplication.BackendCall(Param.ToString, rset, bt, True)
                End If
            Next
            ' rset stays "" if no listed variable was found, and the container is then left
            ' unchanged.
            If rset <> "" Then
                Sxml.LoadXml(rset)
                xnList = Sxml.GetElementsByTagName("CONTAINER")
                If xnList.Count > 0 Then
                    OuterXml = xnList.Item(0).OuterXml
                    sStream = New XmlTextReader(OuterXml, XmlNodeType.Element, Nothing)
                    xml_Serializer = New XmlSerializer(DeSerCont.GetType)
                    DeSerCont = CType(xml_Serializer.Deserialize(sStream), BExDeSer_VariableContainer)
                    pVariables = New SortedList
                    pMessages.Destroy()
                    pMessages = New BExMessages
                    CreateFromDeSer(DeSerCont)
                End If
            End If
            Return Me
        End Function

        ''' <summary>
        ''' Remove Values form Variables
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RemoveValues()

            ' Clears values in memory only and makes no backend call; a later CheckVariables or
            ' SubmitVariables builds no rows from these variables.
            For Each v As BExVariable In Me
                v.VariableValues.RemoveAll()
            Next

        End Sub
        ''' <summary>
        ''' Save Variant
        ''' </summary>
        ''' <remarks></remarks>
        Public Function SaveVariant(ByVal iLongText As String) As BExVariables
            Dim param As BExParameter
            Dim rset As [String]

            param = New BExParameter
            param.Add("CMD", "SAVE_VARIANT")
            param.Add("APPLICATION", "VARIANTS")
            ' A parent of None is refused with an exception before any call. Query and Workbook
            ' map to APPTYPE "01" and "02", as in LoadVariants.
            Select Case ParentType
                Case BExVariables.BExParentType.None
                    Throw New Exception("Invalid State: If no parent then no variants!")
                Case BExVariables.BExParentType.Query
                    param.Add("APPTYPE", "01")
                Case BExVariables.BExParentType.Workbook
                    param.Add("APPTYPE", "02")
                Case Else
                    Throw New Exception("Invalid State: invalid parent type")
            End Select
            ' The long text is sent as TEXT; the request carries no variant name.
            param.Add("TEXT", iLongText)

            param.Add("WORKBOOK_NAME", Application.Name)
            param.Add("APPNAME", ParentName)
            Dim bt As Byte()
            ' The response is not read, so the container is returned unchanged and pVariants is
            ' not updated.
            pApplication.BackendCall(param.ToString, rset, bt, True)
            Return Me
        End Function

        ''' <summary>
        ''' Sends CHANGE_VARIANT with the new text and does not read the response. Unlike
        ''' SaveVariant, it sends no APPTYPE and does not check ParentType.
        ''' </summary>
        Public Function ChangeVariant(ByVal iVariantName As String, ByVal iText As String) As BExVariables
            Dim param As BExParameter
            Dim rset As [String]

            param = New BExParameter
            param.Add("CMD", "CHANGE_VARIANT")
            param.Add("APPLICATION", "VARIANTS")
            param.Add("TEXT", iText)
            param.Add("OBJNM", iVariantName)
            param.Add("WORKBOOK_NAME", Application.Name)
            param.Add("APPNAME", ParentName)
            Dim bt As Byte()
            pApplication.BackendCall(param.ToString, rset, bt, True)
            Return Me
        End Function

        ''' <summary>
        ''' Set Variant 
        ''' </summary>
        ''' <remarks></remarks>
        Public Function SetVariant(ByVal iVariantName As String) As BExVariables
            Dim argsParam As BExParameter
            Dim rset As String
            Dim Sxml As XmlDocument
            Dim xnList As XmlNodeList
            Dim OuterXml As String
            Dim sStream As XmlTextReader
            Dim xml_Serializer As XmlSerializer
            Dim DeSerCont As BExDeSer_VariableContainer
            Dim bt As Byte()

            Sxml = New XmlDocument
            Sxml.XmlResolver = Nothing
            argsParam = New BExParameter

            ' Asks the backend to apply the named variant's values, then rebuilds variables and
            ' messages from the returned CONTAINER.
            argsParam.Add("APPLICATION", "VARIANTS")
            argsParam.Add("CMD", "SET_VARIANT_VALUES")
            argsParam.Add("OBJNM", iVariantName)

            argsParam.Add("WORKBOOK_NAME", Application.Name)

            pApplication.BackendCall(argsParam.ToString(), rset, bt, True)

            ' No emptiness check is made, so an empty response makes LoadXml throw.
            Sxml.LoadXml(rset)

            xnList = Sxml.GetElementsByTagName("CONTAINER")
            If xnList.Count > 0 Then

                OuterXml = xnList.Item(0).OuterXml
                sStream = New XmlTextReader(OuterXml, XmlNodeType.Element, Nothing)
                xml_Serializer = New XmlSerializer(DeSerCont.GetType)
                DeSerCont = CType(xml_Serializer.Deserialize(sStream), BExDeSer_VariableContainer)
                ' Cleared before the rebuild, because VariableFactory's SortedList.Add rejects
                ' duplicate names.
                pVariables = New SortedList
                pMessages.Destroy()
                pMessages = New BExMessages
                CreateFromDeSer(DeSerCont)

            End If

            Return Me
        End Function

        ''' <summary>
        ''' To run the variable screen. This is to be used to invoke variable screen on
        ''' successful analyzer layout call. This is not to be invoked during post connect event.
        ''' Check pVariables.Count > 0.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function ShowVariableScreen() As Boolean
            Dim bRet As Boolean
            Try
                Dim bApp As IBExDisplay = pApplication.DisplayObject
                ' With no variables, the screen is skipped and True is returned.
                If SingleVariables.Count > 0 Then
                    ' A True result from the display marks the server state as changed. A False
                    ' result falls through and returns False.
                    bRet = bApp.ShowVariableScreen(Me)
                    If bRet = True Then
                        pApplication.SetServerStateChanged()
                        Return bRet
                    End If
                Else
                    Return True
                End If
            Catch ex As Exception
                ' The exception is passed to RaiseXMessage and bRet is returned. bRet is False
                ' unless the screen had already returned True.
                BExXMessage.RaiseXMessage(ex)
            End Try
            Return bRet
        End Function

        ''' <summary>
        ''' Submit Variables
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' Submit variables to Jrfc or R/3.
        ''' </remarks>
        Public Function SubmitVariables() As BExVariables
            ' Builds the same value rows as CheckVariables but under VAR_SUBMIT. Here multiple
            ' values also send the node object name from HighInt when it is non-empty.
            Const VAR_Default_Line As Integer = 1
            Const VAR_Default_Count As Integer = 2
            Dim DeSerCont As BExDeSer_VariableContainer
            Dim Param As BExParameter
            Dim Sxml As XmlDocument
            Dim C, CNt, Line, L As Integer
            Dim xnList As XmlNodeList
            Dim OuterXml, REQ As String
            Dim sStream As XmlTextReader
            Dim xml_Serializer As XmlSerializer
            Dim tmpValuesHt As New Hashtable
            Dim Enumerator As IEnumerator
            Dim val As BExValue
            Dim VarId As String
            Dim SellDef As String
            Dim bt(1) As Byte
            Dim rset As [String] = ""
            Try


                Line = VAR_Default_Line
                CNt = VAR_Default_Count

                Sxml = New XmlDocument
                Sxml.XmlResolver = Nothing
                Param = New BExParameter
                Param.Add("CMD", "PROCESS_VARIABLES")
                Param.Add("SUBCMD", "VAR_SUBMIT")

                Dim v As BExVariable
                Dim Index, HilfsIndex As [String]
                For Each v In Me
                    If REQ Is Nothing Then REQ = v.Handle

                    Dim value As BExValue
                    For Each value In v.VariableValues
                        Index = v.Name
                        If tmpValuesHt.ContainsKey(Index) Then
                            Line = CType(tmpValuesHt.Item(Index), Integer)
                            tmpValuesHt.Remove(Index)
                            Line += 1
                            tmpValuesHt.Add(Index, Line)
                        Else
                            Line = VAR_Default_Line
                            tmpValuesHt.Add(Index, Line)
                        End If
                        VarId = Index
                        L = Len(Index)
                        REQ = v.Handle
                        Index = Index & Space(30 - L) & v.Handle
                        Param.Add("VAR_ID", CNt, Index)
                        Param.Add("VAR_LINES", CNt, Line.ToString)


                        If v.ParameterSelection = BExVariable.VariableParameterSelection.SingleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)

                            If value.GetValue.HighInt <> "" Then
                                Param.Add("VAR_NODE_IOBJNM", CNt, value.GetValue.HighInt)
                            End If
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.SelectOption Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)
                            Param.Add("VAR_OPERATOR", CNt, value.GetValue.Operator)
                            Param.Add("VAR_SIGN", CNt, value.GetValue.Sign)
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.MultipleValue Then
                            Param.Add("VAR_VALUE_EXT", CNt, value.GetValue.LowInt)
                            If (value.GetValue.HighInt) <> "" Then
                                Param.Add("VAR_NODE_IOBJNM", CNt, value.GetValue.HighInt)
                            End If
                        ElseIf v.ParameterSelection = BExVariable.VariableParameterSelection.Interval Then
                            Param.Add("VAR_VALUE_LOW_EXT", CNt, value.GetValue.VarLowExt)
                            Param.Add("VAR_VALUE_HIGH_EXT", CNt, value.GetValue.VarHighExt)

                        End If

                        CNt += 2
                    Next value
                Next

                Param.Add("REQUEST_NO", REQ)
                Param.Add("WORKBOOK_NAME", Application.Name)

                pApplication.BackendCall(Param.ToString, rset, bt, True)

                ' An empty response is skipped, leaving the variables and messages as they were.
                If rset <> "" Then
                    Sxml.LoadXml(rset)

                    xnList = Sxml.GetElementsByTagName("CONTAINER")
                    If xnList.Count > 0 Then
                        OuterXml = xnList.Item(0).OuterXml
                        sStream = New XmlTextReader(OuterXml, XmlNodeType.Element, Nothing)
                        xml_Serializer = New XmlSerializer(DeSerCont.GetType)
                        DeSerCont = CType(xml_Serializer.Deserialize(sStream), BExDeSer_VariableContainer)
                        ' Emptied before CreateFromDeSer refills it, since SortedList.Add rejects
                        ' a name that is already present.
                        pVariables = New SortedList
                        pMessages.Destroy()
                        pMessages = New BExMessages
                        CreateFromDeSer(DeSerCont)
                    End If
                End If

                ' Returns the same container; after a CONTAINER answer it holds freshly built
                ' variable objects.
                Return Me
            Catch ex As BExApplication.BExConnectionLostException
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Create Variable Objects based on TTS-Serialization structure.
        ''' </summary>
        ''' <param name="iVariableDefinition">Deserialized Definition of a Variable.</param>
        ''' <param name="iVariableValues">Deserialized Values of a Variable.</param>
        ''' <returns>Variable object</returns>
        ''' <remarks>
        ''' There is just one Variable Factory.
        ''' </remarks>
        Private Function VariableFactory(ByVal iVariableDefinition As BExDeSer_VariableDefinition, ByVal iVariableValues() As BExDeSer_VariableValues) As BExVariable


            Dim varType As BExVariable

            ' Type codes "1" to "5" select the variable class. Any other code, including Nothing,
            ' falls back to a characteristic value variable.
            Select Case iVariableDefinition.VARTYP
                Case "1"
                    varType = New BExCharacteristicValueVariable
                Case "2"
                    varType = New BExHierarchyNodeVariable
                Case "3"
                    varType = New BExTextVariable
                Case "4"
                    varType = New BExFormulaVariable
                Case "5"
                    varType = New BExHierarchyVariable
                Case Else
                    varType = New BExCharacteristicValueVariable
            End Select
            ' The variable is built from its definition and the full value array before it is
            ' stored.
            varType.CreateInternal(iVariableDefinition, iVariableValues)
            ' Keyed by VAR_ID.VNAM. A second definition with the same name makes SortedList.Add
            ' throw an ArgumentException, and a Nothing name throws an ArgumentNullException.
            pVariables.Add(iVariableDefinition.VAR_ID.VNAM, varType)

            Return varType

        End Function

#End Region

#End Region

    End Class


End Namespace
