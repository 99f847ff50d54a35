' Plain panel that serves as a container for other controls, together with its designer. The
' designer draws a dotted design-time border when the panel has no border style. It removes all
' sizing handles when the designed panel sits inside another QDuPropItemDefaultGroupPanel. It also
' allows parenting only to designers that can host child controls.
Imports System.ComponentModel
Imports Syncfusion.Drawing.DrawingUtils

<Designer(GetType(QDuPropItemDefaultGroupPanelDesigner))> _
Friend Class QDuPropItemDefaultGroupPanel
    Inherits QDiPanel

    'Construktors
    Public Sub New()
        ' QDuPropItemDefaultGroupPanel nur als Panel Container für andere Controls (z.B. DefaultGroup hier erzeugt.
    End Sub

End Class

Friend Class QDuPropItemDefaultGroupPanelDesigner
    Inherits System.Windows.Forms.Design.ScrollableControlDesigner

    Public Overrides ReadOnly Property SelectionRules() As System.Windows.Forms.Design.SelectionRules
        Get
            Dim result As System.Windows.Forms.Design.SelectionRules
            result = MyBase.SelectionRules

            ' Sizing is blocked only when the parent is another panel of this type; otherwise the
            ' base rules apply unchanged.
            If TypeOf Me.Control.Parent Is QDuPropItemDefaultGroupPanel Then
                ' No sizing when in a snap Panel 
                result = result And Not System.Windows.Forms.Design.SelectionRules.AllSizeable
            End If

            Return result
        End Get
    End Property

    Public Overrides Function CanBeParentedTo(ByVal iParentDesigner As System.ComponentModel.Design.IDesigner) As Boolean
        Return (TypeOf iParentDesigner Is System.Windows.Forms.Design.ParentControlDesigner)
    End Function

    Protected Overrides Sub OnPaintAdornments(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oPanel As Panel = CType(Me.Component, Panel)
        If oPanel.BorderStyle = BorderStyle.None Then
            'Draw custom BorderStyle.Dotted
            DrawDesignTimeBorder(e.Graphics, oPanel)
        End If

        MyBase.OnPaintAdornments(e)
    End Sub

    ''' <summary>
    ''' Shrinks the rectangle by one pixel in each dimension so the right and bottom dotted edges
    ''' fall inside the client area.
    ''' </summary>
    Private Sub DrawDesignTimeBorder(ByVal iGraphics As Graphics, ByVal iPanel As Panel)
        Dim lRectangle As Rectangle = iPanel.ClientRectangle
        lRectangle.Width -= 1
        lRectangle.Height -= 1
        Using lPen As New Pen(SystemColors.ControlDark)
            lPen.DashStyle = Drawing2D.DashStyle.Dot
            iGraphics.DrawRectangle(lPen, lRectangle)
        End Using
    End Sub

End Class
