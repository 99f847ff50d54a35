' ComboBox fixed to drop-down-list style that offers the member names of an enum type and turns
' the chosen text back into an enum value. Setting EnumType fills the list, and SelectedKey reads
' or writes a value; when no EnumType is set yet, writing a value takes its type first. HighLight
' hands off to BExBCHighLight with an id that is created once per control.
Namespace BExControls
Public Class BExBCEnumDropdown
    Inherits ComboBox
    Implements IBExBCHighlightControl

    Protected mSettingText As Boolean = False
    Private mEnumType As System.Type
    Private mGUID As String

#Region "property members"
    Public Property EnumType() As Type
        Get
            Return mEnumType
        End Get
        Set(ByVal Value As Type)
            mEnumType = Value
            ' The style is forced to DropDownList, so Text can only take one of the listed names.
            Me.DropDownStyle = ComboBoxStyle.DropDownList
            If Not mEnumType Is Nothing Then

                Dim aNames() As String = [Enum].GetNames(mEnumType)
                Dim cCurrentSelection As String
                cCurrentSelection = Me.Text
                Me.Items.Clear()
                Me.Items.AddRange(aNames)
                ' A previous non-empty selection is kept across a refill; otherwise the first enum
                ' name is selected.
                If cCurrentSelection <> String.Empty Then
                    Me.Text = cCurrentSelection
                Else
                    Me.Text = Me.Items(0).ToString
                End If
            End If

        End Set
    End Property

    Public Property SelectedKey() As System.Enum
        Get
            Dim eRet As System.Enum

            Try
                ' If the text is not a name of the enum, the first declared name is returned
                ' instead.
                eRet = [Enum].Parse(mEnumType, MyBase.Text)
            Catch ex As Exception
                eRet = [Enum].Parse(mEnumType, [Enum].GetNames(mEnumType)(0))
            End Try

            Return eRet

        End Get
        Set(ByVal Value As System.Enum)
            If mEnumType Is Nothing Then
                Me.EnumType = Value.GetType
            End If
            For Each oItem As Object In Items
                ' Matching is done by name. A value whose ToString gives a number, because it is
                ' not a defined member, matches no item and leaves the selection as it was.
                If CStr(oItem) = Value.ToString Then
                    SelectedItem = oItem
                End If
            Next
        End Set
    End Property
#End Region

    Public Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight

        ' mGUID starts as Nothing, which VB treats as equal to String.Empty. The id is generated
        ' on the first call and reused on every later call.
        If mGUID = System.String.Empty Then
            mGUID = BExGUID.GetGuid25
        End If
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)

    End Sub


End Class
End Namespace
