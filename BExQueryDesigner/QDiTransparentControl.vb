' Draws a text string in the disabled, embossed style over whatever lies behind the control, with
' no background of its own. Transparency comes from two parts working together. CreateParams adds
' an extended window style, and OnPaintBackground paints nothing. OnPaint then draws DisplayText
' in DisplayColor across the whole client area.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel

Imports dramevel.bi.et.common


Imports BExQueryDesignerFormulaParser.dramevel.bi.et.common

#Region " QDiTransparentControl "

Friend Class QDiTransparentControl
    Inherits Control

    Public Sub New()
        MyBase.New()
    End Sub
    Private mDisplayText As String = ""
    Private mDisplayColor As Color = SystemColors.Control

    Public Property DisplayText() As String
        Get
            Return Me.mDisplayText
        End Get
        Set(ByVal Value As String)
            Me.mDisplayText = Value
        End Set
    End Property

    Public Property DisplayColor() As Color
        Get
            Return Me.mDisplayColor
        End Get
        Set(ByVal Value As Color)
            Me.mDisplayColor = Value
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim lrCreateParameters As CreateParams = MyBase.CreateParams
            ' WS_EX_TRANSPARENT = 0x00000020
            lrCreateParameters.ExStyle = lrCreateParameters.ExStyle Or &H20
            ' Base parameters are taken first and only the extra style bit is ORed in, so any
            ' other styles the base sets are kept.
            Return lrCreateParameters
        End Get
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        'do not call base.OnPaintBackground(pevent), which would normally draw a control brush
        'Leave it blank to allow the this controls being parents background to show through.
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' A new bold 12-point Arial font is made on each paint, and Using disposes it once the
        ' string is drawn.
        Using lrFont As New Font("Arial", 12, FontStyle.Bold)
            ControlPaint.DrawStringDisabled(e.Graphics, Me.DisplayText, lrFont, Me.DisplayColor, New RectangleF(0, 0, Me.Width, Me.Height), StringFormat.GenericDefault)
        End Using
    End Sub
End Class

#End Region
