' Captures one paste operation so that paste handlers can query it: the application data, the
' paste command, and the source and target command contexts. Init takes each context's first view,
' that view's model object and the area type. The Source… and Target… predicates pass these to the
' global type and area checks. NewTargetView and IsForwarded are writable and are reset by every
' Init, so one instance can be reused across pastes. The parameterless constructor leaves
' everything empty until Init is called.
#Region " Imports "

Option Strict On 	' No implicit type conversion allowed anymore (must be requested by e.g CInt() explicitly).
Option Explicit On 	' All variables must be declared.
Option Infer Off	' No type inference allowed.

#End Region

Friend Class QDbPasteInfo

#Region " Private "

    Private mApplicationData As QDbApplicationData

    Private mPasteCommand As QDbCommandPaste

    Private mSourceContext As QDbCommandContext
    Private mTargetContext As QDbCommandContext

    Private mSourceView As IQDView
    Private mSource As IQDDisplayable
    Private mSourceAreaType As QDeAreaType

    Private mTargetView As IQDView
    Private mTarget As IQDDisplayable
    Private mTargetAreaType As QDeAreaType

    Private mIsCut As Boolean

    Private mNewTargetView As IQDView

    Private mIsForwarded As Boolean

#End Region

#Region " New "
    ''' <summary>
    ''' Only NewTargetView is set here. The contexts stay Nothing, so SourceContains and SourceViews
    ''' need a prior Init.
    ''' </summary>
    Public Sub New()
        mNewTargetView = Nothing
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData, _
        ByVal iPasteCommand As QDbCommandPaste, _
        ByVal iSourceContext As QDbCommandContext, _
        ByVal iTargetContext As QDbCommandContext)
        Init(iApplicationData, iPasteCommand, iSourceContext, iTargetContext)
    End Sub

    ''' <summary>
    ''' Both contexts must be non-null, because FirstView is read from each. The per-paste outputs
    ''' are reset before anything else.
    ''' </summary>
    Public Sub Init(ByVal iApplicationData As QDbApplicationData, _
                    ByVal iPasteCommand As QDbCommandPaste, _
                    ByVal iSourceContext As QDbCommandContext, _
                    ByVal iTargetContext As QDbCommandContext)

        mNewTargetView = Nothing
        mIsForwarded = False
        mApplicationData = iApplicationData
        mPasteCommand = iPasteCommand
        mSourceContext = iSourceContext
        mTargetContext = iTargetContext

        ' Only the first source view defines Source and SourceAreaType. When the context has no
        ' view, these two fields are not assigned in this call.
        mSourceView = iSourceContext.FirstView
        If Not mSourceView Is Nothing Then
            mSource = mSourceView.ModelObject
            mSourceAreaType = iSourceContext.AreaType
        End If
        ' The cut flag comes from the source context even when that context has no view.
        mIsCut = iSourceContext.IsCut

        mTargetView = iTargetContext.FirstView
        If Not mTargetView Is Nothing Then
            mTarget = mTargetView.ModelObject
            mTargetAreaType = iTargetContext.AreaType
        End If

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Checks the whole source context, not just the first view that Source came from.
    ''' </summary>
    Public Function SourceContains(ByVal iDisplayable As IQDDisplayable) As Boolean
        Return mSourceContext.Contains(iDisplayable)
    End Function

#End Region

#Region " Properties "

    Public ReadOnly Property ApplicationData() As QDbApplicationData
        Get
            Return mApplicationData
        End Get
    End Property

    Public ReadOnly Property SourceContext() As QDbCommandContext
        Get
            Return mSourceContext
        End Get
    End Property

    Public ReadOnly Property TargetContext() As QDbCommandContext
        Get
            Return mTargetContext
        End Get
    End Property

    Public ReadOnly Property SourceView() As IQDView
        Get
            Return mSourceView
        End Get
    End Property

    Public ReadOnly Property SourceViews() As QDcView
        Get
            ' Read from the context on each access, not copied at Init.
            Return mSourceContext.Views
        End Get
    End Property

    Public ReadOnly Property Source() As IQDDisplayable
        Get
            Return mSource
        End Get
    End Property

    Public ReadOnly Property SourceAreaType() As QDeAreaType
        Get
            Return mSourceAreaType
        End Get
    End Property

    Public ReadOnly Property TargetView() As IQDView
        Get
            Return mTargetView
        End Get
    End Property

    Public ReadOnly Property Target() As IQDDisplayable
        Get
            Return mTarget
        End Get
    End Property

    Public ReadOnly Property TargetAreaType() As QDeAreaType
        Get
            Return mTargetAreaType
        End Get
    End Property

    Public ReadOnly Property IsCut() As Boolean
        Get
            Return mIsCut
        End Get
    End Property

    Public ReadOnly Property SourceAvailable() As Boolean
        Get
            ' Availability depends on the view alone, not on whether its model object is set.
            Return Not (mSourceView Is Nothing)
        End Get
    End Property

    Public ReadOnly Property TargetAvailable() As Boolean
        Get
            Return Not (mTargetView Is Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Starts as Nothing after every Init. A paste step can store the view it created here for
    ''' later use.
    ''' </summary>
    Public Property NewTargetView() As IQDView
        Get
            Return mNewTargetView
        End Get
        Set(ByVal Value As IQDView)
            mNewTargetView = Value
        End Set
    End Property

    Public ReadOnly Property PasteCommand() As QDbCommandPaste
        Get
            Return mPasteCommand
        End Get
    End Property

    ''' <summary>
    ''' Cleared by Init, so each paste starts as not forwarded.
    ''' </summary>
    Public Property IsForwarded() As Boolean
        Get
            Return mIsForwarded
        End Get
        Set(ByVal Value As Boolean)
            mIsForwarded = Value
        End Set
    End Property


