' Builds and displays a where-used tree. Each QDbWhereUsedInfo node is typed by QDeWhereUsedType:
' root nodes carry only a heading. AddDeleteInfo and AddElementInfo each hang one UsedNode under
' the current node, with one UsingNode child per element that uses it. Children live in a
' collection created on first use through mChildren, which Deps also exposes. ToDisplay turns a
' node into a view, and ToDisplayHeader picks the heading text by node type, handing used and
' using nodes to their element's own header first.
Option Strict Off
Imports System


Public Class QDbCutPaste

End Class

' <summary>
'     Interface für die Ergebnisse abfragen IQDxxUsedQuery </summary>
Friend Interface IQDUsingList
    Sub UsingClear()
    Sub WhereUsedClear()
    Function UsingDeep() As QDcElement
    Property UsingIndexOf(ByVal iUid As String) As Integer
End Interface

#Region "QDbWhereUsedInfo"
'<summary>
'    potentielle WhereUsed-Information</summary>
Friend Class QDbWhereUsedInfo
    Inherits QDbModelBase

#Region "Construction & Destruction"
    Private Sub Init()

    End Sub

    Public Sub New(ByVal iType As QDeWhereUsedType)
        Init()

        mType = iType
    End Sub
#End Region

#Region "Behaviour"
#Region "BuildTree für die WuVi hierarchisch"
    ''' <summary>
    ''' Appends a ready-made node, such as a root, directly as a child of this one.
    ''' </summary>
    Public Sub Add(ByVal iWhereUsedInfo As QDbWhereUsedInfo)
        mChildren.Add(iWhereUsedInfo, False)
    End Sub
    ''' <summary>
    ''' Meant for a deleted element, as the note below says. The users come from the caller's
    ''' iUsingList instead of the element's WhereUsed. The result is one UsedNode child holding one
    ''' UsingNode per list entry.
    ''' </summary>
    Public Sub AddDeleteInfo(ByVal iUsed As QDbElement, _
                       ByVal iUsingList As QDcElement)
        'ein gelöschtes Element mit seinem UsingDeep

        Dim lUsing As QDbElement
        Dim lUsingWuI As QDbWhereUsedInfo
        Dim lWuI As New QDbWhereUsedInfo(QDeWhereUsedType.UsedNode)

        lWuI.mElement = iUsed
        mChildren.Add(lWuI, False)

        'die Parents einhaengen
        For Each lUsing In iUsingList
            lUsingWuI = New QDbWhereUsedInfo(QDeWhereUsedType.UsingNode)
            lUsingWuI.mElement = lUsing
            lWuI.mChildren.Add(lUsingWuI, False)
        Next
    End Sub

    ''' <summary>
    ''' Same shape as AddDeleteInfo, but the UsingNode children are read from the element's own
    ''' WhereUsed collection; an element with no users yields a UsedNode without children.
    ''' </summary>
    Public Sub AddElementInfo(ByVal iUsed As QDbElement)
        'Aus dem Model heraus
        'ein existierendes Element mit seinem UsingDeep

        Dim lUsing As QDbElement
        Dim lUsingWuI As QDbWhereUsedInfo
        Dim lWuI As New QDbWhereUsedInfo(QDeWhereUsedType.UsedNode)

        lWuI.mElement = iUsed
        mChildren.Add(lWuI, False)

        'die Parents einhaengen
        For Each lUsing In iUsed.WhereUsed
            lUsingWuI = New QDbWhereUsedInfo(QDeWhereUsedType.UsingNode)
            lUsingWuI.mElement = lUsing
            lWuI.mChildren.Add(lUsingWuI, False)
        Next
    End Sub
#End Region

