' Property page for one or more selected condition objects. ToDialog gathers each condition's
' text, active flag, characteristic assignment and switch into multi-value properties and loads
' them into the editors between BeginInit and EndInit. It also fills a checked list from the first
' condition's characteristics. mIsChecking stays raised during that fill so the ItemCheck handler
' ignores checks set by code. Checks the user makes afterwards run an "AssignCharacteristic"
' command through the command manager. An optional detail editor is hosted in a group box that
' DetailEditor shows or hides and OnLayout sizes.
Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl

#Region "Class QDuPropPageCondition"
Partial Friend Class QDuPropPageCondition
    Inherits QDuPropPageBase
    Implements IQDEventDispatcher

    '#############################################################################
#Region "Construction and Destruction"

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer. 
        InitializeComponent()

        ' Runs after InitializeComponent because OnNew works on designer-created controls; derived
        ' pages may override it.
        OnNew()
    End Sub

#End Region

    '#############################################################################
#Region "Methods"

    Protected Overridable Sub OnNew()
        ' Binds the edit button to the application-wide "EditElement" command.
        oButtonEdit.Command = QDbApplicationData.Commands.Item("EditElement")
    End Sub

    Protected Overrides Sub InitTexts()
        ' Each text is looked up by key, with the English string passed as the second argument.
        oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
        oActive.Text = QDgGlobal.TextPool("491", "Condition is active")
        oDescription.Text = QDgGlobal.TextPool("270", "Description")
        oPageCharacteristicAssignment.Text = QDgGlobal.TextPool("429", "Characteristic Assignment")
        oDefaultCharacteristicAssignment.Text = QDgGlobal.TextPool("430", "Define Characteristic Assignment")
        oCharacteristicAssignment.Text = ""
        oDetailEditorGroup.Text = QDgGlobal.TextPool("506", "Define condition parameters")
        oPageContent.Text = QDgGlobal.TextPool("ZTJ", "Content") 'Inhalt
        oSwitch.Text = QDgGlobal.TextPool("ZTK", "Switch") 'Schalter
        oLabelSwitch.Text = QDgGlobal.TextPool("ZTI", "Entering a switch here makes the switch element dependent on this switch. It will only be available in the executed report if the switch is activated in the switch framework. Enter the name of the switch here.") 'Geben Sie hier einen Schalter an, macht das Schalterelement von diesem Schalter abhängig. Es wird nur im ausführenden Bericht vorhanden sein, wenn der Schalter im Schalter-Framework aktiviert wird. Geben Sie hier den Namen des Schalters ein.
        ' The base call comes after this page's captions are set.
        MyBase.InitTexts()
    End Sub

    Protected Overrides Sub InitUI()
        ' The group stays hidden until a detail editor has been assigned.
        oDetailEditorGroup.Visible = (mDetailEditor IsNot Nothing)
        ' In a WinForms ListView, a width of -1 sizes the column to its longest item.
        oCharacteristics.Columns(0).Width = -1
        oCharacteristicAssignment.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        MyBase.InitUI()
    End Sub

#End Region

    '#############################################################################
#Region "Properties"

    Private mDetailEditor As Control
    Public Property DetailEditor() As IQDControl
        Get
            Return mDetailEditor
        End Get
        Set(ByVal value As IQDControl)
            ' If value is Nothing, the old editor is removed and the group hidden. If it is a
            ' different editor, the new one replaces the old and is shown. If it is the same
            ' instance, only the field is reassigned.
            Dim oldEditor As Control
            oldEditor = mDetailEditor

            Dim newDetailEditor As Control
            ' The value must be a Control, because it is stored and hosted as one.
            newDetailEditor = value

            If (value Is Nothing) Then
                If mDetailEditor IsNot Nothing Then
                    oDetailEditorGroup.Controls.Remove(oldEditor)
                End If
                oDetailEditorGroup.Visible = False
            ElseIf value IsNot mDetailEditor Then
                oDetailEditorGroup.Controls.Remove(oldEditor)
                oDetailEditorGroup.Visible = True
                oDetailEditorGroup.Controls.Add(newDetailEditor)
                newDetailEditor.Visible = True
            End If
            mDetailEditor = newDetailEditor
        End Set
    End Property

