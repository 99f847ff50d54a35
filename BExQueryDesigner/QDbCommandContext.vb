Imports dramevel.bi.et.QueryDesigner.Base


''' <summary>
''' states from where a command is triggered
''' the command context includes an area type
''' and a relevant QDcView (or one relevant QDiView)
''' and a default mode that states if 'ALL or 'THIS views in the AddState command are preferred
''' </summary>
''' <remarks></remarks>
Class QDbCommandContext
    Implements ICloneable
    Implements IComparable

    ''' <summary>
    ''' the command was triggered in one of the areas: Properties, ResultArea, Free/Hidden, ScreenArea
    ''' states where a command has to be set
    ''' </summary>
    ''' <remarks></remarks>
    Public AreaType As QDeAreaType
    ''' <summary>
    ''' command can be triggered ether from a single cell, row or column or full measure, independent dim, result member
    ''' i.e. the property view is specified by this variable.
    ''' </summary>
    ''' <remarks></remarks>
    Public Views As QDcView
    ''' <summary>
    ''' an cut view can be acquired by 'Document' in PasteView command
    ''' (fix for PSKMB00039019)
    ''' </summary>
    ''' <remarks></remarks>
    Public IsCut As Boolean = False

    ''' <summary>
    ''' empty constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' Views stays Nothing here; ViewsCount treats that as zero.
        AreaType = QDeAreaType.Nil
    End Sub

    ''' <summary>
    ''' default constructor
    ''' </summary>
    ''' <param name="iAreaType"></param>
    ''' <param name="iViews"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal iAreaType As QDeAreaType, ByVal iViews As QDcView)
        MyBase.New()
        AreaType = iAreaType
        Views = iViews
    End Sub

    ''' <summary>
    ''' shortcut method to access the first view
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property FirstView() As IQDView
        Get
            Dim view As IQDView = Nothing
            If Me.ViewsCount > 0 Then
                view = CType(Me.Views(0), IQDView)
            End If
            Return view
        End Get
    End Property

    ''' <summary>
    ''' shortcut method to access a single stored view, returns null if the views collection does not contain one view
    ''' </summary>
    ''' <value></value>
    ''' <remarks>for use cases use SingleView and FirstView</remarks>
    Public Property View() As IQDView
        Get
            Dim iView As IQDView = Nothing
            ' With two or more views this returns Nothing, as with none; FirstView gives the
            ' first view whatever the count.
            If Me.ViewsCount = 1 Then
                iView = CType(Me.Views(0), IQDView)
            End If
            Return iView
        End Get
        Set(ByVal Value As IQDView)
            ' Setting Nothing leaves the current Views untouched. Any other value replaces the
            ' whole collection with a new one holding only that view.
            If Not Value Is Nothing Then
                Me.Views = New QDcView("QDbCommandContext::View")
                Me.Views.Add(Value, False)
            End If
        End Set
    End Property

    ''' <summary>
    ''' number of views stored
    ''' </summary>
    ''' <value></value>
    ''' <remarks>shortcut method to Views.Count</remarks>
    Public ReadOnly Property ViewsCount() As Integer
        Get
            ' A missing Views collection counts as empty, so FirstView, View and HasViews can
            ' be used before any views are set.
            If Views Is Nothing Then
                Return 0
            Else
                Return Views.Count
            End If
        End Get
    End Property

    ''' <summary>
    ''' tells if there is at least one (not specific which) view stored
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property HasViews() As Boolean
        Get
            Return ViewsCount > 0
        End Get
    End Property

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim newCc As QDbCommandContext
        ' MemberwiseClone shares the Views reference, so the collection is cloned separately
        ' to let the copy's list change without touching this one.
        newCc = CType(MemberwiseClone(), QDbCommandContext)
        If Not Me.Views Is Nothing Then
            newCc.Views = CType(Views.Clone, QDcView)
        End If
        Return newCc
    End Function

    ''' <summary>
    ''' returns true if two contexts are equal
    ''' </summary>
    ''' <param name="iCommandContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsEqualTo(ByVal iCommandContext As QDbCommandContext) As Boolean
        If Not iCommandContext Is Nothing Then
            If Me.ViewsCount = iCommandContext.ViewsCount Then
                ' The counts must match and the views at each position must be the very same
                ' instances. Any other path returns False, the Boolean
                ' default.
                For i As Integer = 0 To Me.ViewsCount - 1
                    If Not CType(Me.Views(i), IQDView) Is CType(iCommandContext.Views(i), IQDView) Then
                        Return False
                    End If
                Next
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' returns true if the command context contains a view for the input model object iDisplayable
    ''' </summary>
    ''' <param name="iDisplayable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Contains(ByVal iDisplayable As IQDDisplayable) As Boolean
        If Views Is Nothing Then
            Return False
        End If
        For Each view As IQDView In Views
            ' A match is by model object identity, not by view, so any view of the same
            ' displayable counts.
            If view.ModelObject Is iDisplayable Then
                Return True
            End If
        Next
    End Function

    Public Function Contains(ByVal iView As IQDView) As Boolean
        If Views Is Nothing Then
            Return False
        End If
        For Each view As IQDView In Views
            If view Is iView Then
                ' The loop goes on after a match; the result stays True once set and is
                ' otherwise False.
                Contains = True
            End If
        Next
    End Function

    ''' <summary>
    ''' returns the DisplayText by first view
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property DisplayText() As String
        Get
            If ViewsCount = 0 Then
                Return "no objects"
            ElseIf ViewsCount = 1 Then
                ' The count is exactly 1 here, so View returns that single view.
                Return View.Text
            Else
                Return ViewsCount.ToString + " objects"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 in case of the AreaType anf ViewObjects in both QDbCommandContexts are equal
    ''' </summary>
    ''' <param name="obj">object to compare to.</param>
    ''' <returns>0 if equal, 1 if not equal or input parameter is wrong.</returns>
    ''' <remarks>This function is needed to create an ApartComparer object that is needed in GetCurrentSubstituionDefinitionList</remarks>
    Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim input As QDbCommandContext
        ' Only 0 or 1 is ever returned, so this serves as an equality test and gives no usable
        ' sort order.
        Dim retvalue As Integer = 1
        input = Nothing

        ' cast to the proper type
        input = CType(obj, QDbCommandContext)

        ' verify input
        If (input Is Nothing) Then
            Return retvalue
        End If

        ' Model objects are compared by reference at matching positions, so the same objects
        ' in a different order count as unequal. Two contexts with no views and the same
        ' AreaType compare as 0.
        If ((Me.AreaType = input.AreaType) AndAlso (Me.ViewsCount = input.ViewsCount)) Then
            Dim i As Integer
            Dim equal As Boolean = True
            For i = 0 To Me.ViewsCount - 1
                ' do real view objects - the properties own the things
                If (Not Me.Views(i).ModelObject Is input.Views(i).ModelObject) Then
                    equal = False
                    Exit For
                End If
            Next
            If equal = True Then
                retvalue = 0
            End If
        End If
        Return retvalue
    End Function

End Class
