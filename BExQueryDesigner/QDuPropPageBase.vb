' Base user control for query designer property pages that loads model values into nested property
' items and reports their edits. On load it subscribes to every nested property item's Changed
' event, runs the overridable text and UI setup, and hands one shared error provider to each item.
' It then calls ToDialog with layout suspended. Item edits are re-raised as PropertyItemChanged.
' Setting CommandContext reloads the controls once InitUI has run, and hiding the page clears that
' context. ReadOnly, AutoScroll and MultilineTabs are pushed down to child controls, and PreSave
' commits pending text box edits.
#Region " Imports "
Imports System.Collections
Imports System.ComponentModel
Imports dramevel.bi.et.common.appl

#End Region


''' <summary>
''' WARNING: Its GUI will be constructed (on activation) when its Parent (TabPage) will be visible, otherwise
'''    the method to create GUI will not be called.
''' Base class for Query Designer property pages.
''' </summary>
Partial Friend Class QDuPropPageBase
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.ISupportInitialize, IQDPropertyPage

#Region " Member variables "
    ''' <summary>
    ''' Set once per page in the constructor from QDgGlobal.NewInstanceId.
    ''' </summary>
    Protected _Instance As String
    Private mCommandContext As QDbCommandContext
    Private mCommandManager As QDbCommandManager
    ''' <summary>
    ''' Set only by the base InitUI and read by the CommandContext setter to decide whether the
    ''' controls can be reloaded.
    ''' </summary>
    Private mInitialized As Boolean
    Private mReadOnly As Boolean
    Private mAutoScroll As Boolean
    Private mMultilineTabs As Boolean
    Protected mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Nil
    ''' <summary>
    ''' One provider for the whole page, handed to each nested property item by InitErrorProviders.
    ''' </summary>
    Public mErrorProvider As New ErrorProvider(Me)
#End Region ' Member variables


#Region " Events "

    Public Event PropertyItemChanged(ByVal iSource As Object, ByVal iE As QDaPropertyItemChangedEventArgs) Implements IQDPropertyPage.PropertyItemChanged
    Protected Sub OnPropertyItemChanged(ByVal iE As QDaPropertyItemChangedEventArgs)
        RaiseEvent PropertyItemChanged(Me, iE)
    End Sub

    Public Event MessageChanged(ByVal iSource As Object, ByVal iE As QDaMessageChangedEventArgs)
    Protected Sub OnMessageChanged(ByVal iE As QDaMessageChangedEventArgs)
        RaiseEvent MessageChanged(Me, iE)
    End Sub

#End Region

#Region " Load "

    Public Sub New()
        MyBase.New()

        _Instance = QDgGlobal.NewInstanceId
    End Sub

    ''' <summary>
    ''' Event wiring, texts, UI setup and error providers come before ToDialogCore, so items are
    ''' hooked up and initialized before values are loaded. MyBase.OnLoad runs last, so Load
    ''' subscribers see a filled page.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Uses MyBase to bypass the AutoScroll override, which only stores a flag and forwards it
        ' to nested QDiTabPage controls.
        MyBase.AutoScroll = False              'DO Not REMOVE!!!

        RegisterEvents()
        InitTexts()
        InitUI()
        InitErrorProviders()
        ToDialogCore()

        MyBase.OnLoad(e)
    End Sub


    Protected Overridable Sub InitTexts()
    End Sub
    ''' <summary>
    ''' Overrides should call MyBase.InitUI. Otherwise mInitialized stays False and later
    ''' CommandContext assignments do not refresh the controls.
    ''' </summary>
    Protected Overridable Sub InitUI()
        mInitialized = True
    End Sub
    Protected Overridable Sub InitErrorProviders()
        Dim lC As Control
        Dim lL As ArrayList = QDgGlobal.GetControlListDeep(Me)


        For Each lC In lL
            If TypeOf lC Is QDuPropItemBase Then
                CType(lC, QDuPropItemBase).ErrorProvider = mErrorProvider
            End If
        Next
    End Sub

#End Region ' Init/Load


#Region " Events "

    Protected Overridable Sub RegisterEvents()
        Dim lC As Control
        Dim lL As ArrayList = QDgGlobal.GetControlListDeep(Me)

        For Each lC In lL
            If TypeOf lC Is QDuPropItemBase Then
                AddHandler CType(lC, QDuPropItemBase).Changed, AddressOf ChangedHandler
            End If
        Next

        ' Skipped in the designer, where the TabControl getter is not expected to supply a real
        ' control.
        If Not DesignMode Then
            AddHandler TabControl.SelectedIndexChanged, AddressOf TabControlSelectedIndexChangedHandler
        End If
    End Sub

#End Region ' Events


#Region " Load to Dialog "

    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get

        Set(ByVal Value As QDeTechnicalNamePresentation)
            mTechnicalNamePresentation = Value
        End Set
    End Property

    ''' <summary>
    ''' Load Model to Dialog. Suspend Layout before and Resume Layout after
    ''' </summary>
    Protected Sub ToDialogCore()
        Dim lL As IList = QDgGlobal.GetControlListDeep(Me)
        Dim lC As Control = Nothing

        ' Layout is suspended on every listed control so that the values set by ToDialog cause no
        ' layout passes in between.
        For Each lC In lL
            lC.SuspendLayout()
        Next

        ToDialog()


        ' VisibleApply runs after ToDialog, so item visibility can depend on the values just
        ' loaded.
        For Each lC In lL
            If TypeOf lC Is QDuPropItemBase Then
                CType(lC, QDuPropItemBase).VisibleApply()
            End If
        Next


        ' Each control resumes and is then laid out explicitly, giving one layout pass per control
        ' after loading.
        For Each lC In lL
            lC.ResumeLayout()
            lC.PerformLayout()
        Next
    End Sub

    Protected Overridable Sub ToDialog()
    End Sub

