' Text box whose content changes only through its Text property: the setter records the value, and
' the TextChanged handler reverts any other change to it.
Option Strict On

Namespace BExControls
Public Class BExBCReadOnlyTextBox

    Inherits System.Windows.Forms.TextBox

    Protected oTheText As String

    Public Sub New()
        MyBase.BackColor = System.Drawing.SystemColors.InactiveCaptionText
    End Sub

    ''' <summary>
    ''' The current text in the textbox
    ''' </summary>
    ''' <value>Text is unconditionally replaced</value>
    ''' <returns>The net text in the textbox.</returns>
    Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' This property hides rather than overrides, so a set through a TextBox or Control
            ' reference skips this line and is then reverted.
            oTheText = value
            MyBase.Text = value
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
    End Sub

    Private Sub BExBCReadOnlyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        If Me.Text <> Me.oTheText Then
            ' The selection is saved before the revert and restored after it, so the caret does
            ' not jump.
            Dim start As Integer = Me.SelectionStart
            Dim length As Integer = Me.SelectionLength
            Me.Text = Me.oTheText
            If Me.SelectionStart >= 0 Then
                Me.SelectionStart = start
                Me.SelectionLength = length
            End If
        End If
    End Sub

End Class
End Namespace
