Partial Friend Class SelHierarchy : Inherits SelCollectionEntryBase : Implements ISelHierarchy
    ' *----------------------------------------------------------------------------*
    ' * constructor
    ' *----------------------------------------------------------------------------*
    Friend Sub New( _
      ByVal iTechName As String, _
      ByVal iVersion As String, _
      ByVal iDateTo As String)
        ' TechName, Version and DateTo together make up the key, so all three should be given
        ' here. An empty or Nothing part still flows into the key.
        pTechName = iTechName
        pVersion = iVersion
        pDateTo = iDateTo
        ' Only the text object is created. HierId, HierSID, HierSVER and DateToExt stay
        ' Nothing until they are set.
        pTextObject = New SelTextObject
    End Sub

    ''' <summary>
    ''' The InfoObject name of the hierarchy master data.
    ''' </summary>
    Public Property TechName() As String Implements ISelHierarchy.TechName
        Get
            Return pTechName
        End Get
        Set(ByVal iTechName As String)
            ' The key is derived from this value, so changing it changes _Key and Key.
            pTechName = iTechName
        End Set
    End Property

    ''' <summary>
    ''' The version of the hierarchy.
    ''' </summary>
    Public Property Version() As String Implements ISelHierarchy.Version
        Get
            Return pVersion
        End Get
        Set(ByVal iVersion As String)
            ' Part of the key as well, so changing the version changes _Key.
            pVersion = iVersion
        End Set
    End Property

    ''' <summary>
    ''' The DateTO of the hierarchy (internal representation !).
    ''' </summary>
    Public Property DateTo() As String Implements ISelHierarchy.DateTo
        Get
            Return pDateTo
        End Get
        Set(ByVal iDateTo As String)
            ' The key uses this internal DateTo. DateToExt is stored separately and is not
            ' converted from it or kept in step with it.
            pDateTo = iDateTo
        End Set
    End Property

    ''' <summary>
    ''' The DateTO of the hierarchy in external representation format.
    ''' </summary>
    Public Property DateToExt() As String Implements ISelHierarchy.DateToExt
        Get
            Return pDateToExt
        End Get
        Set(ByVal iDateToExt As String)
            pDateToExt = iDateToExt
        End Set
    End Property

    ''' <summary>
    ''' The Information whether hierarchy is standard or alternative.
    ''' </summary>
    Public Property IsStandard() As Boolean Implements ISelHierarchy.IsStandard
        Get
            Return pIsStandard
        End Get
        Set(ByVal iIsStandard As Boolean)
            pIsStandard = iIsStandard
        End Set
    End Property

    ''' <summary>
    ''' Gets the identifier of the hierarchy.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            ' Exposes _Key, which is recomputed on every read.
            Return _Key
        End Get
    End Property

    ''' <summary>
    ''' A unique identifier for the hierarchy.
    ''' </summary>
    Public Property HierId() As String Implements ISelHierarchy.HierId
        Get
            Return pHierId
        End Get
        Set(ByVal iValue As String)
            pHierId = iValue
        End Set
    End Property

    ''' <summary>
    ''' Not yet supported by API.
    ''' </summary>
    Public Property HierSID() As String Implements ISelHierarchy.HierSID
        Get
            Return pHierSID
        End Get
        Set(ByVal iValue As String)
            pHierSID = iValue
        End Set
    End Property

    ''' <summary>
    ''' The Name of view based hierarchy—this is only valid for external views
    ''' (not currently supported by BEx Applications)
    ''' </summary>
    Public Property HierSVER() As String Implements ISelHierarchy.HierSVER
        Get
            Return pHierSVER
        End Get
        Set(ByVal iValue As String)
            pHierSVER = iValue
        End Set
    End Property

    Friend Property TextObject() As SelTextObject
        Get
            Return pTextObject
        End Get
        Set(ByVal Value As SelTextObject)
            pTextObject = Value
        End Set
    End Property

    ''' <summary>
    ''' The identifier within the context of the parent object.
    ''' </summary>
    ''' <remarks>Key = TechName&amp;Version&amp;DateTo</remarks>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            ' The key is computed on every read and not cached, so it always reflects the
            ' current TechName, Version and DateTo.
            Return SELConvert.ToHierarchyKey(Me)
        End Get
    End Property

    ''' <summary>
    ''' The long text.
    ''' </summary>
    Public Property LongText() As String Implements ISelHierarchy.LongText
        Get
            Return TextObject.LongText
        End Get
        Set(ByVal Value As String)
            TextObject.LongText = Value
        End Set
    End Property

    ''' <summary>
    ''' The medium text.
    ''' </summary>
    Public Property MediumText() As String Implements ISelHierarchy.MediumText
        Get
            Return TextObject.MediumText
        End Get
        Set(ByVal Value As String)
            TextObject.MediumText = Value
        End Set
    End Property

    ''' <summary>
    ''' The short text
    ''' </summary>
    Public Property ShortText() As String Implements ISelHierarchy.ShortText
        Get
            Return TextObject.ShortText
        End Get
        Set(ByVal Value As String)
            TextObject.ShortText = Value
        End Set
    End Property

    ''' <summary>
    ''' The longest available text (long, medium, short)
    ''' </summary>
    ''' <value>- (field readonly)</value>
    Public ReadOnly Property DisplayText() As String Implements ISelHierarchy.DisplayText
        Get
            ' The text object decides which of long, medium and short text is returned.
            Return TextObject.GetLongestAvailableText
        End Get
    End Property

End Class
