' One search row: a combo box of OSAttribute items on the left and a value text box on the right,
' with a date value-help button shown only for date-typed attributes. SelectedAttributeValue turns
' the current choice and text into an OSAttributeValue, or Nothing when the row holds no usable
' value, and its setter fills the row back from such a value. Attributes must supply the combo
' items first, because the setter only selects attributes already present. Every change of
' attribute or text raises OptionChanged, which OSCtrlSearchOptions relays.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common

''' <summary>
''' Control for selecting an attribute and the value for this attribute
''' </summary>
''' <remarks>
''' </remarks>
Friend Class OSCtrlSearchOption

#Region "Const"
    ''' <summary>
    ''' Pixel gap between combo box and value field, taken off once before the width is split.
    ''' </summary>
    Private Const gcVSpace As Integer = 8
    ''' <summary>
    ''' Fixed row height, reapplied on every resize.
    ''' </summary>
    Private Const gcHeight As Integer = 21
    Private Const gcRatio As Double = 0.5
#End Region

#Region "Members"
    ''' <summary>
    ''' The combo box holds these same instances, which SelectAttribute relies on when matching by
    ''' reference.
    ''' </summary>
    Private mAttributes As OSAttributeList
#End Region

#Region "Events"
    Public Event OptionChanged()

    ''' <summary>
    ''' The field layout switches first, so listeners already see the row in string or date mode.
    ''' </summary>
    Private Sub OnAttributeChange()
        UpdateFieldType()
        RaiseEvent OptionChanged()
    End Sub
    Private Sub OnValueChange()
        RaiseEvent OptionChanged()
    End Sub
#End Region

#Region "Public functions"
    ''' <summary>
    ''' A date text that fails to parse or parses to an initial selection yields Nothing, just like
    ''' an empty string text.
    ''' </summary>
    Public Property SelectedAttributeValue() As OSAttributeValue
        Get
            Dim lAttribute As OSAttribute
            Dim lValueAsString As String
            Dim lValueAsDateSelection As OSDateSelection
            Dim lAttrValue As OSAttributeValue

            lAttribute = SelectedAttribute
            lValueAsDateSelection = Nothing
            lAttrValue = Nothing
            lValueAsString = edtText.Text

            If lAttribute Is Nothing Then
                Return Nothing
            End If

            If lAttribute.ValueType = OSSearchAttrType.DateVal Then
                Try
                    lValueAsDateSelection = OSDateSelection.CreateFromString(lValueAsString)
                Catch
                    lValueAsDateSelection = Nothing
                End Try
                If Not lValueAsDateSelection Is Nothing AndAlso Not lValueAsDateSelection.IsInitial Then
                    lAttrValue = New OSAttributeValue(lAttribute, lValueAsDateSelection)
                End If
            Else
                If lValueAsString <> "" Then
                    lAttrValue = New OSAttributeValue(lAttribute, lValueAsString)
                End If
            End If

            Return lAttrValue
        End Get
        Set(ByVal value As OSAttributeValue)
            ' A Nothing or initial value, or one whose attribute object is not among the combo
            ' items, falls through to clearing the row.
            If Not value Is Nothing Then
                If Not value.ValueIsInitial() Then
                    If SelectAttribute(value.Attribute) Then
                        ' Called directly so the layout follows the value's type even when
                        ' selecting the attribute fires no change event.
                        UpdateFieldType()
                        edtText.Text = value.ValueAsString()
                        Exit Property
                    End If
                End If
            End If
            ' Clearing leaves the value field disabled, since UpdateFieldType enables it only with
            ' an attribute selected.
            cbxAttribute.SelectedIndex = -1
            UpdateFieldType()
            edtText.Text = ""
        End Set
    End Property

#End Region

