' Extends CheckBox so that it can size itself to its text. With AutoHeight or AutoWidth on,
' DoResize measures the caption and sets height and/or width when either flag is set, the text
' changes or the size changes. A reentrancy flag stops the size change made by DoResize from
' starting another resize. ThemesEnabled only switches the flat style to System, and the
' ISupportInitialize methods are empty.
#Region "Imports"

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.ComponentModel

#End Region

''' <summary>
''' Wrapper for a CheckBox
''' </summary>
''' <remarks></remarks>
Friend Class QDiCheckBox
    Inherits System.Windows.Forms.CheckBox
    Implements ISupportInitialize

    Private mAutoHeight As Boolean
    Private mAutoWidth As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Autoheight"

    <Category("QDExtension"), _
    Description("If True the control changes its height to display its full content"), _
    DefaultValue(False)> _
    Public Property AutoHeight() As Boolean
        Get
            Return mAutoHeight
        End Get
        Set(ByVal Value As Boolean)
            mAutoHeight = Value
            DoResize()
        End Set
    End Property

    <Category("QDExtension"), _
    Description("If True the control changes its width to display its full content"), _
    DefaultValue(False)> _
    Public Property AutoWidth() As Boolean
        Get
            Return mAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            mAutoWidth = Value
            DoResize()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Resizing before the base call means TextChanged handlers already see the new size.
        DoResize()
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        If AutoHeight OrElse AutoWidth Then
            ' The nested OnSizeChanged raised by DoResize's own size change finds the flag set and
            ' does nothing, so the base event is raised once, by the outer call.
            If Not mIsResizing Then
                mIsResizing = True
                ' Problem: DoResize changes the size
                ' i.e. OnSizeChanged will be called again!

                DoResize()
                MyBase.OnSizeChanged(e)
                mIsResizing = False
            End If
        Else
            MyBase.OnSizeChanged(e)
        End If
    End Sub

    Private mIsResizing As Boolean

    Private Sub DoResize()
        If Not AutoHeight AndAlso Not AutoWidth Then Exit Sub

        Dim sGraphics As Graphics = Me.CreateGraphics()

        Dim sException As Boolean = False
        Dim sSize As SizeF
        Try
            ' Text wraps at the width minus 7 pixels. If measuring throws, the size is left
            ' unchanged.
            sSize = sGraphics.MeasureString(Me.Text, Me.Font, Me.Width - 7)
        Catch sException2 As Exception
            sException = True
        End Try
        If Not sException Then
            Select Case QDgGraphics.FontSizeType(sGraphics)
                Case QDeFontSizeType.Large, QDeFontSizeType.Custom
                    ' Under large or custom font sizes the width is scaled by DpiX/96; for
                    ' example, 100 at 120 DPI becomes 125.
                    sSize.Width = Convert.ToInt32(sSize.Width * _
                                                  (sGraphics.DpiX / 96))
            End Select

            If AutoHeight Then
                ' Height is the measured height plus 4; for example, 13.2 gives 17. Comparing
                ' first avoids a needless size change and the OnSizeChanged it would raise.
                If Me.Height <> CInt(sSize.Height) + 4 Then
                    Me.Height = CInt(sSize.Height) + 4
                End If
            End If
            If AutoWidth Then
                ' Width is the measured width plus 15; for example, 60 gives 75.
                If Me.Width <> CInt(sSize.Width) + 15 Then
                    Me.Width = CInt(sSize.Width) + 15
                End If
            End If
        End If
        ' Disposed even when measuring failed, since that exception is caught above.
        sGraphics.Dispose()
    End Sub

#End Region

#Region "ThemesEnabled - Intentionally not preserved!"

    Private mThemesEnabled As Boolean

    Public Overridable Property ThemesEnabled() As Boolean
        Get
            Return mThemesEnabled
        End Get
        Set(ByVal Value As Boolean)
            mThemesEnabled = Value
            ' Setting False leaves FlatStyle as it is rather than restoring the previous style.
            If Value Then
                Me.FlatStyle = System.Windows.Forms.FlatStyle.System
            End If
        End Set
    End Property

    ''' <summary>
    ''' Empty, so designer-generated BeginInit and EndInit calls change nothing.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

    End Sub

#End Region

End Class