#End Region

    '#############################################################################
#Region "Layout and Drawing"

    ''' <summary>
    ''' Editor height is the host client height minus the general group height minus 110. For
    ''' example, a 600-pixel form with a 200-pixel general group gives 290.
    ''' </summary>
    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)

        If oDetailEditorGroup.Visible Then
            Dim iHostHeight As Integer
            Dim iHost As Form
            iHost = Me.ParentForm
            If iHost IsNot Nothing Then
                iHostHeight = iHost.ClientRectangle.Height
            Else
                iHostHeight = Me.ClientRectangle.Height
            End If

            If mDetailEditor IsNot Nothing Then
                mDetailEditor.Height = iHostHeight - oGroupGeneral.Height - 110
            End If
        End If
    End Sub

#End Region

    '#############################################################################
#Region "Implementation"

    Private mIsInitial As Boolean = True

    Protected Overrides Sub ToDialog()
        Dim iModel As QDbCondition = Nothing
        Dim iModelLayout As QDbCondition = Nothing
        Dim iCharacteristic As QDbCharacteristic = Nothing
        Dim iDescription As QDpPropertyMulti = New QDpPropertyMulti
        Dim iActive As QDpPropertyMulti = New QDpPropertyMulti
        Dim iCharacteristicAssignment As QDpPropertyMulti = New QDpPropertyMulti
        Dim iSwitch As QDpPropertyMulti = New QDpPropertyMulti
        Dim iReadOnly As Boolean
        Dim iItem As ListViewItem = Nothing
        oCharacteristics.Items.Clear()

        ' Keeps oCharacteristicsItemCheckEventHandler from issuing commands while items are added
        ' and checked below.
        mIsChecking = True

        ' With no context or no views, only the read-only flag and the base call below take
        ' effect.
        If (CommandContext IsNot Nothing AndAlso CommandContext.ViewsCount > 0) Then
            ' The characteristic list is built from the first selected condition only.
            iModelLayout = CommandContext.FirstView.ModelObject
            For Each iView As IQDView In CommandContext.Views
                ' The cast throws if a view holds something else; CanDisplay limits this page to
                ' conditions.
                iModel = CType(iView.ModelObject, QDbCondition)
                ' Once any selected condition denies change, iReadOnly stays True for the whole
                ' selection.
                If iReadOnly = False Then
                    iReadOnly = Not iModel.IsChangeGranted
                End If
                ' Each multi-property collects one value per selected view, so the editors receive
                ' all selected values.
                iDescription.Add(iModel.Text)
                iActive.Add(iModel.Active)
                iCharacteristicAssignment.Add(iModel.CharacteristicAssignment)
                iSwitch.Add(iModel.Switch)
            Next

            '------------------------------------------------------------------
            BeginInit()

            oDescription.FromPropertyMulti(iDescription)
            oActive.FromPropertyMulti(iActive)
            oCharacteristicAssignment.DataProvider = QDmMetaBase.MetaCharacteristicAssignment
            oCharacteristicAssignment.FromPropertyMulti(iCharacteristicAssignment)
            ' The assignment can be edited only when exactly one condition is selected.
            oCharacteristicAssignment.ReadOnly = (CommandContext.Views.Count > 1)
            oSwitch.FromPropertyMulti(iSwitch)

            ' The Contains checks keep the content tab from being added twice or removed when
            ' absent.
            If (QDgCapabilities.IsSwitchVisible()) Then
                If (Not oTabControl.TabPages.Contains(oPageContent)) Then
                    oTabControl.TabPages.Add(oPageContent)
                End If
            ElseIf (oTabControl.TabPages.Contains(oPageContent)) Then
                oTabControl.TabPages.Remove(oPageContent)
            End If

            'fill characteristics
            If (Not oCharacteristics.IsHandleCreated) Then
                ' The list needs a window handle before it is filled. If none can be created, the
                ' list stays empty after the Clear above.
                oCharacteristics.ForceCreateHandle()
            End If
            If (oCharacteristics.IsHandleCreated) Then
                For Each iCharacteristic In iModelLayout.CharacteristicsAll
                    iItem = New ListViewItem
                    iItem.Text = QDgGlobal.GetDisplayText(iCharacteristic.Name.Value, iCharacteristic.Text.ValueResolvedPlain(), QDeTechnicalNamePresentation.Nil)
                    iItem.Tag = iCharacteristic
                    ' Every characteristic is listed; only those already in the condition's
                    ' Characteristics start checked.
                    If (iModelLayout.Characteristics.Contains(iCharacteristic)) Then
                        iItem.Checked = True
                    End If
                    oCharacteristics.Items.Add(iItem)
                Next
                ' After filling, the single column is stretched to the list's width.
                oCharacteristics.Columns.Item(0).Width = oCharacteristics.Width
            End If

            mIsInitial = False

            ' Show edit buttons on property pane only
            Me.oPanelEditButton.Visible = (TypeOf ParentForm Is QDfMain)

            EndInit()
            '------------------------------------------------------------------
        End If

        ' Applied even when there were no views; in that case iReadOnly is still False.
        Me.ReadOnly = iReadOnly

        MyBase.ToDialog()
        ' Cleared only after the base ToDialog, so checks set during it are ignored too.
        mIsChecking = False
    End Sub

    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If (MyBase.CanDisplay(iModelObject)) Then
            ' Returns True only when the base accepts the object and it is a condition. Otherwise
            ' the function ends with the default False.
            Return TypeOf iModelObject Is QDbCondition
        End If
    End Function

