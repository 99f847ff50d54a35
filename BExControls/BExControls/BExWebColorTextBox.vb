' Wraps a text box holding an HTML color string and a button that opens a color dialog, and can
' mirror the value to a registry entry. Picking a color, by the button or SelectObject, goes
' through GetColor: it seeds the dialog from the current text, writes the chosen HTML string back
' into the text box and returns it, or returns Nothing on cancel. Every text change runs through
' txtFilename_TextChanged, which copies the text to Text, tints the button, writes the registry
' value unless RegMode is ModeGet, and raises ColorChanged. RegKeyKey and RegKeyValue must be set
' before Load or RegGetValue runs, or no registry value is read.
Option Explicit On 

Imports System.Windows.Forms
Imports dramevel.bi.et.common.BExTypeConversions


Namespace BExControls
''' <summary>text-based select box for web colors</summary>
''' <remarks>the web- color selct box controll is a textbox in combinations with a RGB- Color-Picker-Button.</remarks>
Partial Public Class BExWebColorTextBox
    Inherits System.Windows.Forms.UserControl

''' <summary>
''' An empty or Nothing RegKeyKey turns registry access off, because every read and write first
''' checks its length.
''' </summary>
Public RegKeyKey As String = ""
Public RegKeyValue As String = ""
Private mRegInit As Boolean = False
''' <summary>
''' ModeSet stops RegGetValue from reading, and ModeGet stops the text-changed handler from writing,
''' so one mode can be read-only and the other write-only.
''' </summary>
Public RegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet

#Region " --- Webcolor selection --- "


Public Event ColorChanged(ByVal e As Object, ByVal args As System.EventArgs)
Public Event ColorSelected(ByVal e As Object, ByVal args As System.EventArgs)

 ''' <summary>
 ''' Returns OK and raises ColorSelected only when the dialog was confirmed; on Cancel the text box
 ''' keeps its old value.
 ''' </summary>
 Public Function SelectObject() As System.Windows.Forms.DialogResult

    Dim iColor As String
    iColor = GetColor(Me.txtColorString.Text)
    If iColor IsNot Nothing Then
        Me.txtColorString.Text = iColor
        RaiseEvent ColorSelected(Me, New System.EventArgs())
    End If
    Return If(iColor Is Nothing, DialogResult.Cancel, DialogResult.OK)


End Function

 ''' <summary>
 ''' Stores the registry location and mode, then reads at once. The read assigns the text box, and
 ''' the resulting TextChanged writes the value straight back unless the mode is ModeGet.
 ''' </summary>
 Public Sub RegGetValue(ByVal iRegKeyKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet)
    RegKeyKey = iRegKeyKey
    RegKeyValue = iRegKeyValue
    RegMode = iRegMode
    RegGetValue()
End Sub

 ''' <summary>
 ''' The setter updates both the base text and the inner box. The handler then assigns the same
 ''' string back, and the loop stops there because a TextBox raises TextChanged only when its text
 ''' really changes.
 ''' </summary>
 Public Overrides Property Text() As String
    Get
        Return Me.txtColorString.Text
    End Get
    Set(ByVal Value As String)
         MyBase.Text = Value
        'hm, is this a clean way to handle this ???
        Me.txtColorString.Text = Value
    End Set
End Property

Public Sub RegGetValue()
    mRegInit = True
    Dim oColor As String
    
    If mRegInit AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeSet Then
        If RegKeyKey IsNot Nothing Then
            If RegKeyKey.Length > 0 Then
                ' The value name is RegKeyValue plus a suffix, so "Back" reads "Back_HTMLCOLOR".
                ' Load and the text-changed writes use the same suffix.
                oColor = BExRegistryServices.RegistryGet(RegKeyKey, RegKeyValue & "_HTMLCOLOR", "")
            End If
        End If
    End If
    Me.txtColorString.Text = oColor
End Sub

''' <summary>
''' Setting InitReg or ZInitReg ignores the assigned string and only triggers a registry reload.
''' </summary>
Public Property InitReg() As String
    Get
        Return Me.txtColorString.Text
    End Get
    Set(ByVal Value As String)
        RegGetValue()
    End Set
End Property


Public Property ZInitReg() As String
    Get
        Return Me.Text
    End Get
    Set(ByVal Value As String)
        RegGetValue()
    End Set
End Property

Protected oMode As BExFileSelectMode
Public Property Mode() As BExFileSelectMode
    Get
        Return oMode
    End Get
    Set(ByVal Value As BExFileSelectMode)
        If oMode <> Value Then
            oMode = Value
        End If
        oMode = Value
    End Set
End Property

