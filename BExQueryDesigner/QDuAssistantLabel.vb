' A user control that shows one piece of assistant text in the link label oLinkLabel, with an
' optional image painted to its left, and that can be bound to a command. Style picks the font,
' underline, link area, indent, skip and image alignment, and DoRenderText then measures the text
' and sizes the control, raising HeightChanged so the hosting panel lays itself out again. A bound
' command's Visible and Enabled decide Showable. Changes to Showable reach the parent label
' through ChildChanged, and the parent, when it has no command of its own, is showable if any
' child is. A click on the link raises LinkClicked with the bound command.
Option Strict On
Option Explicit On 

Imports dramevel.bi.et.common.appl

Friend Class QDuAssistantLabel
    Inherits System.Windows.Forms.UserControl
    Implements IQDCollectionEntry

#Region "Properties"
    ''' <summary>
    ''' Generated once in Init. The Key setter discards writes, so the key stays fixed for the life
    ''' of the control.
    ''' </summary>
    Private mKey As String
    Private mChildIndex As Integer
    Private mImage As System.Drawing.Image
    Private mImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' -1 means no list image, so ImageToDraw falls back to Image.
    ''' </summary>
    Private mImageIndex As Integer = -1
    Private mImageAlignment As ContentAlignment = ContentAlignment.MiddleCenter
    ''' <summary>
    ''' -1 means automatic: DoTextIndent derives it from the image width.
    ''' </summary>
    Private mTextIndent As Integer = -1
    Private mStyle As QDeAssistantLabelStyle = QDeAssistantLabelStyle.Paragraph
    ''' <summary>
    ''' Horizontal offset of the text (mIndent) and blank space above the text (mSkip). For every
    ''' style except Custom, DoRenderText overwrites both.
    ''' </summary>
    Private mIndent As Integer
    Private mSkip As Integer
    Private WithEvents mCommand As QDbCommandBase
    Private mParentLabel As QDuAssistantLabel
    ''' <summary>
    ''' Filled by ChildAdd when a child sets this label as its ParentLabel. Used for Showable
    ''' cascading and for binding correction commands.
    ''' </summary>
    Private mChildren As New QDcAssistantLabel("QDuAssistantLabel::Children")
    Private mShowable As Boolean = True
    Private mIgnoreCommandText As Boolean
    ''' <summary>
    ''' Holds only fonts created by SetLinkFont, which disposes the previous one when it replaces
    ''' it.
    ''' </summary>
    Private mLinkFont As System.Drawing.Font
#End Region

#Region "Public Events"
    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
#End Region

#Region "Protected Sub OnXXX"
    Protected Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

    Protected Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    Event HeightChanged(ByVal iSource As Object, ByVal iNewHeight As Integer)
    ''' <summary>
    ''' Raised by DoRenderText when the height changes, and with 0 by ChildChangedHandler on a
    ''' top-level label so the panel refreshes its layout.
    ''' </summary>
    Protected Overridable Sub OnHeightChanged(ByVal iNewHeight As Integer)
        RaiseEvent HeightChanged(Me, iNewHeight)
    End Sub

    Public Event LinkClicked(ByVal iSource As Object, ByVal iCommandId As QDbCommandBase)
    Protected Overridable Sub OnLinkClicked(ByVal iCommand As QDbCommandBase)
        RaiseEvent LinkClicked(Me, iCommand)
    End Sub

    Public Event ChildChanged(ByVal iSource As Object, ByVal iE As QDaEventArgs)
    Protected Overridable Sub OnChildChanged(ByVal iE As QDaEventArgs)
        RaiseEvent ChildChanged(Me, iE)
    End Sub

#End Region

#Region "Public Constructor/New/Init"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Init()

    End Sub
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Assigning Nothing to the hidden delegate field VB declares for each event drops every
    ''' subscriber of that event at once.
    ''' </summary>
    Protected Sub RemoveEventHandlers()
        KeyChangedEvent = Nothing
        IsDisposingEvent = Nothing
        HeightChangedEvent = Nothing
        LinkClickedEvent = Nothing
        ChildChangedEvent = Nothing
    End Sub
#End Region

