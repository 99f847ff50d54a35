' Wraps one XmlElement that describes a data provider in a web template, and exposes its settings
' as properties that read and write that element's attributes and nested bi:param children. The
' element held in opNode is the only state, and every member works through it, so each change
' lands directly in the owning document. InitialStateType works out which of the two param
' families, INITIAL_STATE or SELECTOR_INITIAL_STATE, is present and which object kind its value
' names. TechnicalName and Text then dispatch on that answer to build XPath paths into the
' matching child param. Setting InitialStateType replaces the state param with a fresh CHOICE
' param and drops whatever name and text it held, so set the state first and then the technical
' name or text. TypeDescription and ToolTipLongText build display strings from the ID, localized
' labels and the technical name.
Imports System.Xml
Imports dramevel.bi.et.wad.WADLowLevelServices.WADPresXDoc
Imports dramevel.bi.et.wad.wadconst

Imports dramevel.bi.et.common.BExXMLServices.BExXMLShared
Imports myXMLShared = dramevel.bi.et.common.BExXMLServices.BExXMLShared

Imports WADNS = dramevel.bi.et.wad.WADServices.WADsBIXDoc
Imports dramevel.bi.et.common.appl

''' Represents a dataprovider
Public Class WebDataProvider
         Implements IWebDataProvider

    ''' <summary>
    ''' Backing element for every property; it is held by reference, so edits made through this
    ''' wrapper change the element in its owning XmlDocument.
    ''' </summary>
    Protected opNode As XmlElement

    ''' <summary>
    ''' Gives access to the same element; assigning a new one rebinds the wrapper and leaves both
    ''' the old and the new element unchanged.
    ''' </summary>
    Public Property pNode() As XmlElement
        Get
            Return opNode
        End Get
        Set(ByVal Value As XmlElement)
            opNode = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the reference and does no validation; if Nothing is passed, members that call
    ''' methods on opNode directly, such as the ID setter, will throw.
    ''' </summary>
    Public Sub New(ByVal iNode As XmlElement)
        opNode = iNode
    End Sub

#Region "ID"

    ''' Web API: READ ONLY: This is a unique ID of the Web object. It can be used
    ''' to get the object form the template.
    Public Property ID() As String Implements IWebDataProvider.ID
        Get
            ' Reads the provider's "name" attribute, with "--" passed to ParseAttrStringVal as the
            ' fallback.
            Return ParseAttrStringVal(opNode, "name", "--")
        End Get
        Set(ByVal Value As String)
            ' SetAttribute overwrites an existing name attribute or adds one if it is missing.
            opNode.SetAttribute("name", Value)
        End Set
    End Property
#End Region

#Region "Common"

    ''' Web API: READ ONLY: The parent node (WebTemplate)
    Public ReadOnly Property Template() As IWebTemplate Implements IWebDataProvider.Template
        Get
            ' The owning XmlDocument is converted to IWebTemplate on return, so the element must
            ' belong to a document whose run-time type implements that interface; otherwise the
            ' conversion throws.
            Return opNode.OwnerDocument
        End Get

    End Property

    ''' <summary>
    ''' Depends wholly on TechnicalName, so states that have no technical name (NamedPropertyList
    ''' and Empty), or a missing name param, always report False; for example
    ''' SelectorInitialState_Empty gives "" and therefore False.
    ''' </summary>
    Public Function ViewIsInitialized() As Boolean Implements IWebDataProvider.ViewIsInitialized
        ' Besides the empty string, the literal "%NV%" is also treated as an unset name.
        If Me.TechnicalName = String.Empty OrElse Me.TechnicalName = "%NV%" Then Return False
        Return True
    End Function


#End Region

#Region "datapovider type"

    ''' 'QUERY_VIEW_DATA_PROVIDER' or 'SELECTOR_DATA_PROVIDER'
    Public Property DataProviderType() As String Implements IWebDataProvider.DataProviderType
        Get
            ' The getter always returns one of two strings: any other stored value, including the
            ' "--" fallback for a missing attribute, is reported as QUERY_VIEW_DATA_PROVIDER (for
            ' example type="FOO" reads back as QUERY_VIEW_DATA_PROVIDER).
            Dim vType As String
            vType = ParseAttrStringVal(opNode, "type", "--")
            If vType = "QUERY_VIEW_DATA_PROVIDER" Then
                Return "QUERY_VIEW_DATA_PROVIDER"
            ElseIf vType = "SELECTOR_DATA_PROVIDER" Then
                Return "SELECTOR_DATA_PROVIDER"
            Else
                Return "QUERY_VIEW_DATA_PROVIDER"
            End If
        End Get
        Set(ByVal Value As String)
            ' The setter stores the raw value without checking it; only the getter maps unknown
            ' values back to the query-view type.
            opNode.SetAttribute("type", Value)
            ' Changing the type discards every child node, including the state params with their
            ' technical names and texts; afterwards InitialStateType finds neither family and
            ' reads as InitialState_Query.
            Do While opNode.ChildNodes.Count > 0
                opNode.RemoveChild(opNode.FirstChild)
            Loop
        End Set
    End Property

#End Region

#Region "Technicalname"

    Public Property TechnicalName() As String Implements IWebDataProvider.TechnicalName
        Get
            ' Each state maps to a (family, object) pair that GetTechnicalName turns into an
            ' XPath; the NamedPropertyList and Empty states store no technical name, so they yield
            ' "".
            Select Case Me.InitialStateType()
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_Query
                    Return GetTechnicalName("INITIAL_STATE", "QUERY")
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_View
                    Return GetTechnicalName("INITIAL_STATE", "VIEW")
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_InfoProvider
                    Return GetTechnicalName("INITIAL_STATE", "INFOPROVIDER")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Query
                    Return GetTechnicalName("SELECTOR_INITIAL_STATE", "QUERY")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                    Return GetTechnicalName("SELECTOR_INITIAL_STATE", "SELECTION_OBJECT")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                    Return GetTechnicalName("SELECTOR_INITIAL_STATE", "INFOPROVIDER")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                    Return GetTechnicalName("SELECTOR_INITIAL_STATE", "SELECTOR_VIEW")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                    Return ""
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Empty
                    Return ""
                Case Else
                    Log.Debug.Fail("NIY", "")
                    Return ""
            End Select


        End Get
        Set(ByVal Value As String)
            ' Mirrors the getter's mapping so a value written here reads back under the same
            ' state; for NamedPropertyList and Empty the value is dropped without being written.
            Select Case Me.InitialStateType()
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_Query
                    SetTechnicalName("INITIAL_STATE", "QUERY", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_View
                    SetTechnicalName("INITIAL_STATE", "VIEW", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_InfoProvider
                    SetTechnicalName("INITIAL_STATE", "INFOPROVIDER", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Query
                    SetTechnicalName("SELECTOR_INITIAL_STATE", "QUERY", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                    SetTechnicalName("SELECTOR_INITIAL_STATE", "SELECTION_OBJECT", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                    SetTechnicalName("SELECTOR_INITIAL_STATE", "INFOPROVIDER", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                    SetTechnicalName("SELECTOR_INITIAL_STATE", "SELECTOR_VIEW", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                    'NIY
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Empty
                    'not to be set
                Case Else
                    Log.Debug.Fail("NIY", "")
            End Select

        End Set
    End Property

    Private Function GetTechnicalName(ByVal iType As String, ByVal iObject As String) As String
        Try
            Dim vObj As Object = WADNS.GetXPATHValueorDBNull(opNode, "bi:param[@name='" + iType + "' and @value='" + iObject + "']/bi:param[@name='" + iObject + "']/@value")
            ' A DBNull result means the path matched nothing, which callers see as an empty name.
            If vObj Is DBNull.Value Then Return ""
            Return CType(vObj, String)
        Catch ex As Exception
            Log.Trace.Exception(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes the name under the current state's CHOICE param, then removes params of both families
    ''' whose value differs from iObject and child params whose name differs from iObject.
    ''' </summary>
    Private Sub SetTechnicalName(ByVal iType As String, ByVal iObject As String, ByVal iValue As String)
        Try
            ' The @type='CHOICE' condition matches the param that SetInitialStateType creates, so
            ' the name is written beneath that param.
            WADNS.SetXPATHCreating(opNode, "bi:param[@name='" & iType & "' and @value='" & iObject & "' and @type='CHOICE']/bi:param[@name='" & iObject & "']/@value", iValue)
            ' Pruning compares only against iObject and not iType: with iObject "QUERY", an
            ' INITIAL_STATE param whose value is QUERY survives even when iType is
            ' SELECTOR_INITIAL_STATE. Any other child params under a surviving state param are
            ' removed by the next step.
            WADNS.RemoveXPathNodes(opNode, "./bi:param[@name='INITIAL_STATE' and @value !='" & iObject & "' ]")
            WADNS.RemoveXPathNodes(opNode, "./bi:param[@name='INITIAL_STATE']/bi:param[@name != '" & iObject & "' ]")
            WADNS.RemoveXPathNodes(opNode, "./bi:param[@name='SELECTOR_INITIAL_STATE' and @value !='" & iObject & "' ]")
            WADNS.RemoveXPathNodes(opNode, "./bi:param[@name='SELECTOR_INITIAL_STATE']/bi:param[@name != '" & iObject & "' ]")
        Catch ex As Exception
            Log.Trace.Exception(ex)
        End Try
    End Sub

#End Region

#Region "InitialText"
    ''' <summary>
    ''' Uses the same state dispatch as TechnicalName, but reads and writes the text attribute of
    ''' the same child param that holds the technical name, so both live on one element.
    ''' </summary>
    Public Property Text() As String Implements IWebDataProvider.Text
        Get
            Select Case Me.InitialStateType()
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_Query
                    Return GetText("INITIAL_STATE", "QUERY")
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_View
                    Return GetText("INITIAL_STATE", "VIEW")
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_InfoProvider
                    Return GetText("INITIAL_STATE", "INFOPROVIDER")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Query
                    Return GetText("SELECTOR_INITIAL_STATE", "QUERY")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                    Return GetText("SELECTOR_INITIAL_STATE", "SELECTION_OBJECT")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                    Return GetText("SELECTOR_INITIAL_STATE", "INFOPROVIDER")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                    Return GetText("SELECTOR_INITIAL_STATE", "SELECTOR_VIEW")
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                    Return ""
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Empty
                    Return ""
                Case Else
                    Log.Debug.Fail("NIY", "")
                    Return ""
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case Me.InitialStateType()
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_Query
                    SetText("INITIAL_STATE", "QUERY", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_View
                    SetText("INITIAL_STATE", "VIEW", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.InitialState_InfoProvider
                    SetText("INITIAL_STATE", "INFOPROVIDER", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Query
                    SetText("SELECTOR_INITIAL_STATE", "QUERY", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                    SetText("SELECTOR_INITIAL_STATE", "SELECTION_OBJECT", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                    SetText("SELECTOR_INITIAL_STATE", "INFOPROVIDER", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                    SetText("SELECTOR_INITIAL_STATE", "SELECTOR_VIEW", Value)
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                    'NIY
                Case IWebDataProvider.EnumDataDPInitialStateType.SelectorInitialState_Empty
                    'not to be set
                Case Else
                    Log.Debug.Fail("NIY", "")
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Like GetTechnicalName, the path matches on iType and iObject. It returns the text attribute of
    ''' the child param named iObject under that state.
    ''' </summary>
    Private Function GetText(ByVal iType As String, ByVal iObject As String)
        Try
            Dim vObj As Object = WADNS.GetXPATHValueorDBNull(opNode, "bi:param[@name='" + iType + "' and @value='" + iObject + "']/bi:param[@name='" + iObject + "']/@text")
            ' A DBNull result means there is no text, or no matching child, for the current state,
            ' and "" is returned.
            If vObj Is DBNull.Value Then Return ""
            Return CType(vObj, String)
        Catch ex As Exception
            Log.Trace.Exception(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Unlike SetTechnicalName, this writes only the text attribute under the CHOICE param and
    ''' removes nothing, so params left over from other states stay in place.
    ''' </summary>
    Private Function SetText(ByVal iType As String, ByVal iObject As String, ByVal iValue As String)
        Try
            WADNS.SetXPATHCreating(opNode, "bi:param[@name='" & iType & "' and @value='" & iObject & "' and @type='CHOICE']/bi:param[@name='" & iObject & "']/@text", iValue)

        Catch ex As Exception
            Log.Trace.Exception(ex)
        End Try
    End Function
#End Region

#Region "remove"
    ''' <summary>
    ''' Goes through the InitialStateType setter, which removes both state params and creates an
    ''' empty INITIAL_STATE CHOICE param with value QUERY; the technical name and text go with the
    ''' removed params, while the type attribute and other children stay.
    ''' </summary>
    Public Sub Clear() Implements wadconst.IWebDataProvider.Clear
        InitialStateType = EnumDataDPInitialStateType.InitialState_Query
    End Sub
#End Region

#Region "type description"

    ''' <summary>
    ''' Builds the ID, a space, one or two labels from WADR3Text.WADText (each given a key and an
    ''' English text) and then the technical name; for example, ID "DP_1" in the View state with
    ''' name "ZV1" gives "DP_1 View: ZV1" when the label resolves to "View". The NamedPropertyList
    ''' and Empty states add no name. After an exception is logged, the getter ends without a Return
    ''' and so gives Nothing.
    ''' </summary>
    Public ReadOnly Property ToolTipLongText() As String Implements IWebDataProvider.ToolTipLongText
        Get
            Try
                Dim vValue As String
                vValue = ID & " "
                Select Case InitialStateType
                    Case EnumDataDPInitialStateType.InitialState_Query
                        vValue += WADR3Text.WADText("061", "Query") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.InitialState_View
                        vValue += WADR3Text.WADText("060", "View") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.InitialState_InfoProvider
                        vValue += WADR3Text.WADText("063", "InfoProvider") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.SelectorInitialState_Query
                        vValue += WADR3Text.WADText("062", "Filter") & ": " & WADR3Text.WADText("061", "Query") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                        vValue += WADR3Text.WADText("062", "Filter") & ": " & WADR3Text.WADText("X56", "Selection Object") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                        vValue += WADR3Text.WADText("062", "Filter") & ": " & WADR3Text.WADText("063", "InfoProvider") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                        vValue += WADR3Text.WADText("062", "Filter") & ": " & WADR3Text.WADText("X55", "Selector View") & ": " + TechnicalName
                    Case EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                        vValue += WADR3Text.WADText("062", "Filter") & ": " & WADR3Text.WADText("X54", "Property List")
                    Case EnumDataDPInitialStateType.SelectorInitialState_Empty
                        vValue += WADR3Text.WADText("062", "Filter") & ": " & WADR3Text.WADText("X53", "Empty")
                    Case Else
                        Log.Debug.Fail("not an option", "")
                End Select

                Return vValue
            Catch ex As Exception
                Log.Trace.Exception(ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ToolTipLongText, but filter states put the object label in parentheses and
    ''' no technical name is added; a selection-object filter on "DP_1" gives "DP_1 Filter
    ''' (Selection Object)" when the labels resolve to those texts. After an exception the getter
    ''' also returns Nothing.
    ''' </summary>
    Public ReadOnly Property TypeDescription() As String Implements IWebDataProvider.TypeDescription
        Get
            Try
                '  --- Get the type description
                Dim vValue As String
                vValue = ID & " "
                Select Case InitialStateType
                    Case EnumDataDPInitialStateType.InitialState_Query
                        vValue += WADR3Text.WADText("061", "Query")
                    Case EnumDataDPInitialStateType.InitialState_View
                        vValue += WADR3Text.WADText("060", "View")
                    Case EnumDataDPInitialStateType.InitialState_InfoProvider
                        vValue += WADR3Text.WADText("063", "InfoProvider")
                    Case EnumDataDPInitialStateType.SelectorInitialState_Query
                        vValue += WADR3Text.WADText("062", "Filter") & " (" & WADR3Text.WADText("061", "Query") & ")"
                    Case EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                        vValue += WADR3Text.WADText("062", "Filter") & " (" & WADR3Text.WADText("X56", "Selection Object") & ")"
                    Case EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                        vValue += WADR3Text.WADText("062", "Filter") & " (" & WADR3Text.WADText("063", "InfoProvider") & ")"
                    Case EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                        vValue += WADR3Text.WADText("062", "Filter") & " (" & WADR3Text.WADText("X55", "Selector View") & ")"
                    Case EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                        vValue += WADR3Text.WADText("062", "Filter") & " (" & WADR3Text.WADText("X54", "Named Property List") & ")"
                    Case EnumDataDPInitialStateType.SelectorInitialState_Empty
                        vValue += WADR3Text.WADText("062", "Filter") & " (" & WADR3Text.WADText("X53", "Empty") & ")"
                    Case Else
                        Log.Debug.Fail("not an option", "")
                End Select

                Return vValue
            Catch ex As Exception
                Log.Trace.Exception(ex)
            End Try

        End Get
    End Property
#End Region

#Region "InitialStateType"

    Public Property InitialStateType() As EnumDataDPInitialStateType Implements IWebDataProvider.InitialStateType
        Get
            Try
                ' Reads the value attribute of each family's param; a missing param comes back as
                ' DBNull, and the checks below also accept Nothing.
                Dim vInitNode As Object = WADNS.GetXPATHValueorDBNull(opNode, "bi:param[@name='INITIAL_STATE']/@value")
                Dim vSelectorInitNode As Object = WADNS.GetXPATHValueorDBNull(opNode, "bi:param[@name='SELECTOR_INITIAL_STATE']/@value")
                ' With neither family present, as on a new element or after DataProviderType is
                ' set, the state defaults to InitialState_Query.
                If (vInitNode Is Nothing OrElse vInitNode Is DBNull.Value) AndAlso _
                   (vSelectorInitNode Is Nothing OrElse vSelectorInitNode Is DBNull.Value) Then
                    Return EnumDataDPInitialStateType.InitialState_Query
                End If

                Dim vHasIniSelector As Boolean = False
                Dim vHasIni As Boolean = False
                ' vHasIniSelector is set from INITIAL_STATE and vHasIni from
                ' SELECTOR_INITIAL_STATE; the branches below rely on that pairing.
                If vInitNode IsNot Nothing AndAlso Not vInitNode Is DBNull.Value Then vHasIniSelector = True
                If vSelectorInitNode IsNot Nothing AndAlso Not vSelectorInitNode Is DBNull.Value Then vHasIni = True

                ' If params of both families exist, the getter logs a debug failure and falls back
                ' to InitialState_Query instead of choosing one of them.
                If vHasIniSelector Then
                    If vHasIni Then
                        Log.Debug.Fail("Both selected?", "")
                        Return EnumDataDPInitialStateType.InitialState_Query
                    End If
                End If

                If vHasIniSelector Then
                    ' The INITIAL_STATE family accepts only QUERY, VIEW and INFOPROVIDER; any
                    ' other value is logged and read as InitialState_Query.
                    Select Case CStr(vInitNode)
                        Case "QUERY"
                            Return EnumDataDPInitialStateType.InitialState_Query
                        Case "VIEW"
                            Return EnumDataDPInitialStateType.InitialState_View
                        Case "INFOPROVIDER"
                            Return EnumDataDPInitialStateType.InitialState_InfoProvider
                        Case Else
                            Log.Debug.Fail("not an option", "")
                            Return EnumDataDPInitialStateType.InitialState_Query

                    End Select
                ElseIf vHasIni Then
                    ' The SELECTOR_INITIAL_STATE family accepts six values; an unrecognized value
                    ' falls back to the non-selector InitialState_Query, not to a selector state.
                    Select Case CStr(vSelectorInitNode)
                        Case "QUERY"
                            Return EnumDataDPInitialStateType.SelectorInitialState_Query
                        Case "SELECTION_OBJECT"
                            Return EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                        Case "SELECTOR_VIEW"
                            Return EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                        Case "INFOPROVIDER"
                            Return EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                        Case "EMPTY"
                            Return EnumDataDPInitialStateType.SelectorInitialState_Empty
                        Case "NAMED_PROPERTY_LIST"
                            Return EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                        Case Else
                            Log.Debug.Fail("not an option", "")
                            Return EnumDataDPInitialStateType.InitialState_Query

                    End Select
                Else
                    Return EnumDataDPInitialStateType.InitialState_Query
                End If
            Catch ex As Exception
                ' After an exception is logged, the getter ends without a Return and gives the
                ' enum type's default value.
                Log.Trace.Exception(ex)
            End Try
        End Get
        Set(ByVal Value As EnumDataDPInitialStateType)
            ' Each enum member maps to a family and a value string; these strings must match the
            ' ones the getter's Select Case recognizes, or a state that is written will not read
            ' back as the same member.
            Select Case Value
                Case EnumDataDPInitialStateType.InitialState_Query
                    SetInitialStateType("INITIAL_STATE", "QUERY")
                Case EnumDataDPInitialStateType.InitialState_View
                    SetInitialStateType("INITIAL_STATE", "VIEW")
                Case EnumDataDPInitialStateType.InitialState_InfoProvider
                    SetInitialStateType("INITIAL_STATE", "INFOPROVIDER")

                Case EnumDataDPInitialStateType.SelectorInitialState_Query
                    SetInitialStateType("SELECTOR_INITIAL_STATE", "QUERY")
                Case EnumDataDPInitialStateType.SelectorInitialState_SelectionObject
                    SetInitialStateType("SELECTOR_INITIAL_STATE", "SELECTION_OBJECT")
                Case EnumDataDPInitialStateType.SelectorInitialState_SelectorView
                    SetInitialStateType("SELECTOR_INITIAL_STATE", "SELECTOR_VIEW")
                Case EnumDataDPInitialStateType.SelectorInitialState_InfoProvider
                    SetInitialStateType("SELECTOR_INITIAL_STATE", "INFOPROVIDER")
                Case EnumDataDPInitialStateType.SelectorInitialState_Empty
                    SetInitialStateType("SELECTOR_INITIAL_STATE", "EMPTY")
                Case EnumDataDPInitialStateType.SelectorInitialState_NamedPropertyList
                    SetInitialStateType("SELECTOR_INITIAL_STATE", "NAMED_PROPERTY_LIST")

                Case Else
                    Log.Debug.Fail("not an option", "")
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Replaces the current state: it removes the existing param of each family, then creates a
    ''' fresh param for iType whose value is iObject.
    ''' </summary>
    Private Sub SetInitialStateType(ByVal iType As String, ByVal iObject As String)
        Try
            'remove all others
            Dim vNode As XmlElement = opNode.SelectSingleNode("./bi:param[@name = 'INITIAL_STATE']", BINamespaceManager.xmlnsmgr)
            If vNode IsNot Nothing Then
                vNode.ParentNode.RemoveChild(vNode)
            End If
            vNode = opNode.SelectSingleNode("./bi:param[@name = 'SELECTOR_INITIAL_STATE']", BINamespaceManager.xmlnsmgr)
            If vNode IsNot Nothing Then
                vNode.ParentNode.RemoveChild(vNode)
            End If

            ' create the new one
            Dim vNew As XmlElement = WADNS.CreateEmptyParamIfMissing(opNode, iType)
            ' The type attribute CHOICE is required because the paths in SetTechnicalName and
            ' SetText only match a state param that carries @type='CHOICE'.
            vNew.SetAttribute("type", "CHOICE")
            vNew.SetAttribute("value", iObject.ToString)

        Catch ex As Exception
            Log.Trace.Exception(ex)
        End Try
    End Sub

#End Region


End Class
