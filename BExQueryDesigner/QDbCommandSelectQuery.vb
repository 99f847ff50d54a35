' Lets the user pick a query from the repository through the open dialog inherited from
' QDbCommandOpen, and remembers the chosen name. ExecuteCommand seeds the dialog with the current
' QueryName and writes it back only when the dialog reports success, so a cancelled dialog keeps
' the previous name.
Imports dramevel.bi.et.common.BExObjects

Friend Class QDbCommandSelectQuery
    Inherits QDbCommandOpen
    ''' <summary>
    ''' Holds the last confirmed query name; it seeds the dialog and is exposed through QueryName.
    ''' </summary>
    Private mQueryName As String


#Region "Overrides of QDbCommandBase"

    Protected Overrides Sub Init()
        ' Uses text key ZUS, the same key that the dialog title and the status-bar description
        ' read.
        Init("SelectQuery", QDgConstants.IconId.ValueHelp, _
      "ZUS", "Select query...")
    End Sub

#End Region


#Region "Constructors"

    '**********************************************************
    '* Constructor
    '**********************************************************
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '**********************************************************
    '* Constructor
    '**********************************************************
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

#End Region

#Region "Methods"
    '**********************************************************
    '* Open repository object.
    '**********************************************************
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim mOpen As Boolean
        Dim mObjectName As String = mQueryName
        Dim mTitle As String = QDgGlobal.TextPool("ZUS", "Select query...")
        Dim mText As String = ""
        ' mObjectName goes in holding the current name and is read back afterward; only a
        ' successful open replaces mQueryName.
        mOpen = MyBase.OpenDialog(mTitle, mText, mObjectName, BExObjectType.Query)
        If (mOpen = True) Then
            mQueryName = mObjectName
        End If
        Return mOpen
    End Function

#End Region

#Region "Properties"

    '**************************************************************************************
    '* Name of the query to select.
    '**************************************************************************************
    Public Property QueryName() As String
        Get
            Return mQueryName
        End Get
        Set(ByVal Value As String)
            mQueryName = Value
        End Set
    End Property

    '**************************************************************************************
    '* Return text for a specific description type.
    '**************************************************************************************
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the status bar gets the select-query text; every other description type falls
            ' back to the base text.
            Select Case iDescriptionType
                Case QDeDescriptionType.StatusBar
                    Return QDgGlobal.TextPool("ZUS", "Select query...")

                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    '**********************************************************
    '* @see QDbCommandBase#UpdateVisibleState
    '**********************************************************
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)

        ' Passes True for both visibility flags, whatever the current state of the designer.
        SetVisibility(True, True, iForce)
    End Sub
#End Region
End Class