#End Region

#Region " Properties: Sourcetypes "

    ''' <summary>
    ''' Every SourceIs… check tests only Source, the model object of the first source view. Other
    ''' selected views are not checked.
    ''' </summary>
    Public Function SourceIsValueType() As Boolean
        Return QDgGlobal.TypeChecks.IsValueType(Source)
    End Function

    Public Function SourceIsCharacteristic() As Boolean
        Return QDgGlobal.TypeChecks.IsCharacteristic(Source)
    End Function

    Public Function SourceIsElement() As Boolean
        Return QDgGlobal.TypeChecks.IsElement(Source)
    End Function

    Public Function SourceIsDrilldown() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(Source)
    End Function

    Public Function SourceIsStructure() As Boolean
        Return QDgGlobal.TypeChecks.IsStructure(Source)
    End Function

    Public Function SourceIsStructureMember() As Boolean
        Return QDgGlobal.TypeChecks.IsStructureMember(Source)
    End Function

    Public Function SourceIsRange() As Boolean
        Return QDgGlobal.TypeChecks.IsRange(Source)
    End Function

    Public Function SourceIsBaseKeyfigure() As Boolean
        Return QDgGlobal.TypeChecks.IsBaseKeyfigure(Source)
    End Function

    Public Function SourceIsCalculatedKeyfigure() As Boolean
        Return QDgGlobal.TypeChecks.IsCalculatedKeyfigure(Source)
    End Function

    Public Function SourceIsRestrictedKeyfigure() As Boolean
        Return QDgGlobal.TypeChecks.IsRestrictedKeyfigure(Source)
    End Function

    Public Function SourceIsKeyfigure() As Boolean
        Return QDgGlobal.TypeChecks.IsKeyfigure(Source)
    End Function

    Public Function SourceIsFilter() As Boolean
        Return QDgGlobal.TypeChecks.IsFilter(Source)
    End Function

    Public Function SourceIsAllowedInQueryView() As Boolean
        Return QDgGlobal.TypeChecks.IsAllowedInQueryView(Source)
    End Function

    Public Function SourceIsAllowedInFlat() As Boolean
        Return QDgGlobal.TypeChecks.IsAllowedInFlat(Source)
    End Function

    Public Function SourceIsAllowedInFilter() As Boolean
        Return QDgGlobal.TypeChecks.IsAllowedInFilter(Source)
    End Function

    Public Function SourceIsAttribute() As Boolean
        Return QDgGlobal.TypeChecks.IsAttribute(Source)
    End Function

    Public Function SourceIsCell() As Boolean
        Return QDgGlobal.TypeChecks.IsCell(Source)
    End Function

    Public Function SourceIsException() As Boolean
        Return QDgGlobal.TypeChecks.IsException(Source)
    End Function

    Public Function SourceIsCondition() As Boolean
        Return QDgGlobal.TypeChecks.IsCondition(Source)
    End Function

#End Region

#Region " Properties: Targettypes "

    Public Function TargetIsStructureMember() As Boolean
        ' Tests only the model object of the first target view.
        Return QDgGlobal.TypeChecks.IsStructureMember(Target)
    End Function

#End Region

#Region " Properties: Areas "

    Public Function SourceAreaIsRowsCols() As Boolean
        ' The area checks use the area types stored by Init. These are assigned only when the
        ' matching context has a view.
        Return QDgGlobal.AreaChecks.AreaIsRowsCols(SourceAreaType)
    End Function

    Public Function SourceAreaIsSelectionInfoProvider() As Boolean
        Return QDgGlobal.AreaChecks.AreaIsSelectionInfoProvider(SourceAreaType)
    End Function

    Public Function SourceAreaIsInfoProvider() As Boolean
        Return QDgGlobal.AreaChecks.AreaIsInfoProvider(SourceAreaType)
    End Function

    Public Function TargetAreaIsFilter() As Boolean
        Return QDgGlobal.AreaChecks.AreaIsFilter(TargetAreaType)
    End Function

    Public Function TargetAreaIsSheet() As Boolean
        Return QDgGlobal.AreaChecks.AreaIsSheet(TargetAreaType)
    End Function

    Public Function TargetAreaIsFlat() As Boolean
        Return QDgGlobal.AreaChecks.AreaIsFlat(TargetAreaType)
    End Function

    Public Function TargetAreaIsInfoProvider() As Boolean
        Return QDgGlobal.AreaChecks.AreaIsInfoProvider(TargetAreaType)
    End Function


#End Region

End Class