#Region "QDbModelBase"
    ''' <summary>
    '''     GetDeps.
    '''     Liste der abhängigen ModelBase-Objekte </summary>
    Protected ReadOnly Property Deps() As QDcCollectionBase
        Get
            ' The root headings test this count to choose between the found and the not-found
            ' texts.
            Return mChildren
        End Get
    End Property
#End Region

#End Region

#Region "Interface"
    ''' <summary>
    ''' Wird für die Ableitung benötigt.</summary>
    Public ReadOnly Property Type() As QDeWhereUsedType
        Get
            Return Me.mType
        End Get
    End Property

    ''' <summary>
    ''' Wird für UsedNode und UsingNode benötigt.</summary>
    Public ReadOnly Property Element() As QDbElement
        Get
            Return Me.mElement
        End Get
    End Property

    ''' <summary>
    ''' Erzeugt die View für den angegebenen Bereich.</summary>
    Public Overridable Overloads Function ToDisplay(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.WhereUsedInfo) As IQDView
        '===========
        'Declaration 
        '===========
        Dim lDisplayContext As QDbDisplayContext
        Dim lViewAreaType As QDeAreaType = iAreaType

        '===========
        'Implementation
        '===========

        lDisplayContext = New QDbDisplayContext(lViewAreaType)
        ' Builds a fresh display context for the area, WhereUsedInfo by default, and hands off to
        ' the context overload.
        Return ToDisplay(lDisplayContext)

    End Function

    Public Overridable Overloads Function ToDisplay(ByVal iDisplayContext As QDbDisplayContext) As IQDView
        Dim lView As IQDView = Nothing

        ' The view is fetched with an empty name and then filled through the inherited
        ' ToDisplay(view, context).
        lView = ToDisplayViewGet(iDisplayContext, "")

        Me.ToDisplay(lView, iDisplayContext)

        Return lView
    End Function

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' The base result decides whether anything is rewritten: only Display and NoDetails lead
        ' into the type-specific header, and every other result is passed back untouched.
        Dim lToDisplayResult As QDeToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

        If lToDisplayResult = QDeToDisplayResult.Display OrElse _
           lToDisplayResult = QDeToDisplayResult.NoDetails Then
            cView.Expanded = True
            cView.Name = ""

            Select Case Type
                Case QDeWhereUsedType.ProtocolRoot
                    'darstellen
                    cView.Text = QDgGlobal.TextPool("249", "Usage information")
                    cView.IconId = QDgConstants.IconId.WhereUsed
                Case QDeWhereUsedType.InternalReferencesRoot
                    'darstellen
                    If Me.Deps.Count > 0 Then
                        cView.Text = QDgGlobal.TextPool("ZVR", _
                                                        "References within this query:")
                    Else
                        cView.Text = QDgGlobal.TextPool("ZVK", _
                                                        "Found no references within this query!")
                    End If
                    cView.IconId = QDgConstants.IconId.WhereUsed
                    cView.Bold = True
                Case QDeWhereUsedType.ExternalReferencesRoot
                    'darstellen
                    If Me.Deps.Count > 0 Then
                        cView.Text = QDgGlobal.TextPool("ZVQ", _
                                                        "References to other queries or reusable components:")
                    Else
                        cView.Text = QDgGlobal.TextPool("ZVJ", _
                                                        "Found no references to other queries or reusable components!")
                    End If
                    cView.IconId = QDgConstants.IconId.WhereUsed
                    cView.Bold = True
                Case QDeWhereUsedType.UsedNode
                    Dim lname As String = Me.Element.[Description](QDeDescriptionType.ObjectName)
                    ' The element fills the view first, so cView.Text holds the element's own
                    ' caption when the pooled pattern is applied, and the element's result
                    ' replaces the base result. For example, name "Variable" and caption "X" give
                    ' "Variable 'X' is used in...".
                    lToDisplayResult = Me.Element.ToDisplayHeader(cView, iDisplayContext)
                    cView.Text = QDgGlobal.TextPool("ZVP", _
                                                    "&1 '&2' is used in...", _
                                                    lname, cView.Text)
                Case QDeWhereUsedType.UsingNode
                    Dim lname As String = Me.Element.[Description](QDeDescriptionType.ObjectName)
                    lToDisplayResult = Me.Element.ToDisplayHeader(cView, iDisplayContext)
                    ' Same delegation as for a used node but without the suffix; for example,
                    ' "Variable" and "X" give "Variable 'X'".
                    cView.Text = String.Format("{0} '{1}'", lname, cView.Text)
            End Select
        End If
        Return lToDisplayResult
    End Function
#End Region

#Region "Behaviour"
    Private gChildren As QDcWhereUsedInfo
    ''' <summary>
    ''' The collection exists only after the first call, so every child access in this class goes
    ''' through this function rather than the field.
    ''' </summary>
    Private Function mChildren() As QDcWhereUsedInfo
        If gChildren Is Nothing Then
            gChildren = New QDcWhereUsedInfo(QDgGlobal.DisplayClassAndMethod())
        End If

        Return gChildren
    End Function
#End Region

#Region "Attribute"
    ''' <summary>
    ''' Set only in the constructor; mElement is assigned by the parent's Add methods on the nodes
    ''' they create and stays Nothing for roots built through the constructor alone.
    ''' </summary>
    Private mType As QDeWhereUsedType
    Private mElement As QDbElement
#End Region

End Class
#End Region