#Region "Protected Functions"
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Matches by identity, not IsEqual: an attribute rebuilt with the same key, text and type is
    ''' not found, and the setter then clears the row.
    ''' </summary>
    Private Function SelectAttribute(ByVal piAttribute As OSAttribute) As Boolean
        Dim lAttribute As OSAttribute

        For Each lAttribute In cbxAttribute.Items
            If lAttribute Is piAttribute Then
                cbxAttribute.SelectedItem = lAttribute
                Return True
            End If
        Next
        Return False
    End Function

    Public Property Attributes() As OSAttributeList
        Get
            Return mAttributes
        End Get
        Set(ByVal Value As OSAttributeList)
            Dim lAttribute As OSAttribute
            Dim lInputValue As OSAttributeValue

            ' Assigning the same list again leaves the entered value untouched.
            If mAttributes Is Value Then Exit Property
            mAttributes = Value
            ' Read before the items are cleared, since clearing drops the selection and the getter
            ' would then return Nothing.
            lInputValue = SelectedAttributeValue

            With cbxAttribute
                .BeginUpdate()
                .Items.Clear()
                If Not mAttributes Is Nothing Then
                    For Each lAttribute In mAttributes
                        .Items.Add(lAttribute)
                    Next
                End If
                .EndUpdate()
            End With

            ' The value survives only if its attribute instance is also in the new list; otherwise
            ' the row ends up empty.
            SelectedAttributeValue = lInputValue
        End Set
    End Property

    Private ReadOnly Property SelectedAttribute() As OSAttribute
        Get
            If cbxAttribute.SelectedItem Is Nothing Then
                Return Nothing
            Else
                Return CType(cbxAttribute.SelectedItem, OSAttribute)
            End If
        End Get
    End Property

    Private Function GetStringValue() As String
        Return edtText.Text
    End Function

    ''' <summary>
    ''' Unlike the SelectedAttributeValue getter, a date text that parses to an initial selection
    ''' still yields a value here; only a syntax failure, or an empty string for string attributes,
    ''' gives Nothing.
    ''' </summary>
    Private Function GetAttributeValue(ByVal piAttribute As OSAttribute, ByVal piString As String) As OSAttributeValue
        Dim lAttributeValue As OSAttributeValue = Nothing

        If piAttribute.ValueType = OSSearchAttrType.DateVal Then
            Dim lDateSelection As OSDateSelection
            Try
                lDateSelection = OSDateSelection.CreateFromString(piString)
            Catch
                lDateSelection = Nothing
            End Try
            If Not lDateSelection Is Nothing Then
                lAttributeValue = New OSAttributeValue(piAttribute, lDateSelection)
            End If
        Else
            If piString <> "" Then
                lAttributeValue = New OSAttributeValue(piAttribute, piString)
            End If
        End If

        Return lAttributeValue
    End Function

    ''' <summary>
    ''' The row number is appended to the pooled label so each row gets a distinct accessible name,
    ''' which the button and value field use as prefix.
    ''' </summary>
    Private Sub Init(ByVal piPos As Integer)
        'basics
        btnValueHelp.ImageList = BExSharedImageList.SmallImageList
        btnValueHelp.ImageIndex = BExSharedImageList.BExImage.CMD_F4_DATE
        btnValueHelp.Visible = False
        edtText.Top = 0
        cbxAttribute.AccessibleName = OSGlobal.TextPool("112", "Attribut") & " " & piPos.ToString
        btnValueHelp.AccessibleName = cbxAttribute.AccessibleName & " " & OSGlobal.TextPool("114", "Select a Period")
        UpdateFieldType()
    End Sub

    ''' <summary>
    ''' The date form is created once and reused; it opens just below the value field in screen
    ''' coordinates, spans to the row's right edge, and writes back only when Run returns True. Only
    ''' syntax errors from parsing are caught here.
    ''' </summary>
    Private Sub OnValueHelpClicked()
        If mDateEditForm Is Nothing Then
            mDateEditForm = New OSFormDateRangeEdit()
        End If

        Dim lAbsPos As Point = Me.PointToScreen(New Point(edtText.Left, edtText.Bottom + 1))
        Try
            mDateEditForm.DateSelection = OSDateSelection.CreateFromString(edtText.Text)
        Catch e2 As OSSyntaxException
            ' Text that does not parse opens the help with no dates set, as the getter reads
            ' it as no value.
            mDateEditForm.DateSelection = New OSDateSelection
        End Try
        If mDateEditForm.Run(lAbsPos, Me.Width - edtText.Left) Then
            edtText.Text = mDateEditForm.DateSelection.ToString()
        End If
    End Sub

    ''' <summary>
    ''' In a 300-pixel row the resize handler puts the field at 154; a date attribute with a
    ''' 20-pixel button then gives 300 - 154 - 20 = 126 width, otherwise 146.
    ''' </summary>
    Private Sub UpdateFieldType()
        Dim lAttribute As OSAttribute
        lAttribute = SelectedAttribute

        If Not lAttribute Is Nothing AndAlso lAttribute.ValueType = OSSearchAttrType.DateVal Then
            edtText.Enabled = True
            btnValueHelp.Enabled = True
            edtText.Width = Me.Width - edtText.Left - btnValueHelp.Width
            btnValueHelp.Visible = True
            Me.edtText.AccessibleName = Me.cbxAttribute.AccessibleName & " " & OSGlobal.TextPool("115", "Value (Type: Period)")
        Else
            edtText.Enabled = Not lAttribute Is Nothing
            btnValueHelp.Enabled = False
            edtText.Width = Me.Width - edtText.Left
            btnValueHelp.Visible = False
            Me.edtText.AccessibleName = Me.cbxAttribute.AccessibleName & " " & OSGlobal.TextPool("116", "Value (Type: String)")
        End If
    End Sub

