' Keeps an element's Using or where-used list and blocks direct edits to it. Add, Insert, Remove
' and Clear throw unless IsReadOnly was cleared first. Each successful call locks the list again,
' so one unlock allows exactly one change. When a contained element is disposed from a Using list,
' the parent element is told of the removal. Display skips or hands off elements according to the
' display context.
Option Explicit On 


Imports dramevel.bi.et.QueryDesigner.Interfaces


''' <summary>
''' QDcUsingList
''' </summary>
''' <remarks></remarks>
Friend Class QDcUsingList
    Inherits QDcElement
    ''' <summary>
    ''' Starts True. Only the IsReadOnly setter opens the list, and every mutating call closes it
    ''' again.
    ''' </summary>
    Private mIsReadOnly As Boolean
    Private mParentElement As QDbElement
    Private mIsWhereUsed As Boolean

    '
    ' Construction
    '================
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="iParentElement"></param>
    ''' <remarks></remarks>
    Sub New(ByVal iParentElement As QDbElement, ByVal iIsWhereUsed As Boolean, ByVal iDebugId As String)
        MyBase.new(iDebugId & "-Element(" & iParentElement.Uid & ")")
        mIsReadOnly = True
        mParentElement = iParentElement
        mIsWhereUsed = iIsWhereUsed
    End Sub

    '
    ' Methods
    '============

    ''' <summary>
    ''' IsDisposingHandler
    ''' </summary>
    ''' <param name="iSender"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaDisposeEventArgs)
        ' Membership is captured before the base handler runs, so a removal made by the base can
        ' be detected. The parent is notified only when the element was present, is now gone, and
        ' this is not a where-used list.
        Dim lAvailable As Boolean = Contains(iSender)

        MyBase.IsDisposingHandler(iSender, iEventArgs)
        'Call ParentElement event handler
        If lAvailable = True AndAlso Contains(iSender) = False AndAlso mIsWhereUsed = False Then
            Dim lElement As QDbElement = iSender
            mParentElement.OnElementRemove(New QDaElementEventArgs(lElement))
        End If
    End Sub


    Public Overrides Function Add(ByVal iValue As QDbElement, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        If mIsReadOnly = True Then
            Throw New ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingAdd or QDbElement.WhereUsedAdd instead!")
        Else
            ' The list is locked again before the base call, so it stays locked even if the base
            ' add throws.
            mIsReadOnly = True
            Dim lResult As Integer = MyBase.Add(iValue, iWithDuplicates)
            Return lResult
        End If
    End Function

    Public Overrides Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbElement)
        If mIsReadOnly = True Then
            Throw New ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingAdd instead!")
        Else
            mIsReadOnly = True
            MyBase.Insert(iIndex, iValue)
        End If
    End Sub

    Public Overrides Sub Remove(ByVal iValue As QDbElement)
        If mIsReadOnly = True Then
            Throw New ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingRemove instead!")
        Else
            mIsReadOnly = True
            MyBase.Remove(iValue)
        End If
    End Sub

    Public Overrides Sub Clear()
        If mIsReadOnly = True Then
            Throw New ReadOnlyException("Using collection cannot be changed here. Use QDbElement.UsingClear instead!")
        Else
            mIsReadOnly = True
            MyBase.Clear()
        End If
    End Sub

    '
    ' Propertys 
    '============
    Public Property IsReadOnly() As Boolean
        Get
            Return mIsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mIsReadOnly = Value
        End Set
    End Property

    Public Function Clone() As QDcUsingList
        Dim cResult As New QDcUsingList(mParentElement, mIsWhereUsed, "QDcUsingList::Clone")

        For Each lElement As QDbElement In Me
            ' The clone is unlocked before each Add because every Add locks it again. The clone
            ' keeps the same parent and where-used setting.
            cResult.IsReadOnly = False
            cResult.Add(lElement, False)
        Next

        Return cResult
    End Function

    '
    ' Display
    '========================
    Public Overrides Function ToDisplayHeader(ByVal cView As Interfaces.IQDView, ByVal iDisplayContext As QDbDisplayContext) _
        As Interfaces.QDeToDisplayResult

        Dim lResult As QDeToDisplayResult = QDeToDisplayResult.Display
        ' When the parent element is among the elements skipped from the sheet, the header is left
        ' to other code and Display is returned without building it.
        If iDisplayContext.SkipElements(True).Contains(mParentElement) = False Then
            lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        End If

        Return lResult
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As Interfaces.IQDView, ByVal iDisplayContext As QDbDisplayContext) As Interfaces.QDeToDisplayResult
        If Count > 0 Then
            cView.BeginInit()

            For Each lElement As QDbElement In Me

                Dim lDisplay As Boolean = True

                'Fromsheet
                If iDisplayContext.SkipElements(True).Contains(lElement) = True Then
                    lElement.ToDisplayDetail(cView, iDisplayContext)
                    cView.RedisplayForwardEvents(lElement)
                    lDisplay = False
                    'NoDisplay
                ElseIf iDisplayContext.SkipElements(False).Contains(lElement) = True Then
                    lDisplay = False
                End If

                If lDisplay = True Then ToDisplayDetail(cView, iDisplayContext, lElement)
            Next

            cView.EndInit()
        End If
        ' The view is initialised only for a non-empty list, and Display is returned either way.
        Return QDeToDisplayResult.Display
    End Function
End Class
