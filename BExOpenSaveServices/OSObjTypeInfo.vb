''Search params: for advanced search
Friend Class OSSearchParams
    ''' <summary>
    ''' Returns the array reference passed to the constructor, so changes made through either
    ''' reference are visible to both.
    ''' </summary>
    Public ReadOnly Property SearchObjTypes() As dramevel.bi.et.common.BExObjects.BExObjectType()
        Get
            Return mSearchObjTypes
        End Get
    End Property
    ''' <summary>
    ''' Always False for an advanced search, which is driven by SearchOptions instead.
    ''' </summary>
    Public ReadOnly Property SearchInText() As Boolean
        Get
            Return mSearchInText
        End Get
    End Property
    Public ReadOnly Property SearchInKey() As Boolean
        Get
            Return mSearchInKey
        End Get
    End Property
    ''' <summary>
    ''' An advanced search sets this to an empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property SearchString() As String
        Get
            Return mSearchString
        End Get
    End Property
    ''' <summary>
    ''' A standard search creates an empty list here, so only the advanced constructor can leave
    ''' this as Nothing (when it is passed Nothing).
    ''' </summary>
    Public ReadOnly Property SearchOptions() As OSAttributeValueList
        Get
            Return mSearchOptions
        End Get
    End Property

    'standard search
    Public Sub New(ByVal piObjTypes As dramevel.bi.et.common.BExObjects.BExObjectType(), _
                   ByVal piSearchString As String, _
                   ByVal piSearchKey As Boolean, _
                   ByVal piSearchText As Boolean)
        ' The standard search matches one string against key and/or text; the attribute list is
        ' created empty so SearchOptions is never Nothing on this path.
        mSearchObjTypes = piObjTypes
        mSearchString = piSearchString
        mSearchInKey = piSearchKey
        mSearchInText = piSearchText
        mSearchOptions = New OSAttributeValueList
    End Sub

    'advanced search
    Public Sub New(ByVal piObjTypes As dramevel.bi.et.common.BExObjects.BExObjectType(), _
                   ByVal piSearchAttrValues As OSAttributeValueList)
        ' The advanced search ignores the free-text fields; their neutral values make the two
        ' search kinds easy to tell apart, and the criteria come only from the attribute value
        ' list.
        mSearchObjTypes = piObjTypes
        mSearchString = ""
        mSearchInKey = False
        mSearchInText = False
        mSearchOptions = piSearchAttrValues
    End Sub

    ''' <summary>
    ''' These are set only by the constructors, so an OSSearchParams instance does not change after
    ''' it is built.
    ''' </summary>
    Private mSearchString As String
    Private mSearchInText As Boolean
    Private mSearchInKey As Boolean
    Private mSearchOptions As OSAttributeValueList
    Private mSearchObjTypes As dramevel.bi.et.common.BExObjects.BExObjectType()
End Class

''Parameter for an OSObjType 
Public Class OSParameter

    'the parameter key is an internal name only
    Private mKey As String
    'the parameter text is the caption text to be used
    'in the UI for the parameter. The params with text
    'are concatenated with "/" to form the node text
    Private mText As String

    ''' <summary>
    ''' mValue stays Nothing here, so ValueIsInitial returns True and ValueAsString returns "" until
    ''' a value is supplied.
    ''' </summary>
    Public Sub New(ByVal pKey As String, ByVal pText As String, ByVal pType As OSSearchAttrType)
        mKey = pKey
        mText = pText
        mValueType = pType
    End Sub

    Public Sub New(ByVal pKey As String, ByVal pText As String, ByVal pType As OSSearchAttrType, ByVal pValue As Object)
        mKey = pKey
        mText = pText
        mValue = pValue
        mValueType = pType
    End Sub

    ''' <summary>
    ''' The private parameterless constructor means callers must supply at least a key, a text and a
    ''' value type.
    ''' </summary>
    Private Sub New()
    End Sub

    Public ReadOnly Property Key() As String
        Get
            Return mKey
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property

    Private mValueType As OSSearchAttrType
    Public ReadOnly Property ValueType() As OSSearchAttrType
        Get
            Return mValueType
        End Get
    End Property

    Private mValue As Object
    Public ReadOnly Property Value() As Object
        Get
            Return mValue
        End Get
    End Property

    ''Generates a string rep to be used in a tree node text
    Public Overrides Function ToString() As String
        ' In VB a Nothing string compares equal to String.Empty, so a missing text also falls back
        ' to the key; for example, key "A" with text Nothing gives "A".
        If mText <> String.Empty Then
            Return mText
        Else
            Return mKey
        End If
    End Function

    ''Generated a string rep for debug output
    Public Function DebugString() As String
        ' For an initial value the result is the key followed by a trailing space.
        Return mKey & " " & ValueAsString()
    End Function

    ''Generates a string rep of the value
    Public Function ValueAsString() As String
        ' The initial check comes first, so neither the string conversion nor the date cast below
        ' ever runs on a Nothing value.
        If ValueIsInitial() Then
            Return ""
        End If
        If ValueType = OSSearchAttrType.StringVal Then
            Return CStr(Me.Value)
        Else
            ' Any type other than StringVal is treated as a date selection, so a value of another
            ' kind fails at this cast.
            Dim loDateVal As OSDateSelection = CType(Me.Value, OSDateSelection)
            Return loDateVal.ToString
        End If
    End Function

    ''Returns true, if the value is initial
    Public Function ValueIsInitial() As Boolean
        ' Nothing counts as initial for both value types, before any type-specific check.
        If Me.Value Is Nothing Then
            Return True
        End If
        ' A date is initial when its own IsInitial says so; every other type is converted to a
        ' string and counts as initial when empty.
        If ValueType = OSSearchAttrType.DateVal Then
            Dim loDateVal As OSDateSelection = CType(Me.Value, OSDateSelection)
            If loDateVal.IsInitial Then
                Return True
            End If
        Else
            If CStr(Me.Value) = "" Then
                Return True
            End If
        End If
        Return False
    End Function

    ''Compares two OSParameters
    Public Overloads ReadOnly Property IsEqual(ByVal piOther As OSParameter) As Boolean
        Get
            ' Comparison runs from cheapest to costliest: identity fields first, then initial
            ' state, then the typed value.
            If piOther Is Nothing Then
                Return False
            End If

            'key, text, type
            If Me.Key <> piOther.Key Then
                Return False
            End If
            If Me.Text <> piOther.Text Then
                Return False
            End If
            If Me.ValueType <> piOther.ValueType Then
                Return False
            End If

            'check if values are equal
            If Me.ValueIsInitial <> piOther.ValueIsInitial Then
                ' One initial value and one non-initial value are never equal; this also protects
                ' the typed comparison below from a Nothing operand.
                Return False
            End If

            'if both values are initial, they are equal
            If Me.ValueIsInitial Then
                ' Two initial values are equal even if their raw contents differ; for example, a
                ' Nothing string value equals an empty string value.
                Return True
            End If

            'based on the data type, compare the values
            If Me.ValueType = OSSearchAttrType.StringVal Then
                ' String values are compared with VB string rules, in which Nothing and "" are
                ' equal.
                If CStr(Me.Value) <> CStr(piOther.Value) Then
                    Return False
                End If
            Else
                ' Date values delegate to OSDateSelection.IsEqual; both casts are valid here
                ' because both values passed the initial check with the same ValueType.
                If Not CType(Me.Value, OSDateSelection).IsEqual(CType(piOther.Value, OSDateSelection)) Then
                    Return False
                End If
            End If

            'all checks are passed -> entries are equal!
            Return True
        End Get
    End Property


End Class

'relative object type info object and collection
Friend Class OSObjTypeInfo

    ''' <summary>
    ''' Search attributes and views start as empty lists and are filled afterwards through the
    ''' SearchAttributes and Views properties, which return the live lists.
    ''' </summary>
    Public Sub New(ByVal pObjType As dramevel.bi.et.common.BExObjects.BExObjectType, _
                   ByVal pObjTypeServerString As String, _
                   ByVal pObjTypeText As String, _
                   ByVal pHasTechName As Boolean, _
                   ByVal pTechNameIsKey As Boolean, _
                   ByVal pHasAttr As Boolean, _
                   ByVal pAttrText As String, _
                   ByVal pHasProperties As Boolean, _
                   ByVal pAllowDelete As Boolean, _
                   ByVal pAllowDeleteIfUsed As Boolean)
        mObjType = pObjType
        mObjTypeServerString = pObjTypeServerString
        mObjTypeText = pObjTypeText
        mHasTechName = pHasTechName
        mTechNameIsKey = pTechNameIsKey
        mHasAttr = pHasAttr
        mAttrText = pAttrText
        mSearchAttributes = New OSAttributeList
        mHasProperties = pHasProperties
        mAllowDelete = pAllowDelete
        mAllowDeleteIfUsed = pAllowDeleteIfUsed
        mViews = New OSViewInfoList
    End Sub

    Private mObjType As dramevel.bi.et.common.BExObjects.BExObjectType
    Public ReadOnly Property ObjType() As dramevel.bi.et.common.BExObjects.BExObjectType
        Get
            Return mObjType
        End Get
    End Property

    Private mObjTypeServerString As String
    Public ReadOnly Property ObjTypeServerString() As String
        Get
            Return mObjTypeServerString
        End Get
    End Property

    Private mObjTypeText As String
    Public ReadOnly Property ObjTypeText() As String
        Get
            Return mObjTypeText
        End Get
    End Property

    Private mHasTechName As Boolean
    Public ReadOnly Property HasTechName() As Boolean
        Get
            Return mHasTechName
        End Get
    End Property

    Private mHasAttr As Boolean
    Private mAttrText As String
    Public ReadOnly Property HasAttribute() As Boolean
        Get
            Return mHasAttr
        End Get
    End Property

    Private mTechNameIsKey As Boolean
    Public ReadOnly Property TechNameIsKey() As Boolean
        Get
            Return mTechNameIsKey
        End Get
    End Property

    ''' <summary>
    ''' The key is the enum member name of the object type, so two infos with the same ObjType share
    ''' a key.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Return mObjType.ToString
        End Get
    End Property

    Private mSearchAttributes As OSAttributeList
    Public ReadOnly Property SearchAttributes() As OSAttributeList
        Get
            Return mSearchAttributes
        End Get
    End Property
    Private mHasProperties As Boolean
    Public ReadOnly Property HasProperties() As Boolean
        Get
            Return mHasProperties
        End Get
    End Property
    Private mAllowDelete As Boolean
    ''Returns true, if the object type allows delete
    Public ReadOnly Property AllowDelete() As Boolean
        Get
            Return mAllowDelete
        End Get
    End Property
    ''Returns true, if the object type allows overwrite
    ''This capability is determined by the delete capability
    Public ReadOnly Property AllowOverwrite() As Boolean
        Get
            ' Overwrite has no field of its own and always returns the same value as AllowDelete.
            Return mAllowDelete
        End Get
    End Property
    Private mAllowDeleteIfUsed As Boolean
    Public ReadOnly Property AllowDeleteIfUsed() As Boolean
        Get
            Return mAllowDeleteIfUsed
        End Get
    End Property

    Public ReadOnly Property SupportsAdvancedSearch() As Boolean
        Get
            ' Becomes True as soon as one attribute is added to the list returned by
            ' SearchAttributes.
            If mSearchAttributes Is Nothing OrElse mSearchAttributes.Count <= 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''views for a given mode
    Public ReadOnly Property Views(ByVal piMode As OSMode) As OSViewInfoList
        Get
            ' Open returns the stored list itself, so changes to it affect this object; Save
            ' builds a new filtered list on every call.
            If piMode = OSMode.Open Then
                Return mViews
            ElseIf piMode = OSMode.Save Then
                Dim loView As OSViewInfo
                Dim loSaveViews As New OSViewInfoList
                For Each loView In mViews
                    ' Only views with SupportsSave set are offered in save mode; if no view
                    ' qualifies, the result is an empty list, not Nothing.
                    If loView.SupportsSave Then
                        loSaveViews.Add(loView)
                    End If
                Next
                Return loSaveViews
            End If
            ' Any mode other than Open or Save yields Nothing, so callers must check for it.
            Return Nothing
        End Get
    End Property

    Private mViews As OSViewInfoList
    ''' <summary>
    ''' The list is returned unfiltered for all modes, which is how views are added after
    ''' construction.
    ''' </summary>
    Public ReadOnly Property Views() As OSViewInfoList
        Get
            Return mViews
        End Get
    End Property
End Class