''' <summary>
''' Assigns the inner box and then Text, which assigns the inner box again with the same string.
''' </summary>
Public Property ColorString() As String
    Get
        Return Me.Text
    End Get
    Set(ByVal Value As String)
        Me.txtColorString.Text = Value
        Me.Text = Value
    End Set
End Property
Public Property FileName() As String
    Get
        Return Me.txtColorString.Text
    End Get
    Set(ByVal Value As String)
        Me.txtColorString.Text = Value
    End Set
End Property

    Enum BExFileSelectMode
        SelectExistingFile
        SelectNewOrOldFile
        SelectFolder
    End Enum

'this function is for ex/compatibilitz
Public Function GetColor(ByVal iColorName As String) As String
    'the iColorName parameter is not used in this implmentation
    'it is done in the dialog method.
    'an implemetation with iColorName dependency can be done with a dictionary (key=regvalue)
    Try
        ' Seeds the dialog with the current text. Text that cannot be parsed is swallowed, so the
        ' dialog keeps its previous color.
        Me.OpenColorDialog1.Color = ColorConversion.ParseColor(Me.txtColorString.Text)
    Catch
    End Try

    ' Any result other than OK returns Nothing, and callers treat Nothing as a cancel.
    Dim d As DialogResult = Me.OpenColorDialog1.ShowDialog()
    If d <> DialogResult.OK Then
        Return Nothing
    End If
    ' Writing the text box here raises TextChanged, with its registry write and ColorChanged,
    ' before the caller gets the result.
    Me.txtColorString.Text = ColorConversion.ColorToHTMLColor(Me.OpenColorDialog1.Color, False)
    Return Me.txtColorString.Text
End Function

''' <summary>
''' Shared variant for callers without a control instance: it creates a dialog when none is given
''' and touches no text box or registry. Only Cancel yields Nothing; every other dialog result
''' returns the color string.
''' </summary>
Public Shared Function GetColor(ByVal OpenColorDialog1 As ColorDialog, ByVal iColor As String) As String

    If OpenColorDialog1 Is Nothing Then OpenColorDialog1 = New ColorDialog()
    Try
        OpenColorDialog1.Color = ColorConversion.ParseColor(iColor)
    Catch
    End Try


    Dim d As DialogResult = OpenColorDialog1.ShowDialog()
    If d = DialogResult.Cancel Then Return Nothing
    Return ColorConversion.ColorToHTMLColor(OpenColorDialog1.Color, False)

End Function

#End Region

#Region " --- Events --- "

    Private Sub btnOF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOF.Click
        Dim oFilename As String = ""
        ' The instance GetColor ignores its argument and reads the text box itself.
        oFilename = GetColor(Me.txtColorString.Text)

        If oFilename IsNot Nothing Then
            Me.txtColorString.Text = oFilename
            RaiseEvent ColorSelected(Me, New System.EventArgs())
        End If
    End Sub


    Private Sub BExFileSelectBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RegKeyKey IsNot Nothing Then
            If RegKeyKey.Length > 0 Then
                ' A stored registry value, or an empty string as the default, overwrites Text
                ' before it is pushed into the box below.
                Me.Text = BExRegistryServices.RegistryGet(RegKeyKey, RegKeyValue & "_HTMLCOLOR", "")
            End If
        End If
        Me.txtColorString.Text = Me.Text

    End Sub

    Private Sub txtFilename_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtColorString.TextChanged
        Me.Text = Me.txtColorString.Text
        Try
            ' The button previews the parsed color. Unparsable text leaves the previous back color
            ' in place.
            Dim c As Drawing.Color = ColorConversion.ParseColor(Me.Text)
            Me.btnOF.BackColor = c
        Catch ex As Exception

        End Try
        If RegKeyKey IsNot Nothing Then
            If RegKeyKey.Length > 0 Then
                If RegMode <> BExControlsConst.EnumRegMode.ModeGet Then
                    If Me.Mode = BExFileSelectMode.SelectExistingFile Or Me.Mode = BExFileSelectMode.SelectNewOrOldFile Then
                        BExRegistryServices.RegistrySet(RegKeyKey, RegKeyValue & "_HTMLCOLOR", Me.txtColorString.Text)
                    Else
                        BExRegistryServices.RegistrySet(RegKeyKey, RegKeyValue & "_HTMLCOLOR", Me.txtColorString.Text)
                    End If
                End If
            End If
        End If
        ' ColorChanged fires on every text change, including ones made in code, while
        ' ColorSelected fires only after a confirmed dialog.
        RaiseEvent ColorChanged(Me, New System.EventArgs())
    End Sub

#End Region

    
End Class
End Namespace
