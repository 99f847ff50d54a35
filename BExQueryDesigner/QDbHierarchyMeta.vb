' Holds the metadata and display settings of one hierarchy of a characteristic, and caches every
' instance in QDbInfoProvider.Hierarchies under the key built by GetKey. One Create overload fills
' a new instance from an already-read hierarchy record. The other checks the cache, then requests
' the properties from the server through an RFC call and caches the result only when
' GetServerError accepts the return code. The private constructor forces creation through these
' factories or the shared constructor, which builds the Empty template for a new hierarchy. The
' FromTable overloads copy the server's values into the setting objects through their AbapValue.
Option Explicit On 
Option Strict On

Imports System.Runtime.InteropServices

Imports sapc = SAP.Connector
Imports comcrr = dramevel.bi.et.Communication.RZX0
Imports comcf = dramevel.bi.et.Communication.CommunicationFactory

Friend Class QDbHierarchyMeta
    Implements IQDCollectionEntry

    Private mCharacteristic As QDbCharacteristic
    Private mName As String
    Private mVersion As String
    Private mDateTo As String

    Private mText As String
    ''' <summary>
    ''' Each setting object is constructed with its owner and a setting name, and the FromTable
    ''' overloads fill them through AbapValue.
    ''' </summary>
    Private mExpandLevel As New QDpString(Me, "HierarchyExpandLevel")
    Private mSuppressParentsWithOneChild As New QDpString(Me, "HierarchySuppressParentsWithOneChild")
    Private mChildPosition As New QDpString(Me, "HierarchyChildPosition")
    Private mSuppressPostableNodes As New QDpString(Me, "HierarchySuppressPostableNodes")
    ''' <summary>
    ''' Plain Boolean that FromTable sets to the inverse of the ALEAFNODCH flag, so a true flag
    ''' means the setting cannot be changed.
    ''' </summary>
    Private mSuppressPostableNodesChangeable As Boolean
    Private mSuppressRestLine As New QDpBoolean(Me, "HierarchySuppressRestLine")
    ''' <summary>
    ''' Set to True only by a FromTable overload, so Empty and server-created instances whose reply
    ''' has no rows stay False.
    ''' </summary>
    Private mIsExisting As Boolean

    Private mHierarchyDisaggregation As New QDpString(Me, "HierarchyDisaggregation")

    ''' <summary>
    ''' Private so that instances come only from Create or the shared constructor.
    ''' </summary>
    Private Sub New()
        ' use only exported function
    End Sub

    ''' <summary>
    ''' The key is built from the record's own fields. On a cache hit the record is ignored and the
    ''' cached instance is returned, so two calls with the same IOBJNM, HIENM, VERSION and DATETO
    ''' give one shared object. On a miss FromTable fills every field, including the characteristic,
    ''' before the instance is cached.
    ''' </summary>
    Public Shared Function Create(ByVal isHierInfo As comcrr.RSZ_X_HIER_INFO) As QDbHierarchyMeta
        Dim key As String = GetKey(isHierInfo.IOBJNM, isHierInfo.HIENM, isHierInfo.VERSION, isHierInfo.DATETO)
        Dim ret As QDbHierarchyMeta = Nothing

        If (QDbInfoProvider.Hierarchies.Contains(key)) Then
            ret = QDbInfoProvider.Hierarchies(key)
        Else
            ret = New QDbHierarchyMeta
            ret.FromTable(isHierInfo)
            QDbInfoProvider.Hierarchies.Add(ret)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The cache is checked first, and only on a miss is a one-row import table built for the
    ''' server call.
    ''' </summary>
    Public Shared Function Create(ByVal iCharacteristic As QDbCharacteristic, ByVal iName As String, ByVal iVersion As String, ByVal iDateTo As String) As QDbHierarchyMeta
        Dim key As String = GetKey(iCharacteristic.Name.Value, iName, iVersion, iDateTo)
        Dim ret As QDbHierarchyMeta = Nothing
        Dim isHierInfoTable As New comcrr.RSZX_IPAR_HIER_PROP_GETTable
        Dim esHierInfoTable As New comcrr.RSZX_EPAR_HIER_PROP_GETTable
        Dim isHierInfo As New comcrr.RSZX_IPAR_HIER_PROP_GET
        Dim esHierInfo As New comcrr.RSZX_EPAR_HIER_PROP_GET
        Dim sDateTo As String
        Dim ex As sapc.RfcException = Nothing
        Dim rc As Integer

        sDateTo = iDateTo

        If (QDbInfoProvider.Hierarchies.Contains(key)) Then
            ret = QDbInfoProvider.Hierarchies(key)
        Else
            isHierInfo.IOBJNM = iCharacteristic.Name.Value
            isHierInfo.HIENM = iName
            isHierInfo.VERSION = iVersion
            ' An empty date sends today's date converted by ToAbap in DATETO, and any other value
            ' goes unconverted into DATETO_EXT.
            If (sDateTo = "") Then
                isHierInfo.DATETO = QDgEnum.ToAbap(DateTime.Today)
            Else
                isHierInfo.DATETO_EXT = sDateTo
            End If
            isHierInfoTable.Add(isHierInfo)

            ' An RFC exception is captured and rc is set to RfcErrorCall, so GetServerError judges
            ' both kinds of failure in one place. When it returns False, ret stays Nothing and
            ' nothing is cached.
            Try
                comcf.RZX0.rszxHiernodePropGet(isHierInfoTable, esHierInfoTable, rc)
            Catch xEx As sapc.RfcException
                ex = xEx
                rc = comcf.CRfcError.RfcErrorCall
            End Try
            If (QDbMessageManager.GetServerError(rc, ex, 2, "")) Then
                ' The identity fields come from the arguments because the reply overload of
                ' FromTable sets only text and settings. Keeping iDateTo as passed, even when
                ' empty, makes Key equal the key computed at the start of this method.
                ret = New QDbHierarchyMeta
                ret.mCharacteristic = iCharacteristic
                ret.mName = iName
                ret.mVersion = iVersion
                ret.mDateTo = iDateTo
                ' Without a reply row the instance is still cached, with IsExisting False and
                ' default setting values.
                If (esHierInfoTable.Count > 0) Then
                    ret.FromTable(esHierInfoTable(0))
                End If
                QDbInfoProvider.Hierarchies.Add(ret)
            End If
        End If
        Return ret
    End Function

    Shared Sub New()
        ' create empty hierarchy
        Empty = New QDbHierarchyMeta
        ' Empty is built once when the type initializes, and EmptyInstance returns this same
        ' object, so any change to its setting objects is seen by every caller.
        Empty.mText = QDgGlobal.TextPool("413", "<New hierarchy>")
        Empty.mExpandLevel.Value = "00" ' (expand all)
        Empty.mSuppressParentsWithOneChild.Value = "0" ' (display)
        Empty.mSuppressPostableNodes.Value = "" ' (display)
        Empty.mSuppressPostableNodesChangeable = True ' changeable
        Empty.mSuppressRestLine.Value = False ' display
        Empty.mChildPosition.Value = "2" ' (below parent)
        Empty.mHierarchyDisaggregation.Value = "0"
    End Sub
    Public Shared Empty As QDbHierarchyMeta
    Public Function EmptyInstance() As QDbHierarchyMeta
        Return Empty
    End Function

    ''' <summary>
    ''' Sets the identity from the record itself and resolves the characteristic through
    ''' QDbCharacteristic.Create. Disaggregation is forced to "0" whatever the record holds.
    ''' </summary>
    Public Sub FromTable(ByVal isHierInfo As comcrr.RSZ_X_HIER_INFO)
        mCharacteristic = QDbCharacteristic.Create(isHierInfo.IOBJNM)
        mName = isHierInfo.HIENM
        mVersion = isHierInfo.VERSION
        mDateTo = isHierInfo.DATETO
        mText = isHierInfo.HIETXTLG
        mExpandLevel.AbapValue = isHierInfo.STRT_LVL
        mChildPosition.AbapValue = isHierInfo.HRY_NODE_POSIT
        mSuppressParentsWithOneChild.AbapValue = isHierInfo.SPOC
        mSuppressPostableNodes.AbapValue = isHierInfo.ALEAFNODSP
        mSuppressPostableNodesChangeable = Not QDgEnum.ToBoolean(isHierInfo.ALEAFNODCH)
        mSuppressRestLine.AbapValue = isHierInfo.NORESTNODES
        mIsExisting = True
        mHierarchyDisaggregation.AbapValue = "0"
    End Sub
    ''' <summary>
    ''' Leaves the identity fields, the characteristic and the rest-line setting untouched, so the
    ''' caller must set the identity itself. HierarchySuppressParentsWithOneChild returns the same
    ''' object as its backing field.
    ''' </summary>
    Public Sub FromTable(ByVal isHierInfo As comcrr.RSZX_EPAR_HIER_PROP_GET)
        mText = isHierInfo.HIER_TXTLG
        mExpandLevel.AbapValue = isHierInfo.STARTLEVEL
        mChildPosition.AbapValue = isHierInfo.NODEPOSITION
        HierarchySuppressParentsWithOneChild.AbapValue = isHierInfo.SPOC_FLAG
        mSuppressPostableNodes.AbapValue = isHierInfo.ALEAFNODSP
        mSuppressPostableNodesChangeable = Not QDgEnum.ToBoolean(isHierInfo.ALEAFNODCH)
        mIsExisting = True
        mHierarchyDisaggregation.AbapValue = "0"
    End Sub

    Public ReadOnly Property Characteristic() As QDbCharacteristic
        Get
            Return mCharacteristic
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property
    Public ReadOnly Property Version() As String
        Get
            Return mVersion
        End Get
    End Property
    Public ReadOnly Property DateTo() As String
        Get
            Return mDateTo
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property
    Public ReadOnly Property HierarchyExpandLevel() As QDpString
        Get
            Return mExpandLevel
        End Get
    End Property
    Public ReadOnly Property HierarchySuppressParentsWithOneChild() As QDpString
        Get
            Return mSuppressParentsWithOneChild
        End Get
    End Property
    Public ReadOnly Property HierarchyChildPosition() As QDpString
        Get
            Return mChildPosition
        End Get
    End Property
    ''' <summary>
    ''' Fixed default that matches the "2" given to Empty.
    ''' </summary>
    Public ReadOnly Property HierarchyChildPositionDefault() As String
        Get
            Return "2" ' below parent
        End Get
    End Property
    Public ReadOnly Property HierarchySuppressPostableNodes() As QDpString
        Get
            Return mSuppressPostableNodes
        End Get
    End Property
    Public ReadOnly Property HierarchySuppressPostableNodesChangeable() As Boolean
        Get
            Return mSuppressPostableNodesChangeable
        End Get
    End Property
    Public ReadOnly Property HierarchySuppressRestLine() As QDpBoolean
        Get
            Return mSuppressRestLine
        End Get
    End Property
    Public ReadOnly Property IsExisting() As Boolean
        Get
            Return mIsExisting
        End Get
    End Property

    Public ReadOnly Property HierarchyDisaggregation() As QDpString
        Get
            Return mHierarchyDisaggregation
        End Get
    End Property


    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    ''' <summary>
    ''' Recomputed from the four identity fields on each read, so Characteristic must be set before
    ''' the key is used.
    ''' </summary>
    Public Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Return GetKey(Characteristic.Name.Value, _
                          Name, Version, DateTo)
        End Get
        Set(ByVal iValue As String)
        End Set
    End Property

    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
    Private disposed As Boolean = False
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
        End If
        Me.disposed = True
    End Sub
    Public Sub Dispose() _
     Implements IDisposable.Dispose
        Dispose(True)
        ' Take yourself off the finalization queue 
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Nothing and an empty string are treated alike. The characteristic and hierarchy names are
    ''' required, while version and date may be empty: ("C", "H", "", "") gives "C#H##". A missing
    ''' name logs a debug failure and returns an empty key.
    ''' </summary>
    Public Shared Function GetKey(ByVal iCharacteristicName As String, ByVal iHierarchyName As String, ByVal iVersion As String, ByVal iDateTo As String) As String
        Dim key As String = ""
        Dim sChaName As String = ""
        Dim sHierName As String = ""
        Dim sVersion As String = ""
        Dim sDateTo As String = ""

        If (Not iCharacteristicName Is Nothing) AndAlso (iCharacteristicName <> "") Then
            sChaName = iCharacteristicName
        End If
        If (Not iHierarchyName Is Nothing) AndAlso (iHierarchyName <> "") Then
            sHierName = iHierarchyName
        End If
        If (Not iVersion Is Nothing) AndAlso (iVersion <> "") Then
            sVersion = iVersion
        End If
        If (Not iDateTo Is Nothing) AndAlso (iDateTo <> "") Then
            sDateTo = iDateTo
        End If

        If (sChaName <> "") AndAlso (sHierName <> "") Then
            key = sChaName & "#" & sHierName & "#" & sVersion & "#" & sDateTo
        Else
            dramevel.bi.et.common.appl.Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- could not create hierarchy key", "")
        End If
        Return key
    End Function
End Class
