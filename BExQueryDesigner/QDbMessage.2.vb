' Models one diagnostic message about a query model object, holding its type, class, number, up to
' four message variables and the screen area it concerns. Text and Details build the short and
' long display text: they ask the global text lookups first and fall back to default tables that
' the shared constructor fills once. View picks which on-screen view of the related element to
' jump to, first among views visible in the main form and then ranked by area. CorrectionCommands
' hands out cached lists of command names for fixing the problem. Key, Name and the display
' overrides fit the message into the model-base framework.
Imports dramevel.bi.et.QueryDesignerFormulaParser

Partial Friend Class QDbMessage
    Inherits QDbModelBase

    ''' <summary>
    ''' Raw message variables as given to the constructor. The MsgV properties substitute the
    ''' "&lt;Replace&gt;" placeholder when they are read, and Details uses these fields directly.
    ''' </summary>
    Private mMsgV1 As String
    Private mMsgV2 As String
    Private mMsgV3 As String
    Private mMsgV4 As String
    ''' <summary>
    ''' Element the message is about. It may be Nothing, for example on Root, which is why Key
    ''' checks it.
    ''' </summary>
    Private mModelObject As QDbModelBase
    ''' <summary>
    ''' Backing field of AreaType. Both Init and the parameterless constructor set it through the
    ''' property.
    ''' </summary>
    Private mAreaType As QDeAreaType
    ''' <summary>
    ''' Text that overrides the looked-up message. When it is empty, Text builds the message from
    ''' the lookup tables instead.
    ''' </summary>
    Private mText As String
    ''' <summary>
    ''' Set by the constructor and by TextMessage, and raised by the Text getter when a default long
    ''' text exists. Its value can therefore change just from reading Text.
    ''' </summary>
    Private mDocuExists As Boolean

    ''' <summary>
    ''' Shared instance built with the parameterless constructor, so it carries the text "Messages"
    ''' and the Message area type but has no model object.
    ''' </summary>
    Public Shared Root As New QDbMessage
    ''' <summary>
    ''' Fallback body for Details when neither the long-text lookup nor sDefaultLongtext has an
    ''' entry. It uses a GLOBAL_BODY tag, not BODY.
    ''' </summary>
    Private Const cDefaultMissing As String = "<GLOBAL_BODY><p><strong>There is currently no documentation available for this message</strong></p></GLOBAL_BODY>"
    ''' <summary>
    ''' Runs once per type, before the default tables are used. StringDictionary.Add throws on a
    ''' duplicate key, so every number added here must be distinct.
    ''' </summary>
    Shared Sub New()
        ' Keys are three-digit, zero-padded strings, matching the PadLeft(3, "0"c) lookups in Text
        ' and Details. The &n markers line up with the MsgV1 to MsgV4 values that Text passes
        ' alongside the default.
        sDefaultMessage = New Collections.Specialized.StringDictionary
        sDefaultMessage.Add("001", "Query is correct")
        sDefaultMessage.Add("002", "Add a keyfigure to structure member '&2' in structure '&1'")
        sDefaultMessage.Add("003", "Restrict the characteristic '&1' in Filter, otherwise it will not be evaluated")
        sDefaultMessage.Add("004", "Characteristic '&2' used in '&1' is not found on server")
        sDefaultMessage.Add("005", "Please change the text of '&1', it represents the default text and is not descriptive")
        sDefaultMessage.Add("006", "Operation failed, no detailed error information from backend available")
        sDefaultMessage.Add("007", "Unexpected Error: &1 - &2")
        sDefaultMessage.Add("008", "Element '&1' contains no definition, please provide a valid definition")
        sDefaultMessage.Add("009", "Formula '&1' contains syntax errors")
        sDefaultMessage.Add("010", "Element '&1' is not a query")
        sDefaultMessage.Add("011", "Source variable is a hierarchy node variable")
        sDefaultMessage.Add("012", "Source variable is read only")
        sDefaultMessage.Add("013", "Source variable does not represent a single value")
        sDefaultMessage.Add("014", "Using of '&1' will lead to circular dependancy")
        sDefaultMessage.Add("015", "Condition '&1' is defined on a structure member that is always hidden")
        sDefaultMessage.Add("016", "No source specified for variable '&1'")
        sDefaultMessage.Add("017", "Variable '&1' does not exist, choose an other one")
        sDefaultMessage.Add("018", "Invalid characteristic reference '&1' in variable '&2'")
        sDefaultMessage.Add("019", "Incorrect attribute '&1' in variable '&2'")
        sDefaultMessage.Add("998", "The BW Server has deactivated this Query Designer version. Please use Query Designer 3.x.")
        sDefaultMessage.Add("999", "Documentation or help could not be displayed")
        sDefaultMessage.Add("997", "&1 '&2' successfully saved")
        sDefaultMessage.Add("996", "Change the generated technical name of '&1' before you save, it can't be changed after save")
        sDefaultMessage.Add("995", "Please backup all your 3.x queries first! Use report COMPONENT_BACKUP on backend. See note 884629 for further details!")
        sDefaultMessage.Add("994", "Add a keyfigure to restricted keyfigure '&1'")
        sDefaultMessage.Add("993", "Query Designer has to be restarted, you can't continue to work!")
        sDefaultMessage.Add("992", "'&1' is reusable, saving changes might have side effects on other queries")
        sDefaultMessage.Add("991", "Default values of Variable '&1' are not in allowed value range")
        sDefaultMessage.Add("990", "&1 '&2' has wrong coordinates and should be moved to help cells")
        sDefaultMessage.Add("989", "&1 '&2' has the same coordinates as cell '&3' and should be moved to help cells")
        sDefaultMessage.Add("988", "&1 '&2' has wrong coordinates and should be removed")
        sDefaultMessage.Add("987", "&1 '&2' has the same coordinates as cell '&3' and should be removed")
        sDefaultMessage.Add("986", "&1 '&2' had wrong coordinates and was moved to help cells during load")
        sDefaultMessage.Add("985", "&1 '&2' makes no sense as a help cell, please move it to any cell in the sheet")

        ' Long-text defaults keyed the same way. Details uses them when the long-text lookup
        ' returns nothing, and Text uses their presence to set mDocuExists.
        sDefaultLongtext = New Collections.Specialized.StringDictionary
        sDefaultLongtext.Add("995", "<BODY>" + _
                                "<P><STRONG>Please read note 884629 carefully, it contains the latest information about backing up and restoring 3.x queries!</STRONG></P>" + _
                                "<P>Queries created with Query Designer 3.x, but edited and saved with this version of Query Designer are converted automatically to a new format and can not be opened anymore with Query Designer 3.x!</P>" + _
                                "<P>Especially reusable objects within queries are converted, too! This means, that saving ONE specific query might invalidate the use of Query Designer 3.x for all queries which share this reusable object!</P>" + _
                                "<P>Because there is no way back from converted queries, we invented an infrastructure to backup and restore queries. " + _
                                "We recommend to use this infrastructure before you start editing any 3.x query with this version of Query Designer! " + _
                                "Use the ABAP program COMPONENT_BACKUP to backup all existing queries in your system. " + _
                                "Use the ABAP program COMPONENT_RESTORE to restore specific queries or reusable query elements (structures, restricted or calculated keyfigures, variables) to their previous 3.x version.</P>" + _
                                "</BODY>")
    End Sub

    ''' <summary>
    ''' Builds a container message with no number or model object. It is used for Root.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mText = "Messages"
        AreaType = QDeAreaType.Message
    End Sub

    ''' <summary>
    ''' Shared setup for the numbered constructors. mType must be assigned before InitIconId runs,
    ''' because InitIconId reads it through MessageType.
    ''' </summary>
    Private Sub Init(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, _
                     ByVal iClass As String, ByVal iNumber As Integer, _
                     ByVal iMsgV1 As String, ByVal iMsgV2 As String, ByVal iMsgV3 As String, ByVal iMsgV4 As String)

        mType = iType
        mClass = iClass
        mNumber = iNumber
        mModelObject = iModelObject
        AreaType = iAreaType
        mMsgV1 = iMsgV1
        mMsgV2 = iMsgV2
        mMsgV3 = iMsgV3
        mMsgV4 = iMsgV4

        ' InitIconId returns 0 for message types it does not map, so such messages get the default
        ' icon id.
        pIconId = InitIconId()
    End Sub

    ''' <summary>
    ''' Overload for numeric message numbers. It fixes the message class to "R9E", the only class
    ''' CorrectionCommands offers commands for.
    ''' </summary>
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iNumber As Integer, _
                   Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        MyBase.New()
        Init(iModelObject, iAreaType, iType, "R9E", iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
    End Sub

    ''' <summary>
    ''' Same as the previous overload but with a caller-supplied message class.
    ''' </summary>
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, _
                   ByVal iClass As String, ByVal iNumber As Integer, _
                   Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        MyBase.New()
        Init(iModelObject, iAreaType, iType, iClass, iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
    End Sub

    ''' <summary>
    ''' Overload for messages that arrive with a string number and possibly a ready-made text. CInt
    ''' throws if iNumber is not numeric; for example "004" becomes 4.
    ''' </summary>
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, _
                   ByVal iClass As String, ByVal iNumber As String, Optional ByVal iText As String = "", _
                   Optional ByVal iDocuExists As Boolean = False, Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        MyBase.New()
        ' mText and mDocuExists are set after Init, so a non-empty iText makes the Text getter
        ' skip the lookup tables.
        Init(iModelObject, iAreaType, iType, iClass, CInt(iNumber), iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        mText = iText
        mDocuExists = iDocuExists
    End Sub

    ''' <summary>
    ''' Display name built from the type, the number padded to three digits and the class. For
    ''' example, number 2 in class R9E gives the type code followed by "002(R9E)". Assignments are
    ''' ignored.
    ''' </summary>
    Public Property Name() As String
        Get
            Name = String.Format("{0}{1:000}({2})", QDgEnum.ToAbap(mType), mNumber, mClass)
        End Get
        Set(ByVal Value As String)
            'do nothing
        End Set
    End Property

    Public ReadOnly Property MessageType() As QDeMessageType
        Get
            MessageType = mType
        End Get
    End Property

    Public ReadOnly Property [Class]() As String
        Get
            [Class] = mClass
        End Get
    End Property

    Public ReadOnly Property Number() As Integer
        Get
            Number = mNumber
        End Get
    End Property

    Public ReadOnly Property ModelObject() As QDbModelBase
        Get
            ModelObject = mModelObject
        End Get
    End Property

    Public Property ViewExists() As Boolean
        Get
            ViewExists = mViewExists
        End Get
        Set(ByVal Value As Boolean)
            mViewExists = Value
        End Set
    End Property

    ''' <summary>
    ''' The literal "&lt;Replace&gt;" stands for the model object's text description and is resolved
    ''' on each read. ModelObject must not be Nothing when this placeholder is used. MsgV2 to MsgV4
    ''' follow the same rule.
    ''' </summary>
    Public ReadOnly Property MsgV1() As String
        Get
            MsgV1 = mMsgV1
            If MsgV1 = "<Replace>" Then
                MsgV1 = ModelObject.Description(QDeDescriptionType.Text)
            End If
        End Get
    End Property
    Public ReadOnly Property MsgV2() As String
        Get
            MsgV2 = mMsgV2
            If MsgV2 = "<Replace>" Then
                MsgV2 = ModelObject.Description(QDeDescriptionType.Text)
            End If
        End Get
    End Property
    Public ReadOnly Property MsgV3() As String
        Get
            MsgV3 = mMsgV3
            If MsgV3 = "<Replace>" Then
                MsgV3 = ModelObject.Description(QDeDescriptionType.Text)
            End If
        End Get
    End Property
    Public ReadOnly Property MsgV4() As String
        Get
            MsgV4 = mMsgV4
            If MsgV4 = "<Replace>" Then
                MsgV4 = ModelObject.Description(QDeDescriptionType.Text)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Getter result is the type prefix plus the message. Assigning a value stores an override that
    ''' bypasses the lookup.
    ''' </summary>
    Public Property Text() As String
        Get
            Dim lMessage, lDefault As String, lNumber As String

            lDefault = ""
            ' Lookup path. For number 3, the key is "003", so the default becomes the
            ' filter-restriction text. TextMessage receives that default, the docu flag and the
            ' resolved message variables.
            If mText = "" Then
                lNumber = Number.ToString.PadLeft(3, "0"c)
                If sDefaultMessage.ContainsKey(lNumber) Then
                    lDefault = sDefaultMessage(lNumber)
                End If
                lMessage = QDgGlobal.TextMessage([Class], Number, lDefault, mDocuExists, MsgV1, MsgV2, MsgV3, MsgV4)
                ' The flag only ever moves from False to True here, once a built-in long text
                ' exists for the number.
                If Not mDocuExists Then
                    mDocuExists = sDefaultLongtext.ContainsKey(lNumber)
                End If
            Else
                lMessage = mText
            End If
            ' Last resort when both the override and the lookup produced nothing. Class R9E with
            ' number 7 yields "R9E 007".
            If lMessage = "" Then
                lMessage = String.Format("{0} {1:000}", [Class], Number)
            End If
            ' TypeText adds a prefix such as "Error: " including its trailing space, or nothing
            ' for Success and unmapped types.
            Text = TypeText() + lMessage
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the flag as it currently stands. It may become True only after Text has been read
    ''' once.
    ''' </summary>
    Public ReadOnly Property DocuExistis() As Boolean
        Get
            DocuExistis = mDocuExists
        End Get
    End Property


    Public Property AreaType() As QDeAreaType
        Get
            AreaType = mAreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            mAreaType = Value
        End Set
    End Property

    Public Property DocuDisplayImmediately() As Boolean
        Get
            DocuDisplayImmediately = mDocuDisplayImmediately
        End Get
        Set(ByVal Value As Boolean)
            mDocuDisplayImmediately = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds an HTML page for the message. The long text comes from TextMessageLong, or else from
    ''' sDefaultLongtext, or else from cDefaultMissing. A header with Text and Name is then spliced
    ''' in where the BODY tag opens.
    ''' </summary>
    Public Function Details() As String
        Dim lMessage As String
        Dim lDocu As String
        Dim lNumber As String

        ' Passes the stored variable fields rather than the MsgV properties, so any "<Replace>"
        ' placeholder reaches TextMessageLong unresolved.
        lMessage = QDgGlobal.TextMessageLong([Class], Number, "", New String() {mMsgV1, mMsgV2, mMsgV3, mMsgV4})
        lDocu = String.Format("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><BODY><h3>  {0} [{1}]</h3>", Text, Name)
        If lMessage = "" Then
            lNumber = Number.ToString.PadLeft(3, "0"c)
            If sDefaultLongtext.ContainsKey(lNumber) Then
                lMessage = sDefaultLongtext(lNumber)
            Else
                lMessage = cDefaultMissing
            End If
        End If

        ' String.Replace is case-sensitive and matches only the exact "<BODY>" tag. Text without
        ' that tag, such as cDefaultMissing, comes back without the header.
        lMessage = lMessage.Replace("<BODY>", lDocu)
        Return lMessage
    End Function

    ''' <summary>
    ''' Returns the best view in which to show this message's element, or Nothing when the model
    ''' object is not a QDbElement or has no message views.
    ''' </summary>
    Public Function View(ByVal iForm As QDfForm) As IQDView
        Dim lModelObjectAsElement As QDbElement
        Dim lViews As QDcView
        Dim lTestViews As QDcView
        Dim lTestView As IQDView
        Dim lAreaType As QDeAreaType
        View = Nothing
        ' Collects the views that the main form currently shows, so they can be preferred over
        ' hidden ones.
        lTestViews = New QDcView(QDgGlobal.DisplayClassAndMethod)
        If TypeOf ModelObject Is QDbElement Then
            lModelObjectAsElement = CType(ModelObject, QDbElement)
            lViews = lModelObjectAsElement.FindMessageViews
            If TypeOf iForm Is QDfMain Then
                ' Iterates over a ToArray copy because the loop removes entries from lViews while
                ' running.
                For Each lTestView In lViews.ToArray
                    lAreaType = lTestView.DisplayContext.AreaType
                    ' A visible view moves from lViews to lTestViews. Afterwards lViews holds only
                    ' views in areas the form does not show.
                    If CType(iForm, QDfMain).ViewVisible(lAreaType) Then
                        lTestViews.Add(lTestView, True)
                        lViews.Remove(lTestView)
                    End If
                Next
                ' When at least one view is visible, ViewsSort picks among those. Hidden views are
                ' considered only if no visible one was chosen.
                If lTestViews.Count > 0 Then
                    View = ViewsSort(lTestViews)
                End If
            End If
            ' Also covers forms other than QDfMain, where no visibility split happens and all
            ' found views are ranked together.
            If lViews.Count > 0 AndAlso View Is Nothing Then
                View = ViewsSort(lViews)
            End If
        End If
    End Function

    ''' <summary>
    ''' Per-instance store of the command lists built by CorrectionCommands. Static locals in an
    ''' instance method are per instance in VB, so each cached index refers to this instance's list.
    ''' </summary>
    Private mCorrections As Collections.ArrayList
    ''' <summary>
    ''' Returns the command names a user can apply to fix this message, for example EditElement and
    ''' RemoveModelObject for number 2. Each case builds its list on first use and returns the same
    ''' ArrayList object on later calls.
    ''' </summary>
    Public Function CorrectionCommands() As Collections.ArrayList
        Dim lProperty As Integer


        If mCorrections Is Nothing Then
            mCorrections = New Collections.ArrayList
        End If
        ' Only class R9E maps to commands. For any other class lProperty stays 0, which falls to
        ' Case Else and returns an empty list.
        If [Class] = "R9E" Then
            lProperty = Number
        End If
        Select Case lProperty
            Case 2
                ' The Static index starts at -1 to mean "not built yet". ArrayList.Add returns the
                ' position of the new entry, which later calls reuse. Each case below follows this
                ' pattern.
                Static sEditElementAndRemove As Integer = -1
                If sEditElementAndRemove < 0 Then
                    sEditElementAndRemove = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections(sEditElementAndRemove), Collections.ArrayList)
            Case 3
                Static SelectValuesAndRemove As Integer = -1
                If SelectValuesAndRemove < 0 Then
                    SelectValuesAndRemove = mCorrections.Add(CorrectionCreate("SelectValues", "RemoveModelObject"))
                End If
                Return CType(mCorrections(SelectValuesAndRemove), Collections.ArrayList)
            Case 4
                Static RemoveModelObject As Integer = -1
                If RemoveModelObject < 0 Then
                    RemoveModelObject = mCorrections.Add(CorrectionCreate("RemoveModelObject"))
                End If
                Return CType(mCorrections(RemoveModelObject), Collections.ArrayList)
            Case 8
                Static sEditElementAndRemove8 As Integer = -1
                If sEditElementAndRemove8 < 0 Then
                    sEditElementAndRemove8 = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections(sEditElementAndRemove8), Collections.ArrayList)
            Case 9
                Static sEditElementAndRemove9 As Integer = -1
                If sEditElementAndRemove9 < 0 Then
                    sEditElementAndRemove9 = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections(sEditElementAndRemove9), Collections.ArrayList)
            Case 14
                Static sEditElementAndRemove14 As Integer = -1
                If sEditElementAndRemove14 < 0 Then
                    sEditElementAndRemove14 = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections(sEditElementAndRemove14), Collections.ArrayList)
            Case 15
                Static sEditElementAndRemove15 As Integer = -1
                If sEditElementAndRemove15 < 0 Then
                    sEditElementAndRemove15 = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections(sEditElementAndRemove15), Collections.ArrayList)
            Case 16
                Static sEditElement As Integer = -1
                If sEditElement < 0 Then
                    sEditElement = mCorrections.Add(CorrectionCreate("EditElement"))
                End If
                Return CType(mCorrections(sEditElement), Collections.ArrayList)
            Case 17
                Static sEditElement17 As Integer = -1
                If sEditElement17 < 0 Then
                    sEditElement17 = mCorrections.Add(CorrectionCreate("EditElement"))
                End If
                Return CType(mCorrections(sEditElement17), Collections.ArrayList)
            Case 18
                Static sEditElement18 As Integer = -1
                If sEditElement18 < 0 Then
                    sEditElement18 = mCorrections.Add(CorrectionCreate("EditElement"))
                End If
                Return CType(mCorrections(sEditElement18), Collections.ArrayList)
            Case 996
                Static sEditElementAndRemoveModelObject As Integer = -1
                If sEditElementAndRemoveModelObject < 0 Then
                    sEditElementAndRemoveModelObject = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections.Item(sEditElementAndRemoveModelObject), Collections.ArrayList)
            Case 994
                Static sEditElementAndRemoveModelObject994 As Integer = -1
                If sEditElementAndRemoveModelObject994 < 0 Then
                    sEditElementAndRemoveModelObject994 = mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return CType(mCorrections.Item(sEditElementAndRemoveModelObject994), Collections.ArrayList)
            Case 990
                Static sRemoveModelObject As Integer = -1
                If sRemoveModelObject < 0 Then
                    sRemoveModelObject = mCorrections.Add(CorrectionCreate("RemoveModelObject"))
                End If
                Return CType(mCorrections.Item(sRemoveModelObject), Collections.ArrayList)
            Case 989
                Static sRemoveModelObject1 As Integer = -1
                If sRemoveModelObject1 < 0 Then
                    sRemoveModelObject1 = mCorrections.Add(CorrectionCreate("RemoveModelObject"))
                End If
                Return CType(mCorrections.Item(sRemoveModelObject1), Collections.ArrayList)
            Case 988
                Static sRemoveModelObject2 As Integer = -1
                If sRemoveModelObject2 < 0 Then
                    sRemoveModelObject2 = mCorrections.Add(CorrectionCreate("RemoveModelObject"))
                End If
                Return CType(mCorrections.Item(sRemoveModelObject2), Collections.ArrayList)
            Case 987
                Static sRemoveModelObject3 As Integer = -1
                If sRemoveModelObject3 < 0 Then
                    sRemoveModelObject3 = mCorrections.Add(CorrectionCreate("RemoveModelObject"))
                End If
                Return CType(mCorrections.Item(sRemoveModelObject3), Collections.ArrayList)
            ' Numbers without corrections still get a non-null list, so callers can iterate the
            ' result without a null check.
            Case Else
                Static sEmpty As Integer = -1
                If sEmpty < 0 Then
                    sEmpty = mCorrections.Add(New Collections.ArrayList)
                End If
                Return CType(mCorrections(sEmpty), Collections.ArrayList)
        End Select
    End Function

    ''' <summary>
    ''' Chooses one view by area rank: 100 for row, column or aggregated; 80 for cell, flat or
    ''' external cell; 70 for the filter areas; 10 for the InfoProvider area.
    ''' </summary>
    Private Function ViewsSort(ByVal iViews As QDcView) As IQDView
        Dim lAreaType As QDeAreaType
        Dim lBestAreaSort As Integer
        Dim lBestView As IQDView

        lBestView = Nothing
        ' Ranked areas replace the choice only on a strictly higher rank, so the first view of the
        ' top rank wins. For the order Filter, Row, Column: Filter sets 70, Row sets 100, and
        ' Column leaves Row chosen.
        For Each lView As IQDView In iViews
            lAreaType = lView.DisplayContext.AreaType
            Select Case lAreaType
                Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                    If lBestAreaSort < 100 Then
                        lBestAreaSort = 100
                        lBestView = lView
                    End If
                Case QDeAreaType.CellNormal, QDeAreaType.Flat, QDeAreaType.CellExternal
                    If lBestAreaSort < 80 Then
                        lBestAreaSort = 80
                        lBestView = lView
                    End If
                Case QDeAreaType.Filter, QDeAreaType.FilterSpace, QDeAreaType.FilterState
                    If lBestAreaSort < 70 Then
                        lBestAreaSort = 70
                        lBestView = lView
                    End If
                Case QDeAreaType.InfoProvider
                    If lBestAreaSort < 10 Then
                        lBestAreaSort = 10
                        lBestView = lView
                    End If
                ' An unranked area is taken only while no ranked view has been seen. Among several
                ' unranked views the last one wins, and any later ranked view replaces it.
                Case Else
                    If lBestAreaSort = 0 Then
                        lBestView = lView
                    End If
            End Select
        Next
        Return lBestView
    End Function

    ''' <summary>
    ''' Wraps the given command names in a new ArrayList in argument order. With no arguments it
    ''' returns an empty list.
    ''' </summary>
    Private Function CorrectionCreate(ByVal ParamArray iCommandName() As String) As Collections.ArrayList
        Dim lCommands As Collections.ArrayList

        lCommands = New Collections.ArrayList
        lCommands.AddRange(iCommandName)
        Return lCommands
    End Function

    ''' <summary>
    ''' Looks up the type label in the text pool with an English default. It adds a trailing space
    ''' only when the label is non-empty, so Text never starts with a stray space.
    ''' </summary>
    Private Function TypeText() As String
        Select Case MessageType
            Case QDeMessageType.Abort
                TypeText = QDgGlobal.TextPool("085", "Fatal:")
            Case QDeMessageType.Error
                TypeText = QDgGlobal.TextPool("086", "Error:")
            Case QDeMessageType.Information
                TypeText = QDgGlobal.TextPool("087", "Info:")
            Case QDeMessageType.Warning
                TypeText = QDgGlobal.TextPool("088", "Warning:")
            Case Else
                TypeText = ""
        End Select
        If TypeText.Length > 0 Then TypeText = TypeText & " "
    End Function

    ''' <summary>
    ''' Maps the message type to an icon id. Unmapped types leave the function's default return
    ''' value of 0.
    ''' </summary>
    Private Function InitIconId() As Integer
        Select Case MessageType
            Case QDeMessageType.Abort
                InitIconId = QDgConstants.IconId.MessageAbort
            Case QDeMessageType.Error
                InitIconId = QDgConstants.IconId.MessageError
            Case QDeMessageType.Information
                InitIconId = QDgConstants.IconId.MessageInformation
            Case QDeMessageType.Success
                InitIconId = QDgConstants.IconId.MessageSuccess
            Case QDeMessageType.Warning
                InitIconId = QDgConstants.IconId.MessageWarning
            ' The function result stays at its default of 0 here.
            Case Else
                'do not set an icon
        End Select
    End Function

    ''' <summary>
    ''' Identity string made of type code, class, unpadded number, the model object's key if any,
    ''' and the area name. For example, number 7 becomes "7", not "007". Assignments are ignored.
    ''' </summary>
    Public Overrides Property Key() As String
        Get
            If mModelObject Is Nothing Then
                Return QDgEnum.ToAbap(mType) + mClass + CStr(mNumber) + [AreaType].ToString
            Else
                Return QDgEnum.ToAbap(mType) + mClass + CStr(mNumber) + mModelObject.Key + [AreaType].ToString
            End If
        End Get
        Set(ByVal Value As String)
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing, so a message has no dependency collection.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Adds the Message flag before calling the base, so the base menu logic already sees that the
    ''' target is a message.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.Message

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <summary>
    ''' Lets the base fill the header first, then sets the view's name and text from this message,
    ''' which overrides whatever the base set.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)
        cView.Name = Name
        ' With instance debugging on, the view's collection key is appended to the text to tell
        ' entries apart.
        If QDgConstants.InstanceDebug Then
            cView.Text = Text + "-" + CType(cView, IQDCollectionEntry).Key
        Else
            cView.Text = Text
        End If
    End Function


    ''' <summary>
    ''' Debug string combining Name and Text. Reading it runs the Text getter, which can also set
    ''' mDocuExists.
    ''' </summary>
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Return String.Format("MSG {0}: {1}", Name, Text)
        End Get

    End Property

End Class