#End Region ' To Dialog


#Region " PropertyItemChanged "

    Protected Overridable Sub ChangedHandler(ByVal iSource As Object, ByVal e As QDaEventArgs)
        ' The sender is cast to QDuPropItemBase, so this handler must only be attached to property
        ' items.
        OnPropertyItemChanged(New QDaPropertyItemChangedEventArgs(CType(iSource, QDuPropItemBase)))
    End Sub

#End Region

#Region " GUI Creation "

    ''' <summary>
    ''' Creates controls lazily: when a tab is selected, only the property items on it that are
    ''' visible and not yet created get created.
    ''' </summary>
    Private Sub TabControlSelectedIndexChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lPage As TabPage = CType(sender, TabControl).SelectedTab
        Dim lC As Control

        If lPage IsNot Nothing Then
            Dim lL As IList = QDgGlobal.GetControlListDeep(lPage)

            For Each lC In lL
                If TypeOf lC Is QDuPropItemBase AndAlso Not lC.Created AndAlso lC.Visible Then      'Layout optimizing
                    lC.CreateControl()
                End If
            Next

            ' Layout runs only after every pending control on the page has been created, so each
            ' layout sees its siblings' handles.
            For Each lC In lL   'Must be done in separate loop
                lC.PerformLayout()
            Next
        End If
    End Sub

#End Region


#Region " ReadOnly "

    Public Property [ReadOnly]() As Boolean
        Get
            Return mReadOnly
        End Get

        Set(ByVal Value As Boolean)
            ' The flag is stored before the update, and each item receives the page itself through
            ' UpdateReadOnly(Me).
            mReadOnly = Value

            UpdateReadOnly()
        End Set
    End Property


    Private Sub UpdateReadOnly()
        Dim lC As Control
        Dim lL As ArrayList = QDgGlobal.GetControlListDeep(Me)

        For Each lC In lL

            If TypeOf lC Is QDuPropItemBase Then
                CType(lC, QDuPropItemBase).UpdateReadOnly(Me)
            End If
        Next
    End Sub

#End Region


#Region " Dispose "

    ''' <summary>
    ''' Removes only the item Changed handlers. The TabControl handler added in RegisterEvents is
    ''' not removed here.
    ''' </summary>
    Protected Overridable Sub OnDispose()
        UnregisterEvents()
    End Sub

    Protected Overridable Sub UnregisterEvents()
        Dim lC As Control
        Dim lL As ArrayList = QDgGlobal.GetControlListDeep(Me)

        For Each lC In lL
            If TypeOf lC Is QDuPropItemBase Then
                RemoveHandler CType(lC, QDuPropItemBase).Changed, AddressOf ChangedHandler
            End If
        Next
    End Sub

#End Region

#Region " ISupportInitialize "

    Overridable Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        QDuPropPages.BeginInitHelper(Me)
    End Sub


    Overridable Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        QDuPropPages.EndInitHelper(Me)
    End Sub

