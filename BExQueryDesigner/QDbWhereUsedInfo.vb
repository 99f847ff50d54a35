' A node in a where-used tree that wraps either a model element (QDbElement) or, for a reference
' the server reports with no local element, the type, name and text strings sent by the server.
' AddElementInfo hangs a "used" node under this one: for internal use it adds "using" children at
' once, while for external use it adds only the used node. That external node starts collapsed and
' fills its children on demand through GetValues and QDbWhereUsedManager. ToDisplayHeader picks
' text and icon by QDeWhereUsedType, and ToDisplayDetail puts a root header under an empty
' used-node view. One lazily created child collection is shared by Children, Add, AddElementInfo
' and Deps.
Partial Friend Class QDbWhereUsedInfo
    Inherits QDbModelBase
    Implements IQDLoadOnDemand

    Private Sub Init( _
        ByVal iType As QDeWhereUsedType _
    )
        mType = iType
    End Sub
    Public Sub New( _
        ByVal iType As QDeWhereUsedType _
    )
        ' Default strings for a node without an element; Key uses them, so a root created with
        ' only a type gets a key such as "ELEM__RootInternal", with the empty name between the two
        ' underscores.
        mObjectType = "ELEM"
        mObjectTypeText = "Element"
        Init(iType)
        ' External used nodes start collapsed because their children are not known yet; GetValues
        ' fetches them later.
        Expanded(QDeAreaType.WhereUsedInfo) = Not (iType = QDeWhereUsedType.UsedNodeExternal)
    End Sub

    Public Sub New( _
        ByVal iType As QDeWhereUsedType, _
        ByVal iElement As QDbElement _
    )
        ' Chains to the type-only constructor so the default strings and the expanded state are
        ' set before the element is stored.
        Me.New(iType)
        mElement = iElement
    End Sub

    Public Overrides Property Key() As String
        Get
            Dim result As String
            ' With an element the key is the element's own key, so every node wrapping the same
            ' element has the same key, whatever its type.
            If (Element Is Nothing) Then
                result = String.Format("{0}_{1}_{2}", mObjectType, mObjectName, mType.ToString)
            Else
                result = Element.Key
            End If
            Return result
        End Get
        Set(ByVal value As String)
            'no need for setter, because the key is built from other properties
        End Set
    End Property

    ''' <summary>
    ''' Created on first use by mChildren; read it only through mChildren so callers never see
    ''' Nothing.
    ''' </summary>
    Private gChildren As QDcWhereUsedInfo
    Private mObjectType As String = ""
    Private mObjectTypeText As String = ""
    Private mObjectName As String = ""
    Private mObjectText As String = ""

    Private Function mChildren() As QDcWhereUsedInfo
        ' First call creates the collection; later calls return the same instance, so Children,
        ' Add and Deps all work on one list.
        If (gChildren Is Nothing) Then
            gChildren = New QDcWhereUsedInfo(QDgGlobal.DisplayClassAndMethod)
        End If
        Return gChildren
    End Function

    Public Function Children() As QDcWhereUsedInfo
        Return mChildren()
    End Function

    Public Sub Add( _
        ByVal iWhereUsedInfo As QDbWhereUsedInfo _
   )
        Me.mChildren.Add(iWhereUsedInfo, False)
    End Sub

    ''' <summary>
    ''' Adds one used node for iUsed under this node and, for internal use only, fills it with the
    ''' elements that use iUsed. For external use the used node is left empty and gets its children
    ''' later from GetValues.
    ''' </summary>
    Public Sub AddElementInfo( _
        ByVal iUsed As QDbElement, _
        ByVal iIsExternalUse As Boolean)
        Dim aElement As QDbElement
        Dim aUsedType As QDeWhereUsedType
        Dim aUsingType As QDeWhereUsedType
        ' The used and using types are chosen as a pair, so the used node and all its using
        ' children are always both internal or both external.
        If (iIsExternalUse) Then
            aUsedType = QDeWhereUsedType.UsedNodeExternal
            aUsingType = QDeWhereUsedType.UsingNodeExternal
        Else
            aUsedType = QDeWhereUsedType.UsedNodeInternal
            aUsingType = QDeWhereUsedType.UsingNodeInternal
        End If
        Dim aUsedInfo As New QDbWhereUsedInfo(aUsedType)
        Dim aUsingInfo As QDbWhereUsedInfo

        ' Setting mElement on the new node directly gives the same result as the two-argument
        ' constructor.
        aUsedInfo.mElement = iUsed
        Me.mChildren.Add(aUsedInfo, False)

        ' External used nodes get no children here; IsAllowed lets GetValues load them later.
        If (Not iIsExternalUse) Then
            'Internal WHERE USED - no recursion
            For Each aElement In iUsed.WhereUsed
                aUsingInfo = New QDbWhereUsedInfo(aUsingType)
                aUsingInfo.mElement = aElement
                aUsedInfo.mChildren.Add(aUsingInfo, False)
            Next

            If (TypeOf (iUsed) Is QDbStructure) Then
                'The where used list of the structure does not contain conditions and exceptions.
                'But the condition of filters referring to the structure or the exception refering to the key figures do not have
                'a where used list. Therefore we cannot check whether they use this structure and cannot add the condition/exception
                'a hack: we add the conditions/exceptions if they have characteristics from the structure AND if they refer to the
                'filters's DATA and DATA references the same structure
                Dim aFilter As QDbElement = Nothing
                ' Walks the elements the structure uses and adds every condition or exception in
                ' their where-used lists as a using child of the structure's node.
                For Each aFilter In iUsed.Using
                    For Each aElement In aFilter.WhereUsed
                        If (TypeOf (aElement) Is QDbCondition) OrElse _
                            (TypeOf (aElement) Is QDbException) Then
                            aUsingInfo = New QDbWhereUsedInfo(aUsingType)
                            aUsingInfo.mElement = aElement
                            ' Unlike the drilldown branch below, there is no Contains check here,
                            ' so one condition reached through two used elements is added twice.
                            aUsedInfo.mChildren.Add(aUsingInfo, True)
                        End If
                    Next
                Next
            ElseIf (TypeOf (iUsed) Is QDbDrilldown) Then
                'a drilldown can be referenced only from conditions (not from exceptions...)
                'with external use, the drilldown reference will be displayed a condition-child of the allocating filter
                'if the filter is reusable, different queries will use the same condition for this drilldown
                'if the filter is not reusable, the drilldown reference will be displayed for all conditions (grouped by query) using the characteristic used by the drilldown...
                'this is relatively easy to do via the whereused bind, but here (the where used server is not involved) we have to search all queries (not very efficient!)...
                Dim aDrilldown As QDbDrilldown = Nothing
                Dim aFilter As QDbFilter = Nothing
                Dim aParentQuery As QDbQuery = Nothing
                Dim aCondition As QDbCondition = Nothing
                aDrilldown = CType(iUsed, QDbDrilldown)
                aFilter = aDrilldown.ParentFilter
                ' A drilldown with no parent filter, or whose filter is reusable, keeps only the
                ' children taken from its own WhereUsed list above.
                If Not (aFilter Is Nothing) Then
                    If Not (aFilter.Reusable) Then
                        'get all conditions of all queries which use the characteristic used by the drilldown via the filter...
                        aParentQuery = CType(iUsed.Parent(QDeElementType.Query), QDbQuery)
                        ' Without an enclosing query no conditions are searched.
                        If Not (aParentQuery Is Nothing) Then
                            For Each aCondition In aParentQuery.Conditions.Using
                                ' Only conditions whose characteristics include the drilldown's
                                ' characteristic become using children.
                                If aCondition.Characteristics.Contains(aDrilldown.Characteristic) Then
                                    aUsingInfo = New QDbWhereUsedInfo(aUsingType)
                                    aUsingInfo.mElement = aCondition
                                    ' Skips conditions already present in the used node's
                                    ' children, so one condition is listed only once even if it
                                    ' was added from WhereUsed above.
                                    If Not (aUsedInfo.mChildren.Contains(aUsingInfo)) Then
                                        aUsedInfo.mChildren.Add(aUsingInfo, True)
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            ' Returns the same collection as Children, so the base class and the Deps.Count checks
            ' in ToDisplayHeader see the where-used children.
            Return mChildren()
        End Get
    End Property

    Private mType As QDeWhereUsedType
    Public ReadOnly Property Type() As QDeWhereUsedType
        Get
            Return mType
        End Get
    End Property

    Private mElement As QDbElement
    Public ReadOnly Property Element() As QDbElement
        Get
            Return mElement
        End Get
    End Property

    ''' <summary>
    ''' Fills this node from one row sent by the server. The GUID is looked up in
    ''' QDgGlobal.Elements; if no element is found, the server's strings are copied instead. Either
    ''' way the node becomes an external using node, and the function always returns True.
    ''' </summary>
    Public Function FromTable( _
        ByVal isWhereUsedInfo As dramevel.bi.et.Communication.RZX0.RSZ_X_WHERE_USED_INFO _
    ) As Boolean
        ' An empty GUID skips the lookup, so mElement keeps whatever it held before.
        If (isWhereUsedInfo.GUID <> "") Then
            mElement = QDgGlobal.Elements(isWhereUsedInfo.GUID)
        End If
        If (mElement Is Nothing) Then
            'No QDbElement found for GUID: This is a foreign reference: Set ObjectType, ObjectTypeText, ObjectName and
            'ObjectText to the values sent by the server. If some texts are initial, too, set ...Text to the values given
            'by the server for the other two properties
            mObjectType = isWhereUsedInfo.TYPE
            mObjectTypeText = isWhereUsedInfo.TYPE_TEXT
            ' Missing texts fall back to the code or technical name: TYPE "REP" with empty
            ' TYPE_TEXT, and TECHNAME "Q1" with empty TEXT, give "REP" and "Q1", which
            ' ToDisplayHeader shows as "REP 'Q1'".
            If (mObjectTypeText = "") Then
                mObjectTypeText = mObjectType
            End If
            mObjectName = isWhereUsedInfo.TECHNAME
            mObjectText = isWhereUsedInfo.TEXT
            If (mObjectText = "") Then
                mObjectText = mObjectName
            End If
        End If
        mType = QDeWhereUsedType.UsingNodeExternal
        Return True
    End Function

    Public Overridable Overloads Function ToDisplay( _
        Optional ByVal iAreaType As QDeAreaType = QDeAreaType.WhereUsedInfo _
    ) As IQDView
        ' Wraps the area type in a new display context and hands it to the context overload.
        Return ToDisplay(New QDbDisplayContext(iAreaType))
    End Function

    Public Overridable Overloads Function ToDisplay( _
        ByVal iDisplayContext As QDbDisplayContext _
    ) As IQDView
        Dim cView As IQDView
        ' Gets a view for this node, then fills it through the view-and-context ToDisplay
        ' overload.
        cView = ToDisplayViewGet(iDisplayContext, "")
        ToDisplay(cView, iDisplayContext)
        Return cView
    End Function

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Foreign references are mapped to icons by the server's object type code; an
            ' element's own icon is used otherwise.
            If (Element Is Nothing) Then
                ' A code not listed here, including the default "ELEM", falls out of the Select,
                ' and the property returns 0, the default Integer.
                Select Case mObjectType
                    Case "REP" : Return QDgConstants.IconId.Query
                    Case "SOB" : Return QDgConstants.IconId.SelectionObjectShared
                    Case "STR" : Return QDgConstants.IconId.StructureShared
                    Case "SEL" : Return QDgConstants.IconId.RestrictedKeyfigure
                    Case "CKF" : Return QDgConstants.IconId.CalculatedKeyfigure
                    Case "VAR" : Return QDgConstants.IconId.VariableShared
                    Case "ERPT" : Return QDgConstants.IconId.EnterpriseReport
                    Case "BTMP", "TMPL", "104" : Return QDgConstants.IconId.WebTemplate
                    Case "0", "XLWB" : Return QDgConstants.IconId.Workbook
                    Case "103", "QVIW" : Return QDgConstants.IconId.WebView 'QueryView
                End Select
            Else
                Return Element.IconId
            End If
        End Get
    End Property

    Public Overrides Function ToDisplayHeader  _
    ( _
        ByVal cView As IQDView, _
        ByVal iDisplayContext As QDbDisplayContext _
    ) _
    As QDeToDisplayResult
        Dim aResult As QDeToDisplayResult
        Dim aElementName As String
        Dim aElementText As String
        aResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        ' The view is changed only when the base result is Display or NoDetails; otherwise the
        ' base result is returned as it is.
        If aResult = QDeToDisplayResult.Display OrElse _
           aResult = QDeToDisplayResult.NoDetails Then
            ' The name is cleared first; the branches that delegate to Element.ToDisplayHeader, or
            ' that use mObjectName, may set it again.
            cView.Name = ""
            Select Case Type
                Case QDeWhereUsedType.ProtocolRoot
                    cView.Text = QDgGlobal.TextPool("249", "Usage information")
                    cView.IconId = QDgConstants.IconId.WhereUsed
                Case QDeWhereUsedType.RootInternal
                    ' Root text depends on whether any children were collected.
                    If (Deps.Count > 0) Then
                        cView.Text = QDgGlobal.TextPool("ZVR", "References within this query:")
                    Else
                        cView.Text = QDgGlobal.TextPool("ZVK", "Found no references within this query!")
                    End If
                    cView.IconId = QDgConstants.IconId.WhereUsed
                    cView.Bold = True
                Case QDeWhereUsedType.RootExternal
                    If (Deps.Count > 0) Then
                        cView.Text = QDgGlobal.TextPool("ZVQ", "References to other queries or reusable components:")
                    Else
                        cView.Text = QDgGlobal.TextPool("ZVJ", "Found no references to other queries or reusable components!")
                    End If
                    cView.IconId = QDgConstants.IconId.WhereUsed
                    cView.Bold = True
                Case QDeWhereUsedType.UsedNodeInternal, _
                     QDeWhereUsedType.UsedNodeExternal
                    ' The name is read before Element.ToDisplayHeader overwrites cView.Text; the
                    ' two are then combined in the "is used in..." text.
                    aElementName = Element.Description(QDeDescriptionType.ObjectName)
                    Element.Expanded(QDeAreaType.WhereUsedInfo) = True
                    ' The element draws the header and its result replaces the base result, which
                    ' is what this function returns.
                    aResult = Element.ToDisplayHeader(cView, iDisplayContext)
                    ' The view is bound to this where-used node again after the element has filled
                    ' it, and it takes this node's expanded state.
                    cView.ChangeModelObject(Me, False)
                    cView.Expanded = Me.Expanded(QDeAreaType.WhereUsedInfo)
                    cView.Text = QDgGlobal.TextPool("ZVP", "&1 '&2' is used in...", aElementName, cView.Text)
                    If Type = QDeWhereUsedType.UsedNodeExternal Then
                        ' An external used node that has not been loaded yet shows an expander so
                        ' it can be opened to load; this cast needs the view to be a QDbViewNode.
                        If Not (Loaded) Then
                            DirectCast(cView, QDbViewNode).Expander = True
                        End If
                    End If
                Case QDeWhereUsedType.UsingNodeInternal, _
                     QDeWhereUsedType.UsingNodeExternal
                    If Element Is Nothing Then
                        ' Foreign reference: shown as type text and quoted object text, with the
                        ' technical name as the view name and the icon from IconId.
                        cView.Text = String.Format("{0} '{1}'", mObjectTypeText, mObjectText)
                        cView.Name = mObjectName
                        cView.IconId = Me.IconId
                    Else
                        ' Text is built as the element's object-name description followed by its
                        ' quoted header text.
                        aElementText = Element.Description(QDeDescriptionType.ObjectName)
                        aResult = Element.ToDisplayHeader(cView, iDisplayContext)
                        cView.Text = String.Format("{0} '{1}'", aElementText, cView.Text)
                    End If
                    cView.ChangeModelObject(Me, False)
                    cView.Expanded = Me.Expanded(QDeAreaType.WhereUsedInfo)
            End Select
        End If
        Return aResult
    End Function

    Public Overrides Function ToDisplayDetail _
    ( _
        ByVal cView As IQDView, _
        ByVal iDisplayContext As QDbDisplayContext _
    ) _
    As QDeToDisplayResult
        Dim aResult As QDeToDisplayResult = QDeToDisplayResult.Dispose
        Dim aWhereUsedInfo As QDbWhereUsedInfo = Nothing
        Dim aWhereUsedInfoView As IQDView = Nothing

        ' The base result is what gets returned; the Dispose value above never reaches the caller.
        aResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        ' The root header is added only while the view has no children, so repeated detail calls
        ' do not add a second root.
        If (cView.Deps.Count = 0) Then
            If (Type = QDeWhereUsedType.UsedNodeInternal) Then
                ' The root's type follows the used node's type: internal gives RootInternal,
                ' external gives RootExternal; other types add nothing.
                aWhereUsedInfo = New QDbWhereUsedInfo(QDeWhereUsedType.RootInternal)
            ElseIf (Type = QDeWhereUsedType.UsedNodeExternal) Then
                aWhereUsedInfo = New QDbWhereUsedInfo(QDeWhereUsedType.RootExternal)
            End If
            If Not (aWhereUsedInfo Is Nothing) Then
                aWhereUsedInfoView = aWhereUsedInfo.ToDisplayViewGet(iDisplayContext, "")
                aWhereUsedInfo.ToDisplayHeader(aWhereUsedInfoView, iDisplayContext)
                cView.Add(aWhereUsedInfoView, -1)
            End If
        End If
        Return aResult
    End Function

    Public Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean Implements IQDLoadOnDemand.GetValues
        ' Fetches external references into Children only once, and only when IsAllowed, then asks
        ' for a redisplay of all details.
        If Not (mLoaded) AndAlso (IsAllowed) Then
            QDbWhereUsedManager.ExternalReferencesGet(mElement, Children, Nothing)
            OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        End If
        ' Set even when loading was not allowed, so later calls do nothing until Loaded is reset.
        mLoaded = True
        Return mLoaded
    End Function

    Public ReadOnly Property IsAllowed() As Boolean Implements IQDLoadOnDemand.IsAllowed
        Get
            ' Only external used nodes that wrap an element can load on demand.
            If mType = QDeWhereUsedType.UsedNodeExternal AndAlso Not (mElement Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Set by GetValues or the Loaded setter; ToDisplayHeader reads it to decide whether to show
    ''' the expander.
    ''' </summary>
    Dim mLoaded As Boolean
    Public Property Loaded() As Boolean Implements IQDLoadOnDemand.Loaded
        Get
            Return mLoaded
        End Get
        Set(ByVal value As Boolean)
            mLoaded = value
        End Set
    End Property

    Public Overrides ReadOnly Property _Debug() As String
        Get
            Dim aString As String
            aString = MyBase._Debug
            ' Foreign references append "TypeText[Type] Text[Name]"; nodes with an element append
            ' the element's text description.
            If (Element Is Nothing) Then
                aString &= String.Format(": {0}[{1}] {2}[{3}]", mObjectTypeText, mObjectType, mObjectText, mObjectName)
            Else
                aString &= ": " & Element.Description(QDeDescriptionType.Text)
            End If
            Return aString
        End Get
    End Property
End Class
