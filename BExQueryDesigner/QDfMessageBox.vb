' Shows a custom modal message box that imitates the standard MessageBox and returns the button
' the user clicked. The shared Show method builds the form and fills a ButtonBox with localized
' buttons. It then measures the text, picks an icon image (playing the matching system sound),
' lays everything out and returns the ShowDialog result. ButtonBox keeps the buttons in order,
' reports its size for the current orientation and places the buttons; LayoutDialog must set that
' orientation before reading those sizes. The default button chosen in Show is stored in a field
' and only focused once the form is activated.
#Region "System imports"
#End Region 'System imports

#Region "SAP imports"
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common
#End Region 'SAP imports

Partial Friend Class QDfMessageBox
	Inherits Form
#Region "Fields"
  ''' <summary>
  ''' Gap in pixels used between the form edges, the image, the text and each button.
  ''' </summary>
  Const mcItemSpace As Integer = 10
  ''' <summary>
  ''' Maximum width in pixels passed to MeasureString, so longer text wraps onto more lines instead
  ''' of widening the dialog.
  ''' </summary>
  Const mcMaxWidth As Integer = 700
  ''' <summary>
  ''' Set by Show before ShowDialog and focused in OnActivated; stays Nothing until Show assigns it.
  ''' </summary>
  Dim mDefaultButton As Button
#End Region 'Fields

#Region "Construction"
    Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()
	End Sub 'New
#End Region 'Construction

#Region "Form overrides"
  Protected Overrides Sub OnActivated(ByVal e As EventArgs)
    MyBase.OnActivated(e)

    '#83401, 2004.02.16, too late here
    If Not mDefaultButton Is Nothing Then
      ' Focus returns False if the button could not take focus; in that case execution breaks into
      ' an attached debugger.
      If mDefaultButton.Focus = False Then
        System.Diagnostics.Debugger.Break()
      End If
    End If
  End Sub 'OnActivated
#End Region 'Form overrides