#End Region ' ISupportInitialize


#Region " Properties "

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Overridable Property CommandContext() As QDbCommandContext Implements IQDPropertyPage.CommandContext
        Get
            Return mCommandContext
        End Get
        Set(ByVal Value As QDbCommandContext)
            ' Before OnLoad the controls are not initialized, so OnLoad performs the first load
            ' itself through ToDialogCore.
            mCommandContext = Value
            ' Init gui after loading Cmd context
            If mInitialized Then ToDialogCore()

            ' Moves this page to the front of its parent's z-order whenever a context is assigned.
            Me.BringToFront()
        End Set
    End Property
    

#End Region


#Region " Methods "

    Public Overridable Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean Implements IQDPropertyPage.CanDisplay
        ' Objects that are not QDbElement are always displayable. Elements need an AccessAllowed
        ' value of at least ReadAccess.
        Dim ldResult As Boolean = True

        'Check AccessAllowed
        If TypeOf iModelObject Is QDbElement Then
            ldResult = CType(iModelObject, QDbElement).AccessAllowed >= QDeAccessRights.ReadAccess
        End If
        Return ldResult
    End Function

    Public Overridable Shadows Property Visible() As Boolean Implements IQDPropertyPage.Visible
        Get
            Return MyBase.Visible
        End Get

        Set(ByVal Value As Boolean)
            ' Hiding the page drops its context, so after it is shown again the controls are only
            ' reloaded when CommandContext is set again.
            If Not Value Then
                mCommandContext = Nothing
            End If
            MyBase.Visible = Value
        End Set
    End Property

    Public Overrides Property AutoScroll() As Boolean Implements IQDPropertyPage.AutoScroll
        Get
            ' Returns the stored flag, not the base value that OnLoad forces to False.
            Return mAutoScroll
        End Get
        Set(ByVal Value As Boolean)
            mAutoScroll = Value

            Dim lC As Control

            For Each lC In QDgGlobal.GetControlListDeep(Me)
                If TypeOf lC Is QDiTabPage Then
                    CType(lC, QDiTabPage).AutoScroll = Value
                End If
            Next
        End Set
    End Property

    Public Overridable Property MultilineTabs() As Boolean Implements IQDPropertyPage.MultilineTabs
        Get
            Return mMultilineTabs
        End Get
        Set(ByVal Value As Boolean)
            mMultilineTabs = Value

            Dim lC As Control

            ' Searches direct children only, unlike AutoScroll, which searches nested controls.
            For Each lC In Controls
                If TypeOf lC Is TabControl Then
                    CType(lC, TabControl).Multiline = Value
                End If
            Next
        End Set
    End Property

    Public Overridable ReadOnly Property TabControl() As TabControl Implements IQDPropertyPage.TabControl
        Get
            ' Derived pages must override this property. Outside the designer the base getter logs
            ' a failure and returns Nothing.
            If Not DesignMode Then Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & _
                                                             " must override", "")
            Return Nothing
        End Get
    End Property

#End Region


#Region " PreSave "

    ''' <summary>
    ''' Overridable called when MyBase.OnOK(True) is called
    ''' Derived class should check documentName, modify if necessary, set ok false for invalid document name
    ''' </summary>
    ''' <returns>True if input was OK, else False</returns>
    ''' <remarks>Should be called before Save</remarks>
    Public Overridable Function PreSave() As Boolean
        ' Starts True, and the page may save only if it stays True after every text box with a
        ' pending edit is checked.
        Dim lDoSave As Boolean = True
        Dim lC As Control = Nothing
        Dim lL As ArrayList = Nothing
        Dim lP As QDuPropItemTextBox = Nothing

        lL = QDgGlobal.GetControlListDeep(Me)

        For Each lC In lL
            If TypeOf lC Is QDuPropItemTextBox Then
                lP = CType(lC, QDuPropItemTextBox)

                If lP.ValueChanged Then
                    ' Because of AndAlso, once one ForceChange returns False the remaining changed
                    ' text boxes are not forced. For example, with three changed boxes where the
                    ' first fails, ForceChange is called once and PreSave returns False.
                    lDoSave = lDoSave AndAlso lP.ForceChange()
                End If
            End If
        Next

        Return lDoSave
    End Function

#End Region

End Class
