Option Explicit On
Option Strict On

Imports dramevel.bi.et.common

''' <summary>
''' Base class for commands that let the user select and open an existing
''' BEx object.
''' </summary>
Friend MustInherit Class QDbCommandOpen
    Inherits QDbCommandBase

    '********************************************************************
    '**********************INITIALIZATION**************************

    ''' <summary>
    ''' Initializes with default values.
    ''' </summary>
    ''' <remarks>
    ''' All the command related default values will be set here. 
    ''' This routine will be called by the constructors.
    ''' Every class known to the base class htat contains custom constructors
    ''' has to implement this method. Call TheBase.Init(...) to ensure that internal 
    ''' routines known only by the base class will be initialized.
    ''' </remarks>
    '''<param name='iName'>The name. Display text will be obtained from textpool with the NAME.</param>
    '''<param name='iIconId'>Id of the image in the shared image list to be used for this command.
    '''Values will be taken from QDgConstants.IconId.</param>
    '''<param name='iTextKey'>Textpool key to retrieve the display text.</param>
    '''<param name='iDefaultText'>Default text that will be used if no text under iTextKey can be found.</param>
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        ' Initialization of the TheBase 
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        ' Initialization of the Values
        pIsUndoable = False
        ' Open commands run on the calling thread and are not undoable.
        pIsThreaded = False
    End Sub

    '********************************************************************
    '**********************CONSTRUCTORS AND DESTRUCTOR**************************

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name='iApplicationData'>ApplicationData instance that is needed to run
    ''' the command. Only commands that run in their own thread may hold a reference
    ''' to the original ApplicationData instance.</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        ' Call new for the base class but do not Initialize.
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    ''' <param name='iCommand'>Commandobject that will be used to initialize the new object.</param>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        ' Call new for the base class but do not Initialize.
        MyBase.New(iCommand)
    End Sub

    '********************************************************************
    '**********************EXECUTE ROUTINES**************************

    ''' <summary>
    ''' Let the user select an existing BExQuery and gives back its name. Additionally the
    ''' description of the selected Query will be returned in the cText parameter.
    ''' </summary>
    ''' <param name='iTitle'>Title Text to be used for the dialog.</param>
    ''' <param name='cText'>On return the texto of the Query</param>
    ''' <param name='cName'>On return the selected name.</param>
    ''' <param name='iObjectType'>Type of the object to be selected.</param>
    Protected Overridable Function OpenDialog(ByVal iTitle As String, _
                            ByRef cText As String, _
                            ByRef cName As String, _
                            ByVal iObjectType As BExObjects.BExObjectType) As Boolean
        Dim lReturnVal As Boolean
        Dim lOSOpenResult As BExOpenSaveServices.OSOpenResult
        Dim lOSServices As BExOpenSaveServices.IOSServicesProvider
        Dim lSubRc As Integer

        ' Offline no dialog is shown. cName becomes "OFFLINE", cText is left unchanged, and
        ' True is returned.
        If Communication.CommunicationFactory.Connected Then
            ' ONLINE SCENARIO
            lOSOpenResult = Nothing
            lOSServices = BExOpenSaveServices.OSServicesFactory.GetOpenSaveServicesProvider(BExOpenSaveServices.OSDataProvType.DATAPROV_BAPI)
            Dim lOSException As Exception = Nothing
            ' Only server errors and RFC exceptions are caught here. They set lSubRc to 20000
            ' so GetServerError reports them; any other exception propagates to the caller.
            Try
                Dim lMessages As BExMsg.BExMessages = Nothing
                lOSOpenResult = lOSServices.OpenObject(iObjectType, Nothing, Nothing, iTitle, lMessages)
            Catch qEx As BExOpenSaveServices.OSServerErrorException
                lOSException = qEx
                lSubRc = Communication.CommunicationFactory.CRfcError.RfcErrorCall
            Catch rEx As Global.SAP.Connector.RfcException
                lOSException = rEx
                lSubRc = Communication.CommunicationFactory.CRfcError.RfcErrorCall
            End Try

            ' Evaluate any system exceptions raised by the communication
            ' layer.
            If QDbMessageManager.GetServerError(lSubRc, lOSException, 1, "") Then
                ' The result is read only when GetServerError returns True. A Nothing result
                ' without an exception is a user cancel, and False is returned.
                If lOSOpenResult Is Nothing Then
                    ' Function call was canceled by the user
                    ' -> do nothing
                Else
                    cName = lOSOpenResult.SelectedObjectInfo.ObjTechName
                    cText = lOSOpenResult.SelectedObjectInfo.ObjText
                    lReturnVal = True
                End If
            End If
        Else
            ' OFFLINE SCENARIO
            cName = "OFFLINE"
            lReturnVal = True
        End If
        Return lReturnVal
    End Function

    ''' <summary>
    ''' Always visible and enabled.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub

End Class

''' <summary>
''' This command will open a new instance of the QueryDesigner.
''' </summary>
Friend Class QDbCommandOpenQuery
    Inherits QDbCommandOpen

    '********************************************************************
    '**********************INITIALIZATION**************************

    ''' <summary>
    ''' Initializes the instance with default values.
    ''' </summary>
    ''' <remarks>
    ''' This routine will be called by the empty constructor.
    ''' </remarks>
    Protected Overrides Sub Init()
        Init("OpenQuery", QDgConstants.IconId.Open, "536", "Open...")
        pToolTip = QDgGlobal.TextPool("022", "Open Query...")
    End Sub

    '********************************************************************
    '**********************CONSTRUCTORS AND DESTRUCTOR**************************

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name='iApplicationData'>ApplicationData instance that is needed to run
    ''' the command. Only commands that run in their own thread may hold a reference
    ''' to the original ApplicationData instance.</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        ' Call new for the base class but do not Initialize.
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    ''' <param name='iCommand'>Commandobject that will be used to initialize the new object.</param>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        ' Call new for the base class but do not Initialize.
        MyBase.New(iCommand)
    End Sub

    '********************************************************************
    '**********************EXECUTE ROUTINES**************************

    ''' <summary>
    ''' Retrieves a list of available Queries from the repository and gives
    ''' the user the
    ''' possibility to select one. The selected query will be opened.
    ''' </summary>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lQueryName As String
        Dim lQueryDescription As String
        Dim lReturnValue As Boolean

        lQueryName = ""
        '129=Open query: Choose query to open
        lQueryDescription = QDgGlobal.TextPool("129", "Open query: Choose query to open")
        ' Only the technical name is used; the description written to cText is discarded
        ' because a literal is passed.
        lReturnValue = MyBase.OpenDialog(lQueryDescription, "", lQueryName, BExObjects.BExObjectType.RsrQuery)
        ' Counters are reset before the load starts, and only when the user picked a query.
        If lReturnValue Then
            'Retrieve the priority of the active window if there is any.
            'This number is used to give the new queries a priority which is
            'bibber then the current one.
            QDbPriority.ResetCounters()
            'Open the query
            ApplicationData.SyncLoadQuery(lQueryName)
        End If
        Return lReturnValue
    End Function

    ''' <summary>
    ''' Provides descriptive text for the different client elements.
    ''' </summary>
    ''' <param name='iDescriptionType'>Contains the type of description to return.</param>
    ''' <value>The desciption text for the requested type of description as a String.</value>
    Default Public Overrides ReadOnly Property [Description](ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.StatusBar
                    ' Uses the same textpool key as the tooltip set in Init.
                    Return QDgGlobal.TextPool("022", "Open Query...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

End Class
