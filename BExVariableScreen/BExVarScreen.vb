#Region "Option/Imports..."

Imports System.ComponentModel
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.BExURLServices
Imports dramevel.bi.et.Communication.RSR_XLS_RFC
Imports dramevel.bi.et.common.BExDiagnose
Imports dramevel.bi.et.selector.BExSelectorDialog
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.analyzer.api.BExApplication
Imports System.Threading
#End Region

''' <summary>
''' Form class containing the variable screen.
''' </summary>
''' <remarks>
''' </remarks>
Public NotInheritable Class BExVarScreen

#Region "private_class"

    ''' <summary>
    ''' Combo box item for one variant. Key addresses the variant in SetVariant and
    ''' DeleteVariant, and Text is both what the list shows and the name compared in
    ''' LoadVariants and saved in SaveVariant.
    ''' </summary>
    Private Class ComboBoxEntry
        Private pKey As String
        Private pText As String
        Private pChanged As Boolean
        ''' <summary>
        ''' Key for the variant to retrive later
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property Key() As String
            Get
                Return pKey
            End Get
        End Property

        ''' <summary>
        ''' Do the query properties associated with this combobox entry changed
        '''   However the gui representation may well be the same as the variant
        ''' divergence occurs when the variables are altered from those of the
        ''' variant. The variant entry is enabled 
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Changed() As Boolean
            Get
                Return pChanged
            End Get
            Set(ByVal Value As Boolean)
                pChanged = Value
            End Set
        End Property

        Public Sub New(ByVal iKey As String, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub

        ''' <summary>
        ''' Text to display in the dropdown list
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Text() As String
            Get
                Return pText
            End Get
            Set(ByVal Value As String)
                pText = Value
            End Set
        End Property

        ''' <summary>
        ''' ToString is the string method used by control to obtain the
        '''   text representation
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            ' ComboBox displays items through ToString, so the "(Changed)" suffix handling in
            ' SetChangedFalse works on this text.
            Return pText
        End Function
    End Class
#End Region