#Region "Methods"
#Region "Dialog layout"
  Public Enum Orientation
    Horizontal
    Vertical
  End Enum 'Orientation
  ''' <summary>
  ''' Sizes the form's client area and positions the button box, the image and the text. In
  ''' horizontal layout the buttons sit centred below the image and text; in vertical layout they
  ''' are stacked at the right.
  ''' </summary>
  Private Sub LayoutDialog(ByVal iOrientation As Orientation, ByVal iTextBox As Size, ByVal iImageBox As Size, ByVal iButtonBox As ButtonBox)
    Dim lClientSize As New Size
    Dim lButtonLocation As New Point
    Dim lTop As Integer
    Dim litemwidth As Integer

    ' Must come first: ButtonBox.Width and Height depend on the orientation, and both are read
    ' below.
    iButtonBox.Orientation = iOrientation
    ' Top of the button row: the taller of image and text plus a gap above and below. Example:
    ' image 32 high, text 40 high gives 10 + 40 + 10 = 60.
    lTop = mcItemSpace + Math.Max(iImageBox.Height, iTextBox.Height) + mcItemSpace

    '    'Do we user a horizontal layout
    If iOrientation = Orientation.Horizontal Then
      '      'Image, Text and Buttons in a horizontal row
      lClientSize.Width = Math.Max(Math.Max(mcItemSpace + iImageBox.Width + mcItemSpace + iTextBox.Width + mcItemSpace, iButtonBox.Width), 117)
      ' Example: with buttons 23 high, the button box height is 10 + (23 + 10) = 33, so the client
      ' height is 60 + 33 = 93.
      lClientSize.Height = lTop + iButtonBox.Height
      me.ClientSize = lClientSize
      ' Centres the button box. Example: a 32-wide image and 200-wide text give a width of 262;
      ' two 75-wide buttons give a box width of 10 + 85 + 85 = 180, so X = (262 - 180) \ 2 = 41.
      ' The form never gets narrower than 117.
      lButtonLocation.X = (lClientSize.Width - iButtonBox.Width) \ 2
      lButtonLocation.Y = lTop

    ElseIf iOrientation = Orientation.Vertical Then

      ' Width taken by image and text, with no trailing gap because the button column's own
      ' leading gap follows.
      litemwidth = mcItemSpace + iImageBox.Width + mcItemSpace + iTextBox.Width
      lClientSize.Width = litemwidth + iButtonBox.Width
      ' Height is the taller of the image/text block and the stacked button column.
      lClientSize.Height = Math.Max(lTop, iButtonBox.Height)
      me.ClientSize = lClientSize
      lButtonLocation.X = litemwidth
      lButtonLocation.Y = 0

    Else
      Log.Debug.Fail("Unknown orientation of button box", "")
    End If

    ' Places the buttons; Show adds the first gap itself, so the box location is its outer corner.
    iButtonBox.Show(lButtonLocation)

    '    'Position the Image
    oImage.Text = ""
    ' The image box size comes from the chosen icon image, or 1 by 1 when there is no icon.
    oImage.ClientSize = iImageBox
    oImage.Location = New Point(mcItemSpace, mcItemSpace)

    '    'Position the text
    oText.ClientSize = New Size(iTextBox.Width, Math.Max(iImageBox.Height, iTextBox.Height))
    ' The text starts one gap to the right of the image; it gets the full block height so it lines
    ' up with a taller image.
    oText.Location = New Point(mcItemSpace + iImageBox.Width + mcItemSpace, mcItemSpace)
  End Sub 'LayoutDialog
#End Region 'Dialog layout

#Region "Show"
  Public Shared Function Show(ByVal iText As String _
                                , ByVal iCaption As String _
                                , ByVal iButtons As MessageBoxButtons _
                                , ByVal iIcon As MessageBoxIcon _
                                , ByVal iDefaultButton As MessageBoxDefaultButton _
                                , ByVal iOptions As MessageBoxOptions _
                                ) As DialogResult
    ' Each call creates a new form and a new button box, so no state carries over between
    ' messages.
    Dim lMsgBox As New QDfMessageBox
    Dim lButtonBox As New ButtonBox(lMsgBox)
    ' Show always uses the horizontal layout; the vertical branch of LayoutDialog is reached only
    ' if this value changes.
    Dim lOrientation As Orientation = orientation.Horizontal
    Dim lTextBox As Size
    Dim lImageBox As Size
    Dim lDefaultButtonIndex As Int32
    Dim lGraph As Graphics
        Dim oImg As Image

    lMsgBox.Text = iCaption
    ' Buttons must exist before LayoutDialog, because the button box size is computed from them.
    FillDefaultButtons(iButtons, lButtonBox)

    ' Reading Handle creates the form's window so its Graphics can measure text in the form's
    ' font.
    lGraph = Graphics.FromHwnd(lMsgBox.Handle)
    ' Text wider than mcMaxWidth wraps, and the returned height grows with the number of lines.
    lTextBox = lGraph.MeasureString(iText, lMsgBox.Font, mcMaxWidth).ToSize
    ' ToSize truncates the measured fractional size, so one pixel is added in each direction to
    ' keep the last line and character from being clipped.
    lTextBox.Height = lTextBox.Height + 1
    lTextBox.Width = lTextBox.Width + 1
    ' GetImage also plays the system sound for the icon, so the sound starts before the dialog
    ' appears.
    oImg = lMsgBox.GetImage(iIcon)
    lImageBox = oImg.Size

    '-------------------------------------------------------- Layout the form
    lMsgBox.LayoutDialog(lOrientation, lTextBox, lImageBox, lButtonBox)


    '------------------------------------- Fullfill form with icon and text
    lMsgBox.oImage.Image = oImg
    ' Text is set after layout; the label size was fixed by the measurement above, not by this
    ' assignment.
    lMsgBox.oText.Text = iText

    '-------------------------------- Make the proper button to the default
    lDefaultButtonIndex = iDefaultButton \ &H100
    ' A default button past the last button shown falls back to the first one.
    If lDefaultButtonIndex >= lButtonBox.Count Then lDefaultButtonIndex = 0
    ' Standard MessageBoxDefaultButton values are Button1 = 0, Button2 = &H100 and Button3 =
    ' &H200, so integer division by &H100 gives index 0, 1 or 2. Example: YesNo with Button3 gives
    ' index 2, which is at least Count = 2, so the first button, Yes, becomes the default.
    lMsgBox.mDefaultButton = lButtonBox.GetButton(lDefaultButtonIndex)

    '--------------------------------------------------------- Show message
    Return lMsgBox.ShowDialog()
  End Function 'Show
#End Region 'Show

#Region "FillDefaultButtons"
  ''' <summary>
  ''' Adds the buttons in the order the standard dialog shows them; this order sets both the tab
  ''' order and the indexes used for the default button.
  ''' </summary>
  Private Shared Sub FillDefaultButtons(ByVal iButtons As MessageBoxButtons, ByVal cButtonBox As ButtonBox)
    Select Case iButtons
      Case MessageBoxButtons.AbortRetryIgnore
        cButtonBox.Add(DialogResult.Abort)
        cButtonBox.Add(DialogResult.Retry)
        cButtonBox.Add(DialogResult.Ignore)
        ' Add first labels each button with the DialogResult name; these lines replace that label
        ' with the QDgGlobal.TextPool text for the given key, with the English word as its second
        ' argument.
        cButtonBox.GetButton(0).Text = QDgGlobal.TextPool("ZZM", "Abort")
        cButtonBox.GetButton(1).Text = QDgGlobal.TextPool("ZZL", "Retry")
        cButtonBox.GetButton(2).Text = QDgGlobal.TextPool("560", "Ignore")

      Case MessageBoxButtons.OK
        cButtonBox.Add(DialogResult.OK)
        cButtonBox.GetButton(0).Text = QDgGlobal.TextPool("ZZO", "OK")

      Case MessageBoxButtons.OKCancel
        cButtonBox.Add(DialogResult.OK)
        cButtonBox.Add(DialogResult.Cancel)
        cButtonBox.GetButton(0).Text = QDgGlobal.TextPool("ZZO", "OK")
        cButtonBox.GetButton(1).Text = QDgGlobal.TextPool("ZZN", "Cancel")
        
      Case MessageBoxButtons.RetryCancel
        cButtonBox.Add(DialogResult.Retry)
        cButtonBox.Add(DialogResult.Cancel)
        cButtonBox.GetButton(0).Text = QDgGlobal.TextPool("ZZL", "Retry")
        cButtonBox.GetButton(1).Text = QDgGlobal.TextPool("ZZN", "Cancel")
        
      Case MessageBoxButtons.YesNo
        cButtonBox.Add(DialogResult.Yes)
        cButtonBox.Add(DialogResult.No)
        cButtonBox.GetButton(0).Text = QDgGlobal.TextPool("134", "Yes")
        cButtonBox.GetButton(1).Text = QDgGlobal.TextPool("135", "No")
        
      Case MessageBoxButtons.YesNoCancel
        cButtonBox.Add(DialogResult.Yes)
        cButtonBox.Add(DialogResult.No)
        cButtonBox.Add(DialogResult.Cancel)
        cButtonBox.GetButton(0).Text = QDgGlobal.TextPool("134", "Yes")
        cButtonBox.GetButton(1).Text = QDgGlobal.TextPool("135", "No")
        cButtonBox.GetButton(2).Text = QDgGlobal.TextPool("ZZN", "Cancel")

    End Select
  End Sub 'FillDefaultButtons
#End Region 'FillDefaultButtons



#Region "GetImage"
  ''' <summary>
  ''' Returns the icon image and, as a side effect, plays the sound set up for that event in the
  ''' current user's sound scheme. Error, Warning, Information and Question also cover Hand/Stop,
  ''' Exclamation and Asterisk, since these share values in the MessageBoxIcon enum.
  ''' </summary>
  Private Function GetImage(ByVal iMessageBoxIcon As MessageBoxIcon) As Image
    Dim lImageIndex As Int32
    Dim lRegistryKey As Microsoft.Win32.RegistryKey
    Dim lSoundFilename As String
    Dim lSoundClass As New SoundClass
    lImageIndex = -1
    lRegistryKey = Nothing
    Select Case iMessageBoxIcon
      Case MessageBoxIcon.Error
        lImageIndex = 0
        ' OpenSubKey returns Nothing if the key does not exist; in that case the image is still
        ' returned, but no sound is played.
        lRegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("AppEvents\Schemes\Apps\.Default\SystemHand\.Current")
      Case MessageBoxIcon.Warning
        lImageIndex = 1
        lRegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("AppEvents\Schemes\Apps\.Default\SystemExclamation\.Current")
      Case MessageBoxIcon.Information
        lImageIndex = 2
        lRegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("AppEvents\Schemes\Apps\.Default\SystemAsterisk\.Current")
      Case MessageBoxIcon.Question
        lImageIndex = 3
        lRegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("AppEvents\Schemes\Apps\.Default\SystemQuestion\.Current")
    End Select
    If lImageIndex >= 0 Then
      If Not lRegistryKey Is Nothing Then
        ' The key's default value is passed on as the sound file name.
        lSoundFilename = CType(lRegistryKey.GetValue(""), String)
        lSoundClass.PlaySoundFile(lSoundFilename)
      End If
      ' The image list order must match these indexes: error 0, warning 1, information 2, question
      ' 3.
      Return Me.oImageList.Images(lImageIndex)
    Else
      Beep()
      ' For MessageBoxIcon.None the user hears only a beep, and a 1 by 1 bitmap keeps the image
      ' slot almost empty in the layout.
      Return New Bitmap(1, 1)
    End If
  End Function 'GetImage
