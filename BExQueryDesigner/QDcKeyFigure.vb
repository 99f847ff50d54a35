''' -----------------------------------------------------------------------------
''' Project	 : QueryDesigner
''' Class	 : QDcKeyFigure
''' 
''' -----------------------------------------------------------------------------
''' <summary>
'''   a list of keyfigures
''' </summary>
''' -----------------------------------------------------------------------------
Class QDcKeyFigure
    Inherits QDcInfoObject

#Region "member"
    ''' <summary>
    ''' Root of the folder tree that FromTable builds and the tree overload of ToDisplay walks. Init
    ''' creates it once and nothing replaces it, so every node FromTable adds stays under the same
    ''' root for the life of the object.
    ''' </summary>
    Private mKeyfigureFolder As QDbKeyfigureHierarchy
#End Region

#Region "Initialisation"
    '------------------------------------------------------------------------------------------------------------------------ Init
    Private Sub Init()

        ' Both constructors call Init after the base constructor. Every instance therefore gets
        ' its own root folder with the text-pool caption and is marked bold before anything is
        ' added.
        mKeyfigureFolder = New QDbKeyfigureHierarchy("1KYFNM", QDgGlobal.TextPool("068", "Key figures"))
        Bold = True

    End Sub

    '------------------------------------------------------------------------------------------------- Create extended version
    Public Sub New(ByVal iDebugId As String)

        ' The base runs first because Init sets the inherited Bold property.
        MyBase.New(iDebugId)
        Init()

    End Sub

    '------------------------------------------------------------------------------------------------- Create extended version
    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As String)

        MyBase.New(iCollectionParent, iDebugId)
        Init()

    End Sub
#End Region