#Region "constructors"

    ''' <summary>
    ''' Default constructor. Initializes the form components.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This constructor leaves pVariables unset. VariableContainer must be assigned before
        ' the form loads, because Load reads pVariables.
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "private_variables"

    Private pLocX As Integer
    Private pLocY As Integer
    Private pCount As Integer
    Private pVariables As BExVariables
    Private WithEvents plblVariableDescription As Label
    'Changes made for PRD-010714 on 16-Aug-2005
    Private pQueryTitle As String
    Private pCheckErrors As BExServerError
    Private pDisplayErrors As Boolean
    ''' <summary>
    ''' Display text of the variant in use, possibly with "(Changed)" appended. Empty means
    ''' none, which turns off the change marking.
    ''' </summary>
    Private pSelectedVariant As String
    ''' <summary>
    ''' True once the current variant has been marked "(Changed)". It is reset only after a save
    ''' through the save-as dialog.
    ''' </summary>
    Private pSelChanged As Boolean

    ''' <summary>
    ''' pSelDropDown and ptxtVariable hold only the most recently rendered control. All rows are
    ''' found through pnlAreaMiddle.Controls.
    ''' </summary>
    Private WithEvents pSelDropDown As SelUICtrlDDBox
    Private WithEvents ptxtVariable As TextBox

    ''' <summary>
    ''' Each rendered variable row moves the layout down by 30 pixels.
    ''' </summary>
    Private Const cIncrementValue As Integer = 30
    ''' <summary>
    ''' Height limit for growing the form. Rows start at 16 and add 30 each, so after row 19 the
    ''' position is 586 and the form still grows. Row 20 gives 616, and from then on only the
    ''' group box gets taller while the panel scrolls.
    ''' </summary>
    Private Const cMaximumSize As Integer = 600
    Private Const cVariableDescWidth As Integer = 144
    Private Const cVariableDescHeight As Integer = 24
    Private Const cVariableDDWidth As Integer = 270
    Private Const cVariableDDHeight As Integer = 21
    Private Const cInitialLocationX As Integer = 8
    Private Const cInitialLocationY As Integer = 16
    ''' <summary>
    ''' Offset from a row's label to its input control. The label starts at 8 and is 144 wide,
    ''' ending at 152, so the input at 8 + 152 = 160 leaves an 8 pixel gap.
    ''' </summary>
    Private Const cLocDiffBetweenDescAndDD As Integer = 152
    ''' <summary>
    ''' The designer layout as the form scaled it to its font on loading (the footer's location,
    ''' the form's, panel's and group box's sizes), the baseline InitSizes goes back to.
    ''' </summary>
    Private pBaseFooter As Point
    Private pBaseSize, pBaseMiddle, pBaseGroup As Size


#End Region

#Region "properties"
    ''' <summary>
    ''' Property to get/set the Variable Container.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    Friend Property VariableContainer() As BExVariables
        Get
            Return pVariables
        End Get
        Set(ByVal Value As BExVariables)
            pVariables = Value
        End Set
    End Property

    ''' <summary>
    ''' The Variant is selected from the variant list
    ''' </summary>
    ''' <remarks></remarks>
    Friend Property SelectedVariant() As String
        Get
            Return pSelectedVariant
        End Get
        Set(ByVal Value As String)
            pSelectedVariant = Value
        End Set
    End Property

#End Region

#Region "exception_handling"

    Private Sub AppDomainUnhandledException(ByVal iSender As Object, ByVal iEventArgs As UnhandledExceptionEventArgs)
        HandleUnhandledException(CType(iEventArgs.ExceptionObject, Exception))
    End Sub

    Private Sub HandleUnhandledException(ByVal iException As Exception)
        ' The exception is stored in Tag and the result set to Abort, the same signal every
        ' catch block in this form uses. Setting DialogResult on a modal form closes it.
        Me.Tag = iException
        Me.DialogResult = DialogResult.Abort
    End Sub

    Private Sub OnGuiUnhandledException(ByVal iSender As Object, ByVal iEventArgs As ThreadExceptionEventArgs)
        HandleUnhandledException(iEventArgs.Exception)
    End Sub

#End Region

#Region "events_form"

    ''' <summary>
    ''' Event raised when the variable screen loads
    ''' </summary>
    ''' <param name="iSender">the sender object </param>
    ''' <param name="iEventArgs">the event arguments</param>
    ''' <remarks>
    ''' Submits directly when no variable needs to be shown.
    ''' </remarks>
    Private Sub BExVarScreen_Load(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles MyBase.Load

        'If only hide = Y variables then submit, else show filter dialog
        Dim lSubmitList As Boolean = True
        ' The dialog is needed if at least one variable is PERSONALIZE_NO_REQUEST, or if
        ' ShowPersVariable is set and there is at least one variable. With no variables at
        ' all, the values are submitted straight away.
        For i As Integer = pVariables.SingleVariables.Count - 1 To 0 Step -1
            Dim singleVar As BExVariable = CType(pVariables.SingleVariables.GetByIndex(i), BExVariable)

            If singleVar.Personalized = BExVariable.VariablePersonalization.PERSONALIZE_NO_REQUEST Or pVariables.Application.ShowPersVariable Then
                lSubmitList = False
            End If

        Next

        'submit list and show filter
        If lSubmitList Then
            pVariables.SubmitVariables()
            ' Setting DialogResult during Load ends ShowDialog before the form appears.
            Me.DialogResult = DialogResult.OK
        Else

            pBaseFooter = pnlFooter.Location
            pBaseSize = Me.Size
            pBaseMiddle = pnlAreaMiddle.Size
            pBaseGroup = grpVariables.Size

            ' Controls are built before the variants are loaded. If loading selects a variant,
            ' its SelectedValueChanged rebuilds the controls from that variant.
            BuildScreenControls()
            LoadVariants()
        End If


    End Sub


    ''' <summary>
    ''' it is used to set variables at run time 
    ''' </summary>
    ''' <param name="iClearAndBuild"></param>
    ''' <remarks></remarks>
    Private Sub BuildScreenControls(Optional ByVal iClearAndBuild As Boolean = False)
        Dim singleVar As BExVariable = Nothing
        Dim lSubmitList As Boolean = True ' if sig var is submit then set this variable to true and submit the list no design is needed
        Dim iIndex As Integer

        'Instruct application to show wait cursor

        Me.Cursor = Cursors.WaitCursor

        'build the screen controls from the variable collection.
        Me.Hide()
        If Not (pVariables Is Nothing) Then
            pCount = pVariables.Count
            ' Rebuilds clear the panel first, while the first build from Load adds to the
            ' designer's panel as it is.
            If iClearAndBuild Then
                InitSizes()
            End If

            For iIndex = 0 To pVariables.SingleVariables.Count - 1
                singleVar = CType(pVariables.SingleVariables.GetByIndex(iIndex), BExVariable)

                ' Same rule as in Load: rows are created only for variables that need input,
                ' or for all of them when ShowPersVariable is set.
                If singleVar.Personalized = BExVariable.VariablePersonalization.PERSONALIZE_NO_REQUEST Or pVariables.Application.ShowPersVariable Then
                    lSubmitList = False
                    'render the description , the drop down and the screen.
                    RenderDescription(singleVar)
                    ' Item and text variables get a plain text box, and every other type gets
                    ' a selector dropdown. Both are read back in SetVariableContainer.
                    If singleVar.VarType <> BExVariable.VariableType.ITEM_VARIABLE AndAlso singleVar.VarType <> BExVariable.VariableType.TEXT_VARIABLE Then
                        RenderDropdown(singleVar)
                    Else
                        RenderTextBox(singleVar)
                    End If

                    pLocY += cIncrementValue
                    ' The form itself grows only while below cMaximumSize. Beyond it,
                    ' pnlAreaMiddle (AutoScroll) keeps its height and scrolls. The group box
                    ' is then 10 pixels narrower (448 - 19 = 429 instead of 439 with the
                    ' designer panel width), which leaves room beside it when the panel shows
                    ' a scroll bar.
                    If pLocY < cMaximumSize Then
                        ResizeScreen()
                        grpVariables.Size = New System.Drawing.Size(pnlAreaMiddle.Width - 9, pLocY)
                    Else
                        grpVariables.Size = New System.Drawing.Size(pnlAreaMiddle.Width - 19, pLocY)
                    End If

                    ' Keeps the group box behind the labels and inputs added to the same
                    ' panel.
                    grpVariables.SendToBack()
                End If
            Next
            ' If a rebuild leaves nothing to show, the values are submitted and the dialog
            ' ends with OK, as in Load.
            If lSubmitList Then
                pVariables.SubmitVariables()
                Me.DialogResult = DialogResult.OK
                Return
            End If
            ' pQueryTitle comes from the last variable in the list.
            pQueryTitle = singleVar.QueryTitle

        End If

        Me.Show()

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "events_controls"

    ''' <summary>
    ''' Enables or disables the footer buttons.
    ''' </summary>
    ''' <param name="iEnabled">'true' to enable the buttons</param>
    ''' <remarks></remarks>
    Private Sub ButtonsEnabled(ByVal iEnabled As Boolean)
        cmdCancel.Enabled = iEnabled
        cmdOk.Enabled = iEnabled
        cmdCheck.Enabled = iEnabled
        SetToolTip()
    End Sub

    ''' <summary>
    ''' Checks the variables entered and displays the errors if any.
    ''' </summary>
    ''' <remarks>
    ''' Changes made for PRD-010714 on 16-Aug-2005
    ''' </remarks>
    Private Sub CheckVariables()
        Try
            SetVariableContainer()
            ' The check returns the container to use from now on. The controls are rebuilt
            ' from it so they show what the check returned, and the variant list is reloaded.
            pVariables = pVariables.CheckVariables()
            DisplayErrors()
            BuildScreenControls(True)
            LoadVariants()
        Catch ex As BExApplication.BExConnectionLostException
            ' Connection loss is passed on, and the callers store it in Tag and end the dialog
            ' with Abort.
            Throw ex
        End Try
    End Sub

    'Changes made for PRD-010714 on 16-Aug-2005
    ''' <summary>
    ''' Handles the Click event of the cmdCheck control
    ''' Checks the variables entered and displays the errors if any.
    ''' </summary>
    ''' <param name="iSender"> the sender object</param>
    ''' <param name="iEventArgs">the event arguments</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub cmdCheck_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles cmdCheck.Click
        Try
            CheckVariables()
        Catch ex As BExApplication.BExConnectionLostException
            Me.Tag = ex
            Me.DialogResult = DialogResult.Abort
        End Try
    End Sub

    ''' <summary>
    ''' Set the changed flag to false on all variants when the
    ''' it is shown that the variant selected is the same as that
    '''   contained in the spreadsheet
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetChangedFalse()
        'If the selected item is the changed variant then it must be different from
        ' that of the cell
        Dim lSelected As ComboBoxEntry = CType(cmbVariantList.SelectedItem, ComboBoxEntry)
        ' When the selected entry itself is marked changed, nothing is reset.
        If lSelected.Changed Then
            Return
        End If

        For Each lSelected In cmbVariantList.Items
            If lSelected.Changed Then
                Exit For
            End If
        Next
        Dim lKey As String
        Dim lText As String
        lKey = lSelected.Key
        lText = lSelected.ToString
        ' Removing and re-adding puts the rebuilt entry at the end of the list.
        cmbVariantList.Items.Remove(lSelected)
        ' Example: "Sales(Changed)" gives index 5 and the text "Sales". An index of 0, a text
        ' that is only the suffix, is left unchanged.
        Dim lIndex As Integer = lText.LastIndexOf("(Changed)")
        If lIndex > 0 Then
            lText = lText.Substring(0, lIndex)
        End If
        lSelected = New ComboBoxEntry(lKey, lText)
        lSelected.Text = lText
        lSelected.Changed = False
        cmbVariantList.Items.Add(lSelected)
    End Sub

    '   Changes made for LFT-002486 on 15-Nov-2005
    ''' <summary>
    ''' Handles selection changes in the variant list box
    ''' </summary>
    ''' <param name="iSender"> the sender object</param>
    ''' <param name="iEventArgs">the event arguments</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub cmbVariantList_SelectedValueChanged(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles cmbVariantList.SelectedValueChanged
        SetValuesFromVariant()
        EnableDisablePics()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the cmdCancel control
    ''' </summary>
    ''' <param name="iSender"></param>
    ''' <param name="iEventArgs"></param>
    ''' <remarks></remarks>
    Private Sub cmdCancel_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles cmdCancel.Click

        ' An error window still open from a check is closed together with the dialog.
        ' cmdCancel has DialogResult Cancel in the designer.
        If Not pCheckErrors Is Nothing Then
            If pCheckErrors.Visible Then
                pCheckErrors.Close()
                pCheckErrors = Nothing
            End If
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Deletes the selected variant.
    ''' </summary>
    ''' <param name="sender"> the sender object </param>
    ''' <param name="e"> the event arguments</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub cmdDeleteVariant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdDeleteVariant.Click
        DeleteVariant()
    End Sub

    Private Sub cmdPersonalizeVariables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PersonalizeVariables()
    End Sub

    ''' <summary>
    ''' Executed when the Ok button is clicked.Validates the values before closing the form
    ''' </summary>
    ''' <param name="iSender">object reference</param>
    ''' <param name="iEventArgs">eventargs object reference</param>
    ''' <remarks>
    ''' Changes made for LFT-006421 on 25-Oct-2005
    ''' </remarks>
    Private Sub cmdOk_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles cmdOk.Click
        Try
            SetVariableContainer()
            ' Submit also returns a new container, whose Messages decide below whether the
            ' dialog closes or is rebuilt for corrections.
            pVariables = pVariables.SubmitVariables()
            pDisplayErrors = False
            'Check for the errors.
            DisplayErrors()
            If Not pDisplayErrors Then
                Me.Close()
                Me.DialogResult = DialogResult.OK
            Else
                '   Changes made for LFT-000848 on 10-Aug-2005

                '   Changes made for PRD-010714 on 02-Aug-2005
                '   Changes made for PRD-010707 on 02-Aug-2005
                BuildScreenControls(True)
                LoadVariants()
            End If

        Catch ex As BExApplication.BExConnectionLostException
            Me.Tag = ex
            Me.DialogResult = DialogResult.Abort
        End Try

    End Sub

    ''' <summary>
    ''' Executed when the save button is clicked.Saves the current variant or invokes SaveAs varient window
    ''' </summary>
    ''' <param name="iSender">object reference </param>
    ''' <param name="iEventArgs">EventArgs object reference </param>
    ''' <remarks>
    ''' </remarks>
    Private Sub cmdSaveVariant_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles cmdSaveVariant.Click
        SaveVariant()
    End Sub

#End Region

#Region "functions_sub"


    ''' <summary>
    ''' Constructor. Initializes the form component and the screen size.
    ''' </summary>
    ''' <remarks>
    '''    Changes made for LFT-001854 on 10-Sep-2005
    ''' </remarks>
    Public Sub New(ByVal iVariableContainer As BExVariables)
        MyBase.New()
        InitializeComponent()
        ' Starting point of the first row. InitSizes resets to the same values before each
        ' rebuild.
        pLocX = 8
        pLocY = cInitialLocationY
        Me.Init()
        pVariables = iVariableContainer

        ' Both events are process-wide, so unhandled exceptions from anywhere in the
        ' application reach HandleUnhandledException while these handlers are attached.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomainUnhandledException
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf OnGuiUnhandledException

    End Sub


    ''' <summary>
    ''' Supplies the selector context when a dropdown needs it.
    ''' </summary>
    ''' <param name="iSender"></param>
    ''' <remarks></remarks>
    Private Sub ContextNeed(ByVal iSender As System.Object)
        Dim variableScrElement As SelUICtrlDDBox
        Dim selectorContext As SelContext
        Dim lDateFormat As Globalization.DateTimeFormatInfo
        Dim iEvalDate As DateTime
        Dim lHierDate As String

        Dim activeHier As New BExVariables.ActiveHierarchy()
        activeHier = New BExVariables.ActiveHierarchy

        Try
            variableScrElement = CType(iSender, SelUICtrlDDBox)
            Dim variable As BExVariable = CType(variableScrElement.Tag, BExVariable)

            ' activeHier is read after this call for the hierarchy name, version and date.
            Dim frampar As SelVHParameters = pVariables.GetF4Parameters(variable.Name, activeHier)
            If (lHierDate Is Nothing) Then
                lHierDate = ""
            End If

            lDateFormat = New Globalization.DateTimeFormatInfo
            ' With "d" in ParseExact the short date pattern applies, so HierDate must be eight
            ' digits of year, month and day. Any other form throws, and the catch below aborts
            ' the dialog. With an empty HierDate the evaluation date stays at DateTime's
            ' default value.
            lDateFormat.ShortDatePattern = "yyyyMMdd"
            If (Not activeHier.HierDate Is Nothing) AndAlso (activeHier.HierDate <> "") Then
                iEvalDate = Date.ParseExact(activeHier.HierDate, "d", lDateFormat)
            End If

            selectorContext = SELContextFactory.GetDefaultContext(variableScrElement.SelectorContext.SelectionObject, _
                                                                  frampar, activeHier.Name, activeHier.Version, _
                                                                  iEvalDate)

            'if the variable is Hierarchy fixed variable then 
            'set the selector type to 0 and value source to hierarchy meta data loader
            If (variable.VarType = BExVariable.VariableType.HIER_FIXED_VARIABLE) Then
                ' Hierarchy-fixed variables get the hierarchy selector here too, because this
                ' context replaces the one set up in SetSelectorContext.
                selectorContext.SelectorType = SELTSelectorType.HIERARCHY
                selectorContext.ValueSource = New SelHierMetaData()
            End If

            selectorContext.SelectionObject.MaxRows = 100

            variableScrElement.SelectorContext = selectorContext

        Catch ex As Exception
            ' Any failure while building the context aborts the whole dialog, with the
            ' exception in Tag.
            Me.DialogResult = DialogResult.Abort
            Me.Tag = ex
        End Try
    End Sub

    ''' <summary>
    ''' Displays the errors.
    ''' </summary>
    ''' <remarks>
    '''    Changes made for LFT-001854 on 10-Sep-2005
    ''' </remarks>
    Private Sub DisplayErrors()

        pDisplayErrors = False
        ' Any error window from an earlier call is closed before the new messages are
        ' evaluated.
        If Not pCheckErrors Is Nothing Then
            If pCheckErrors.Visible Then
                pCheckErrors.Close()
                pCheckErrors = Nothing
            End If
        End If

        For Each singleMessage As BExMessage In pVariables.Messages
            If singleMessage.MsgTy = BExMessage.MessageType.ERROR_TYPE Or singleMessage.MsgTy = BExMessage.MessageType.VALIDATION_ERROR Then
                pDisplayErrors = False
            Else
                pDisplayErrors = True
            End If
        Next
        If pDisplayErrors Then
            pCheckErrors = New BExServerError(pVariables.Messages)
            pCheckErrors.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected variant from the list.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub DeleteVariant()
        If (cmbVariantList.SelectedItem Is Nothing) Then
            Exit Sub
        Else
            Try
                Dim lSelected As ComboBoxEntry
                lSelected = CType(cmbVariantList.SelectedItem, ComboBoxEntry)
                Dim lKey As String = lSelected.Key
                ' The confirmation shows the combo box text, but the deletion itself uses the
                ' entry's key.
                If MsgBoxResult.Yes = MsgBox(BExVariableTexts.DoYouWantToDeleteV1Variant(cmbVariantList.Text), MsgBoxStyle.YesNo, BExVariableTexts.DeleteVariant) Then
                    ButtonsEnabled(False)
                    pVariables.DeleteVariant(lKey)
                    cmbVariantList.Items.Remove(lSelected)
                    ' Clearing pSelectedVariant stops SelSelectionChanged from marking a
                    ' variant that no longer exists.
                    pSelectedVariant = ""
                    cmbVariantList.Text = ""
                End If
            Catch ex As BExApplication.BExConnectionLostException
                Me.DialogResult = DialogResult.Abort
                Me.Tag = ex
            Finally
                ' This also runs when the user answers No or the connection is lost, so the
                ' buttons end up enabled and the variant buttons match the new selection.
                ButtonsEnabled(True)
                EnableDisablePics()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Enables the variant buttons when a variant is selected.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableDisablePics()
        ' Save, Properties and Delete act on the selected variant, so they follow the
        ' selection. Save As and Personalize stay as Init left them.
        If Not cmbVariantList.SelectedItem Is Nothing Then
            cmdSaveVariant.Enabled = True
            cmdProperties.Enabled = True
            cmdDeleteVariant.Enabled = True
        Else
            cmdSaveVariant.Enabled = False
            cmdProperties.Enabled = False
            cmdDeleteVariant.Enabled = False
        End If
        SetToolTip()
    End Sub

    ''' <summary>
    ''' Resizes the variable screen depending on the number of variables.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub ResizeScreen()

        ' Panel height follows the next row position, and the footer and form move down by one
        ' row (30 pixels) per call. The number of calls must therefore match the rows rendered
        ' since InitSizes.
        pnlAreaMiddle.Size = New System.Drawing.Size(pnlAreaMiddle.Width, pLocY + 1)
        pnlFooter.Location = New System.Drawing.Point(pnlFooter.Location.X, pnlFooter.Location.Y + cIncrementValue)
        Me.Size = New System.Drawing.Size(Me.Width, Me.Height + cIncrementValue)

    End Sub

    ''' <summary>
    ''' Set the tooltip for the labels and buttons in the variable screen.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub Init()
        Me.lblAvailableVariants.Text = BExVariableTexts.AvailableVariants
        Me.cmdOk.Text = BExVariableTexts.Ok
        Me.cmdCancel.Text = BExVariableTexts.Cancel
        Me.cmdCheck.Text = BExVariableTexts.Check
        Me.cmdHelp.Text = BExVariableTexts.Help
        Me.Text = BExVariableTexts.SelectValuesForVariables
        SetToolTip()
        SetAccessibleNames()

        Me.hlpVarScreen.SetHelpString(Me.cmbVariantList, BExVariableTexts.TheListOfVariantsForTheUser)
        Me.hlpVarScreen.SetShowHelp(Me.cmbVariantList, True)

        Me.cmdSaveVariant.Image = BExSharedImageList.SmallImageList.Images(25)
        Me.cmdSaveVariant.Enabled = False
        Me.pcbSaveVariant.Visible = False

        Me.cmdDeleteVariant.Image = BExSharedImageList.SmallImageList.Images(10)
        Me.cmdDeleteVariant.Enabled = False
        Me.pcbDeleteVariant.Visible = False

        Me.cmdPersonalize.Image = BExSharedImageList.SmallImageList.Images(11)
        Me.cmdPersonalize.Enabled = True
        Me.pcbPersonalized.Visible = False

        Me.cmdProperties.Image = BExSharedImageList.SmallImageList.Images(29)
        Me.cmdProperties.Enabled = False
        Me.pcbProperties.Visible = False

        Me.cmdSaveAs.Image = BExSharedImageList.SmallImageList.Images(26)
        Me.cmdSaveAs.Enabled = True
        Me.pcbSaveAs.Visible = False

    End Sub

    ''' <summary>
    ''' Reset the sizes and locations for the baseline form
    ''' also clear the middle menu and resets it to empty
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitSizes()
        ' Clearing the panel also removes grpVariables, so it is added back below. The row
        ' controls are then created anew by BuildScreenControls; the old ones are disposed, as
        ' an error mark left blinking on a removed selector box ends the screen under Mono.
        For Each ctrl As Control In New ArrayList(pnlAreaMiddle.Controls)
            If ctrl IsNot grpVariables Then ctrl.Dispose()
        Next
        pnlAreaMiddle.Controls.Clear()
        pLocX = 8
        pLocY = cInitialLocationY
        ' Footer position and panel sizes match the designer layout as loaded, the baseline
        ' from which ResizeScreen grows by 30 per row.
        pnlFooter.Location = pBaseFooter
        Me.Size = pBaseSize
        pnlAreaMiddle.Size = pBaseMiddle

        'reset the group size and add it to the panel
        grpVariables.Size = pBaseGroup
        pnlAreaMiddle.Controls.Add(Me.grpVariables)
    End Sub

    ''' <summary>
    ''' Determines whether the selector is editable.
    ''' </summary>
    ''' <param name="iVariable">the variable represents the selector.</param>
    ''' <returns>'true' if editable, otherwise 'false'.</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function IsSelectorEditable(ByVal iVariable As BExVariable) As Boolean
        Dim editable As Boolean = False
        ' A missing variable is not editable, and only SINGLE_VARIABLE gives an editable
        ' selector.
        If iVariable Is Nothing Then
        ElseIf iVariable.VarType = BExVariable.VariableType.SINGLE_VARIABLE Then
            editable = True
        End If
        Return editable
    End Function

    ''' <summary>
    ''' Loads the variants in the combo box .
    ''' </summary>
    ''' <remarks>
    ''' Exception catched and displayed
    ''' </remarks>
    ''' //Changes made for LFT-002673 on 06-Dec-2005
    ''' //Changes made for PRD-012867 on 07-Nov-2006
    ''' //Changes made for PRD-014077 on 20-Feb-2007
    Private Sub LoadVariants()
        'ds  contains the list of variants.
        Dim var As String
        Dim handlesHash As Hashtable

        Try
            pVariables.LoadVariants()


            'Get the variant infomation from the container
            If Not pVariables.Variants Is Nothing Then

                'extract the hastable from the Data set
                handlesHash = CType(pVariables.Variants, Hashtable)

                'Clear the variant list.
                cmbVariantList.Items.Clear()
                'Fill variant list
                For Each var In handlesHash.Keys
                    ' The Hashtable key addresses the variant in SetVariant and DeleteVariant.
                    ' The value is the text shown, and the text compared by name elsewhere.
                    Dim lEntry As New ComboBoxEntry(var, CType(handlesHash.Item(var), String))

                    cmbVariantList.Items.Add(lEntry)
                    ' select that entry if the loaded var has changed
                    If Not pSelectedVariant Is Nothing AndAlso pSelectedVariant <> "" AndAlso pSelectedVariant = CType(handlesHash.Item(var), String) Then
                        ' Setting SelectedItem raises SelectedValueChanged, which applies this
                        ' variant's values through SetValuesFromVariant. The match is on
                        ' display text, not key, so with duplicate texts the last match in
                        ' enumeration order stays selected. Entry order follows the Hashtable,
                        ' which has no defined order.
                        cmbVariantList.SelectedItem = lEntry
                    End If
                Next var
            End If
        Catch ex As BExApplication.BExConnectionLostException
            Me.DialogResult = DialogResult.Abort
            Me.Tag = ex
        End Try

    End Sub

    Private Sub pcbDeleteVariant_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) Handles pcbDeleteVariant.Click
        DeleteVariant()
    End Sub

    Private Sub pcbSaveVariant_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) Handles pcbSaveVariant.Click
        SaveVariant()
    End Sub

    ''' <summary>
    ''' Create a description control and add it to the screen.
    ''' </summary>
    ''' <param name="iVariable">a variable object to set the tag object.</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub RenderDescription(ByVal iVariable As BExVariable)

        plblVariableDescription = New Label()
        Dim iName As String = iVariable.Text
        plblVariableDescription.Location = New System.Drawing.Point(pLocX, pLocY)
        plblVariableDescription.Size = New System.Drawing.Size(cVariableDescWidth, cVariableDescHeight)

        ' The label and the dropdown's accessible name get the same "(*)" suffix for these two
        ' entry types, so both checks must stay alike.
        If iVariable.EntryType = BExVariable.VariableEntryType.EMPTY_IS_SPECIAL_DEFAULT _
                Or iVariable.EntryType = BExVariable.VariableEntryType.NOT_EMPTY_OR_DEFAULT Then
            'if the entry is set to "NOT_EMPTY_OR_DEFAULT", then paint a star.
            iName += "(*)"
        End If

        plblVariableDescription.Text = iName
        'set the accessible name 
        plblVariableDescription.AccessibleName = iName
        plblVariableDescription.AccessibleRole = AccessibleRole.StaticText

        plblVariableDescription.Tag = iVariable
        'sets the Tool tip text
        ttpVariableScreen.SetToolTip(plblVariableDescription, plblVariableDescription.Text)
        pnlAreaMiddle.Controls.Add(plblVariableDescription)
    End Sub

    ''' <summary>
    ''' Create a dropdown control and add it to screen.
    ''' </summary>
    ''' <param name="iVariable">a variable object to set the tag object.</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub RenderDropdown(ByVal iVariable As BExVariable)
        Dim iName As String = iVariable.Text
        pSelDropDown = New SelUICtrlDDBox()
        pSelDropDown.Location = New System.Drawing.Point(pLocX + cLocDiffBetweenDescAndDD, pLocY)
        pSelDropDown.Size = New System.Drawing.Size(cVariableDDWidth, cVariableDDHeight)

        If iVariable.EntryType = BExVariable.VariableEntryType.EMPTY_IS_SPECIAL_DEFAULT _
                Or iVariable.EntryType = BExVariable.VariableEntryType.NOT_EMPTY_OR_DEFAULT Then
            'if the entry is set to "NOT_EMPTY_OR_DEFAULT", then paint a star.
            iName += "(*)"
        End If

        pSelDropDown.Tag = iVariable
        pSelDropDown.AccessibleName = iName
        pSelDropDown.IsEditable = IsSelectorEditable(iVariable)

        ' Selections must exist before SetSelectorContext adds the stored values to it.
        pSelDropDown.Selections = New SelSelectedValues("dummy")

        AddHandler pSelDropDown.ContextNeeded, AddressOf ContextNeed

        AddHandler pSelDropDown.SelectionChanged, AddressOf SelSelectionChanged

        ' SetSelectorContext fills pSelDropDown, so it must be called after the new dropdown
        ' is assigned and its Selections collection is created above.
        SetSelectorContext(iVariable)
        pnlAreaMiddle.Controls.Add(pSelDropDown)
    End Sub

    Private Sub RenderTextBox(ByVal iVariable As BExVariable)
        ptxtVariable = New TextBox()

        ptxtVariable.Location = New System.Drawing.Point(pLocX + cLocDiffBetweenDescAndDD, pLocY)
        ' 247 pixels wide, narrower than the 270 of a dropdown.
        ptxtVariable.Size = New System.Drawing.Size(247, cVariableDDHeight)
        ptxtVariable.Tag = iVariable

        For Each iValue As BExValue In iVariable.VariableValues
            ptxtVariable.Text = Trim(iValue.GetValue.LowInt)
        Next

        pnlAreaMiddle.Controls.Add(ptxtVariable)
    End Sub

    ''' <summary>
    ''' Saves the selected variant, or a new variant through the save-as dialog
    '''   when no variant is selected.
    ''' </summary>
    ''' <remarks></remarks>
    ''' //Changes made for LFT-002673 on 06-Dec-2005
    ''' //Changes made for PRD-012867 on 07-Nov-2006
    ''' //Changes made for PRD-014077 on 20-Feb-2007
    Private Sub SaveVariant()
        Try
            ' disable all buttons as we need a query title

            ButtonsEnabled(False)
            ' Values from the controls are written into the container and checked first, so
            ' the save only goes ahead when the check returns no messages.
            Me.SetVariableContainer()
            pVariables = pVariables.CheckVariables()
            ' Any message from the check, not only errors, stops the save.
            If pVariables.Messages.Count > 0 Then
                DisplayErrors()
                ' Return inside Try still runs Finally, so the buttons are enabled again.
                Return
            End If
            If Not cmbVariantList.SelectedItem Is Nothing Then ' save the modified existing variant
                Dim lEntry As ComboBoxEntry = CType(cmbVariantList.SelectedItem, ComboBoxEntry)
                ' The existing variant is deleted first and then saved again under the same
                ' display text, so it is replaced by the values just checked.
                pVariables.DeleteVariant(lEntry.Key)

                pVariables = pVariables.SaveVariant(lEntry.ToString)
                pSelectedVariant = lEntry.ToString
                Me.LoadVariants()
            Else 'save a new variant
                Dim iSaveAsVariantScreen As BExSaveAsVariant
                iSaveAsVariantScreen = New BExSaveAsVariant(pVariables, Me)

                If iSaveAsVariantScreen.ShowDialog() = DialogResult.OK Then
                    pSelChanged = False
                    Me.LoadVariants()
                End If
            End If
        Catch ex As BExApplication.BExConnectionLostException
            Me.DialogResult = DialogResult.Abort
            Me.Tag = ex
        Finally
            ButtonsEnabled(True)
        End Try

    End Sub


    ''' <summary>
    ''' Sets the accessible roles and names of the variant buttons.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetAccessibleNames()
        Me.cmdDeleteVariant.AccessibleRole = AccessibleRole.PushButton
        Me.cmdSaveVariant.AccessibleRole = AccessibleRole.PushButton
        Me.cmdSaveAs.AccessibleRole = AccessibleRole.PushButton
        Me.cmdProperties.AccessibleRole = AccessibleRole.PushButton
        Me.cmdPersonalize.AccessibleRole = AccessibleRole.PushButton

        Me.cmdDeleteVariant.AccessibleName = BExVariableTexts.DeleteVariant
        Me.cmdSaveVariant.AccessibleName = BExVariableTexts.SaveVariant
        Me.cmdSaveAs.AccessibleName = BExVariableTexts.SaveAsNewVariant
        Me.cmdProperties.AccessibleName = BExVariableTexts.Properties
        Me.cmdPersonalize.AccessibleName = BExVariableTexts.PersonalizedVariables
    End Sub

    ''' <summary>
    ''' Sets the selector context.
    ''' </summary>
    ''' <param name="iVariable">the variable holds the values.</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetSelectorContext(ByVal iVariable As BExVariable)
        Dim selContext As SelContext
        Dim lHierDate As String
        If (lHierDate Is Nothing) Then
            lHierDate = ""
        End If

        selContext = SELContextFactory.GetDefaultContext(SELTCaller.VARIABLE_SCREEN, _
                                                         iVariable.ObjectName, lHierDate)

        If (iVariable.VarType = BExVariable.VariableType.SINGLE_VARIABLE) Then
            'Initialise the selector context for variable with single value.

            'If variable parameterselection is Default, then set the SelectorType equals to 0,
            'and value mulitiplicity equals to SINGLE and AllowExcludeSwitch equals to false.
            If (iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_DEFAULT) Then
                selContext.SelectorType = SELTSelectorType.HIERARCHY
                selContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.SINGLE_VALUE
                selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                selContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE

                'If variable parameterselection is Interval,then set the SelectorType equals to 1,
                'and value mulitiplicity equals to NONE and AllowExcludeSwitch equals to false,
                'and RangeMultiplicity equals to SINGLE .
            ElseIf (iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_SELECTION_OF_RANGES) Then
                selContext.SelectorType = SELTSelectorType.RANGE_VALUES
                selContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NONE
                selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                selContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.SINGLE_VALUE
            ElseIf (iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_MULTIPLE_VALUES_AND_INTERVALS) Then
                selContext.SelectorType = SELTSelectorType.RANGE_VALUES
                selContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.MULTIPLE_VALUES
                selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                selContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.MULTIPLE_VALUES
                ' Only the combined values-and-intervals case allows exclusion.
                selContext.SelectionObject.AllowExcludeOption = True

            Else
                'Otherwise set the SelectorType equals to 1,
                'and value mulitiplicity equals to MULTIPLE and AllowExcludeSwitch equals to false,
                'and RangeMultiplicity equals to NONE

                selContext.SelectorType = SELTSelectorType.RANGE_VALUES
                selContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.MULTIPLE_VALUES
                selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
                selContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE
            End If

        ElseIf (iVariable.VarType = BExVariable.VariableType.HIER_VARIABLE) Then
            'Initialise the selector context for variable with Hierarchy fixed values.

            'If variable parameterselection is Hierarchy Single Value, then set the 
            'HierMultiplicity equals to MULTIPLE.
            If (iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_HIERARCHY_SINGLE_VALUES) Then
                selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.MULTIPLE_VALUES
                selContext.SelectorType = SELTSelectorType.RANGE_VALUES

                'If variable parameterselection is Hierarchy Node, then set the 
                'HierMultiplicity equals to SINGLE.
            ElseIf (iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_DEFAULT) Then
                selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.SINGLE_VALUE
            End If
            ' Hierarchy variables take no single values or ranges. Parameter selections other
            ' than the two above keep the HierMultiplicity of the default context.
            selContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NONE
            selContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE
        ElseIf (iVariable.VarType = BExVariable.VariableType.HIER_FIXED_VARIABLE) Then
            'Initialise the selector context for variable with  fixed Hierarchy values.
            selContext.SelectorType = SELTSelectorType.HIERARCHY
            selContext.ValueSource = New SelHierMetaData()

            selContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.SINGLE_VALUE
            selContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NONE
            selContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NONE
            ' The fixed-hierarchy selector also offers no favourites, history, restrictions or
            ' settings.
            selContext.SelectionObject.AllowFavourites = False
            selContext.SelectionObject.AllowHistory = False
            selContext.SelectionObject.AllowRestrictions = False
            selContext.SelectionObject.AllowSettings = False
        End If

        'set Session Handle and Selector read mode to readnavinfo
        selContext.SelectionObject.SessionHandle = iVariable.Handle
        selContext.SelectionObject.ReadMode = SELTReadMode.READ_NAV_INFO

        'Sets a value to the selector.Loads the selector with the previous values  selected by the user.
        Dim value As BExValue
        ' Selections is read once, as each read commits the box's (still empty) text and so
        ' empties the collection of the values added before.
        Dim selections As ISelFullSelectedValues = pSelDropDown.Selections
        For Each value In iVariable.VariableValues
            ' Each value is created from selContext but added to pSelDropDown.Selections,
            ' which is the collection SetVariableContainer reads.
            Dim selectedValue As ISelFullSelectedValue = selContext.Selections.CreateSelectedValue
            ' The plain and the NC fields get the same stored values, and SetVariableContainer
            ' reads the NC fields back.
            selectedValue.LowFlag = SELTLowHighFlag.INT_VALUE
            selectedValue.ValueHighInt = value.GetValue.HighInt
            selectedValue.ValueLowInt = value.GetValue.LowInt
            selectedValue.ValueHighIntNC = value.GetValue.HighInt
            selectedValue.ValueLowIntNC = value.GetValue.LowInt
            selectedValue.ValueLowText = value.GetValue.VarLowText
            selectedValue.ValueHighText = value.GetValue.VarHighText
            selectedValue.ValueHighExt = value.GetValue.VarHighExt
            selectedValue.ValueLowExt = value.GetValue.VarLowExt
            If (iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_SELECTION_OF_RANGES Or _
                iVariable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_MULTIPLE_VALUES_AND_INTERVALS) Then
                selectedValue.ValueHighExtNC = value.GetValue.VarHighExt
                selectedValue.ValueLowExtNC = value.GetValue.VarLowExt
            Else
                selectedValue.ValueHighExtNC = value.GetValue.VarHighExt
                selectedValue.ValueLowExtNC = value.GetValue.VarLowExt

            End If


            If (iVariable.VarType = BExVariable.VariableType.HIER_VARIABLE) Then
                ' For hierarchy variables the node name travels in HighInt.
                ' SetVariableContainer copies NodeIObjName back into HighInt, so both sides
                ' must change together.
                selectedValue.NodeIObjName = value.GetValue.HighInt
            End If
            selectedValue.InfoObjectName = iVariable.ObjectName
            ' A single or several-values variable's value has no sign or operator: it gets those
            ' of a typed value (the selector's OK cannot convert none when it keeps its history).
            selectedValue.ValueSign = If(value.GetValue.Sign, SELConvert.ToAbap(SELTSignType.Unknown))
            selectedValue.ValueOperator = If(value.GetValue.Operator, SELConvert.ToAbap(SELTOperatorType.None))
            ' Values go into pSelDropDown, the field, not a parameter. So this method must run
            ' right after RenderDropdown creates a dropdown, or the values land in another
            ' variable's control.
            selections.Add(selectedValue)
        Next

        'Set the selector context.
        pSelDropDown.SelectorContext = selContext
        pSelDropDown.SelectorContext.SelectionObject.MetaDataLoaded = False
    End Sub

    ''' <summary>
    ''' Set the tooltip for the buttons on the variable screen.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetToolTip()
        ttpVariableScreen.SetToolTip(Me.cmdDeleteVariant, BExVariableTexts.DeleteVariant)
        ttpVariableScreen.SetToolTip(Me.cmdSaveVariant, BExVariableTexts.SaveVariant)
        ttpVariableScreen.SetToolTip(Me.cmdSaveAs, BExVariableTexts.SaveAsNewVariant)
        ttpVariableScreen.SetToolTip(Me.cmdProperties, BExVariableTexts.Properties)
        ttpVariableScreen.SetToolTip(Me.cmdPersonalize, BExVariableTexts.PersonalizedVariables)
    End Sub

    Private Sub SetValuesFromVariant()
        If cmbVariantList.SelectedItem Is Nothing Then
            Return
        End If
        Try
            ButtonsEnabled(False)
            ' While pSelectedVariant is empty, SelSelectionChanged does nothing, so selection
            ' changes during the rebuild do not add "(Changed)" to the name.
            pSelectedVariant = ""
            Dim lKey As String
            Dim lEntry As ComboBoxEntry = CType(cmbVariantList.SelectedItem, ComboBoxEntry)
            lKey = lEntry.Key
            If lKey <> "" Then
                ' SetVariant returns the container to use from now on, and the controls are
                ' rebuilt from it.
                pVariables = pVariables.SetVariant(lKey)
                ' With ShowPersVariable set, BuildScreenControls renders every variable,
                ' personalized ones included, so all values from the variant are visible.
                pVariables.Application.ShowPersVariable = True
                BuildScreenControls(True)
            End If
        Catch ex As BExApplication.BExConnectionLostException
            Me.DialogResult = DialogResult.Abort
            Me.Tag = ex
        Finally
            ButtonsEnabled(True)
            ' This runs in Finally, so the plain variant text is restored even after a
            ' connection loss. A later edit in a dropdown then appends "(Changed)" to it once.
            pSelectedVariant = cmbVariantList.SelectedItem.ToString ' reset entry as modified
        End Try

    End Sub

    ''' <summary>
    ''' Sets the variable container.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetVariableContainer()
        Dim ctrl As Control
        Dim ddl As SelUICtrlDDBox
        Dim selectedValue As ISelFullSelectedValue
        Dim selectedValues As ISelFullSelectedValues
        Dim txt As TextBox
        Dim variable As BExVariable
        Dim value As BExValues.VariableValue
        'Here the field name of varible container is selobjname
        For Each ctrl In pnlAreaMiddle.Controls
            If TypeOf ctrl Is SelUICtrlDDBox Then
                ddl = CType(ctrl, SelUICtrlDDBox)
                variable = CType(ddl.Tag, BExVariable)
                ' Values are cleared before the selections are copied back. A dropdown with no
                ' selections therefore leaves its variable with no values rather than its old
                ' ones.
                variable.VariableValues.RemoveAll()
                If Not ddl.Selections Is Nothing AndAlso ddl.Selections.Count > 0 Then
                    selectedValues = ddl.Selections
                    For Each selectedValue In selectedValues

                        Dim ddlValue As New BExValues.VariableValue
                        With ddlValue
                            .HighInt = selectedValue.ValueHighIntNC
                            .LowInt = selectedValue.ValueLowIntNC
                            .Operator = selectedValue.ValueOperator
                            If variable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_SELECTION_OF_RANGES Or _
                                 variable.ParameterSelection = BExVariable.VariableParameterSelection.FOR_MULTIPLE_VALUES_AND_INTERVALS Then
                                .VarHighExt = selectedValue.ValueHighExtNC
                                .VarLowExt = selectedValue.ValueLowExtNC
                            Else
                                .HighInt = selectedValue.ValueHighExtNC
                                .LowInt = selectedValue.ValueLowExtNC
                            End If
                            .Sign = selectedValue.ValueSign
                            .VarID = variable.Name
                            .VarHandle = variable.Handle
                            ' This mirrors SetSelectorContext, which loads HighInt into
                            ' NodeIObjName for hierarchy variables. It runs last, so it wins
                            ' over the HighInt set above.
                            If variable.VarType = BExVariable.VariableType.HIER_VARIABLE Then
                                .HighInt = selectedValue.NodeIObjName
                            End If
                            variable.VariableValues.SetValue(ddlValue)
                        End With

                    Next selectedValue
                End If
            ElseIf TypeOf ctrl Is TextBox Then
                ' A text box always writes exactly one value, with its text as LowInt even
                ' when the text is empty.
                txt = CType(ctrl, TextBox)
                variable = CType(txt.Tag, BExVariable)
                variable.VariableValues.RemoveAll()
                value = New BExValues.VariableValue
                With value
                    .VarID = variable.Name
                    .VarHandle = variable.Handle
                    .LowInt = txt.Text
                End With

                variable.VariableValues.SetValue(value)

            End If

        Next ctrl


    End Sub
#End Region

#Region "find_variable"

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdHelp.Click
        Dim url As String

        Try
            Dim topic As BExTopic = BExTopic.VariableScreen
            Dim cubeName As String = ""
            Dim msg As BICS_PROV_T_MESSAGE = Nothing
            url = GetDocuUrl(topic, cubeName, msg)
            ' Help opens the URL through the shell. Any failure is only written to the trace,
            ' and the dialog stays open.
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine("Failed in invoking the help")
        End Try
    End Sub

#End Region

#Region "event- saveAs,personalized variables, properties of a  variants"

    Private Sub cmdSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdSaveAs.Click
        SaveAsVariant()
    End Sub

    ''' <summary>
    ''' Personalizes the variables.
    ''' </summary>
    ''' <param name="iSender">object reference</param>
    ''' <param name="iEventArgs">EventArgs object reference</param>
    ''' <remarks>
    ''' </remarks>
    ''' //Changes made for LFT-002418 on 09-Nov-2005
    ''' //Changes made for PRD-009345 on 20-Sep-2006
    Private Sub cmdPersonalize_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles cmdPersonalize.Click
        PersonalizeVariables()
    End Sub

    ''' <summary>
    ''' Shows properties dialog
    ''' </summary>
    ''' <param name="sender"> Sender object</param>
    ''' <param name="e">Event arguement</param>
    ''' <remarks>
    ''' called when properties button is clicked
    ''' </remarks>
    Private Sub cmdProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdProperties.Click
        InvokeProperties()
    End Sub

    ''' <summary>
    ''' Personalizes the variables.
    ''' </summary>
    ''' <param name="iSender">object reference</param>
    ''' <param name="iEventArgs">EventArgs object reference</param>
    ''' <remarks>
    ''' </remarks>
    ''' //Changes made for LFT-002418 on 09-Nov-2005
    ''' //Changes made for PRD-009345 on 20-Sep-2006
    Private Sub pcbPersonalized_Click(ByVal iSender As Object, ByVal iEventArgs As EventArgs) _
            Handles pcbPersonalized.Click
        PersonalizeVariables()
    End Sub

    ''' <summary>
    ''' Invokes properties dialog
    ''' </summary>
    ''' <param name="sender">Sender object</param>
    ''' <param name="e">Event arguement</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub pcbProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles pcbProperties.Click
        InvokeProperties()
    End Sub

    Private Sub pcbSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles pcbSaveAs.Click
        SaveAsVariant()
    End Sub

    ''' <summary>
    ''' Method which personalizes the variables
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' //Changes made for LFT-002418 on 09-Nov-2005
    ''' //Changes made for PRD-009345 on 20-Sep-2006
    Private Sub PersonalizeVariables()
        'Changes made for PRD-010714 on 16-Aug-2005
        Try
            CheckVariables()
        Catch ex As BExApplication.BExConnectionLostException
            Me.Tag = ex
            Me.DialogResult = DialogResult.Abort
            Return
        End Try

        ' Personalization continues only when DisplayErrors left pDisplayErrors False after
        ' the check.
        If Not pDisplayErrors Then
            Try
                Dim ctrl As Control
                Dim ddl As SelUICtrlDDBox
                Dim variables As New Hashtable()
                Dim lSelections As ISelFullSelectedValues
                Dim lVariable As BExVariable
                Dim txt As TextBox
                Dim selValue As ISelFullSelectedValue
                For Each ctrl In pnlAreaMiddle.Controls
                    If TypeOf ctrl Is SelUICtrlDDBox Then
                        ddl = CType(ctrl, SelUICtrlDDBox)
                        lVariable = CType(ddl.Tag, BExVariable)
                        lSelections = ddl.Selections
                        Dim variableSels As New BExVarPersonalize.VariableSelections()
                        With variableSels
                            .Variable = lVariable
                            .Selections = lSelections
                        End With
                        ' One control is rendered per variable, so each variable is added
                        ' once. Hashtable.Add throws on a duplicate key, and the catch turns
                        ' that into Abort.
                        variables.Add(lVariable, variableSels)
                    ElseIf TypeOf ctrl Is TextBox Then
                        txt = CType(ctrl, TextBox)
                        lVariable = CType(txt.Tag, BExVariable)
                        ' A text box value is wrapped in a one-entry selection set, with its
                        ' text as both LowText and LowInt. The personalize dialog thus gets
                        ' the same shape for every variable.
                        lSelections = New SelSelectedValues("dummy")
                        selValue = New SelSelectedValue
                        selValue.ValueLowText = txt.Text
                        selValue.ValueLowInt = txt.Text
                        lSelections.Add(selValue)
                        Dim variableSels As New BExVarPersonalize.VariableSelections()
                        With variableSels

                            .Variable = lVariable
                            .Selections = lSelections
                        End With
                        variables.Add(lVariable, variableSels)
                    End If
                Next
                Dim persScreen As New BExVarPersonalize(pVariables, variables, Me)

                Dim dResult As DialogResult = persScreen.ShowDialog()

                If (dResult = DialogResult.OK) Then
                    ' After personalizing, the controls and the variant list are rebuilt from
                    ' pVariables.
                    BuildScreenControls(True)
                    LoadVariants()
                End If

            Catch ex As Exception
                Me.DialogResult = DialogResult.Abort
                Me.Tag = ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Get and display the properties of the variant currently
    ''' selected on the variable screen.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' \\Changes made for LFT-002673 on 06-Dec-2005
    Private Sub InvokeProperties()
        If (Not cmbVariantList.SelectedItem Is Nothing) Then
            Try
                ButtonsEnabled(False)
                SetVariableContainer()
                pVariables = pVariables.CheckVariables()
                If pVariables.Messages.Count > 0 Then
                    DisplayErrors()
                    Return
                End If
                Dim varName, varKey As String
                varName = cmbVariantList.SelectedItem.ToString
                varKey = CType(cmbVariantList.SelectedItem, ComboBoxEntry).Key
                ' This is the same dialog as Save As, here given the selected variant's
                ' display text and key.
                Dim iSaveAsVariantScreen As New BExSaveAsVariant(pVariables, Me, varName, varKey)
                If iSaveAsVariantScreen.ShowDialog() = DialogResult.OK Then
                    Me.LoadVariants()
                End If
            Catch ex As BExApplication.BExConnectionLostException
                Me.DialogResult = DialogResult.Abort
                Me.Tag = ex
            Finally
                ButtonsEnabled(True)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Save As new variants.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' //Changes made for PRD-005444
    Private Sub SaveAsVariant()
        Try
            ButtonsEnabled(False)
            'changes made for PRD-006243 START
            SetVariableContainer()
            pVariables = pVariables.CheckVariables()
            If pVariables.Messages.Count > 0 Then
                ' pSelChanged is reset even when the check reports messages, so the next
                ' dropdown change can append "(Changed)" again.
                pSelChanged = False  ' list of values have been entered ok = state reset
                DisplayErrors()
                Return
            End If
            'changes made for PRD-006243 END
            Dim iSaveAsVariantScreen As New BExSaveAsVariant(pVariables, Me)
            If iSaveAsVariantScreen.ShowDialog() = DialogResult.OK Then
                pSelChanged = False
                Me.LoadVariants()
            End If
        Catch ex As BExApplication.BExConnectionLostException
            Me.DialogResult = DialogResult.Abort
            Me.Tag = ex
        Finally
            ButtonsEnabled(True)
        End Try
    End Sub
#End Region

#Region "dropdownchangeevent"
    Private Sub SelSelectionChanged(ByVal iSender As Object)
        ' An empty pSelectedVariant means no variant is in use, so edits are not marked.
        If pSelectedVariant <> "" AndAlso Not pSelChanged Then
            pSelChanged = True
            ' Example: a selected variant "Sales" becomes "Sales(Changed)". pSelChanged blocks
            ' a second suffix until it is reset after a save-as.
            pSelectedVariant += "(Changed)"
            cmbVariantList.SelectedText = pSelectedVariant
        End If

    End Sub


#End Region


End Class
