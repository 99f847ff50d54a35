''' <summary>
''' Describes a hierarchy selection by name, version and date-to. Each part is either a constant
''' QDbValue or a QDbVariable, and IsHierarchy depends only on Name being set. Key, Text and
''' ElementsGet are all built from these three parts. GetHierachyMeta looks up fully constant
''' selections in the QDbInfoProvider cache and can create them there.
''' </summary>
Friend Structure QDsHierarchy
Friend Name As IQDNamedObject
Friend Version As IQDNamedObject
Friend DateTo As IQDNamedObject
Friend TempHierJoinType As String

''' <summary>
''' A default structure with all fields Nothing, so its IsHierarchy is False.
''' </summary>
Public Shared Empty As QDsHierarchy

Public Sub SetConstantName(ByVal iName As String)
' An empty string leaves the current field unchanged rather than clearing it. As this is a
' structure, calling these methods on a copy changes only that copy.
If iName <> "" Then
Me.Name = New QDbValue(iName)
End If
End Sub
Public Sub SetConstantName(ByVal iName As String, ByVal iText As String)
If iName <> "" Then
Me.Name = New QDbValue(iName, iText)
End If
End Sub
Public Sub SetConstantVersion(ByVal iVersion As String)
If iVersion <> "" Then
Me.Version = New QDbValue(iVersion)
End If
End Sub
Public Sub SetConstantDateTo(ByVal iDateTo As String)
If iDateTo <> "" Then
Me.DateTo = New QDbValue(iDateTo)
End If
End Sub

Public ReadOnly Property NameIsVariable() As Boolean
Get
Return TypeOf Me.Name Is QDbVariable
End Get
End Property
Public ReadOnly Property VersionIsVariable() As Boolean
Get
Return TypeOf Me.Version Is QDbVariable
End Get
End Property
Public ReadOnly Property DateToIsVariable() As Boolean
Get
Return TypeOf Me.DateTo Is QDbVariable
End Get
End Property

Public ReadOnly Property HierarchyIsVariable() As Boolean
Get
If Me.NameIsVariable OrElse Me.VersionIsVariable OrElse Me.DateToIsVariable Then Return True
Return False
End Get
End Property

Public ReadOnly Property IsHierarchy() As Boolean
Get
Return Not (Me.Name Is Nothing)
End Get
End Property

    Public ReadOnly Property Text(Optional ByVal iMultiline As Boolean = False) As String
        Get
            Dim lResult As String = ""
            Dim lWhiteSpace As String = " "
            If iMultiline Then lWhiteSpace = vbCrLf
            ' Without a name the text is "". Version, date-to and the join type are appended only
            ' when set, separated by a space or by vbCrLf when multiline.
            If Me.Name IsNot Nothing Then
                lResult = QDgGlobal.GetDisplayText(Me.Name)
                If Me.Version IsNot Nothing Then
		lResult &= lWhiteSpace & QDgGlobal.GetDisplayText(Me.Version)
                End If

                If Me.DateTo IsNot Nothing Then
                    If Me.DateToIsVariable Then
                        lResult &= lWhiteSpace & QDgGlobal.GetDisplayText(Me.DateTo)
                    Else
                        ' A constant date-to shows its raw Name, while a variable uses its display
                        ' text.
                        lResult &= lWhiteSpace & Me.DateTo.Name
                    End If
                End If

	If Me.TempHierJoinType <> "" Then
		lResult &= lWhiteSpace & Me.TempHierJoinType
	End If
            End If
            Return lResult
        End Get
    End Property

Public Sub GetKeys(ByRef eName As String, ByRef eVersion As String, ByRef eDateTo As String)
eName = QDgGlobal.GetValue(Me.Name)
eVersion = QDgGlobal.GetValue(Me.Version)
eDateTo = QDgGlobal.GetValue(Me.DateTo)
End Sub

Public ReadOnly Property Key() As String
Get
Dim lName As String = ""
Dim lDateTo As String = ""
Dim lVersion As String = ""
GetKeys(lName, lVersion, lDateTo)
' Joins the three values with "#", for example name N, version V and date-to D give "N#V#D".
' Keeping the separators even when a part is empty keeps each part in the same position.
Return lName & "#" & lVersion & "#" & lDateTo
End Get
End Property

Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
If QDgGlobal.TypeChecks.IsType(Me.Name, iType) Then
cElements.Add(Me.Name, True)
End If
If QDgGlobal.TypeChecks.IsType(Me.DateTo, iType) Then
cElements.Add(Me.DateTo, True)
End If
If QDgGlobal.TypeChecks.IsType(Me.Version, iType) Then
cElements.Add(Me.Version, True)
End If
End Sub

''' <summary>
''' Returns hierachymeta for versioned attribute
''' </summary>
Public Function GetHierachyMeta(ByVal iCharacteristic As QDbCharacteristic, Optional ByVal iForceLoad As Boolean = True) As QDbHierarchyMeta
Dim lResult As QDbHierarchyMeta = QDbHierarchyMeta.Empty
Dim lName As String = ""
Dim lVersion As String = ""
Dim lDateTo As String = ""
Dim lHash As String

' The lookup happens only when no part is a variable, since a variable part has no fixed key.
' Otherwise the result stays QDbHierarchyMeta.Empty.
If IsHierarchy AndAlso Not Me.NameIsVariable AndAlso Not Me.VersionIsVariable AndAlso Not Me.DateToIsVariable Then
Me.GetKeys(lName, lVersion, lDateTo)

lHash = QDbHierarchyMeta.GetKey(iCharacteristic.Name.Value, lName, lVersion, lDateTo)
If QDbInfoProvider.Hierarchies.Contains(lHash) Then
	lResult = QDbInfoProvider.Hierarchies(lHash)
Else
	' On a cache miss, the meta is created only when iForceLoad is set, and Empty is returned
	' otherwise.
	If iForceLoad Then
		lResult = QDbHierarchyMeta.Create(iCharacteristic, lName, lVersion, lDateTo)
	End If
End If
End If
Return lResult

End Function

End Structure
