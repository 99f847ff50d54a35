''' <summary>
''' Shows only some of its own items in a Syncfusion task bar box, and hides the whole box when none
''' of them are shown or when its bound command is invisible or disabled. Callers edit the public
''' Items collection. Collection changes and item "Visible" changes run UpdateBaseItems, which
''' copies the items that pass the filter into the base collection that is actually drawn. Until
''' InitCommands runs, design mode keeps every item shown. InitCommands binds the box and its items
''' to commands looked up by their Tag strings and then filters. The AddBar event rebuilds the items
''' from a correction command's list.
''' </summary>
Friend Class QDuTaskBarBox
    Inherits Syncfusion.Windows.Forms.Tools.XPTaskBarBox
    ''' <summary>
    ''' Hides the base item list: callers add to this collection, and the base Items only ever
    ''' receives a filtered copy built in UpdateBaseItems.
    ''' </summary>
    Private WithEvents mItems As New Syncfusion.Windows.Forms.Tools.XPTaskBarItemsCollection
    ''' <summary>
    ''' Stays True until InitCommands, so items with Visible False still appear in the designer.
    ''' </summary>
    Private mDesignMode As Boolean = True
    Private WithEvents mCommand As QDbCommandBase
    ''' <summary>
    ''' Holds the bound command's Visible-and-Enabled state so that UpdateBaseItems can apply it
    ''' whenever it re-shows the box.
    ''' </summary>
    Private mVisible As Boolean = True
    Private mCollapsed As Boolean

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Command() As QDbCommandBase
        Get
            Command = mCommand
        End Get
        Set(ByVal Value As QDbCommandBase)
            ' On the first assignment to an empty property, mCommand is Nothing and Value is not,
            ' so both Xor operands are False and the assertion holds.
            dramevel.bi.et.common.appl.Log.Trace.Assert(Not ((mCommand Is Value) Xor (Value Is Nothing)), QDgGlobal.DisplayClassAndMethod() & "- Changing of commands is not suppported")
            mCommand = Value
            If mCommand IsNot Nothing Then
                mCommand.UpdateVisibleState(True)
            End If
        End Set
    End Property


    Private Sub CommandChangedHandler(ByVal iSender As QDbCommandBase, ByVal iE As QDaEventArgs) Handles mCommand.CommandChanged
        ' This handler can only hide the box; it becomes visible again only when UpdateBaseItems
        ' runs and applies mVisible.
        mVisible = mCommand.Visible AndAlso mCommand.Enabled
        If Not mVisible Then
            Visible = False
        End If
    End Sub

    Public ReadOnly Property Items() As Syncfusion.Windows.Forms.Tools.XPTaskBarItemsCollection
        Get
            Items = mItems
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection and replaces the base items only when at least one item passes. For
    ''' example, with three items at runtime of which two have Visible False, the base gets one item
    ''' and the box takes mVisible. With zero passing items, the base keeps its previous contents
    ''' but the box is hidden.
    ''' </summary>
    Private Sub UpdateBaseItems()
        Dim baseItems As Syncfusion.Windows.Forms.Tools.XPTaskBarItemsCollection = MyBase.Items
        Dim item As Syncfusion.Windows.Forms.Tools.XPTaskBarItem
        Dim addedSome As Boolean
        Dim newCol As New Syncfusion.Windows.Forms.Tools.XPTaskBarItemsCollection
        For Each item In mItems
            Dim showItem As Boolean = True
            If TypeOf item Is QDuTaskBarItem Then
                ' Items that are not QDuTaskBarItem have no Visible flag of their own here, so
                ' they are always shown.
                showItem = CType(item, QDuTaskBarItem).Visible OrElse mDesignMode
            End If
            If showItem Then
                newCol.Add(item)
                addedSome = True
            End If
        Next
        If addedSome Then
            baseItems.Clear()
            baseItems.AddRange(newCol)
            Visible = mVisible
        Else
            Visible = False
        End If
    End Sub

    Private Sub CollectionChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs) Handles mItems.CollectionChanged
        UpdateBaseItems()
    End Sub


    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As Syncfusion.ComponentModel.SyncfusionPropertyChangedEventArgs) Handles mItems.ItemPropertyChanged
        ' Changes to other properties, such as Text or ImageIndex, do not cause a new filtering
        ' pass.
        If e.PropertyName = "Visible" Then
            UpdateBaseItems()
        End If
    End Sub

    Public Sub InitCommands(ByVal iCommands As QDcCommand)
        mDesignMode = False
        mCollapsed = Collapsed
        ' A box with an empty or missing Tag stays unbound, and its mVisible keeps its True
        ' default.
        If Tag IsNot Nothing AndAlso Tag.ToString <> "" Then
            Command = iCommands.Item(Tag.ToString)
        End If
        Dim i As Syncfusion.Windows.Forms.Tools.XPTaskBarItem
        ' Loops over the public Items, which are mItems, so every item is looked at, including
        ' ones that are currently filtered out.
        For Each i In Me.Items
            If TypeOf i Is QDuTaskBarItem AndAlso i.Tag IsNot Nothing Then
                Dim qdi As QDuTaskBarItem
                qdi = CType(i, QDuTaskBarItem)
                Dim cmd As QDbCommandBase
                cmd = iCommands.Item(i.Tag.ToString)
                If cmd IsNot Nothing Then
                    qdi.Command = cmd
                Else
                    ' An item whose Tag names no known command is hidden at runtime rather than
                    ' left in place without a command.
                    qdi.Visible = False
                End If
            End If
        Next
        ' Needed here because mDesignMode has just changed, and the earlier filtering passes ran
        ' with design mode on.
        UpdateBaseItems()
    End Sub

    Private Sub AddBarHandler(ByVal iSender As QDbCommandBase, ByVal ie As QDaEventArgs) Handles mCommand.AddBar
        If TypeOf mCommand Is QDbCommandMessageCorrect Then
            Dim cmd As QDbCommandMessageCorrect
            cmd = CType(mCommand, QDbCommandMessageCorrect)
            ' Clearing, and each Add below, raise CollectionChanged, so UpdateBaseItems runs on
            ' every step of the rebuild as well as at the end.
            Me.Items.Clear()
            For Each correctCmdStr As String In cmd.CorrectionCommands
                Dim correctCmd As QDbCommandBase = QDbApplicationData.Commands.Item(correctCmdStr)
                ' Created without being visible; the next lines set the item's command and compute
                ' its visibility from that command.
                Dim itm As New QDuTaskBarItem(correctCmd.Description(QDeDescriptionType.TaskBarDescription), Color.Blue, correctCmd.IconId, correctCmdStr, False)
                ' Assigns through CommandDynamic, which stores the command without calling
                ' UpdateVisibleState, so visibility is set directly on the following line.
                itm.CommandDynamic = correctCmd
                itm.Visible = correctCmd.Visible AndAlso correctCmd.Enabled
                Items.Add(itm)
            Next
        End If
        UpdateBaseItems()
    End Sub

    '''<exclude/>
    Private Sub InitializeComponent()
        SuspendLayout()
        ResumeLayout(False)

    End Sub
End Class



''' <summary>
''' A task bar item with its own Visible flag that raises a property-changed notification, and that
''' can track a bound command's icon, text and visibility.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(QDhTaskBarItemConverter))> Friend Class QDuTaskBarItem
    Inherits Syncfusion.Windows.Forms.Tools.XPTaskBarItem
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal iText As String, ByVal iForeColor As System.Drawing.Color, ByVal iImageIndex As Integer, ByVal iTag As Object)
        MyBase.New(iText, iForeColor, iImageIndex, iTag, iText)
    End Sub

    Public Sub New(ByVal iText As String, ByVal iForeColor As System.Drawing.Color, ByVal iImageIndex As Integer, ByVal iTag As Object, ByVal iVisible As Boolean)
        MyBase.New(iText, iForeColor, iImageIndex, iTag, iText)
        ' Only this constructor sets visibility; the other two leave mVisible at its False
        ' default, so the items they create start hidden.
        mVisible = iVisible
    End Sub

    Private WithEvents mCommand As QDbCommandBase
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Property Command() As QDbCommandBase
        Get
            Command = mCommand
        End Get
        Set(ByVal Value As QDbCommandBase)
            dramevel.bi.et.common.appl.Log.Trace.Assert(Not ((mCommand Is Value) Xor (Value Is Nothing)), QDgGlobal.DisplayClassAndMethod() & "- Changing of commands is not suppported")
            mCommand = Value
            If mCommand IsNot Nothing Then
                mCommand.UpdateVisibleState(True)
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property CommandDynamic() As QDbCommandBase
        Set(ByVal Value As QDbCommandBase)
            dramevel.bi.et.common.appl.Log.Trace.Assert(Not ((mCommand Is Value) Xor (Value Is Nothing)), QDgGlobal.DisplayClassAndMethod() & "- Changing of commands is not suppported")
            mCommand = Value
        End Set
    End Property

    Private Sub CommandChangedHandler(ByVal iSender As QDbCommandBase, ByVal iE As QDaEventArgs) Handles mCommand.CommandChanged
        ImageIndex = mCommand.IconId
        ' Uses the non-short-circuit And, which gives the same result as AndAlso here because both
        ' operands are plain Boolean properties.
        Visible = mCommand.Visible And mCommand.Enabled
        Text = mCommand.Description(QDeDescriptionType.TaskBarDescription)
    End Sub

    Private mVisible As Boolean = False
    Public Property Visible() As Boolean
        Get
            Visible = mVisible
        End Get
        Set(ByVal value As Boolean)
            ' Raises a notification only on a real change, so setting the same value again does
            ' not make the owning box filter its items again.
            If mVisible <> value Then
                Dim oldVisible As Boolean
                oldVisible = mVisible
                mVisible = value
                ' The box's ItemPropertyChanged handler listens for this "Visible" name and runs
                ' UpdateBaseItems. For example, a change from False to True makes the item appear
                ' at runtime.
                OnPropertyChanged(New Syncfusion.ComponentModel.SyncfusionPropertyChangedEventArgs(Syncfusion.ComponentModel.PropertyChangeEffect.Layout, "Visible", oldVisible, value))
            End If
        End Set
    End Property
