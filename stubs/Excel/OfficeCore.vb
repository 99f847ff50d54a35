' Stand-in for the Office command bar library (Microsoft.Office.Core) of the spreadsheet host; not the real library.
' Command bars are kept in memory; the host window shows them and raises Click, then runs OnAction.
Imports System.Collections.Generic

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
    End Enum

    Public Enum MsoScriptLocation
        msoScriptLocationInHead = 1
        msoScriptLocationInBody = 2
    End Enum

    Public Enum MsoScriptLanguage
        msoScriptLanguageJava = 1
        msoScriptLanguageVisualBasic = 2
        msoScriptLanguageASP = 3
        msoScriptLanguageOther = 4
    End Enum

    Public Enum MsoZOrderCmd
        msoBringToFront = 0
        msoSendToBack = 1
    End Enum

    Public Class CommandBars
        Implements IEnumerable
        Friend ReadOnly List As New List(Of CommandBar)
        Friend Event Changed()
        Friend Event PopupRequested(ByVal iBar As CommandBar, ByVal iX As Integer, ByVal iY As Integer)
        Friend ActionControl As CommandBarControl

        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBar
            Get
                If TypeOf Index Is String Then
                    For Each b As CommandBar In List
                        If String.Equals(b.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return b
                    Next
                    Throw New ArgumentException("No command bar " & CStr(Index))
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > List.Count Then Throw New ArgumentException("No command bar " & i)
                Return List(i - 1)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function Add(Optional ByVal Name As Object = Nothing, Optional ByVal Position As Object = Nothing,
                            Optional ByVal MenuBar As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBar
            ' This stub accepts a name that another bar already has, where Office raises an error;
            ' MenuBar and Temporary are ignored, so a temporary bar is not removed when the host
            ' closes.
            Dim b As New CommandBar(Me, If(Name Is Nothing, "Custom " & (List.Count + 1), CStr(Name)))
            If Position IsNot Nothing Then b.Position = CInt(Position)
            List.Add(b)
            Return b
        End Function

        Friend Sub OnChanged()
            RaiseEvent Changed()
        End Sub

        Friend Sub OnPopup(ByVal iBar As CommandBar, ByVal iX As Integer, ByVal iY As Integer)
            RaiseEvent PopupRequested(iBar, iX, iY)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class CommandBar
        Friend ReadOnly Owner As CommandBars
        Private pName As String
        Private pVisible As Boolean = True
        Private ReadOnly pControls As CommandBarControls

        Friend Sub New(ByVal iOwner As CommandBars, ByVal iName As String)
            Owner = iOwner
            pName = iName
            pControls = New CommandBarControls(Me)
        End Sub

        Private pDeleted As Boolean

        ''' <summary>A deleted bar refuses to be read.</summary>
        Public Property Name() As String
            Get
                ' Only reading Name checks for deletion here; in Office, any member of a deleted
                ' bar fails.
                If pDeleted Then Throw New System.Runtime.InteropServices.COMException("The command bar was deleted.")
                Return pName
            End Get
            Set(ByVal value As String)
                pName = value
                Owner.OnChanged()
            End Set
        End Property

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return pControls
            End Get
        End Property

        Public Property Visible() As Boolean
            Get
                Return pVisible
            End Get
            Set(ByVal value As Boolean)
                pVisible = value
                Owner.OnChanged()
            End Set
        End Property

        ''' <summary>0 left, 1 top, 2 right, 3 bottom, 4 floating, 5 popup, 6 menu bar.</summary>
        Public Property Position() As Integer = 1
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property RowIndex() As Integer

        Public Sub Delete()
            pDeleted = True
            Owner.List.Remove(Me)
            Owner.OnChanged()
        End Sub

        Public Sub ShowPopup(Optional ByVal x As Object = Nothing, Optional ByVal y As Object = Nothing)
            ' With no coordinates this stub asks for the popup at screen point 0,0, while Office
            ' shows it at the current mouse pointer.
            Owner.OnPopup(Me, If(x Is Nothing, 0, CInt(x)), If(y Is Nothing, 0, CInt(y)))
        End Sub
    End Class

    Public Class CommandBarControls
        Implements IEnumerable
        Friend ReadOnly Bar As CommandBar
        Friend ReadOnly List As New List(Of CommandBarControl)

        Friend Sub New(ByVal iBar As CommandBar)
            Bar = iBar
        End Sub

        ''' <summary>By position (1-based) or by caption; a tag is accepted too.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBarControl
            Get
                If TypeOf Index Is String Then
                    Dim lKey As String = CStr(Index).Replace("&", "")
                    For Each c As CommandBarControl In List
                        If String.Equals(If(c.Caption, "").Replace("&", ""), lKey, StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                    For Each c As CommandBarControl In List
                        If String.Equals(c.Tag, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                    Throw New ArgumentException("No control " & CStr(Index))
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Type 10 makes a popup, every other type a button.</summary>
        Public Function Add(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing,
                            Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing,
                            Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim c As CommandBarControl
            ' Edit, drop-down and combo box types become plain buttons in this stub, where Office
            ' creates a combo box control for them; Id and Parameter are ignored, so no built-in
            ' control is copied.
            If Type IsNot Nothing AndAlso CInt(Type) = 10 Then
                c = New CommandBarPopup(Me)
            Else
                c = New CommandBarButton(Me)
            End If
            If Before IsNot Nothing AndAlso CInt(Before) >= 1 AndAlso CInt(Before) <= List.Count Then
                List.Insert(CInt(Before) - 1, c)
            Else
                List.Add(c)
            End If
            Bar.Owner.OnChanged()
            Return c
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class CommandBarControl
        Friend ReadOnly Parent As CommandBarControls
        Private pCaption As String = ""
        Private pEnabled As Boolean = True
        Private pVisible As Boolean = True

        Friend Sub New(ByVal iParent As CommandBarControls)
            Parent = iParent
        End Sub

        Protected Sub Changed()
            Parent.Bar.Owner.OnChanged()
        End Sub

        Public Property Caption() As String
            Get
                Return pCaption
            End Get
            Set(ByVal value As String)
                pCaption = value
                Changed()
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return pEnabled
            End Get
            Set(ByVal value As Boolean)
                pEnabled = value
                Changed()
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return pVisible
            End Get
            Set(ByVal value As Boolean)
                pVisible = value
                Changed()
            End Set
        End Property

        Public Property Tag() As String = ""
        Public Property OnAction() As String = ""
        Public Property BeginGroup() As Boolean
        Public Property TooltipText() As String = ""
        ''' <summary>Screen position and size, set by the host window when it lays the control out.</summary>
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Height() As Integer

        Public ReadOnly Property Index() As Integer
            Get
                Return Parent.List.IndexOf(Me) + 1
            End Get
        End Property

        Public Sub Delete(Optional ByVal Temporary As Object = Nothing)
            Parent.List.Remove(Me)
            Changed()
        End Sub
    End Class

    Public Delegate Sub CommandBarButtonClickHandler(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

    Public Class CommandBarButton
        Inherits CommandBarControl
        Private pState As Integer

        Public Event Click As CommandBarButtonClickHandler

        Friend Sub New(ByVal iParent As CommandBarControls)
            MyBase.New(iParent)
        End Sub

        ''' <summary>0 up, -1 down.</summary>
        Public Property State() As Integer
            Get
                Return pState
            End Get
            Set(ByVal value As Integer)
                pState = value
                Changed()
            End Set
        End Property

        Public Property Picture() As Object
        Public Property Mask() As Object

        ''' <summary>Raises Click; returns True when a handler cancelled the default action (OnAction).</summary>
        Friend Function RaiseClick() As Boolean
            Dim lCancel As Boolean
            RaiseEvent Click(Me, lCancel)
            Return lCancel
        End Function
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl
        Private ReadOnly pControls As CommandBarControls

        Friend Sub New(ByVal iParent As CommandBarControls)
            MyBase.New(iParent)
            pControls = New CommandBarControls(iParent.Bar)
        End Sub

        Public ReadOnly Property Controls() As CommandBarControls
            Get
                Return pControls
            End Get
        End Property
    End Class

    ''' <summary>A script block of a sheet; the add-in keeps its saved state in one.</summary>
    Public Class Script
        Public Property Id() As String
        Public Property ScriptText() As String
    End Class

End Namespace

Namespace Microsoft.Office.Interop.Excel
    Public Enum XlRowCol
        xlRows = 1
        xlColumns = 2
    End Enum
End Namespace
