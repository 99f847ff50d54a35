#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl

#End Region

''' <summary>
''' Wrapper class that extends System.Windows.Forms.ComboBox
''' Adds a dropdown close event and possibility to add items with a key and a representation text
''' </summary>
''' <remarks></remarks>
Friend Class QDiComboBox
    Inherits ComboBox

#Region "DropDown Close"

    ' Constant from winuser.h as these values are missing in our platform!
    Private Const CBN_CLOSEUP As Integer = 8
    ' Reflected WM_COMMAND (WM_REFLECT + WM_COMMAND) as delivered to the control
    Private Const WM_REFLECT_COMMAND As Integer = &H2111

    Public Event QDDropDownClose(ByVal iSender As Object)

    ''' <summary>
    ''' Overwrite WndProc to read the system messages from the Windows
    ''' environment. 
    ''' Redirect ComboBoxCloseUp to the QD version of the event OnDropDownClose
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The notification code sits in the high word of WParam, and shifting right by 16
        ' extracts it. The event is raised before base processing, so handlers run before the
        ' control handles the message itself.
        If m.Msg = WM_REFLECT_COMMAND AndAlso m.WParam.ToInt32() >> 16 = CBN_CLOSEUP Then
            OnQDDropDownClose()
        End If

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Raise the QDDropDownClose event
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnQDDropDownClose()
        RaiseEvent QDDropDownClose(Me)
    End Sub

#End Region


#Region "Key"

    ''' <summary>
    ''' Entry for the QDiCombobox to store a key with an object
    ''' </summary>
    ''' <remarks></remarks>
    Private Class QDhKeyEntry
        Public Key As Object
        Public Text As String
        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            Key = iKey
            Text = iText
        End Sub

        ''' <summary>
        ''' The combo box displays items through ToString, so the entry shows Text rather than
        ''' the key.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Create an entry with key and text and add it to the combobox.
    ''' The text can be different from ToString.
    ''' </summary>
    ''' <param name="iKey"></param>
    ''' <param name="iText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddItem(ByVal iKey As Object, ByVal iText As String) As Integer

        Dim sEntry As New QDhKeyEntry(iKey, iText)
        ' Returns the index the new entry got in Items.
        Return Me.Items.Add(sEntry)

    End Function

    ''' <summary>
    ''' Return the key of the selected item
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedItemKey() As Object
        Get
            ' Every item must come from AddItem, because any other selected item type makes
            ' this cast throw. With nothing selected the key is Nothing.
            Dim selObj As QDhKeyEntry = CType(Me.SelectedItem, QDhKeyEntry)
            Dim key As Object = Nothing
            If Not selObj Is Nothing Then
                key = selObj.Key
            End If
            Return key
        End Get
        Set(ByVal Value As Object)
            If Value IsNot Nothing Then
                For Each selObj As Object In Items
                    ' Keys match by reference with Is, so the same instance passed to AddItem
                    ' must be given here. An equal but distinct object, or Nothing, leaves the
                    ' selection unchanged.
                    If TypeOf selObj Is QDhKeyEntry AndAlso CType(selObj, QDhKeyEntry).Key Is Value Then
                        Me.SelectedItem = selObj
                        Exit Property
                    End If
                Next
            End If
        End Set
    End Property

#End Region

End Class
