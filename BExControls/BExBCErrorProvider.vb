' ErrorProvider subclass that shows a non-blinking error icon beside an input control, selects the
' control's text and moves focus to it, and later clears the message again. DisplayInputError and
' ClearInputError work as a pair: the first sets both the error text and the control's
' AccessibleDescription, and the second resets both.
Imports System.Windows.Forms

Public Class BExBCErrorProvider
    Inherits ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExBCErrorProvider))
        '
        'errorProvider1
        '
        [BlinkRate] = 0
        [BlinkStyle] = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        [Icon] = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

    End Sub

    Private Sub Init()
        'nothing to do for now

    End Sub

    ''' <summary>
    ''' The icon alignment is set before SetError, so the icon appears in the requested position
    ''' straight away.
    ''' </summary>
    Sub DisplayInputError(ByVal pControl As Control, ByVal pMessage As String, Optional ByVal pIconAlign As ErrorIconAlignment = ErrorIconAlignment.MiddleRight)
        SetIconAlignment(pControl, pIconAlign)
        SetError(pControl, pMessage)

        ' Only a visible control gets its text selected and receives focus. Any exception from
        ' this is swallowed, so the error icon and message stay set even if focusing fails.
        If pControl.Visible Then
            Try
                If TypeOf pControl Is TextBox Then
                    CType(pControl, TextBox).SelectionStart = 0
                    CType(pControl, TextBox).SelectionLength = pControl.Text.Length
                ElseIf TypeOf pControl Is ComboBox Then
                    CType(pControl, ComboBox).SelectionStart = 0
                    CType(pControl, ComboBox).SelectionLength = pControl.Text.Length
                End If
                pControl.AccessibleDescription = pMessage
                pControl.Focus()
            Catch ex As Exception
                'control seems to be invisible
            End Try
        End If

    End Sub

    Sub ClearInputError(ByVal pControl As Control)
        ' An empty message makes the ErrorProvider remove the icon for this control.
        SetError(pControl, "")
        pControl.AccessibleDescription = System.String.Empty
    End Sub
End Class