#Region "Private Events"
    Private Sub LinkClickedHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles oLinkLabel.LinkClicked
        OnLinkClicked(Command)
    End Sub
#End Region

#Region "Private Methods"

    Private Sub Init()
        'Key
        mKey = QDgGlobal.NewVirtualKey
    End Sub

#End Region

#Region "Text"
    'Hide base Text
    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)> _
    Overrides Property [Text]() As String
        Get
            Return oLinkLabel.Text
        End Get
        Set(ByVal Value As String)
            oLinkLabel.Text = Value
            DoRenderText()
        End Set
    End Property

    Property TextAlign() As ContentAlignment
        Get
            Return oLinkLabel.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            oLinkLabel.TextAlign = Value
        End Set
    End Property
#End Region

#Region "LinkArea"
    ''' <summary>
    ''' Writes straight to the link label without the Custom check, so DoRenderText can impose a
    ''' style's link area.
    ''' </summary>
    Private Property mLinkArea() As System.Windows.Forms.LinkArea
        Get
            Return oLinkLabel.LinkArea
        End Get
        Set(ByVal Value As System.Windows.Forms.LinkArea)
            oLinkLabel.LinkArea = Value
        End Set
    End Property

    Property LinkArea() As System.Windows.Forms.LinkArea
        Get
            Return mLinkArea
        End Get
        Set(ByVal Value As System.Windows.Forms.LinkArea)
            ' As with ImageAlignment, Underline, Indent and Skip, writes are dropped unless Style
            ' is Custom, because the other styles set these values themselves in DoRenderText.
            If Style = QDeAssistantLabelStyle.Custom Then
                mLinkArea = Value
            End If
        End Set
    End Property
#End Region

#Region "Image"
    Property Image() As System.Drawing.Image
        Get
            Return mImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            mImage = Value
            DoTextIndent()
        End Set
    End Property

    Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return mImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            mImageList = Value
            DoTextIndent()
        End Set
    End Property

    Property ImageIndex() As Integer
        Get
            Return mImageIndex
        End Get
        Set(ByVal Value As Integer)
            mImageIndex = Value
            DoTextIndent()
        End Set
    End Property

    'ImageAlignment
    <System.ComponentModel.DefaultValue(ContentAlignment.MiddleCenter)> _
    Property ImageAlignment() As ContentAlignment
        Get
            Return mImageAlignment
        End Get
        Set(ByVal Value As ContentAlignment)
            If Style = QDeAssistantLabelStyle.Custom Then
                mImageAlignment = Value
                Refresh()
            End If
        End Set
    End Property
#End Region

#Region "TextIndent"
    Property TextIndent() As Integer
        Get
            Return mTextIndent
        End Get
        Set(ByVal Value As Integer)
            mTextIndent = Value
            DoTextIndent()
        End Set
    End Property
#End Region

#Region "Underline"
    Private Property mUnderline() As Boolean
        Get
            Return oUnderline.Visible
        End Get
        Set(ByVal Value As Boolean)
            oUnderline.Visible = Value
        End Set
    End Property

    Property Underline() As Boolean
        Get
            Return mUnderline
        End Get
        Set(ByVal Value As Boolean)
            If Style = QDeAssistantLabelStyle.Custom Then
                mUnderline = Value
            End If
        End Set
    End Property
#End Region

#Region "Style"
    Property Style() As QDeAssistantLabelStyle
        Get
            Return mStyle
        End Get
        Set(ByVal Value As QDeAssistantLabelStyle)
            ' Rendering runs only on an actual change.
            If mStyle <> Value Then
                mStyle = Value
                DoRenderText()
            End If
        End Set
    End Property

    Property Indent() As Integer
        Get
            Return mIndent
        End Get
        Set(ByVal Value As Integer)
            If Style = QDeAssistantLabelStyle.Custom Then
                mIndent = Value
                DoTextIndent()
            End If
        End Set
    End Property

    Property Skip() As Integer
        Get
            Return mSkip
        End Get
        Set(ByVal Value As Integer)
            If Style = QDeAssistantLabelStyle.Custom Then
                mSkip = Value
                DoRenderText()
            End If
        End Set
    End Property