#End Region 'GetImage

#Region "ButtonBox"
  ''' <summary>
  ''' Holds the dialog's buttons in the order they were added and computes the space they need for
  ''' the current orientation.
  ''' </summary>
  Private Class ButtonBox
    Private mOrientation As Orientation
    Private mButtons As New ArrayList
    Private mOwner As QDfMessageBox

#Region "Add"
    Public Sub Add(ByVal iText As String, ByVal iDialogResult As DialogResult)
      Dim lButton As New Button
      Dim lTemplate As Button

      ' New buttons copy size, anchor and flat style from the form's template button so that all
      ' buttons look alike.
      lTemplate = mOwner.oTemplateButton
      lButton.Text = iText
      lButton.DialogResult = iDialogResult
      lButton.Size = lTemplate.Size
      lButton.Anchor = lTemplate.Anchor
      lButton.FlatStyle = lTemplate.FlatStyle

      mButtons.Add(lButton)
      ' TabIndex equals the count after adding, so tab order runs 1, 2, 3 in the order the buttons
      ' were added.
      lButton.TabIndex = mButtons.Count
      ' Buttons join the owner form here but keep their default location until Show places them.
      mOwner.Controls.Add(lButton)
    End Sub 'Add
    Public Sub Add(ByVal iDialogResult As DialogResult)
      Add(iDialogResult.ToString, iDialogResult)
    End Sub 'Add