#Region "Public Methods - Collection"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Shadows Function Add(ByVal iValue As QDbKeyFigure) As Integer

        ' The duplicates flag is always False here, so callers of this typed Add cannot ask the
        ' base collection for duplicate entries.
        Add = MyBase.Add(iValue, False)

    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Shadows Sub Remove(ByVal iValue As QDbKeyFigure)

        MyBase.Remove(iValue)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Shadows Function Contains(ByVal iValue As QDbKeyFigure) As Boolean

        Contains = MyBase.Contains(iValue)

    End Function
    ' --------------------------------------------------------------------------------------------------------------------- Insert
    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbKeyFigure)

        ' Unlike the sibling collections, this calls the two-argument base Insert and passes no
        ' duplicates flag.
        MyBase.Insert(iIndex, iValue)

    End Sub

    ' ----------------------------------------------------------------------------------------------------------------- Item (1)
    Default Public Shadows Property Item(ByVal iIndex As Integer) As QDbKeyFigure

        Get
            Return MyBase.Item(iIndex)
        End Get

        Set(ByVal Value As QDbKeyFigure)
            MyBase.Item(iIndex) = Value
        End Set

    End Property

    ' ----------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Shadows Property Item(ByVal iKey As String) As QDbKeyFigure

        Get
            ' FromTable relies on this key lookup to find a key figure by the row's NODENAME, and
            ' it treats a Nothing result as a row to skip.
            Return MyBase.Item(iKey)
        End Get

        Set(ByVal Value As QDbKeyFigure)
            MyBase.Item(iKey) = Value
        End Set

    End Property
    ' ---------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Shadows Property IndexOf(ByVal iValue As QDbKeyFigure) As Integer

        Get
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            ' The setter hands the new index straight to the base collection.
            MyBase.IndexOf(iValue) = Value
        End Set

    End Property
    ' ------------------------------------------------------------------------------------------------------------------ fromTable
    Public Sub FromTable(ByVal itHierarchy As Communication.RZX0.RSZ_X_IOBJ_HIETable)

        ' Turns flat hierarchy rows into a tree under KeyfigureFolder. tNodes maps each row's
        ' NODEID to the folder its children hang from, so a parent row must come before its
        ' children. A child whose parent is not yet mapped finds Nothing and is dropped with its
        ' whole branch. Example: rows (1, parent 0), (2, parent 1, NODE) and (3, parent 2, KYF
        ' "X") give root > folder 2 > key figure X, provided X is already in this collection. The
        ' root is not cleared first, so a second call adds the nodes again.
        Dim tHierarchy As Communication.RZX0.RSZ_X_IOBJ_HIE
        Dim eKeyFigure As QDbKeyFigure
        Dim mKeyfigureHierarchy As QDbKeyfigureHierarchy
        Dim cKeyFigureHierarchy As QDbKeyfigureHierarchy
        Dim tNodes As New Hashtable

        For Each tHierarchy In itHierarchy

            ' A top-level row gets no node of its own. Its NODEID is mapped to the root folder, so
            ' its name and text are ignored and several top-level rows all share the root.
            ' Hashtable.Add throws on a NODEID seen before, and CInt throws on a non-numeric id.
            If CInt(tHierarchy.PARENTID) = 0 Then
                tNodes.Add(CInt(tHierarchy.NODEID), KeyfigureFolder)
            Else
                cKeyFigureHierarchy = tNodes.Item(CInt(tHierarchy.PARENTID))
                If Not cKeyFigureHierarchy Is Nothing Then
                    ' Only "NODE" and "KYF" rows are handled. Rows of any other type are skipped
                    ' and never mapped, so their children are dropped too.
                    If tHierarchy.NODETYPE = "NODE" Then
                        mKeyfigureHierarchy = New QDbKeyfigureHierarchy(tHierarchy.NODENAME, tHierarchy.TXTLG)
                        If Not mKeyfigureHierarchy Is Nothing Then
                            mKeyfigureHierarchy.NodeType = QDeInfoObjectType.DataPackage
                            cKeyFigureHierarchy.Nodes.Add(mKeyfigureHierarchy, True) ' add to tree
                            ' Registering the new folder lets later rows that name this NODEID as
                            ' their PARENTID attach below it.
                            tNodes.Add(CInt(tHierarchy.NODEID), mKeyfigureHierarchy)
                        End If
                    ElseIf tHierarchy.NODETYPE = "KYF" Then
                        ' Key figure rows only attach existing members of this collection, looked
                        ' up by NODENAME. The collection must therefore be filled before FromTable
                        ' is called, and unknown names are skipped silently.
                        eKeyFigure = Item(tHierarchy.NODENAME)
                        If Not eKeyFigure Is Nothing Then
                            ' The leaf takes its name and resolved text from the key figure
                            ' object, not from the row's TXTLG. It is never added to tNodes, so no
                            ' row can hang below a key figure.
                            mKeyfigureHierarchy = New QDbKeyfigureHierarchy(eKeyFigure.Name.Value, eKeyFigure.Text.ValueResolved)
                            mKeyfigureHierarchy.NodeType = QDeInfoObjectType.KeyFigure
                            mKeyfigureHierarchy.Keyfigure = eKeyFigure
                            cKeyFigureHierarchy.Nodes.Add(mKeyfigureHierarchy, True) ' add to tree
                        End If
                    End If
                End If
            End If
        Next

        ' tNodes is local, and clearing it just drops the id map once the tree is built.
        tNodes.Clear()

    End Sub

#End Region

#Region "Properties"
#Region "Public Properties"
    ''' <summary>
    ''' Exposes the same root instance that Init created; ToDisplay checks its node count to choose
    ''' between tree and flat display.
    ''' </summary>
    Public ReadOnly Property KeyfigureFolder() As QDbKeyfigureHierarchy
        Get
            KeyfigureFolder = mKeyfigureFolder
        End Get
    End Property

#End Region
#End Region

