' Stacks a number of OSCtrlSearchOption rows and treats them as one search form. Init builds the
' rows; SetAttributes, Reset and SelectedOptions loop only over the rows Init created, so before
' Init they do nothing. Each row's OptionChanged is forwarded as OptionsChanged, so an edit in any
' row reaches listeners.
Option Strict On
Option Explicit On

Friend Class OSCtrlSearchOptions

#Region "Const"
    Private Const gcHSpace As Integer = 6
#End Region

#Region "Members"

    ''' <summary>
    ''' Row count from the last Init; every loop runs from 1 to this value over the 1-based
    ''' Collection.
    ''' </summary>
    Private mDisplayedRows As Integer
    Private mOptionControls As Collection
#End Region

#Region "Events"
    Public Event OptionsChanged()

    Private Sub OnOptionChanged()
        RaiseEvent OptionsChanged()
    End Sub

#End Region

#Region "Public Methods"
    Public Sub Init(ByVal pDisplayedRows As Integer)
        Dim i As Integer
        Dim mOptionControl As OSCtrlSearchOption
        Dim lLastControl As OSCtrlSearchOption
        mDisplayedRows = pDisplayedRows
        ' Old rows are unhooked and disposed before the controls are cleared, so no discarded row
        ' keeps raising OptionsChanged.
        If Not mOptionControls Is Nothing Then
            For i = 1 To mOptionControls.Count
                lLastControl = CType(mOptionControls.Item(i), OSCtrlSearchOption)
                RemoveHandler lLastControl.OptionChanged, AddressOf OnOptionChanged
                lLastControl.Dispose()
            Next
        End If
        Me.Controls.Clear()
        mOptionControls = New Collection()
        lLastControl = Nothing
        For i = 1 To mDisplayedRows
            mOptionControl = New OSCtrlSearchOption(i)
            ' A 4-pixel margin on each side; left and right anchors make rows stretch with the
            ' container.
            mOptionControl.Width = Me.Width - 8
            mOptionControl.Left = 4
            mOptionControl.Anchor = AnchorStyles.Top Or _
                AnchorStyles.Left Or AnchorStyles.Right
            If lLastControl Is Nothing Then
                mOptionControl.Top = 0
            Else
                ' With row height h, row n starts at (n - 1) * (h + 6).
                mOptionControl.Top = lLastControl.Top + lLastControl.Height + gcHSpace
            End If
            Me.Controls.Add(mOptionControl)
            mOptionControls.Add(mOptionControl)
            lLastControl = mOptionControl
            AddHandler mOptionControl.OptionChanged, AddressOf OnOptionChanged
        Next
        ' With zero rows the container keeps its height.
        If Not lLastControl Is Nothing Then
            Me.Height = lLastControl.Top + lLastControl.Height
        End If
    End Sub

    Public Sub SetAttributes(ByVal piAttributes As OSAttributeList)
        Dim i As Integer
        For i = 1 To mDisplayedRows
            CType(mOptionControls.Item(i), OSCtrlSearchOption).Attributes = piAttributes
        Next
    End Sub

    Public Sub Reset()
        Dim i As Integer
        For i = 1 To mDisplayedRows
            CType(mOptionControls.Item(i), OSCtrlSearchOption).SelectedAttributeValue = Nothing
        Next
    End Sub

    Public Property SelectedOptions() As OSAttributeValueList
        Get
            Dim i As Integer
            Dim lAttrValue As OSAttributeValue
            Dim mAttrValueList As New OSAttributeValueList()
            ' Empty rows are skipped, so the list is compacted: values in rows 1 and 3 come back
            ' as items 1 and 2.
            For i = 1 To mDisplayedRows
                lAttrValue = CType(mOptionControls.Item(i), OSCtrlSearchOption).SelectedAttributeValue
                If Not lAttrValue Is Nothing Then
                    mAttrValueList.Add(lAttrValue)
                End If
            Next
            Return mAttrValueList
        End Get
        Set(ByVal value As OSAttributeValueList)
            Dim lAttrValue As OSAttributeValue
            Dim i As Integer
            ' Item i goes to row i; rows past the list's end are cleared and items past the last
            ' row are dropped, so a get followed by a set moves values up into the first rows, and
            ' each row assignment can raise OptionsChanged.
            For i = 1 To mDisplayedRows
                lAttrValue = Nothing
                If Not value Is Nothing AndAlso i <= value.Count Then
                    lAttrValue = value.Item(i)
                End If
                CType(mOptionControls.Item(i), OSCtrlSearchOption).SelectedAttributeValue = lAttrValue
            Next
        End Set
    End Property

#End Region

#Region "Protected Functions"
#End Region

#Region "Private Methods"
#End Region

#Region "Ctor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class