#End Region 'Add

#Region "Readily configured properties"
    Public Property Orientation() As Orientation
      Get
        Return Me.mOrientation
      End Get
      Set(ByVal Value As Orientation)
        Me.mOrientation = Value
      End Set
    End Property 'Orientation
    Public ReadOnly Property Width() As Int32
      Get
        ' Horizontal width is a leading gap plus each button's width and trailing gap. Example:
        ' three 75-wide buttons give 10 + 3 × 85 = 265. Vertical width is the widest button plus
        ' one gap.
        Dim lWidth As Int32 = mcItemSpace
        Dim lButton As Button
        For Each lButton In mButtons
          If Orientation = orientation.Horizontal Then
            lWidth += lButton.Width + mcItemSpace
          ElseIf Orientation = orientation.Vertical Then
            lWidth = Math.Max(lWidth, lButton.Width + mcItemSpace)
          Else
            Log.Debug.Fail("Unknown orientation of button box", "")
          End If
        Next
        Return lWidth
      End Get
    End Property 'Width
    Public ReadOnly Property Height() As Int32
      Get
        ' Mirrors Width: horizontal height is the tallest button plus one gap, while vertical
        ' height adds each button's height and gap to the leading gap.
        Dim lHeight As Int32 = mcItemSpace
        Dim lButton As Button
        For Each lButton In mButtons
          If Orientation = orientation.Horizontal Then
            lHeight = Math.Max(lHeight, lButton.Height + mcItemSpace)
          ElseIf Orientation = orientation.Vertical Then
            lHeight += lButton.Height + mcItemSpace
          Else
            Log.Debug.Fail("Unknown orientation of button box", "")
          End If
        Next
        Return lHeight
      End Get
    End Property 'Height
    Public ReadOnly Property Count() As Int32
      Get
        Return mButtons.Count
      End Get
    End Property 'Count
