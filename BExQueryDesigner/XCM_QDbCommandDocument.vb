' Commands that open the documentation page of a selected element or of the whole query. Execution
' runs only when document integration is available. GetName picks the name, and ShowDocument asks
' the backend through a remote function call for the documentation URL of that name, stores it on
' the main window and opens the documentation view. QDbCommandDocumentQuery overrides GetName to
' use the current query's name. It is not context dependent and bases its second visibility flag
' on whether a non-empty, non-new query exists.
Imports SAP.Connector
Imports dramevel.bi.et.Communication

Friend Class QDbCommandDocument
    Inherits QDbCommandBase

#Region "New style initialization"

    Protected Overrides Sub Init()
        Init("Document", QDgConstants.IconId.Documents, "012", "Documents")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsContextDependent = True
    End Sub

#End Region

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lName As String = ""
        If _
            QDgCapabilities.IsDocumentIntegration() _
        Then
            lName = GetName()
            If _
                lName <> "" _
            Then
                Return ShowDocument(lName)
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans every selected view and keeps the name of the last reusable element found. Views [A
    ''' reusable, B not, C reusable] yield C's name. An empty result makes ExecuteCommand return
    ''' False.
    ''' </summary>
    Protected Overridable Function GetName() As String
        Dim lElement As QDbElement
        Dim lName As String = ""
        Dim lView As IQDView
        If ViewsCount > 0 Then
            For Each lView In Views
                If _
                    TypeOf lView.ModelObject Is QDbElement _
                Then
                    lElement = CType(lView.ModelObject, QDbElement)
                    If _
                        lElement.Reusable _
                    Then
                        lName = lElement.Name.Value
                    End If
                End If
            Next 'lView
        End If
        Return lName
    End Function

    ''' <summary>
    ''' The element type for the lookup is fixed to ELEM. A failed call is caught and only sets lRc;
    ''' success is judged solely by whether a URL came back. An empty URL shows error message 999
    ''' and returns False.
    ''' </summary>
    Private Function ShowDocument(ByVal iName As String) As Boolean
        Dim lException As RfcException
        Dim lRc As Integer
        Dim lElementType As String
        Dim lUrl As String

        lRc = 0
        lException = Nothing
        lElementType = "ELEM"
        lUrl = ""

        Try
            CommunicationFactory.RZX0.rszxDocuUrlGet(lElementType, iName, lUrl)
        Catch lException
            lRc = CommunicationFactory.CRfcError.RfcErrorCall
        End Try

        If _
            lUrl = "" _
        Then
            QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 999, "R9E", "", "", "", "", False)
            Return False
        End If

        ' The URL is stored on the main window before the documentation view command is issued.
        MainWindow.DocumentUrl = lUrl
        CurrentCommandManager.DoViewCommand("ViewDocumentation", QDeViewOpenMode.Open)
        Return True
    End Function

End Class 'QDbCommandDocument

Friend Class QDbCommandDocumentQuery
    Inherits QDbCommandDocument

#Region "New style initialization"

    Protected Overrides Sub Init()
        Init("DocumentQuery", QDgConstants.IconId.Documents, "012", "Documents")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsContextDependent = False
    End Sub

#End Region

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function GetName() As String
        Dim lName As String = ""
        If _
            Not CurrentQuery Is Nothing _
        Then
            lName = CurrentQuery.Name.Value
        End If
        Return lName
    End Function

    ''' <summary>
    ''' The first SetVisibility flag follows document integration. The second is True only when a
    ''' current query exists that is neither empty nor new: a new query gives lDirty 0 and so False.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lReference As Boolean
        Dim lVisible As Boolean
        lVisible = QDgCapabilities.IsDocumentIntegration()
        lReference = False
        If _
            CurrentQuery Is Nothing _
        Then
            SetVisibility(lVisible, False, iForce)
        Else
            Dim lDirty As Int32
            If _
                CurrentQuery.IsEmptyQuery() OrElse CurrentQuery.IsNew _
            Then
                lDirty = 0
            Else
                lDirty = 1
            End If
            lReference = lDirty <> 0
            SetVisibility(lVisible, lReference, iForce)
        End If
    End Sub 'UpdateVisibleState

End Class 'QDbCommandDocumentQuery