#End Region

#Region "Command"
    Property Command() As QDbCommandBase
        Get
            Return mCommand
        End Get
        Set(ByVal Value As QDbCommandBase)
            mCommand = Value
            If Not (mCommand Is Nothing) Then CommandChanged()
        End Set
    End Property
#End Region

#Region "Children/ParentLabel"
    Property ParentLabel() As QDuAssistantLabel
        Get
            Return mParentLabel
        End Get
        Set(ByVal Value As QDuAssistantLabel)
            mParentLabel = Value
            ' Registers this label with the new parent, which also subscribes the parent to
            ' ChildChanged.
            If Not Value Is Nothing Then
                ParentLabel.ChildAdd(Me)
            End If
        End Set
    End Property
    Function ChildAdd(ByVal iLabel As QDuAssistantLabel) As Integer
        AddHandler iLabel.ChildChanged, AddressOf ChildChangedHandler
        Return mChildren.Add(iLabel, True)
    End Function
#End Region

#Region "ImageToDraw"
    Private Function ImageToDraw() As System.Drawing.Image
        ' A list image wins when the list has images and the index is 0 or more; otherwise Image,
        ' which may be Nothing.
        If ImageList IsNot Nothing AndAlso _
            ImageList.Images.Count > 0 AndAlso _
            ImageIndex > -1 Then
            Return ImageList.Images.Item(ImageIndex)
        Else
            Return Image
        End If
    End Function
