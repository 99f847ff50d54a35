' Check box that serves as the default toggle of a property item and exposes its state through
' IQDPropItemDefault. It raises DefaultChanged only for changes not marked as internal, and Reset
' wraps its uncheck in that internal flag. Read-only state disables the box and also honors the
' read-only flag of a parent QDuPropItemBase. The background paint draws a red top line and a
' filled red outline sized to the measured caption.
Imports System.ComponentModel
Imports Syncfusion.Drawing

Friend Class QDuPropItemDefault
    Inherits QDiCheckBox
    Implements IQDPropItemDefault

#Region "Declarations"
    Private mReadOnly As Boolean
    ''' <summary>
    ''' Set only for the duration of Reset, so OnCheckStateChanged skips DefaultChanged for those
    ''' programmatic changes.
    ''' </summary>
    Private mIsInternalChange As Boolean
#End Region

    Public Sub New()
        ' Themes are switched on at construction; the ThemesEnabled override is hidden from the
        ' designer serializer, so this value is not persisted by designer code.
        MyBase.ThemesEnabled = True
    End Sub

#Region "Default"
    'Default Events

    ' Deklaration des Events
    'Event CheckedChanged not necessary
    Public Event DefaultChanged As IQDPropItemDefault.DefaultChangedEventHandler Implements IQDPropItemDefault.DefaultChanged

    ' Raisen des Events
    Protected Sub OnDefaultChanged(ByVal e As QDaCheckedStateEventArgs)
        RaiseEvent DefaultChanged(Me, e)
    End Sub

    'Default Properties

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ThemesEnabled() As Boolean
        Get
            Return MyBase.ThemesEnabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.ThemesEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' These Shadows properties only forward to the base check box so they can implement the
    ''' interface members; calls made through a base-class reference bypass them.
    ''' </summary>
    Public Overridable Shadows Property Enabled() As Boolean Implements IQDPropItemDefault.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Public Overridable Shadows Property Checked() As Boolean Implements IQDPropItemDefault.Checked
        Get
            Return MyBase.Checked
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Checked = Value
        End Set
    End Property

    Public Overridable Shadows Property CheckState() As CheckState Implements IQDPropItemDefault.CheckState
        Get
            Return MyBase.CheckState
        End Get
        Set(ByVal Value As CheckState)
            MyBase.CheckState = Value
        End Set
    End Property

    Public Shadows Property ThreeState() As Boolean Implements IQDPropItemDefault.ThreeState
        Get
            Return MyBase.ThreeState
        End Get
        Set(ByVal Value As Boolean)
            MyBase.ThreeState = Value
        End Set
    End Property


    'Default Methods

    'Default Event Handlings
    Protected Overrides Sub OnCheckStateChanged(ByVal e As System.EventArgs)
        ' The base handler runs in either case, so ordinary CheckStateChanged subscribers still
        ' see internal changes; only DefaultChanged, which carries the Checked value, is
        ' suppressed.
        If Not Me.mIsInternalChange Then
            ' Nur bei "echten" Änderungen durch die UP soll das Event gefeuert werden.
            Me.OnDefaultChanged(New QDaCheckedStateEventArgs(Me.Checked))
        End If
        MyBase.OnCheckStateChanged(e)
    End Sub

#End Region

    Public Function DefaultControl() As Global.dramevel.bi.et.QueryDesigner.QDuPropItemDefault Implements IQDPropItemDefault.DefaultControl
        Return Me
    End Function
    ''' <summary>
    ''' Draws a red line along the top edge and fills a red outline running down the left side,
    ''' along the bottom to just past the caption, and back up. The caption is measured wrapped to
    ''' the control width and padded by 3 pixels. Example: a 40-pixel caption gives a shape reaching
    ''' x=43 at the bottom and x=47 at the top.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(e)

        Dim myMPen As New Pen(Color.Red)
        Dim myWidth As Integer = Me.Width
        Dim myHeight As Integer = Me.Height

        Dim mySize As Size = e.Graphics.MeasureString(Me.Text, Me.Font, Me.Width).ToSize

        Dim myTextWidth As Integer = mySize.Width + 3
        Dim myTextHeight As Integer = mySize.Height

        e.Graphics.DrawLine(myMPen, 0, 0, myWidth, 0)

        myMPen.Dispose()

        Dim myPoints(7) As Point
        myPoints(0) = New Point(0, 0)
        myPoints(1) = New Point(0, myHeight - 2)
        myPoints(2) = New Point(2, myHeight)
        myPoints(3) = New Point(myTextWidth, myHeight)
        myPoints(4) = New Point(myTextWidth + 2, myHeight - 2)
        myPoints(5) = New Point(myTextWidth + 2, 2)
        myPoints(6) = New Point(myTextWidth + 4, 0)
        myPoints(7) = New Point(2, 0)
        Dim myBrush As Brush
        myBrush = New SolidBrush(myMPen.Color)
        Dim myPath As New System.Drawing.Drawing2D.GraphicsPath
        myPath.AddLines(myPoints)
        e.Graphics.FillPath(myBrush, myPath)
        myBrush.Dispose()
        myPath.Dispose()


    End Sub


#Region "ReadOnly"
    Public Overridable Property [ReadOnly]() As Boolean
        Get
            Return Me.mReadOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Only an actual change triggers UpdateReadOnly.
            If mReadOnly <> Value Then
                mReadOnly = Value
                Me.UpdateReadOnly()
            End If
        End Set
    End Property
    <DefaultValue(False), _
    Description("Sets or gets if changes are allowed to the value")> _
    Public Overridable Property DefaultReadOnly() As Boolean Implements IQDPropItemDefault.DefaultReadOnly
        Get
            Return Me.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            Me.ReadOnly = Value ' Bei der DefaultGroup gibt es keine gesamte Readonly Property. D.h. diese Methode iuberschreiben
        End Set
    End Property

    ''' <summary>
    ''' The read-only flag of a parent QDuPropItemBase is combined with this one, so the box is
    ''' disabled when either of them is read-only.
    ''' </summary>
    Private Overloads Sub UpdateReadOnly()
        If TypeOf Me.Parent Is QDuPropItemBase Then
            Me.UpdateReadOnly(DirectCast(Me.Parent, QDuPropItemBase))
        Else
            Me.UpdateReadOnly(Me.ReadOnly)
        End If
    End Sub

    Public Overloads Sub UpdateReadOnly(ByVal iContainer As QDuPropItemBase)
        Me.UpdateReadOnly(Me.ReadOnly OrElse iContainer.ReadOnly)
    End Sub

    ''' <summary>
    ''' Read-only is expressed by disabling the check box.
    ''' </summary>
    Protected Overridable Overloads Sub UpdateReadOnly(ByVal iReadOnly As Boolean)
        Me.Enabled = Not iReadOnly
    End Sub

#End Region

    ''' <summary>
    ''' Unchecks the box with the internal flag set for the duration, so passing True suppresses
    ''' DefaultChanged; the flag is cleared again afterwards.
    ''' </summary>
    Public Sub Reset(ByVal iIsInternalChange As Boolean) Implements IQDPropItemDefault.Reset
        Me.mIsInternalChange = iIsInternalChange
        Me.Checked = False
        Me.mIsInternalChange = False
    End Sub

End Class
