Option Strict Off
Option Explicit On
''' <summary>
''' Four designer-made buttons. AddButton reveals them in order from slot 0 and never hides, removes
''' or reorders them.
''' </summary>
Friend Class BExButtonBar
		Public Sub New()
			MyBase.New()
			' Only an instance built by DefInstance, or the first one whose type declares the
			' entry point, becomes the shared default.
			If m_vb6FormDefInstance Is Nothing Then
				If m_InitializingDefInstance Then
					m_vb6FormDefInstance = Me
				Else
					' EntryPoint is Nothing for an assembly without one, so the lookup can throw.
					' The catch lets construction go on without registering a default.
					Try
						'For the start-up form, the first instance created is the default instance.
						If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
							m_vb6FormDefInstance = Me
						End If
					Catch
					End Try
				End If
			End If
			'This call is required by the Windows Form Designer.
			InitializeComponent()
		End Sub
		Private Shared m_vb6FormDefInstance As BExButtonBar
		Private Shared m_InitializingDefInstance As Boolean
		Public Shared Property DefInstance() As BExButtonBar
			Get
				' A disposed default is replaced. The flag makes the constructor register the new
				' instance.
				If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
					m_InitializingDefInstance = True
					m_vb6FormDefInstance = New BExButtonBar()
					m_InitializingDefInstance = False
				End If
				DefInstance = m_vb6FormDefInstance
			End Get
			Set
				m_vb6FormDefInstance = Value
			End Set
		End Property
		
        Public Event ButtonClicked(ByVal iID As String, ByVal iText As String)
		
		' Maximum number of buttons allowed
		Const gcMaxButtons As Short = 4
		Const gcButtonHeight As Short = 900
		Const gcButtonWidth As Short = 1300
		Const gcMinWidth As Short = 1360
		Const gcMinHeight As Short = 3640
		
		' The number of buttons currently on the control
		Private pNumButtons As Short
		' The collection of buttons added thus far
		Private pButtons As Collection
		
		' Access to shared data and services
		Private pGlobalData As BExGlobal
		
		Public Property GlobalData() As BExGlobal
			Get
				Return pGlobalData
			End Get
			Set(ByVal Value As BExGlobal)
				pGlobalData = Value
			End Set
		End Property
		
		' ----------------------------------------------------------------------------
		' Name: initButtons
		' Parameters: n/a
		' Creates the pButtons collection
		' Returns: n/a
		' ----------------------------------------------------------------------------
		Public Sub initButtons()
			
			' Replaces the collection but keeps pNumButtons, so later adds still go to the next
			' unused slot.
			pButtons = New Collection
			
		End Sub
		
		' ----------------------------------------------------------------------------
		' Name: AddButton
		' Parameters: ID, the string ID assigned to the new button
		'             Text, the text displayed on the button
		'             ImageId, the ID of the image to display on the button
		' Makes the next available button visible, assigns its text, tag, image and
		' adds it to the collection.  Increments pNumButtons.
		' Returns: n/a
		' ----------------------------------------------------------------------------
		Public Sub AddButton(ByVal iID As String, ByVal iText As String, ByVal iImageId As String)
			' Ensure that we do not add more than the maximum buttons
			If pNumButtons >= gcMaxButtons Then
				' A fifth or later call is silently ignored.
				Return
			End If
			
			' Initialize the button collection if this hasn't been done yet
			If pButtons Is Nothing Then
				initButtons()
			End If
			
			' The next button in the array is always unused, it's captioned and ID tagged
			' appropriately, then we add it to the local collection of buttons
			With cmdButton.Item(pNumButtons)
				.Visible = True
				.Tag = iID
				.Text = iText
				.Image = BExImageServices.SAPImage(iImageId, -1)
				' The ID is the collection key. A duplicate ID makes Add throw after this button
				' was already shown and tagged, and pNumButtons stays put, so the next call reuses
				' this slot.
				pButtons.Add(cmdButton.Item(pNumButtons), iID)
			End With
			
			' pNumButtons is both the count and the index of the next free slot.
			pNumButtons = pNumButtons + 1
			
		End Sub
		
		' ----------------------------------------------------------------------------
		' Name: cmdButton_Click
		' Parameters: Index, the index of the button in the array clicked
		' Notify our container that the button at index Index was clicked
		' Returns: n/a
		'
		' ----------------------------------------------------------------------------
        Private Sub cmdButton_Click(ByVal iEventSender As System.Windows.Forms.Button, ByVal iEventArgs As System.EventArgs) Handles cmdButton.buttonclicked
            ' Tag holds the ID from AddButton. Option Strict Off lets the Object convert to String
            ' here.
            RaiseEvent ButtonClicked(iEventSender.Tag, iEventSender.Text)
        End Sub

        ' ----------------------------------------------------------------------------
        ' Name: ArrangeButtons
        ' Parameters: n/a
        ' Arranges the buttons equidistant of each other
        ' Returns: n/a
        ' ----------------------------------------------------------------------------
        Private Sub ArrangeButtons()

            ' Starting from the top of the control, place all buttons spaced equidistantly
            ' at a distance of gcButtonHeight
            Dim idx As Integer
            For idx = 0 To gcMaxButtons - 1 ' indexing start at 0
                With cmdButton.Item(idx)

                    .Top = idx * gcButtonHeight
                    .Left = 0
                    .Width = Me.Width
                    .Height = gcButtonHeight

                End With
            Next
        End Sub

        ' ----------------------------------------------------------------------------
        ' Name: ColorButton
        ' Parameters: iID, the button whose ID is iId, gets colored
        '             all other buttons remain (or are made) Control color
        ' Goes through the button array and colors the button whose tag
        ' equals iID.
        ' Returns: n/a
        ' ----------------------------------------------------------------------------
        Public Sub ColorButton(ByVal iID As String)
            Dim i As Short

            For i = 0 To gcMaxButtons - 1 ' indexing start at 0

                ' Every button is reset first, so only tags equal to iID stay highlighted. An
                ' unknown ID leaves none highlighted.
                cmdButton.Item(i).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
                If CStr(cmdButton.Item(i).Tag) = iID Then
                    cmdButton.Item(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                End If
            Next
        End Sub
    End Class
