Imports dramevel.bi.et.common.BExObjects

''' <summary>
''' Record of the object picked in the dialog, exposed through IOpenedObject. It has the same fields
''' as TreeItem except Auth. The type is stored once, as a BExObjectType enum in oObjType. All
''' string-typed type properties convert to and from that enum through BExObjectConversions, and the
''' enum properties read and write it directly. Every other property simply passes its value through
''' to a Protected field that subclasses can reach.
''' </summary>
Public Class OpenedObject
    Implements IOpenedObject
	Protected oSAPGuid As String
    ''' <summary>
    ''' This is the only store for all six type properties, so setting any one of them changes what
    ''' the other five return.
    ''' </summary>
    Protected oObjType As BExObjectType
    Protected otext As String
	Protected oTechname As String
	Protected oIsFolder As Boolean
	Protected oUID As String
	Protected oAttribKey As String
	Protected oAttribText As String
    Public Property SAPGuid() As String Implements IOpenedObject.SAPGuid
        Get
            SAPGuid = oSAPGuid
        End Get
        Set(ByVal Value As String)
            oSAPGuid = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through ObjectTypeString, so it returns exactly the same text and sets the same enum.
    ''' </summary>
    Public Property ObjectType() As String Implements IOpenedObject.ObjectType
        Get
            ObjectType = Me.ObjectTypeString
        End Get
        Set(ByVal Value As String)
            Me.ObjectTypeString = Value
        End Set
    End Property

    Public Property ObjectTypeEnum() As BExObjectType Implements IOpenedObject.ObjectTypeEnum
        Get
            ObjectTypeEnum = oObjType
        End Get
        Set(ByVal Value As BExObjectType)
            oObjType = Value
        End Set
    End Property

    Public Property ObjectTypeString() As String Implements IOpenedObject.ObjectTypeString
        Get
            ' The text is rebuilt from the enum on every read rather than kept as a copy of the
            ' last string assigned.
            ObjectTypeString = BExObjectConversions.ObjType2ObjTypeString(oObjType)
        End Get
        Set(ByVal Value As String)
            oObjType = BExObjectConversions.ObjTypeString2ObjectType(Value)
        End Set
    End Property

    ''' <summary>
    ''' ObjType, ObjTypeEnum and ObjTypeString repeat the interface type properties but are not part
    ''' of IOpenedObject, so callers reach them only through OpenedObject itself.
    ''' </summary>
    Public Property ObjType() As String
        Get
            ObjType = Me.ObjectTypeString
        End Get
        Set(ByVal Value As String)
            Me.ObjectTypeString = Value
        End Set
    End Property

    Public Property ObjTypeEnum() As BExObjectType
        Get
            ObjTypeEnum = oObjType
        End Get
        Set(ByVal Value As BExObjectType)
            oObjType = Value
        End Set
    End Property

    Public Property ObjTypeString() As String
        Get
            ObjTypeString = BExObjectConversions.ObjType2ObjTypeString(oObjType)
        End Get
        Set(ByVal Value As String)
            oObjType = BExObjectConversions.ObjTypeString2ObjectType(Value)
        End Set
    End Property

    Public Property text() As String Implements IOpenedObject.text
        Get
            text = otext
        End Get
        Set(ByVal Value As String)
            otext = Value
        End Set
    End Property

    Public Property Techname() As String Implements IOpenedObject.Techname
        Get
            Techname = oTechname
        End Get
        Set(ByVal Value As String)
            oTechname = Value
        End Set
    End Property

    Public Property IsFolder() As Boolean Implements IOpenedObject.IsFolder
        Get
            IsFolder = oIsFolder
        End Get
        Set(ByVal Value As Boolean)
            oIsFolder = Value
        End Set
    End Property

    Public Property UID() As String Implements IOpenedObject.UID
        Get
            UID = oUID
        End Get
        Set(ByVal Value As String)
            oUID = Value
        End Set
    End Property
    Public Property AttribKey() As String Implements IOpenedObject.AttribKey
        Get
            AttribKey = oAttribKey
        End Get
        Set(ByVal Value As String)
            oAttribKey = Value
        End Set
    End Property
    Public Property AttribText() As String Implements IOpenedObject.AttribText
        Get
            AttribText = oAttribText
        End Get
        Set(ByVal Value As String)
            oAttribText = Value
        End Set
    End Property

End Class
