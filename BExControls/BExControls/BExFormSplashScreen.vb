' Shows an image on a form that has two looks: a borderless, always-on-top splash, or a bordered
' about box with an OK button that closes it. Assigning Context applies the matching look right
' away through SetSplashContext or SetAboutBoxContext. Paint draws the image at the top-left
' corner and sizes the form to the image each time.
Imports System.Drawing.Image
Imports System.Resources


Namespace BExControls
    Partial Friend Class BExFormSplashScreen

        Public Sub New()
            MyBase.New()

            'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
            InitializeComponent()

        End Sub

        Private mImage As Image = Nothing
        ''' <summary>
        ''' Starts as SplashScreen, but the field initializer does not call SetSplashContext, so the
        ''' borderless look appears only after Context is assigned.
        ''' </summary>
        Private mContext As Context = Context.SplashScreen
        Public Property Context() As Context
            Get
                Return mContext
            End Get
            Set(ByVal Value As Context)
                ' The value is stored before the look is applied. A value that is neither
                ' SplashScreen nor About is stored without changing any control.
                mContext = Value
                If Value = Context.SplashScreen Then
                    SetSplashContext()
                End If
                If Value = Context.About Then
                    SetAboutBoxContext()
                End If
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return mImage
            End Get
            Set(ByVal Value As Image)
                ' Assigning an image does not invalidate the form, so the new image shows at the
                ' next paint.
                mImage = Value
            End Set
        End Property

        Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
            ' With no image, nothing is drawn and the form keeps its current size.
            If Not mImage Is Nothing Then
                ' Width and Height are the outer size of the form, so a 400 by 300 image makes the
                ' whole window 400 by 300, border included.
                Me.Width = mImage.Width
                Me.Height = mImage.Height
                e.Graphics.DrawImage(mImage, 0, 0)
            End If
        End Sub


        ''' <summary>
        ''' Only reachable in the about look, because the splash look hides and disables this
        ''' button.
        ''' </summary>
        Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
            Me.Close()
        End Sub

        Private Sub Form_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
            Dim myPoint As System.Drawing.Point
            myPoint = New System.Drawing.Point(e.X, e.Y)
        End Sub

        ''' <summary>
        ''' Removes the title bar and control box and keeps the form above other windows, so in this
        ''' look the OK button is the only closing control and it is turned off.
        ''' </summary>
        Private Sub SetSplashContext()
            ButtonOK.Visible = False
            ButtonOK.Enabled = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.ControlBox = False
            Me.TopMost = True
        End Sub

        ''' <summary>
        ''' Restores a fixed border with only the close box and turns TopMost off, so the form acts
        ''' like an ordinary dialog.
        ''' </summary>
        Private Sub SetAboutBoxContext()
            ButtonOK.Visible = True
            ButtonOK.Enabled = True
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.ControlBox = True
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.TopMost = False
        End Sub

    End Class


End Namespace