#End Region

    ''' <summary>
    ''' Example: TextIndent -1 with a 16-pixel image under Paragraph (indent 5) gives a link-label
    ''' Left of 18 + 5 = 23, and the label fills the rest of the width. The text starts mSkip pixels
    ''' down.
    ''' </summary>
    Private Sub DoTextIndent()
        Dim intTextIndent As Integer = TextIndent
        Dim imgImageToDraw As System.Drawing.Image = ImageToDraw()

        If intTextIndent < 0 Then
            If imgImageToDraw Is Nothing Then
                intTextIndent = 0
            Else
                intTextIndent = imgImageToDraw.Width + 2
            End If
        End If

        oLinkLabel.Left = intTextIndent + mIndent
        oLinkLabel.Width = MyBase.Width - oLinkLabel.Left

        oLinkLabel.Top = mSkip
        oLinkLabel.Height = MyBase.Height - mSkip
        Refresh()
    End Sub

    ''' <summary>
    ''' Returns early when the current font already has this size and style in points. Otherwise it
    ''' builds a point-sized font from the same family and disposes the old one only after the label
    ''' has switched to the new one.
    ''' </summary>
    Private Sub SetLinkFont(ByVal iSize As Single, ByVal iStyle As System.Drawing.FontStyle)
        Dim fntOld As System.Drawing.Font = mLinkFont
        If oLinkLabel.Font.Size = iSize AndAlso oLinkLabel.Font.Style = iStyle AndAlso _
            oLinkLabel.Font.Unit = Drawing.GraphicsUnit.Point Then Exit Sub
        mLinkFont = New System.Drawing.Font(oLinkLabel.Font.FontFamily, iSize, iStyle)
        oLinkLabel.Font = mLinkFont
        If fntOld IsNot Nothing Then fntOld.Dispose()
    End Sub

    Private Sub DoRenderText()
        ' Static locals are kept per instance. Setting MyBase.Height raises OnResize, which calls
        ' back in here, and the flag makes that nested call return at once.
        Static mFormatingText As Boolean
        Dim le As System.Windows.Forms.LinkArea
        Dim grfTextSize As System.Drawing.Graphics
        Dim intHeight As Integer
        Dim szeText As System.Drawing.Size
        ' This starts as Nil on every call, so the style block runs for any style other than Nil.
        Dim le_Style As QDeAssistantLabelStyle = QDeAssistantLabelStyle.Nil

        le = New System.Windows.Forms.LinkArea(0, 0)

        If mFormatingText Then Exit Sub
        mFormatingText = True

        If le_Style <> mStyle Then
            le_Style = mStyle

            Select Case mStyle
                Case QDeAssistantLabelStyle.Header
                    SetLinkFont(11, Drawing.FontStyle.Bold)
                    mUnderline = True
                    mLinkArea = le
                    mIndent = 0
                    mImageAlignment = ContentAlignment.MiddleCenter
                    mSkip = 10
                Case QDeAssistantLabelStyle.Paragraph
                    SetLinkFont(9, Drawing.FontStyle.Regular)
                    mUnderline = False
                    mLinkArea = le
                    mIndent = 5
                    mImageAlignment = ContentAlignment.TopCenter
                    mSkip = 0
                Case QDeAssistantLabelStyle.Link
                    SetLinkFont(9, Drawing.FontStyle.Regular)
                    mUnderline = False
                    ' The whole text is clickable. For Header and Paragraph, the empty LinkArea(0,
                    ' 0) means no part of the text is clickable.
                    mLinkArea = New System.Windows.Forms.LinkArea(0, Text.Length)
                    mIndent = 20
                    mImageAlignment = ContentAlignment.TopCenter
                    mSkip = 0
                ' Custom keeps whatever values were set through the public properties.
                Case QDeAssistantLabelStyle.Custom
                Case Else
                    Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown style", "")
            End Select
        End If
        DoTextIndent()

        grfTextSize = oLinkLabel.CreateGraphics
        ' Measuring at the link label's width accounts for word wrapping, so a longer text gives a
        ' taller control.
        szeText = grfTextSize.MeasureString(Text, oLinkLabel.Font, oLinkLabel.Width).ToSize
        grfTextSize.Dispose()

        If Underline Then
            szeText.Height += oUnderline.Height
        End If

        ' Example: Header text measuring 30 high with a 2-pixel underline gives 32 + 10 + 3 = 45.
        intHeight = szeText.Height + mSkip + 3

        ' HeightChanged fires only on a real change, which keeps the panel from laying out again
        ' needlessly.
        If MyBase.Height <> intHeight Then
            MyBase.Height = intHeight
            OnHeightChanged(intHeight)
        End If

        mFormatingText = False
    End Sub

    ''' <summary>
    ''' The image is placed in the strip between mIndent and the link label's Left, and below mSkip.
    ''' Example: MiddleCenter with Left 23, indent 5, a 16×16 image and a height of 40 with skip 0
    ''' gives x = (23 - 5 - 16) \ 2 + 5 = 6 and y = (40 - 16) \ 2 = 12.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim imgImage As System.Drawing.Image = ImageToDraw()
        Dim intX As Integer
        Dim intY As Integer
        Dim intBorderLeft As Integer = oLinkLabel.Left
        Dim intBorderHeight As Integer = MyBase.Height

        If imgImage IsNot Nothing Then
            Select Case ImageAlignment
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    intY = mSkip
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    intY = ((intBorderHeight - mSkip - imgImage.Height) \ 2) + mSkip
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    intY = intBorderHeight - imgImage.Height
            End Select

            Select Case ImageAlignment
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    intX = mIndent
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    intX = ((intBorderLeft - mIndent - imgImage.Width) \ 2) + mIndent
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    intX = intBorderLeft - imgImage.Width
            End Select

            e.Graphics.DrawImage(imgImage, intX, intY)
        End If

        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Dim mResizing As Boolean
        If Not mResizing Then
            mResizing = True
            ' A new width changes the wrapping, so the text is measured again and the height
            ' recomputed.
            DoRenderText()
            Me.Refresh()
            mResizing = False
        End If
        MyBase.OnResize(e)
    End Sub

