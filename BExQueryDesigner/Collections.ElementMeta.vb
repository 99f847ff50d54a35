' Element collection that loads on demand: it fills itself the first time it is asked and
' remembers that it has been filled. gLoaded is the one flag, reached through both mLoaded and
' Loaded. GetStructures and GetValues fill only when the flag is False or a reload is requested,
' and Clear resets it so that the next request fills again. GetStructures copies structures from a
' given element list, while GetValues leaves the loading to the parent, cast by InfoObjectType.
' While Expander is set and nothing is loaded, the detail display adds a placeholder row. In
' info-provider areas, commands and menus for new calculated or restricted entries are enabled.
Imports System.Windows.Forms


Friend Class QDcElementMeta
    Inherits QDcElement
    Implements IQDLoadOnDemand
    Implements IQDCollectionEntry

    '************************************************* Variables *************************************************
    Protected mInfoObjectType As QDeInfoObjectType
    ''' <summary>
    ''' The shared load flag; the private mLoaded and the public Loaded both read and write this
    ''' field.
    ''' </summary>
    Protected gLoaded As Boolean 'used on collections containing infoObjects
    Private mExpander As Boolean 'flag, ob Elemente gelesen wurden, die Liste aber weitere Elemente enthalten kann

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Private Sub Init()
        IsContainingQueryElements = False 'generell nicht noetig
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
        Init()
    End Sub


    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As String)
        MyBase.New(iCollectionParent, iDebugId)
        Init()
    End Sub

    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iInfoObjectType As QDeInfoObjectType, _
                   ByVal iDebugId As String)
        MyBase.New(iCollectionParent, iDebugId)
        Init()
        ' Set after Init. The other constructors leave the type at its default, and the type
        ' decides which parent cast GetValues uses.
        mInfoObjectType = iInfoObjectType
    End Sub
#End Region

    '************************************************* Properties *************************************************

    Private Property mLoaded As Boolean
        Get
            Return gLoaded
        End Get
        Set(ByVal value As Boolean)
            gLoaded = value
        End Set
    End Property

    Public Property InfoObjectType As QDeInfoObjectType
        Get
            Return mInfoObjectType
        End Get
        Set(ByVal value As QDeInfoObjectType)
            mInfoObjectType = value
        End Set
    End Property

    Public Property Expander As Boolean
        Get
            Return mExpander
        End Get
        Set(ByVal value As Boolean)
            mExpander = value
        End Set
    End Property

    '************************************************* Anwendung /Dienste *************************************************

#Region "Strukturanzeige"
    Public Function GetStructures(ByVal iElements As QDcElement, ByVal iCheckKeyfig As Boolean, ByVal iReload As Boolean) As Boolean
        Dim mElement As QDbElement
        Dim mStructure As QDbStructure

        ' Skips all work when the collection is already loaded, unless a reload is forced.
        If Not mLoaded OrElse iReload Then
            ' With no source list nothing changes, and the current Loaded value is returned, which
            ' is False on a first call.
            If Not iElements Is Nothing Then
                '**** Vollständig laden? ****
                If iReload Then
                    ' Clear empties the entries and also resets Loaded; mLoaded is set again only
                    ' after the loop finishes.
                    Clear()
                End If
                '**** Variablen hinzufügen ****
                For Each mElement In iElements
                    If TypeOf mElement Is QDbStructure Then
                        mStructure = CType(mElement, QDbStructure)
                        ' Keeps only structures whose IsKeyfigure equals iCheckKeyfig, so one call
                        ' yields either the key-figure structures or the others, never both.
                        ' Example: passing True keeps a structure with IsKeyfigure True and drops
                        ' one with False.
                        If mStructure.IsKeyfigure = iCheckKeyfig Then
                            ' Added with duplicates allowed, through the Empty-guarded Add
                            ' inherited from QDcElement.
                            Add(mStructure, True)
                        End If
                    End If
                Next
                '**** Status merken ****
                mLoaded = True
                'OK: do not set the Loaded property so that the method can be used directly
                OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
            End If
        End If
        ' Loaded returns mLoaded, so this is True once a load with a non-null list has run.
        Return Loaded
    End Function
#End Region

#Region "Anzeige-Dienste"
    Public Overrides Sub Clear()
        ' Resetting Loaded after emptying the entries makes the next GetValues or GetStructures
        ' call fill the collection again.
        MyBase.Clear()
        Loaded = False
    End Sub

    Public Property Loaded As Boolean Implements IQDLoadOnDemand.Loaded
        Get
            Return mLoaded
        End Get
        Set(ByVal Value As Boolean)
            mLoaded = Value
        End Set
    End Property


    Public Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean Implements IQDLoadOnDemand.GetValues
        ' The parent must match InfoObjectType: a Variable collection needs a QDbCharacteristic
        ' parent, and any other type needs a QDbInfoProvider. Any other parent makes CType throw
        ' InvalidCastException.
        If Not mLoaded OrElse iReload Then
            If InfoObjectType = QDeInfoObjectType.Variable Then
                mLoaded = CType(CollectionParent, QDbCharacteristic).GetVariables(iReload)
            Else
                ' This collection and iReload are passed to the provider, and the provider's
                ' return value becomes the loaded flag.
                mLoaded = CType(CollectionParent, QDbInfoProvider).GetValues(Me, iReload)
            End If
        End If
        ' Raised on every call, including calls that load nothing because the flag was already
        ' set.
        OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        Return mLoaded
    End Function

    Public ReadOnly Property IsAllowed() As Boolean Implements IQDLoadOnDemand.IsAllowed
        Get
            ' Loading on demand is never refused.
            Return True
        End Get
    End Property


    Public Sub Redisplay()
        OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
    End Sub

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim bResult As QDeToDisplayResult
        ' The entries are drawn first, so the placeholder row comes after them.
        bResult = MyBase.ToDisplayDetail(cView, iDisplayContext)

        ' Shown only while Expander says more entries can come and none are loaded yet. Once
        ' GetValues or GetStructures sets Loaded, the next display no longer adds it.
        If Expander AndAlso Not Loaded Then
            cView.Add(QDgGlobal.TextPool("224", "Loading..."), _
                      QDgConstants.IconId.Wait, _
                      False, False, False, _
                      iDisplayContext, Me, True, "_Loading", -1)
        End If
        Return bResult
    End Function
#End Region

#Region "Test von Funktionen"
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' The two creation commands are switched on only in info-provider areas. The base call
        ' afterwards still sees cResult and may change it.
        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
            Select Case iCommand.Name
                Case "NewCalculated", _
                     "NewRestricted"
                    QDgGlobal.ToCommandAllowed(True, cResult)
            End Select
        End If

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
            ' Menu flags are OR-ed in, so any bits the caller already set are kept. Other info
            ' object types add nothing here.
            Select Case InfoObjectType
                Case QDeInfoObjectType.CalculatedKeyFigures
                    cPopupMenu = cPopupMenu Or QDePopupMenu.CalculatedNew
                Case QDeInfoObjectType.RestrictedKeyFigures
                    cPopupMenu = cPopupMenu Or QDePopupMenu.RestrictedNew
            End Select
        End If

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub
#End Region

#Region "<Die Eigenschaften an die Basis-Klasse weitergeben>"
    Public Property Key As String Implements IQDCollectionEntry.Key
        Get
            ' The debug id doubles as the collection key. Assignments are ignored, so the key
            ' cannot change after construction.
            Return pDebugId
        End Get
        Set(ByVal value As String)
            '**** No Changes ****
        End Set
    End Property


    Private Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
#End Region

End Class
