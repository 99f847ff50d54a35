''' <summary>
''' Informationen, die beim Beginn des Ladeprozesses und ggf. vor dem Member-Load benötigt 
''' werden.
''' </summary>
Friend Structure QDsLoadInfo
    ''' <summary>
    ''' Identifiers copied from the query by Init; empty strings count as not set in IsQuerySet.
    ''' </summary>
    Public QueryUid, QueryGenUniId As String
    Private mQueryName As String
    Private mInfoProviderName As String
    Public Deleted As Boolean

    ''' <summary>Namen in Großbuchstaben umgewandelt. </summary>
    Public Property QueryName() As String
        Get
            Return mQueryName
        End Get
        Set(ByVal Value As String)
            ' Nothing is stored as an empty string, so the checks below can compare against "". VB
            ' string comparison also treats an unassigned field as equal to "", so a default
            ' instance reports nothing set.
            If Value Is Nothing Then
                mQueryName = ""
            Else
                mQueryName = Value.ToUpper
            End If
        End Set
    End Property
    ''' <summary>Namen in Großbuchstaben umgewandelt. </summary>
    Public Property InfoProviderName() As String
        Get
            Return mInfoProviderName
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                mInfoProviderName = ""
            Else
                mInfoProviderName = Value.ToUpper
            End If
        End Set
    End Property

    Public Sub Clear()
        QueryUid = ""
        QueryGenUniId = ""
        QueryName = ""
        InfoProviderName = ""
        Deleted = False
    End Sub

    Public Function IsQuerySet() As Boolean
        ' A query counts as set when any one of uid, generated id or name is non-empty.
        If QueryUid = ""  AndAlso QueryGenUniId = "" AndAlso QueryName = "" Then
            Return False
        End If
        Return True
    End Function

    Public Function IsInfoProviderSet() As Boolean
        Return (InfoProviderName <> "")
    End Function

    ''' <summary>
    ''' The names pass through the setters and are upper-cased; Deleted keeps its current value.
    ''' </summary>
    Public Sub Init(ByVal iQuery As dramevel.bi.et.QueryDesigner.QDbQuery)
        Me.QueryUid = iQuery.Uid
        Me.QueryGenUniId = iQuery.GenUniId
        Me.QueryName = iQuery.Name.Value
        Me.InfoProviderName = iQuery.InfoProvider.Name.Value
    End Sub
End Structure