#Region "IQDCollectionEntry"
    Private Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' Fires whenever the bound command reports a change, so visibility and text stay in step with
    ''' it.
    ''' </summary>
    Private Sub CommandChangedHandler(ByVal iSender As QDbCommandBase, ByVal iE As QDaEventArgs) Handles mCommand.CommandChanged
        CommandChanged()
    End Sub

    ''' <summary>
    ''' Requires mCommand to be set, which the Command setter checks before calling. CInt(True) is
    ''' -1, so the test is true only when the command is both Visible and Enabled.
    ''' </summary>
    Private Sub CommandChanged()
        Dim blnShowable As Boolean

        blnShowable = CInt(mCommand.Visible AndAlso mCommand.Enabled) <> 0

        If Not blnShowable = Showable Then
            Showable = blnShowable
            ' The parent is notified only when Showable actually flips.
            OnChildChanged(Nothing)
        End If

        ' With IgnoreCommandText set, the label keeps its own text and image while still following
        ' the command's visibility.
        If Not IgnoreCommandText Then
            Text = mCommand(QDeDescriptionType.Assistant)
            ImageIndex = mCommand.IconId
        End If

    End Sub

    Private Overloads Sub ChildChangedHandler(ByVal sender As Object, ByVal e As QDaEventArgs)
        ' Per-instance guard against re-entry while a Showable change is spreading.
        Static mHandlingChildChanged As Boolean
        Dim blnShowable As Boolean = False
        Dim lblCurrentLabel As QDuAssistantLabel

        If mHandlingChildChanged Then Exit Sub
        mHandlingChildChanged = True

        ' A label without a command acts as a group heading: it is shown while at least one child
        ' is showable.
        If mCommand Is Nothing Then
            For Each lblCurrentLabel In mChildren
                If lblCurrentLabel.Showable Then
                    blnShowable = True
                    Exit For
                End If
            Next
        Else
            blnShowable = CInt(mCommand.Visible AndAlso mCommand.Enabled) <> 0
        End If

        If Showable <> blnShowable Then
            Showable = blnShowable
            OnChildChanged(Nothing)
        End If
        ' Only a top-level label notifies the panel, whose handler ignores the height value and
        ' lays out the whole stack.
        If ParentLabel Is Nothing Then
            OnHeightChanged(0)
        End If
        mHandlingChildChanged = False
    End Sub

    Private Sub HideChildren()
        Dim lblCurrentLabel As QDuAssistantLabel

        ' Each child's Showable setter hides its own children in turn, so the whole subtree is
        ' hidden.
        For Each lblCurrentLabel In mChildren
            lblCurrentLabel.Showable = False
        Next
    End Sub

    ''' <summary>
    ''' Also drives Visible. False cascades to all descendants, but True does not show the children
    ''' again.
    ''' </summary>
    Property Showable() As Boolean
        Get
            Return mShowable
        End Get
        Set(ByVal Value As Boolean)
            mShowable = Value
            Visible = Value
            If Not mShowable Then
                HideChildren()
            End If
        End Set
    End Property
#End Region

#Region "Add Bar"
    ''' <summary>
    ''' Binds the children, in order, to the correction command names listed by a message-correct
    ''' command, looking each name up in the application command table. Example: with 3 children and
    ''' 2 names, the first two are bound, which makes their CommandChanged set their Showable, and
    ''' the third is hidden.
    ''' </summary>
    Private Overloads Sub AddBarHandler(ByVal iSender As QDbCommandBase, ByVal ie As QDaEventArgs) Handles mCommand.AddBar
        Dim cmd As QDbCommandBase
        Dim label As QDbCommandMessageCorrect
        Dim strCommrand As String
        Dim arlCommands As ArrayList
        Dim intI As Integer
        Dim lblChild As QDuAssistantLabel


        If TypeOf mCommand Is QDbCommandMessageCorrect Then
            label = CType(mCommand, QDbCommandMessageCorrect)
            arlCommands = label.CorrectionCommands
            intI = 0
            For Each lblChild In mChildren
                If intI >= arlCommands.Count Then
                    lblChild.Showable = False
                Else
                    strCommrand = CStr(arlCommands.Item(intI))
                    cmd = QDbApplicationData.Commands()(strCommrand)
                    lblChild.Command = cmd
                    intI += 1
                End If
            Next
        End If
    End Sub
#End Region

#Region "IgnoreCommand..."
    ''' <summary>
    ''' Read only inside CommandChanged, so changing it has no effect until the command next changes
    ''' or is assigned again.
    ''' </summary>
    Property IgnoreCommandText() As Boolean
        Get
            Return mIgnoreCommandText
        End Get
        Set(ByVal Value As Boolean)
            mIgnoreCommandText = Value
        End Set
    End Property
#End Region

End Class