#End Region

#Region "Implementation IQDPropertyPage"

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return oTabControl
        End Get
    End Property

#End Region

#Region "Implementation IQDEventDispatcher"
    Public ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
        Get
            Return oEventDispatcher
        End Get
    End Property

#End Region

#Region "Auto standard reactions"

    Private Sub oCharacteristicAssignmentValueChangedHandler(ByVal iSender As Object, ByVal iE As QDaEventArgs)
        ' The list is enabled only when the assignment is "CHARACTERISTIC_COMBINATION". The check
        ' handler also ignores a disabled list.
        Me.oCharacteristics.Enabled = (oCharacteristicAssignment.Value = "CHARACTERISTIC_COMBINATION")
    End Sub

    Friend mIsChecking As Boolean = False

    Private Sub oCharacteristicsItemCheckEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles oCharacteristics.ItemCheck
        ' ItemCheck fires before the state changes, so e.NewValue carries the state the user is
        ' choosing.
        If mIsChecking = False AndAlso oCharacteristics.Enabled = True Then
            Dim iItem As ListViewItem
            iItem = oCharacteristics.Items.Item(e.Index)
            If iItem IsNot Nothing Then
                Log.Debug.Assert(Not iItem Is Nothing, String.Format("{0} can not find item in list, {1} ", QDgGlobal.DisplayClassAndMethod(), oCharacteristics.Items.Count), "")

                Dim iCharacteristic As QDbCharacteristic = iItem.Tag
                Dim iCommand As QDbCommandAssignCharacteristic
                Dim iCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)
                ' The command is fetched for the current context, so it applies to the selected
                ' conditions.
                iCommand = iCommandManager.CommandGet("AssignCharacteristic", Me.CommandContext)
                iCommand.Characteristic = iCharacteristic
                iCommand.Checked = e.NewValue
                ' The model is changed through the command manager rather than directly by this
                ' page.
                iCommandManager.DoExecuteCommand(iCommand)
            End If
        End If
    End Sub

#End Region

End Class
#End Region
