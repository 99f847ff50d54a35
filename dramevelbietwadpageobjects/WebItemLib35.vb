' Holds a web item library: a technical name, display text, new and modified flags, and a
' Collection of items that Initialize creates empty. ToBeSaved and IsInitial combine the flags,
' the name and the item count to decide whether the library needs persisting. Changes go out to
' listeners through the LibraryChanged and UpdateParameterset events. A delegate assigned through
' ObtainRepresentationCallBackAT lets outside code answer representation queries. Restoring binary
' item data is handed to the chart backend service, with this library as the target.
Imports dramevel.bi.et.wad.wadconst

Imports dramevel.bi.et.common


Public Class WebItemLib35
    Public Event TemplateChanged(ByVal Sender As WebTemplate)

    Public Event LibraryChanged(ByVal iWEbItemLib As WebItemLib35)
    Public Sub RaiseEventLibraryChanged()
        RaiseEvent LibraryChanged(Me)
    End Sub

    Public Function WriteToFile(ByVal fn As String) As Boolean

    End Function

    Public Function NotifyTemplateChanged() As Object
        RaiseEvent LibraryChanged(Me)
    End Function


    Protected oTechName As String

    ''' <summary>
    ''' Replaced by a new empty Collection on every Initialize call; ItemKeys hands out this same
    ''' reference, so callers see later additions.
    ''' </summary>
    Private mCollection As Collection   'Collection of the WebTemplate items												
    Protected oText As String
    Protected oDocumentHTML As String
    Protected oIID As String
    Protected oIsNew As Boolean
    Protected oIsModified As Boolean
    Protected oIsItemLib As Boolean    'true: this WebItemLib is the UdItem Lib

    Private TemplateHistory As BExXMLServices.BExXMLDocHistory


    '-----------------------------------------------------------------------
    '| Function  	: WebItemLib(..)	                                    |
    '|														                |	
    '| Create a new WebItemLib.    		                            |
    '-----------------------------------------------------------------------
    Public Sub New(ByVal iController As wadSnapShots.UDController)
        ' Resets text and flags and creates the collection before any property is read, so
        ' IsInitial and ItemKeys find a Collection instead of Nothing.
        Me.Initialize()
    End Sub


    '-----------------------------------------------------------------------
    '| Function  	: ItemKeys	                                            |
    '|														                |	
    '| returns the collection of all item keys                    	        |
    '-----------------------------------------------------------------------
    Public ReadOnly Property ItemKeys() As Collection
        Get
            Return mCollection
        End Get
    End Property

    Public Property TechName() As String
        Get
            TechName = oTechName
        End Get
        Set(ByVal Value As String)
            oTechName = Value
        End Set
    End Property


    Public Property Text() As String
        Get
            Text = oText
        End Get
        Set(ByVal Value As String)
            oText = Value
        End Set
    End Property


    Public ReadOnly Property DocumentHTML() As String
        Get

        End Get
    End Property

    Public ReadOnly Property IID() As String
        Get
            IID = oIID
        End Get
    End Property

    Public Property IsNew() As Boolean
        Get
            IsNew = oIsNew
        End Get
        Set(ByVal Value As Boolean)
            oIsNew = Value
        End Set
    End Property

    Public Property IsModified() As Boolean
        Get
            IsModified = oIsModified
        End Get
        Set(ByVal Value As Boolean)
            oIsModified = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the constant True for every instance, whatever oIsItemLib holds.
    ''' </summary>
    Public ReadOnly Property IsItemLib() As Boolean
        Get
            Return True
        End Get
    End Property


    'Called from SAPbex servers when restoring binary item data
    Public Sub CreateBlobFromTables(ByVal itBlobInfo, ByVal itBlobData)
        ' The library itself is passed as the target of the restore, and Nothing is passed as the
        ' second argument.
        ChartBlobInfo3x.WADBackendServicesChart35.CreateBlobFromTables(Me, Nothing, itBlobInfo, itBlobData)
    End Sub

    Public Function ToBeSaved() As Boolean
        ' A library that is new but still initial is not saved, while a modified one always is.
        ' Example: IsNew True, no items, empty TechName, IsModified False gives IsInitial True, so
        ' the result is False; setting IsModified True makes it True.
        ToBeSaved = ((Me.IsNew And Not Me.IsInitial()) Or Me.IsModified)
    End Function

    Public Sub Initialize()
        Text = ""
        IsNew = False
        IsModified = False
        mCollection = New Collection
    End Sub


    Public ReadOnly Property IsInitial() As Boolean
        Get
            ' True only when there are no items, TechName has length 0 (Len of Nothing is also 0)
            ' and the modified flag is off.
            IsInitial = (((mCollection Is Nothing) Or (mCollection.Count = 0)) And (Len(TechName) = 0) And (Not IsModified))
        End Get
    End Property

    'Returns a displayname
    'Text [TechName]
    '

    Public Function TechText() As String
        ' Builds "Text [TechName]" when both are present. Example: Text "Sales" and TechName "S1"
        ' give "Sales [S1]". With an empty Text the result is just "S1", and with an empty
        ' TechName it is just "Sales".
        If Len(Text) > 0 Then
            TechText = Text

            If Len(TechName) > 0 Then
                TechText = TechText & " " & "[" & TechName & "]"
            End If
        Else
            TechText = TechName
        End If
    End Function

    Public Function FindItemTagByName(ByVal iName As String) As System.Xml.XmlElement
    End Function

    Public Event UpdateParameterset(ByVal sender As Object, ByVal iNewPS As BExXMLServices.BExXMLDoc)
    Public Sub RaiseEventUpdateParameterset(ByVal iNewPS As BExXMLServices.BExXMLDoc)
        RaiseEvent UpdateParameterset(Me, iNewPS)
    End Sub


    'shielding implementation changes
    Protected mDelegORCB As wadconst.IWebTemplate.DelegObtainRepresentationCallback
    ''' <summary>
    ''' Stores the callback that ObtainTrueState and ObtainRepresentationAT invoke.
    ''' </summary>
    Public WriteOnly Property ObtainRepresentationCallBackAT() As dramevel.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback
        Set(ByVal value As dramevel.bi.et.wad.wadconst.IWebTemplate.DelegObtainRepresentationCallback)
            mDelegORCB = value
        End Set
    End Property
    Public Function ObtainTrueState() As Boolean
        ' Invokes the delegate with True and no null check, so the callback must be assigned
        ' first.
        Return (mDelegORCB(True))
    End Function

    Public Function ObtainRepresentationAT(ByVal iTrue As Boolean) As Boolean
        ' When no callback is assigned, the function falls through and returns the Boolean
        ' default, False.
        If Not mDelegORCB Is Nothing Then
            Return (mDelegORCB(iTrue))
        End If
    End Function

End Class
