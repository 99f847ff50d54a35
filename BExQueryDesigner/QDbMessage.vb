' Models one diagnostic message raised while checking or loading a query, as an entry in the model
' tree with its own key, icon, display text and HTML details. A message holds a type, a class, a
' number, up to four message variables, and optionally the model object and property it concerns.
' Text, Details and Name assemble the visible strings on demand from QDgGlobal lookups, falling
' back to the built-in tables filled by the shared constructor. View picks the best view of the
' affected element to navigate to, and CorrectionCommands supplies the command names offered to
' repair the problem. The key embeds the model object's key, so a handler registered at
' construction re-announces the message's key whenever that object's key changes.
Imports dramevel.bi.et.common.appl

Partial Friend Class QDbMessage
    Inherits QDbModelBase

#Region "Shared"
    ''' <summary>
    ''' Shared top-level message node, created first in the shared constructor; it has no number, so
    ''' its Text shows its fixed caption "Messages".
    ''' </summary>
    Public Shared Root As QDbMessage
    ''' <summary>
    ''' Fallback short texts keyed by the message number as a three-digit string ("002", "996");
    ''' Text uses one only when no text was given at construction and passes it to
    ''' QDgGlobal.TextMessage as the default.
    ''' </summary>
    Private Shared sDefaultMessage As System.Collections.Specialized.StringDictionary
    ''' <summary>
    ''' Fallback HTML long texts keyed like sDefaultMessage; Details uses one when the server long
    ''' text is empty, and Text marks documentation as existing when one is present.
    ''' </summary>
    Private Shared sDefaultLongtext As System.Collections.Specialized.StringDictionary

    ''' <summary>
    ''' Same default class that the constructors without a class argument pass to Init;
    ''' CorrectionCommands only recognises numbers under this class, so Root (number 0) and messages
    ''' of other classes fall to its default branch.
    ''' </summary>
    Private mClass As String = "R9E"
    Private mNumber As Integer = 0
    Private mType As QDeMessageType
    Private mMsgV1 As String
    Private mMsgV2 As String
    Private mMsgV3 As String
    Private mMsgV4 As String
    ''' <summary>
    ''' When set, the owning element: its key becomes part of this message's key, and View searches
    ''' its views.
    ''' </summary>
    Private mModelObject As QDbModelBase
    ''' <summary>
    ''' Optional property the message is about; its Name is appended to the key so messages on
    ''' different properties of one element stay distinct.
    ''' </summary>
    Private mProperty As QDpPropertyBase
    Private mAreaType As QDeAreaType
    ''' <summary>
    ''' Explicit text; when non-empty it replaces the whole default lookup in Text, and only the
    ''' type prefix is still added.
    ''' </summary>
    Private mText As String
    ''' <summary>
    ''' Whether long documentation exists; passed to QDgGlobal.TextMessage and also set by Text when
    ''' a built-in long text exists for the number.
    ''' </summary>
    Private mDocuExists As Boolean
    Private mDocuDisplayImmediately As Boolean
    Private mViewExists As Boolean
    ''' <summary>
    ''' Created lazily by CorrectionCommands; holds the correction lists cached for this instance,
    ''' addressed by indices kept in that method's Static variables.
    ''' </summary>
    Private mCorrections As Collections.ArrayList
    ''' <summary>
    ''' Long text used by Details when neither the server nor sDefaultLongtext supplies one for the
    ''' number.
    ''' </summary>
    Private Const cDefaultMissing As String = "<GLOBAL_BODY><p><strong>There is currently no documentation available for this message</strong></p></GLOBAL_BODY>"

    ''' <summary>
    ''' Runs once before first use of the class: creates Root, then fills both fallback tables;
    ''' StringDictionary.Add throws on a repeated key, so every number may be added only once.
    ''' </summary>
    Shared Sub New()
        Root = New QDbMessage()
        sDefaultMessage = New System.Collections.Specialized.StringDictionary()
        ' Texts use the placeholders &1 to &4, matching the four message variables that Text
        ' passes with the default to QDgGlobal.TextMessage.
        sDefaultMessage.Add("001", "Local error check: Query '&1' is correct.")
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
        sDefaultMessage.Add("020", "Length of text input field must be between 1 and 32 for variable '&1'")
        sDefaultMessage.Add("021", "Component '&1' already exists, choose an other technical name")
        sDefaultMessage.Add("022", "No technical name set")
        sDefaultMessage.Add("023", "&1 '&2' is corrupt")
        sDefaultMessage.Add("024", "Ambiguous default values for &1 '&2'")
        sDefaultMessage.Add("025", "No or ambigous presentation hierarchy set for &1 '&2'")
        sDefaultMessage.Add("026", "Default values for &1 '&2' are not allowed for presentation hierarchy '&3'")
        sDefaultMessage.Add("027", "Only one key figure allowed in global filter")
        sDefaultMessage.Add("028", "All elements of structure '&1' are always hidden. Make at least one visible.")
        sDefaultMessage.Add("029", "No characteristics assigned for condition '&1'")
        sDefaultMessage.Add("030", "Invalid value '&1' for property '&2' of element '&3'")
        sDefaultMessage.Add("031", "Invalid characters used for technical name")
        sDefaultMessage.Add("032", "Initially structure '&1' will not be displayed in rows or columns")
        sDefaultMessage.Add("033", "&1 '&2' excludes hierarchy nodes. This not supported in &3")
        sDefaultMessage.Add("034", "Property &1 of &2 '&3' is not a number")
        sDefaultMessage.Add("035", "&1 is not a number")
        sDefaultMessage.Add("036", "Default text '&1' of &2 '&3' is longer than allowed")
        sDefaultMessage.Add("037", "Map Name of &1 '&2' has been changed. This might invalidate external accesses.")
        sDefaultMessage.Add("038", "&1 '&2' is defined or displayed on a structure member that is hidden")
        sDefaultMessage.Add("039", "Source '&1' for target '&2' is not an allowed variable")
        sDefaultMessage.Add("040", "&1 '&2' uses a new feature and is not editable with this version of Query Designer.")
        sDefaultMessage.Add("041", "&1 '&2' contains formulas using cell calculations and can not be saved as reusable.")
        sDefaultMessage.Add("042", "&1 '&2' contains formulas using cell calculations.")
        sDefaultMessage.Add("043", "Server error check: Query '&1' is correct.")
        sDefaultMessage.Add("044", "ComponentGet returned sy-subrc &1")
        sDefaultMessage.Add("045", "Error at serializing object &1 attribut &2")
        sDefaultMessage.Add("046", "Error at creating object &1")
        sDefaultMessage.Add("047", "&1 '&2' defined with incorrect values")
        sDefaultMessage.Add("048", "Could not get authority &1 for &2 '&3'")
        sDefaultMessage.Add("049", "&1 '&2' uses the obsolete setting calculation before aggregation")
        sDefaultMessage.Add("050", "&1 '&2' is used for two different characteristics")
        sDefaultMessage.Add("051", "Length of text input field must be between 1 and &1 for &2 '&3'")
        sDefaultMessage.Add("052", "&1 '&2' could not be loaded correctly and was removed from &3 '&4'")
        sDefaultMessage.Add("053", "&1 '&2' loaded with errors and was repaired during loading")
        sDefaultMessage.Add("054", "After saving &1 '&2' will not be editable with 3.x BEx Query Designer any more")
        sDefaultMessage.Add("055", "Variable '&1' does not exist, please check personalization variable in '&2'")
        sDefaultMessage.Add("056", "&1 '&2' uses the obsolete setting calculation before aggregation. This is not allowed for this formula.")
        sDefaultMessage.Add("057", "&1 '&2' was automatically repaired")
        sDefaultMessage.Add("999", "Documentation or help could not be displayed")
        sDefaultMessage.Add("998", "The BW Server has deactivated this Query Designer version. Please use Query Designer 3.x.")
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
        sDefaultMessage.Add("984", "&1 '&2' uses a new feature and will not be editable with older versions of Query Designer!")
        sDefaultMessage.Add("983", "Hierarchy '&1' for &2 '&3' does not exist, choose an other one")
        sDefaultMessage.Add("982", "&1 '&2' cannot be used in &3 '&4', you should remove it")
        sDefaultMessage.Add("981", "Text for &1 '&2' contains more than 60 characters an will be truncated druing save")
        sDefaultMessage.Add("980", "&1 '&2' was updated during load and should be saved!")
        sDefaultMessage.Add("979", "&1 '&2' was missing in structure, was added during load")
        sDefaultMessage.Add("978", "Load failed! Duplicate technical name '&1' found on server for '&2' and '&3'")
        sDefaultMessage.Add("976", "'&1' unnecessary because formula '&2' is not input enabled")
        sDefaultMessage.Add("975", "Formula '&1' cannot be input enabled, it is not invertable due to a cell reference")
        sDefaultMessage.Add("974", "'&1' unnecessary because &2 '&3' is not input enabled")
        sDefaultMessage.Add("973", "Formula '&1' cannot be input enabled, inverse formula for token '&2' is missing")
        sDefaultMessage.Add("972", "Formula '&1' cannot be input enabled, there are cell definitions in the same row/column")
        sDefaultMessage.Add("971", "'&1' uses its base value '&2' in the calculation, there are just rare cases where this is appropriate")
        sDefaultMessage.Add("970", "Formula '&1' cannot be input enabled, the operand '&2' contains cell definitions in the same row/column")
        sDefaultMessage.Add("969", "&1 '&2' has a different switch assigned as &3 '&4', this might lead to problems")
        sDefaultMessage.Add("968", "&1 '&2' is missing a switch like in &3 '&4', you have to correct this")
        sDefaultMessage.Add("967", "All members of structure '&1' are assigned to the same switch, query will fail if switch is not active!")
        sDefaultMessage.Add("966", "All members of structure '&1' are assigned to switches, query will fail if not at least one is active!")
        ' Only 995 has a built-in long text, so for every other number Details relies on the
        ' server long text or on cDefaultMissing.
        sDefaultLongtext = New System.Collections.Specialized.StringDictionary()
        sDefaultLongtext.Add("995", "<BODY><P><STRONG>Please read note 884629 carefully, it contains the latest information about backing up and restoring 3.x queries!</STRONG></P><P>Queries created with Query Designer 3.x, but edited and saved with this version of Query Designer are converted automatically to a new format and can not be opened anymore with Query Designer 3.x!</P><P>Especially reusable objects within queries are converted, too! This means, that saving ONE specific query might invalidate the use of Query Designer 3.x for all queries which share this reusable object!</P><P>Because there is no way back from converted queries, we invented an infrastructure to backup and restore queries. We recommend to use this infrastructure before you start editing any 3.x query with this version of Query Designer! Use the ABAP program COMPONENT_BACKUP to backup all existing queries in your system. Use the ABAP program COMPONENT_RESTORE to restore specific queries or reusable query elements (structures, restricted or calculated keyfigures, variables) to their previous 3.x version.</P></BODY>")
    End Sub
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Used for Root: no number is set, so Name and Key use number 0, and the fixed text keeps Text
    ''' from doing any number lookup.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.mText = "Messages"
        Me.AreaType = QDeAreaType.Message
    End Sub
    ''' <summary>
    ''' Shared body of the numbered constructors; the message type must be stored before InitIconId
    ''' runs, because the icon is chosen from it.
    ''' </summary>
    Private Sub Init(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iClass As String, ByVal iNumber As Integer, _
     ByVal iMsgV1 As String, ByVal iMsgV2 As String, ByVal iMsgV3 As String, ByVal iMsgV4 As String)
        Me.mType = iType
        Me.mClass = iClass
        Me.mNumber = iNumber
        Me.mModelObject = iModelObject
        ' Subscribes so that when the element's key changes, ModelObjectKeyChanged re-raises this
        ' message's key change; without it collections would keep the message under a stale key.
        If iModelObject IsNot Nothing Then AddHandler iModelObject.KeyChanged, AddressOf ModelObjectKeyChanged
        Me.AreaType = iAreaType
        Me.mMsgV1 = iMsgV1
        Me.mMsgV2 = iMsgV2
        Me.mMsgV3 = iMsgV3
        Me.mMsgV4 = iMsgV4
        ' The icon is computed once here; it follows the type given at construction.
        Me.pIconId = Me.InitIconId()
    End Sub
    ''' <summary>
    ''' Most common form: takes the default class, and the text is built later from the number and
    ''' variables.
    ''' </summary>
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iNumber As Integer, _
     Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        Init(iModelObject, iAreaType, iType, "R9E", iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
    End Sub
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iClass As String, ByVal iNumber As Integer, _
     Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        Init(iModelObject, iAreaType, iType, iClass, iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
    End Sub
    ''' <summary>
    ''' For messages arriving with class, number as a string and ready text, such as results
    ''' returned by a server check.
    ''' </summary>
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iClass As String, ByVal iNumber As String, _
     Optional ByVal iText As String = "", Optional ByVal iDocuExists As Boolean = False, _
     Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        ' CInt turns a numeric string like "044" into 44 and throws InvalidCastException for
        ' non-numeric input, so the message is not created.
        Init(iModelObject, iAreaType, iType, iClass, CInt(iNumber), iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        ' Set after Init so the supplied text wins; an empty iText leaves Text to perform the
        ' normal lookup.
        Me.mText = iText
        Me.mDocuExists = iDocuExists
    End Sub
    ''' <summary>
    ''' Also records the property, which Key then includes, so two messages on different properties
    ''' of one element get different keys.
    ''' </summary>
    Public Sub New(ByVal iModelObject As QDbModelBase, ByVal iProperty As QDpPropertyBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iNumber As Integer, _
     Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "")
        Init(iModelObject, iAreaType, iType, "R9E", iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        Me.mProperty = iProperty
    End Sub
#End Region

#Region "Methods and public Properties"
    ''' <summary>
    ''' Builds the technical name from the type's code (QDgEnum.ToAbap), the number zero-padded to
    ''' three digits, and the class in parentheses: number 8 of class R9E gives the type code
    ''' followed by "008(R9E)".
    ''' </summary>
    Public Property Name() As String
        Get
            Return String.Format("{0}{1:000}({2})", QDgEnum.ToAbap(Me.mType), Me.mNumber, Me.mClass)
        End Get
        Set(ByVal Value As String)
            ' Name is always derived, so any write is reported through Log.Debug.Fail and
            ' otherwise ignored.
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- Name cannot be set", "")
        End Set
    End Property
    Public ReadOnly Property MessageType() As QDeMessageType
        Get
            Return Me.mType
        End Get
    End Property
    Public ReadOnly Property [Class]() As String
        Get
            Return Me.mClass
        End Get
    End Property
    Public ReadOnly Property Number() As Integer
        Get
            Return Me.mNumber
        End Get
    End Property
    Public ReadOnly Property ModelObject() As QDbModelBase
        Get
            Return Me.mModelObject
        End Get
    End Property
    ''' <summary>
    ''' Plain flag kept for callers; no logic in this class reads it.
    ''' </summary>
    Public Property ViewExists() As Boolean
        Get
            Return Me.mViewExists
        End Get
        Set(ByVal Value As Boolean)
            Me.mViewExists = Value
        End Set
    End Property
    ''' <summary>
    ''' The "&lt;Replace&gt;" marker stands for the element's current text description, fetched on
    ''' every read so the message follows renames; a model object must be set whenever a variable
    ''' carries the marker.
    ''' </summary>
    Public ReadOnly Property MsgV1() As String
        Get
            Dim lResult As String = Me.mMsgV1
            If lResult = "<Replace>" Then
                lResult = Me.ModelObject.Description(QDeDescriptionType.Text)
            End If
            Return lResult
        End Get
    End Property
    Public ReadOnly Property MsgV2() As String
        Get
            Dim lResult As String = Me.mMsgV2
            If lResult = "<Replace>" Then
                lResult = Me.ModelObject.Description(QDeDescriptionType.Text)
            End If
            Return lResult
        End Get
    End Property
    Public ReadOnly Property MsgV3() As String
        Get
            Dim lResult As String = Me.mMsgV3
            If lResult = "<Replace>" Then
                lResult = Me.ModelObject.Description(QDeDescriptionType.Text)
            End If
            Return lResult
        End Get
    End Property
    Public ReadOnly Property MsgV4() As String
        Get
            Dim lResult As String = Me.mMsgV4
            If lResult = "<Replace>" Then
                lResult = Me.ModelObject.Description(QDeDescriptionType.Text)
            End If
            Return lResult
        End Get
    End Property
    ''' <summary>
    ''' Display text: the type prefix from TypeText followed by the explicit text, or else by the
    ''' looked-up text with variables.
    ''' </summary>
    Public Property Text() As String
        Get
            Dim defValue As String = ""
            Dim lText As String
            If Me.mText = "" Then
                Dim objectIx As String
                ' Formats the number like the table keys: 2 becomes "002"; numbers of four digits
                ' or more stay unpadded and find no built-in entry.
                objectIx = Me.Number.ToString().PadLeft(3, "0"c)
                ' Lookup uses only the number, not the class, so a message of another class with a
                ' number in the table still gets that table text as its default.
                If QDbMessage.sDefaultMessage.ContainsKey(objectIx) = True Then
                    defValue = QDbMessage.sDefaultMessage(objectIx)
                End If
                ' Passes the resolved variables, so "<Replace>" markers are already swapped for
                ' the element description at this point.
                lText = QDgGlobal.TextMessage(Me.Class, Me.Number, defValue, Me.mDocuExists, New String(3) {Me.MsgV1, Me.MsgV2, Me.MsgV3, Me.MsgV4})
                ' Reading Text can switch mDocuExists on when a built-in long text exists, so
                ' DocuExistis can change only after Text has been read once.
                If Me.mDocuExists = False Then
                    Me.mDocuExists = QDbMessage.sDefaultLongtext.ContainsKey(objectIx) = True
                End If
            Else
                lText = Me.mText
            End If

            ' verificare stranie momentan (pus fix si aceasta cond)
            ' apare com sap.bi.et.QueryDesigner.QDbMessage 066
            If lText = "" Then
                ' Last fallback when every lookup gives an empty string: class R9E, number 66
                ' becomes "R9E 066".
                lText = String.Format("{0} {1:000}", Me.Class, Me.Number)
            End If
            ' Example: an Error message with looked-up text "Formula 'X' contains syntax errors"
            ' yields "Error: Formula 'X' contains syntax errors" with the default prefix.
            Return Me.TypeText + lText
        End Get
        Set(ByVal Value As String)
            ' A non-empty value bypasses the number lookup from then on; setting "" brings the
            ' lookup back.
            Me.mText = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds whatever was passed at construction, as updated by the last read of Text.
    ''' </summary>
    Public ReadOnly Property DocuExistis() As Boolean
        Get
            Return Me.mDocuExists
        End Get
    End Property
    Public Property AreaType() As QDeAreaType
        Get
            Return Me.mAreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            Me.mAreaType = Value
        End Set
    End Property
    Public Property DocuDisplayImmediately() As Boolean
        Get
            Return Me.mDocuDisplayImmediately
        End Get
        Set(ByVal Value As Boolean)
            Me.mDocuDisplayImmediately = Value
        End Set
    End Property
    Public ReadOnly Property [Property]() As QDpPropertyBase
        Get
            Return Me.mProperty
        End Get
    End Property
    ''' <summary>
    ''' Builds the HTML shown as message details: server long text if any, else the built-in long
    ''' text for the number, else cDefaultMissing, with a heading holding Text and Name.
    ''' </summary>
    Public Function Details() As String
        ' Passes the raw stored variables, so any "<Replace>" marker reaches the long-text lookup
        ' unchanged, unlike in Text.
        Dim lText As String = QDgGlobal.TextMessageLong(Me.Class, Me.Number, "", New String(3) {Me.mMsgV1, Me.mMsgV2, Me.mMsgV3, Me.mMsgV4})
        Dim lMeta As String = String.Format("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><BODY><h3>  {0} [{1}]</h3>", Me.Text, Me.Name)
        If lText = "" Then
            Dim objectIx As String
            objectIx = Me.Number.ToString().PadLeft(3, "0"c)
            If QDbMessage.sDefaultLongtext.ContainsKey(objectIx) Then
                lText = QDbMessage.sDefaultLongtext(objectIx)
            Else
                lText = QDbMessage.cDefaultMissing
            End If
        End If

        ' String.Replace is case-sensitive, so the meta tag and heading go in only where the exact
        ' "<BODY>" tag occurs; texts without it, such as cDefaultMissing, are returned without the
        ' heading.
        lText = lText.Replace("<BODY>", lMeta)
        Return lText
    End Function
    ''' <summary>
    ''' Returns the view to jump to for this message, or Nothing when the model object is not a
    ''' QDbElement or has no message views.
    ''' </summary>
    Public Function View(ByVal iForm As QDfForm) As IQDView
        Dim lView As IQDView = Nothing
        Dim filteredViews As New QDcView(QDgGlobal.DisplayClassAndMethod)
        Dim lOp As QDbElement
        If TypeOf Me.ModelObject Is QDbElement Then
            lOp = CType(Me.ModelObject, QDbElement)
            ' Views of the element eligible for message display; this collection is altered below,
            ' so the element call must supply a collection that can be changed.
            Dim views = lOp.FindMessageViews()
            Dim cView As IQDView
            ' In the main form, views whose area is currently visible there are moved into
            ' filteredViews and ranked first.
            If TypeOf iForm Is QDfMain Then
                ' Loops over a snapshot from ToArray because views loses entries inside the loop;
                ' removing from the collection being enumerated would disturb the loop.
                For Each cView In views.ToArray
                    Dim aType As QDeAreaType = cView.DisplayContext.AreaType
                    If CType(iForm, QDfMain).ViewVisible(aType) Then
                        filteredViews.Add(cView, True)
                        views.Remove(cView)
                    End If
                Next
                ' ViewsSort returns a view for any non-empty input, so once a visible view exists
                ' the hidden ones are never considered.
                If filteredViews.Count > 0 Then
                    lView = Me.ViewsSort(filteredViews)
                End If
            End If
            ' Reached for forms other than the main form, or when no view was visible; views then
            ' holds every view or only the hidden ones.
            If views.Count > 0 AndAlso lView Is Nothing Then
                lView = Me.ViewsSort(views)
            End If

        End If
        Return lView
    End Function

    ''' <summary>
    ''' Returns the list of command names proposed to correct this message, e.g. "EditElement" then
    ''' "RemoveModelObject" for number 8; the return type is ArrayList while ArrayList.Item yields
    ''' Object, so the returns rely on implicit conversion.
    ''' </summary>
    Public Function CorrectionCommands() As ArrayList
        Dim lCorrectionId As Integer = 0

        If Me.mCorrections Is Nothing Then
            Me.mCorrections = New ArrayList
        End If
        ' Messages of any other class keep id 0 and get the empty list from the default branch.
        If Me.Class = "R9E" Then
            lCorrectionId = Me.Number
        End If

        ' Every branch follows one pattern: a Static local, kept per instance in an instance
        ' method, stores the index that ArrayList.Add returned, so the first call builds the list
        ' and later calls return that same list object, letting caller changes persist.
        Select Case lCorrectionId
            Case 2 'Add a keyfigure to structure member '&2' in structure '&1'
                Static lCorrectionStructure2 As Integer = -1
                If lCorrectionStructure2 < 0 Then
                    lCorrectionStructure2 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionStructure2)
            Case 3 'Restrict the characteristic '&1' in Filter, otherwise it will not be evaluated
                Static lCorrectionRestrictionAdd3 As Integer = -1
                If lCorrectionRestrictionAdd3 < 0 Then
                    lCorrectionRestrictionAdd3 = Me.mCorrections.Add(Me.CorrectionCreate("SelectValues", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionRestrictionAdd3)
            Case 4 'Characteristic '&2' used in '&1' is not found on server
                ' Only removal is offered, as for 27 and 987 to 990.
                Static lCorrectionMissingCharacteristic4 As Integer = -1
                If lCorrectionMissingCharacteristic4 < 0 Then
                    lCorrectionMissingCharacteristic4 = Me.mCorrections.Add(Me.CorrectionCreate("RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionMissingCharacteristic4)
            Case 8 'Element '&1' contains no definition, please provide a valid definition
                Static lCorrectionWrongDefinition8 As Integer = -1
                If lCorrectionWrongDefinition8 < 0 Then
                    lCorrectionWrongDefinition8 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionWrongDefinition8)
            Case 9 'Formula '&1' contains syntax errors
                Static lCorrectionFormulaMaintain9 As Integer = -1
                If lCorrectionFormulaMaintain9 < 0 Then
                    lCorrectionFormulaMaintain9 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionFormulaMaintain9)
            Case 14 'Using of '&1' will lead to circular dependancy
                Static lCorrectionCircularDependency14 As Integer = -1
                If lCorrectionCircularDependency14 < 0 Then
                    lCorrectionCircularDependency14 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionCircularDependency14)
            Case 15 'Condition '&1' is defined on a structure member that is always hidden
                Static lCorrectionHiddenByConditionDef15 As Integer = -1
                If lCorrectionHiddenByConditionDef15 < 0 Then
                    lCorrectionHiddenByConditionDef15 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrectionHiddenByConditionDef15)
            Case 16 'No source specified for variable '&1'
                ' Numbers 16 to 22 offer only editing the element, without removal.
                Static lCorrectionVariable16 As Integer = -1
                If lCorrectionVariable16 < 0 Then
                    lCorrectionVariable16 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrectionVariable16)
            Case 17 'Variable '&1' does not exist, choose an other one
                Static lCorrectionVariable32 As Integer = -1
                If lCorrectionVariable32 < 0 Then
                    lCorrectionVariable32 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrectionVariable32)
            Case 18 'Invalid characteristic reference '&1' in variable '&2'
                Static lCorrectionVariable18 As Integer = -1
                If lCorrectionVariable18 < 0 Then
                    lCorrectionVariable18 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrectionVariable18)
            Case 19 'Incorrect attribute '&1' in variable '&2'
                Static lCorrectionVariable19 As Integer = -1
                If lCorrectionVariable19 < 0 Then
                    lCorrectionVariable19 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrectionVariable19)
            Case 20 'Length of text input field must be between 1 and 32 for variable '&1'
                Static lCorrectionVariable20 As Integer = -1
                If lCorrectionVariable20 < 0 Then
                    lCorrectionVariable20 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrectionVariable20)
            Case 21 'Component '&1' already exists, choose an other technical name
                Static lCorrectionTechnicalName21 As Integer = -1
                If lCorrectionTechnicalName21 < 0 Then
                    lCorrectionTechnicalName21 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrectionTechnicalName21)
            Case 22
                Static lCorrection22 As Integer = -1
                If lCorrection22 < 0 Then
                    lCorrection22 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrection22)
            Case 23 '&1 '&2' is corrupt
                Static lCorrection23 As Integer = -1
                If lCorrection23 < 0 Then
                    lCorrection23 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection23)
            Case 24 'Ambiguous default values for &1 '&2'
                Static lCorrection24 As Integer = -1
                If lCorrection24 < 0 Then
                    lCorrection24 = Me.mCorrections.Add(Me.CorrectionCreate("SelectValues", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection24)
            Case 25 'No or ambigous presentation hierarchy set for &1 '&2'
                Static lCorrection25 As Integer = -1
                If lCorrection25 < 0 Then
                    lCorrection25 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection25)
            Case 26 'Default values for &1 '&2' are not allowed for presentation hierarchy '&3'
                Static lCorrection26 As Integer = -1
                If lCorrection26 < 0 Then
                    lCorrection26 = Me.mCorrections.Add(Me.CorrectionCreate("SelectValues", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection26)
            Case 27 'Only one key figure allowed in global filter
                Static lCorrection27 As Integer = -1
                If lCorrection27 < 0 Then
                    lCorrection27 = Me.mCorrections.Add(Me.CorrectionCreate("RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection27)
            Case 29 'No characteristics assigned for condition '&1'
                Static lCorrection29 As Integer = -1
                If lCorrection29 < 0 Then
                    lCorrection29 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection29)
            Case 30 'Invalid value '&1' for property '&2' of element '&3'
                Static lCorrection30 As Integer = -1
                If lCorrection30 < 0 Then
                    lCorrection30 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection30)
            Case 33 '&1 '&2' excludes hierarchy nodes. This not supported in &3
                Static lCorrection33 As Integer = -1
                If lCorrection33 < 0 Then
                    lCorrection33 = Me.mCorrections.Add(Me.CorrectionCreate("SelectValues", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection33)
            Case 34 'Property &1 of &2 '&3' is not a number
                Static lCorrection34 As Integer = -1
                If lCorrection34 < 0 Then
                    lCorrection34 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection34)
            Case 36 'Default text '&1' of &2 '&3' is longer than allowed
                Static lCorrection36 As Integer = -1
                If lCorrection36 < 0 Then
                    lCorrection36 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection36)
            Case 37 'Map Name of &1 '&2' has been changed. This might invalidate external accesses.
                Static lCorrection37 As Integer = -1
                If lCorrection37 < 0 Then
                    lCorrection37 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection37)
            Case 38 '&1 '&2' is defined or displayed on a structure member that is hidden
                Static lCorrection38 As Integer = -1
                If lCorrection38 < 0 Then
                    lCorrection38 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection38)
            Case 44 'ComponentGet returned sy-subrc &1
                Static lCorrection44 As Integer = -1
                If lCorrection44 < 0 Then
                    lCorrection44 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection44)
            Case 49 '&1 '&2' uses the obsolete setting calculation before aggregation
                Static lCorrection49 As Integer = -1
                If lCorrection49 < 0 Then
                    lCorrection49 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrection49)
            Case 50 '&1 '&2' is used for two different characteristics
                Static lCorrection50 As Integer = -1
                If lCorrection50 < 0 Then
                    lCorrection50 = Me.mCorrections.Add(Me.CorrectionCreate("SelectValues", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection50)
            Case 53 '&1 '&2' loaded with errors and was repaired during loading
                Static lCorrection53 As Integer = -1
                If lCorrection53 < 0 Then
                    ' A repaired element is offered saving before removal.
                    lCorrection53 = Me.mCorrections.Add(Me.CorrectionCreate("SaveQuery", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection53)
            Case 56 '&1 '&2' uses the obsolete setting calculation before aggregation. This is not allowed for this formula.
                Static lCorrection56 As Integer = -1
                If lCorrection56 < 0 Then
                    lCorrection56 = Me.mCorrections.Add(Me.CorrectionCreate("EditElement"))
                End If
                Return Me.mCorrections.Item(lCorrection56)
            Case 996 'Change the generated technical name of '&1' before you save, it can't be changed after save
                Static lCorrection996 As Integer = -1
                If lCorrection996 < 0 Then
                    lCorrection996 = Me.mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection996)
            Case 994 'Add a keyfigure to restricted keyfigure '&1'
                Static lCorrection994 As Integer = -1
                If lCorrection994 < 0 Then
                    lCorrection994 = Me.mCorrections.Add(CorrectionCreate("EditElement", "RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection994)
            Case 990 '&1 '&2' has wrong coordinates and should be moved to help cells
                Static lCorrection990 As Integer = -1
                If lCorrection990 < 0 Then
                    lCorrection990 = Me.mCorrections.Add(Me.CorrectionCreate("RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection990)
            Case 989 '&1 '&2' has the same coordinates as cell '&3' and should be moved to help cells
                Static lCorrection989 As Integer = -1
                If lCorrection989 < 0 Then
                    lCorrection989 = Me.mCorrections.Add(Me.CorrectionCreate("RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection989)
            Case 988 '&1 '&2' has wrong coordinates and should be removed
                Static lCorrection988 As Integer = -1
                If lCorrection988 < 0 Then
                    lCorrection988 = Me.mCorrections.Add(Me.CorrectionCreate("RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection988)
            Case 987 '&1 '&2' has the same coordinates as cell '&3' and should be removed
                Static lCorrection987 As Integer = -1
                If lCorrection987 < 0 Then
                    lCorrection987 = Me.mCorrections.Add(Me.CorrectionCreate("RemoveModelObject"))
                End If
                Return Me.mCorrections.Item(lCorrection987)
            ' Unlisted numbers, Root and other classes get one cached empty list, so callers
            ' always receive a list, never Nothing.
            Case Else
                Static lCorrectionDefault As Integer = -1
                If lCorrectionDefault < 0 Then
                    lCorrectionDefault = Me.mCorrections.Add(New System.Collections.ArrayList)
                End If
                Return Me.mCorrections.Item(lCorrectionDefault)
        End Select
    End Function
    ''' <summary>
    ''' Chooses one view by area-type rank: rows, columns and aggregated 100; flat and cell areas
    ''' 80; filter areas 75 when matching this message's AreaType, else 70; InfoProvider 10; all
    ''' other areas only while nothing ranked has been found. Example: InfoProvider, a matching
    ''' filter, then a column view rank 10, 75, 100, so the column view wins.
    ''' </summary>
    Private Function ViewsSort(ByVal iViews As QDcView) As IQDView
        Dim lResult As IQDView = Nothing
        Dim lSortValue As Integer
        For Each lView As IQDView In iViews
            Dim aType As QDeAreaType = lView.DisplayContext.AreaType
            Select Case aType
                Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                    ' The strict comparison keeps the first view found at a given rank; later
                    ' views of equal rank do not replace it.
                    If lSortValue < 100 Then
                        lSortValue = 100
                        lResult = lView
                    End If
                Case QDeAreaType.Flat, QDeAreaType.CellNormal, QDeAreaType.CellExternal
                    If lSortValue < 80 Then
                        lSortValue = 80
                        lResult = lView
                    End If
                Case QDeAreaType.Filter, QDeAreaType.FilterSpace, QDeAreaType.FilterState
                    ' A filter view in the message's own area ranks 75; the following test then
                    ' fails, so a non-matching filter view is the only kind that lands at 70.
                    If aType = Me.AreaType AndAlso lSortValue < 75 Then
                        lSortValue = 75
                        lResult = lView
                    End If
                    If lSortValue < 70 Then
                        lSortValue = 70
                        lResult = lView
                    End If
                Case QDeAreaType.InfoProvider
                    If lSortValue < 10 Then
                        lSortValue = 10
                        lResult = lView
                    End If
                Case Else
                    ' Each unranked view overwrites the previous while the rank is still 0, so the
                    ' last such view is kept unless a ranked view turns up.
                    If lSortValue = 0 Then
                        lResult = lView
                    End If
            End Select
        Next
        Return lResult
    End Function
    ''' <summary>
    ''' Wraps the given command names, in order, in a new ArrayList; a call with no arguments would
    ''' give an empty list.
    ''' </summary>
    Private Function CorrectionCreate(ByVal ParamArray iCommandName As String()) As ArrayList
        Dim lAction As New ArrayList
        lAction.AddRange(iCommandName)
        Return lAction
    End Function
    ''' <summary>
    ''' Localized severity prefix taken from the text pool, with the English fallback given; a space
    ''' is added only when a prefix exists, so Success and other types get no prefix and no space.
    ''' </summary>
    Private Function TypeText() As String
        Dim lResult As String
        Select Case Me.MessageType
            Case QDeMessageType.Abort
                lResult = QDgGlobal.TextPool("085", "Fatal:")
            Case QDeMessageType.Error
                lResult = QDgGlobal.TextPool("086", "Error:")
            Case QDeMessageType.Information
                lResult = QDgGlobal.TextPool("087", "Info:")
            Case QDeMessageType.Warning
                lResult = QDgGlobal.TextPool("088", "Warning:")
            Case Else
                lResult = ""
        End Select
        If lResult.Length > 0 Then
            lResult += " "
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Any type not listed falls out of the Select and returns 0, the default Integer value.
    ''' </summary>
    Private Function InitIconId() As Integer
        Select Case Me.MessageType
            Case QDeMessageType.Abort
                Return QDgConstants.IconId.MessageAbort
            Case QDeMessageType.Error
                Return QDgConstants.IconId.MessageError
            Case QDeMessageType.Information
                Return QDgConstants.IconId.MessageInformation
            Case QDeMessageType.Success
                Return QDgConstants.IconId.MessageSuccess
            Case QDeMessageType.Warning
                Return QDgConstants.IconId.MessageWarning
        End Select
    End Function
#End Region

#Region "For QDbModelBase"
    ''' <summary>
    ''' Identity of the message in collections: type code, class, number and area type name,
    ''' followed by the model object's key (plus property name), or by the four variables when there
    ''' is no model object. Messages on one object that differ only in their variables therefore
    ''' share a key.
    ''' </summary>
    Public Overrides Property Key() As String
        Get
            Dim lKey As String
            lKey = String.Format("{0}{1}{2}{3}", QDgEnum.ToAbap(Me.mType), Me.mClass, Me.mNumber, Me.AreaType.ToString)
            If Me.mModelObject Is Nothing Then
                ' Uses the resolved variables, so a "<Replace>" marker contributes the current
                ' description and not the marker itself.
                lKey += String.Concat(Me.MsgV1, Me.MsgV2, Me.MsgV3, Me.MsgV4)
            Else
                If Me.Property Is Nothing Then
                    lKey += Me.mModelObject.Key
                Else
                    lKey += Me.mModelObject.Key + Me.Property.Name
                End If
            End If

            Return lKey
        End Get
        Set(ByVal Value As String)
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- Key cannot be changed", "")
        End Set
    End Property
    ''' <summary>
    ''' The key holds the model object's key, which changes when the server's UID replaces an element's virtual one on
    ''' save: the collections holding this message are told its new key, as they are for any entry whose key changes.
    ''' </summary>
    Private Sub ModelObjectKeyChanged(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaKeyChangedEventArgs)
        ' Key is reread after the element's key changed, so it ends in the new element key
        ' followed by the property name; trimming both lengths leaves the head. Example: key
        ' "HN12P" with new element key "N12" and suffix "P" gives head "H", and old key "V7"
        ' rebuilds the previous key "HV7P".
        Dim lSuffix As String = If(Me.Property Is Nothing, "", Me.Property.Name)
        Dim lKey As String = Key
        ' Assumes the element's current Key equals iEventArgs.NewKey; if the lengths differ, the
        ' head is cut at the wrong place.
        Dim lHead As String = lKey.Substring(0, lKey.Length - Len(iEventArgs.NewKey) - lSuffix.Length)
        ' Old and new keys of this message go to the collections holding it, in the same form as
        ' other entries' key changes.
        OnKeyChanged(New QDaKeyChangedEventArgs(lHead & iEventArgs.OldKey & lSuffix, lKey))
    End Sub
    ''' <summary>
    ''' A message has no dependent model objects.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "For QDbCommandContext"
    ''' <summary>
    ''' Adds the message menu flags to those already requested before the base class adds its own.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.Message
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub
    ''' <summary>
    ''' Commands that change edit or display mode are refused for messages; every other command is
    ''' reported as allowed.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        If TypeOf (iCommand) Is QDbCommandChangeEditDisplay Then
            Me.ToCommandAllowed(False, cResult)
        Else
            Me.ToCommandAllowed(True, cResult)
        End If
    End Sub
#End Region

#Region "For IQDDisplayable"
    ''' <summary>
    ''' Base header handling runs first; then name and text come from this message, so the view
    ''' shows the prefixed Text.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lDisplayResult As QDeToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        cView.Name = Me.Name
        ' In instance debug mode the view key is appended, e.g. "Error: text-" plus the key, to
        ' tell views apart.
        If QDgConstants.InstanceDebug Then
            cView.Text = Me.Text + "-" + cView.Key
        Else
            cView.Text = Me.Text
        End If
        Return lDisplayResult
    End Function
    ''' <summary>
    ''' Messages are never part of a multiple selection, whatever the area type.
    ''' </summary>
    Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
        Return False
    End Function
#End Region

#Region "For Debug"
    ''' <summary>
    ''' Debug summary from the technical name and full display text; reading it evaluates Text,
    ''' which can also set the documentation flag.
    ''' </summary>
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Return String.Format("MSG {0}: {1}", Me.Name, Me.Text)
        End Get
    End Property
#End Region


End Class