End Class

''' <summary>
''' Makes designer serialization write QDuTaskBarItem instances as calls to the five-argument
''' constructor.
''' </summary>
Friend Class QDhTaskBarItemConverter
    Inherits Syncfusion.ComponentModel.ByteStreamTypeConverter

    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
            Return True
        Else
            Return MyBase.CanConvertTo(context, destinationType)
        End If
    End Function

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
            If TypeOf value Is QDuTaskBarItem Then
                Dim item As QDuTaskBarItem = CType(value, QDuTaskBarItem)
                ' These types must exactly match the five-argument constructor's parameters; if
                ' GetConstructor finds no match, conversion falls through to the base converter.
                Dim types(4) As System.Type
                types(0) = GetType(String)
                types(1) = GetType(System.Drawing.Color)
                types(2) = GetType(Integer)
                types(3) = GetType(Object)
                types(4) = GetType(Boolean)
                Dim ci As System.Reflection.ConstructorInfo = GetType(QDuTaskBarItem).GetConstructor(types)
                If ci IsNot Nothing Then
                    Dim values(4) As Object
                    values(0) = item.Text
                    values(1) = item.ForeColor
                    values(2) = item.ImageIndex
                    values(3) = item.Tag
                    ' Serializing Visible keeps an item that was hidden in the designer hidden
                    ' when the form is loaded.
                    values(4) = item.Visible
                    Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ci, values)
                End If
            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class