#End Region 'Readily configured properties

    Public Sub New(ByVal iOwner As QDfMessageBox)
      mOwner = iOwner
    End Sub 'New
    ''' <summary>
    ''' Lays the buttons out one after another from iLocation, with a gap before the first one. The
    ''' horizontal row starts at iLocation.Y itself, because LayoutDialog's top position already
    ''' includes the gap.
    ''' </summary>
    Public Sub Show(ByVal iLocation As Point)
      Dim lButton As Button
      Dim lLocation As Point

      If Orientation = Orientation.Horizontal Then
        lLocation = New Point(iLocation.X + mcItemSpace, iLocation.Y)
      ElseIf Orientation = Orientation.Vertical Then
        lLocation = New Point(iLocation.X, iLocation.Y + mcItemSpace)
      Else
        Log.Debug.Fail("Unknown orientation of button box", "")
      End If

      For Each lButton In mButtons
        lButton.Location = lLocation
        lButton.Visible = True
        If Orientation = Orientation.Horizontal Then
          lLocation.X = lLocation.X + lButton.Width + mcItemSpace
        Else
          lLocation.Y = lLocation.Y + lButton.Height + mcItemSpace
        End If
      Next
    End Sub 'Show
    Public Function GetButton(ByVal iButtonId As Int32) As Button
      ' Throws if iButtonId is outside 0 to Count - 1; Show clamps the default-button index to
      ' avoid this.
      Return CType(mButtons(iButtonId), Button)
    End Function 'GetButton
  End Class 'ButtonBox
#End Region 'ButtonBox

  Public Class SoundClass
    Public Const SND_SYNC As Integer = &H0  '/* play synchronously (default) */
    Public Const SND_ASYNC As Integer = &H1  '/* play asynchronously */
    Public Const SND_FILENAME As Integer = &H20000  '/* Snd is a pointer to a filename */
    Public Const SND_RESOURCE As Integer = &H40004
    Public Declare Auto Function PlaySound Lib "winmm.dll" (ByVal name As String, ByVal hmod As Integer, ByVal flags As Integer) As Integer

    Public Sub PlaySoundFile(ByVal filename As String)
      ' SND_ASYNC makes the call return at once, so the dialog is not held up while the sound
      ' plays.
      PlaySound(filename, 0, SND_FILENAME Or SND_ASYNC)
    End Sub

  End Class


#Region "SelfTest"

  ''' <summary>
  ''' Makes some calls and displays various message boxes
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function SelfTest() As Boolean
    Dim lText As String
    Dim lButtons As MessageBoxButtons
    Dim lDefaultButton As MessageBoxDefaultButton
    Dim lIcon As MessageBoxIcon
    Dim lOptions As MessageBoxOptions

    ' The options value is passed only to this class's Show; the standard MessageBox calls are
    ' made without it.
    lOptions = MessageBoxOptions.DefaultDesktopOnly
    lText = "Test"
    lButtons = MessageBoxButtons.OK
    lIcon = MessageBoxIcon.Information
    lDefaultButton = MessageBoxDefaultButton.Button1
    ' Each case shows the standard MessageBox first and then this dialog with the same arguments,
    ' so the two can be compared side by side.
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    lText = "Test of more than one word"
    lButtons = MessageBoxButtons.AbortRetryIgnore
    lIcon = MessageBoxIcon.Error
    lDefaultButton = MessageBoxDefaultButton.Button2
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    lText = "Query was changed! The next operation will delete it, do you want to save it first?"
    lButtons = MessageBoxButtons.OKCancel
    lIcon = MessageBoxIcon.Warning
    lDefaultButton = MessageBoxDefaultButton.Button2
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    lText = "Short"
    lButtons = MessageBoxButtons.RetryCancel
    lIcon = MessageBoxIcon.Error
    lDefaultButton = MessageBoxDefaultButton.Button1
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    lText = "Little bit longer..."
    lButtons = MessageBoxButtons.YesNo
    lIcon = MessageBoxIcon.Information
    lDefaultButton = MessageBoxDefaultButton.Button2
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    ' Text read from a resource file, shown with no icon and the third button as the default.
    lText = QDgGlobal.GetFileFromResources("AlphaWarning.txt").ReadToEnd
    lButtons = MessageBoxButtons.YesNoCancel
    lIcon = MessageBoxIcon.None
    lDefaultButton = MessageBoxDefaultButton.Button3
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    ' Carriage return and line feed pairs check that explicit line breaks add to the measured
    ' height.
    lText = "Just a " & Chr(13) & Chr(10) & " three line " & Chr(13) & Chr(10) & "Text..."
    lButtons = MessageBoxButtons.YesNoCancel
    lIcon = MessageBoxIcon.Question
    lDefaultButton = MessageBoxDefaultButton.Button2
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    lText = "And here are two again little bit longer lines" & Chr(13) & Chr(10) & "of a text which completely means nothing"
    lButtons = MessageBoxButtons.YesNoCancel
    lIcon = MessageBoxIcon.Error
    lDefaultButton = MessageBoxDefaultButton.Button1
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    ' A single long line checks wrapping at mcMaxWidth.
    lText = "This is a very long line without any line breaks in the string. We want to see how word wrapping works and if it looks good!"
    lButtons = MessageBoxButtons.YesNoCancel
    lIcon = MessageBoxIcon.Warning
    lDefaultButton = MessageBoxDefaultButton.Button2
    MessageBox.Show(lText, "Test", lButtons, lIcon, lDefaultButton)
    Show(lText, "Test", lButtons, lIcon, lDefaultButton, lOptions)

    ' Returns True in every case; the result carries no test outcome.
    Return True
  End Function 'SelfTest
#End Region 'SelfTest

#End Region 'Methods
End Class 'QDfMessageBox