#End Region

#Region "Ctor/Dtor"
    '''<summary>
    ''' ctor
    ''' </summary>
    Public Sub New(ByVal piPos As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Init(piPos)
    End Sub

#End Region

    ''' <summary>
    ''' The combo box gets half of the width minus the gap; Convert.ToInt32 rounds halves to even,
    ''' so 301 pixels give (301 - 8) * 0.5 = 146.5 and a 146-pixel combo box.
    ''' </summary>
    Private Sub OSCtrlSearchOption_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim iColumnWidth As Integer

        iColumnWidth = Convert.ToInt32((Me.Width - gcVSpace) * gcRatio)

        cbxAttribute.Width = iColumnWidth

        edtText.Left = cbxAttribute.Width + gcVSpace
        edtText.Width = Me.Width - gcVSpace - cbxAttribute.Width
        If Not SelectedAttribute Is Nothing AndAlso SelectedAttribute.ValueType = OSSearchAttrType.DateVal Then
            ' The button width is taken off again because the line above recomputes the field
            ' width from scratch.
            edtText.Width = edtText.Width - btnValueHelp.Width
        End If

        'Hoehe
        Me.Height = gcHeight

    End Sub

    Private Sub cbxAttribute_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAttribute.SelectedValueChanged
        OnAttributeChange()
    End Sub

    ''' <summary>
    ''' Created lazily by OnValueHelpClicked and released in the Disposed handler.
    ''' </summary>
    Private mDateEditForm As OSFormDateRangeEdit

    Private Sub OSCtrlSearchOption_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If Not mDateEditForm Is Nothing Then
            mDateEditForm.Dispose()
            mDateEditForm = Nothing
        End If
    End Sub

    Private Sub btnValueHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnValueHelp.Click
        OnValueHelpClicked()
    End Sub

    ''' <summary>
    ''' Validation only: the parsed selection is discarded, and on a syntax error the user is warned
    ''' and focus returns to the field.
    ''' </summary>
    Private Sub edtText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles edtText.LostFocus
        Dim lDateSelection As OSDateSelection
        If SelectedAttribute Is Nothing Then
            Return
        End If
        If SelectedAttribute.ValueType = OSSearchAttrType.DateVal Then
            Try
                lDateSelection = OSDateSelection.CreateFromString(edtText.Text)
            Catch e2 As OSSyntaxException
                MsgBox(OSGlobal.TextPool("078", "Enter a Valid Date or Date Interval"))
                edtText.Focus()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Raises OptionChanged on every keystroke and also when the SelectedAttributeValue setter
    ''' writes the text.
    ''' </summary>
    Private Sub edtText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtText.TextChanged
        OnValueChange()
    End Sub
End Class
