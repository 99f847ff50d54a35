' Abstract base for info objects such as characteristics and key figures. Create returns an
' existing entry from QDgGlobal.InfoObjects, or dispatches on the requested type to the
' characteristic or key-figure factory and then stamps in the name and type. FromTable loads
' texts, types and the base info object from server records, and marks the object as no longer
' local and as deserialized. CreateTypeCheck lets subclasses confirm that an object has the type
' they asked for.
Option Strict On
Option Explicit On 

Imports sapc = SAP.Connector
Imports comcrr = dramevel.bi.et.Communication.RZX0
Imports comcf = dramevel.bi.et.Communication.CommunicationFactory

Friend MustInherit Class QDbInfoObject
    Inherits QDbNamedObject


    ''' <summary>
    ''' Set by Create or by FromTable.
    ''' </summary>
    Protected pInfoObjectType As QDeInfoObjectType
    Protected pInternalAbapType As QDeInternalAbapType
    Private mBaseInfoObject As QDbInfoObject

    ''' <summary>
    ''' True for objects built locally, and cleared by FromTable once server data has been loaded.
    ''' </summary>
    Protected pIsLocal As Boolean = True
    Protected pIsTechnical As Boolean = False
    Protected pIsDeSerialized As Boolean = False


    Public Sub New()
    End Sub
    ''' <summary>
    ''' On a cache hit the requested type is ignored and neither name nor type is overwritten. Nil
    ''' is handled like the characteristic group.
    ''' </summary>
    Friend Shared Function Create(ByVal iInfoObjectName As String, ByVal iInfoObjectType As QDeInfoObjectType) As QDbInfoObject
        Dim ret As QDbInfoObject = QDgGlobal.InfoObjects(iInfoObjectName)

        If (ret Is Nothing) Then
            Select Case iInfoObjectType
                Case QDeInfoObjectType.Nil
                    ret = QDbCharacteristic.Create(iInfoObjectName)
                Case QDeInfoObjectType.Characteristic, QDeInfoObjectType.Time, QDeInfoObjectType.DataPackage, QDeInfoObjectType.Unit, QDeInfoObjectType.Meta
                    ret = QDbCharacteristic.Create(iInfoObjectName)
                Case QDeInfoObjectType.KeyFigure, QDeInfoObjectType.CalculatedKeyFigures, QDeInfoObjectType.RestrictedKeyFigures
                    ret = QDbKeyFigure.Create(iInfoObjectName)
                Case QDeInfoObjectType.Attribute
                    Debugger.Break()
                Case Else
                    dramevel.bi.et.common.appl.Log.Trace.Assert(False, "No iInfoObjectType")
            End Select

            ' Written after the factory call, so the requested name and type override whatever the
            ' factory set.
            ret._Name = iInfoObjectName
            ret.pInfoObjectType = iInfoObjectType
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Passes when the object's type is iType or a subclass of it. Otherwise it throws a
    ''' QDxInfoObjectException whose message names both types and which carries the object name.
    ''' </summary>
    Protected Shared Function CreateTypeCheck(ByVal iInfoObject As QDbInfoObject, ByVal iType As Type) As Boolean
        Dim t As Type = iInfoObject.GetType
        Dim ex As QDxInfoObjectException

        If (t Is iType) OrElse (t.IsSubclassOf(iType)) Then
            ' ok
        Else
            ex = New QDxInfoObjectException( _
                    String.Format("InfoObject {0} is of type {1}, requested type is {2}!", iInfoObject.Name, iInfoObject.GetType.Name, iType.Name))
            ex.InfoObjectName = iInfoObject.Name.Value
            Throw ex
        End If
    End Function

    Public ReadOnly Property InternalAbapType() As QDeInternalAbapType
        Get
            Return pInternalAbapType
        End Get
    End Property
    ''' <summary>
    ''' The getter falls back to Me when nothing is stored, whereas BaseInfoObject returns the raw
    ''' field, which can be Nothing.
    ''' </summary>
    Protected Overridable Property pBaseInfoObject() As QDbInfoObject
        Get
            If (mBaseInfoObject Is Nothing) Then
                Return Me
            End If
            Return mBaseInfoObject
        End Get
        Set(ByVal iValue As QDbInfoObject)
            mBaseInfoObject = iValue
        End Set
    End Property
    Public ReadOnly Property BaseInfoObject() As QDbInfoObject
        Get
            Return mBaseInfoObject
        End Get
    End Property
    Public Overridable ReadOnly Property InfoObjectType() As QDeInfoObjectType
        Get
            Return pInfoObjectType
        End Get
    End Property
    Public ReadOnly Property IsLocal() As Boolean
        Get
            Return pIsLocal
        End Get
    End Property
    Public ReadOnly Property IsTechnical() As Boolean
        Get
            Return pIsTechnical
        End Get
    End Property
    Public ReadOnly Property IsDeSerialized() As Boolean
        Get
            Return pIsDeSerialized
        End Get
    End Property

    ''' <summary>
    ''' The long text is preferred, and the short text is used when the long text is empty.
    ''' </summary>
    Friend Overridable Sub FromTable(ByVal isInfoObject As comcrr.RSZ_X_COBPRO, ByVal itCompound As comcrr.RSZ_X_IOBJ_CMPTable)
        _Name = isInfoObject.IOBJNM
        Text.Value = isInfoObject.TXTLG
        If (Text.Value = "") Then
            MyBase.Text.Value = isInfoObject.TXTSH
        End If
        If (Name.Value <> "1KYFNM") Then 'GET_IOBJNM_COMPOUNDING - do not ask for this object, returns 'V'
            pInfoObjectType = QDgEnum.ToInfoObjectType(isInfoObject.IOBJTP)
        End If
        pInternalAbapType = QDgEnum.ToInternalAbapType(isInfoObject.INTTP)

        ' The base object is looked up by CHABASNM, and when it is not found the object becomes
        ' its own base.
        pBaseInfoObject = QDgGlobal.InfoObjects(isInfoObject.CHABASNM)
        If (pBaseInfoObject Is Nothing) Then
            pBaseInfoObject = Me
        End If

        ' These flags are set last, so they change only after the whole record has been copied.
        pIsLocal = False
        IsReloaded = True
        pIsDeSerialized = True
    End Sub

    ''' <summary>
    ''' Only the ObjectName text is replaced, and every other description type goes to the base.
    ''' </summary>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("167", "InfoObject")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Copy is marked allowed first, and the same cResult is then passed on to the base
    ''' implementation.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "Copy"
                QDgGlobal.ToCommandAllowed(True, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

End Class 'QDbInfoObject