#Region "Public Methods - ui stuff"
    ''' <summary>
    ''' Recursive walk of one folder level into cView. A key figure node builds its own view and is
    ''' added only if both the header and then the detail step report Display; a header that returns
    ''' anything else skips both the detail and the node. A folder node gets a named child view
    ''' under cView and is filled by recursing into it. The result is always Display, because child
    ''' results are not passed up.
    ''' </summary>
    Public Overloads Function ToDisplay(ByVal iHierarchyNode As QDbKeyfigureHierarchy, ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim eKeyfigure As IQDDisplayable
        Dim eNode As QDbKeyfigureHierarchy
        Dim eResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim eKeyfigureResult As QDeToDisplayResult
        Dim cFolderView As IQDView

        For Each eNode In iHierarchyNode.Nodes

            If eNode.NodeType = QDeInfoObjectType.KeyFigure Then

                'add keyfigure
                eKeyfigure = eNode.Keyfigure
                cFolderView = eKeyfigure.ToDisplayViewGet(iDisplayContext)
                eKeyfigureResult = eKeyfigure.ToDisplayHeader(cFolderView, iDisplayContext)

                ' fill view
                If eKeyfigureResult = QDeToDisplayResult.Display Then
                    eKeyfigureResult = eKeyfigure.ToDisplayDetail(cFolderView, iDisplayContext)
                End If

                ' add view
                If eKeyfigureResult = QDeToDisplayResult.Display Then
                    cView.Add(cFolderView, -1)
                End If

            Else 'Folder or Treenode

                ' Every node that is not a key figure lands here, whatever its NodeType, so it is
                ' shown as a folder and recursed into.
                cFolderView = cView.Add(eNode.Text, -1, False, False, False, iDisplayContext, Me, True, eNode.Name, -1)
                cFolderView.Name = eNode.Name

                'fill folder
                ToDisplay(eNode, cFolderView, iDisplayContext)
            End If
        Next

        ToDisplay = eResult

    End Function
    ' -------------------------------------------------------------------------------------------------------------------- display
    Public Overrides Function ToDisplay(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' Chooses one of three outcomes: the folder tree when FromTable has built nodes, otherwise
        ' the base flat list when the collection has items, otherwise nothing, with the result
        ' left at Display. In every case, restricted and calculated key figure folders from the
        ' parent provider are added afterwards.
        Dim eResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim cFolderView As IQDView
        ' The assignment converts the parent, so it must be an info provider or Nothing; with
        ' Nothing the extra folders are skipped.
        Dim eProvider As QDbInfoProvider = CollectionParent

        If KeyfigureFolder.Nodes.Count > 0 Then

            'add Key Figure Folder
            cView.BeginInit()
            ' The recursive build sits between BeginInit and EndInit on the target view; keep both
            ' calls paired around it.
            eResult = ToDisplay(Me.KeyfigureFolder, cView, iDisplayContext)
            cView.EndInit()

        ElseIf Count > 0 Then

            eResult = MyBase.ToDisplay(cView, iDisplayContext)

        End If

        If Not eProvider Is Nothing Then

            If eProvider.RestrictedExist Then
                cFolderView = eProvider.RestrictedKeyfigures.ToDisplay(iDisplayContext)
                ' The view returned by the provider is cast to QDbViewNode, so it must be one.
                ' Restricted folders get Tag "1" and calculated folders get Tag "0", and both are
                ' added at position 0 rather than -1.
                CType(cFolderView, QDbViewNode).Tag = "1"
                cView.Add(cFolderView, 0)
            End If
            If eProvider.CalculatedExist Then
                cFolderView = eProvider.CalculatedKeyfigures.ToDisplay(iDisplayContext)
                CType(cFolderView, QDbViewNode).Tag = "0"
                cView.Add(cFolderView, 0)
            End If
        End If

        ToDisplay = eResult

    End Function

    ' ------------------------------------------------------------------------------------------------------- commandAllowedCheck
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        ' In an info-provider area the two create commands are enabled first. The base then runs
        ' with the same ByRef result and has the last word, so it can still change what was set
        ' here.
        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
            If iCommand.Name = "NewCalculated" OrElse iCommand.Name = "NewRestricted" Then
                QDgGlobal.ToCommandAllowed(True, cResult)
            End If
        End If

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub


    ' ------------------------------------------------------------------------------------------------------------- contextMenu
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

        ' In info-provider areas, the two create entries are combined into the menu flags with Or,
        ' so existing entries are kept, and the base adds its own afterwards.
        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.CalculatedNew Or QDePopupMenu.RestrictedNew
        End If

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub

#End Region

End Class
