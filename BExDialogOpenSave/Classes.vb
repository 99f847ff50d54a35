' Wraps two modal Windows Forms dialogs, one for saving and one for opening objects, and adds a
' button collection that funnels every button's click into one event. For either dialog, callers
' set its write-only properties and then call Run. Run builds a fresh form, copies the stored
' settings onto it, calls init, shows it modally (owned by Parent when one is set) and then copies
' the results (OKCode, the saved object or selected item, the clicked button) into fields that
' stay readable after Run returns. While the form is up, a parent Form or UserControl gets the
' default cursor, and its cursor is put back afterwards. The object-type setters accept only a
' fixed list of codes; any other code shows a message box and leaves the previous type in place.
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication


''' <summary>
''' Holds Buttons in CollectionBase's inner list and re-raises each one's Click as a single
''' buttonclicked event, so one handler serves the whole set.
''' </summary>
Public Class ButtonArray
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Handlers receive the sender already cast to Button, so they need no cast of their own.
    ''' </summary>
    Public Event buttonclicked(ByVal sender As System.Windows.Forms.Button, ByVal e As EventArgs)
    ''' <summary>
    ''' Set only by the constructor; none of the members shown here read it.
    ''' </summary>
    Public ReadOnly HostForm As Form

    ''' <summary>
    ''' Each new button goes to index 0, so the most recently added button is Item(0) and
    ''' earlier buttons move up one index.
    ''' </summary>
    Public Sub AddNewButton(ByVal iButton As Button)
        List.Insert(0, iButton)
        ' Nothing removes this handler or checks for duplicates, so adding the same button twice
        ' stores it twice and one click then raises buttonclicked twice.
        AddHandler iButton.Click, AddressOf Me.ClickHandler
    End Sub

    Public Sub New(ByVal host As Form)
        HostForm = host
    End Sub


    Default Public ReadOnly Property Item(ByVal Index As Integer) As Button
        Get
            ' Index 0 is the newest button because AddNewButton inserts at the front; an index
            ' outside the list throws from the inner list.
            Return CType(List.Item(Index), Button)
        End Get
    End Property

    Public Sub ClickHandler(ByVal sender As Object, _
                            ByVal e As EventArgs)

        ' Buttons reach this only through the Click subscription made in AddNewButton, so the cast
        ' holds for them; because the method is public, a direct call with a non-Button sender
        ' makes the cast throw.
        RaiseEvent buttonclicked((CType(sender, Button)), e)
    End Sub

End Class

''' <summary>
''' Save dialog: properties stage settings in private fields, and Run passes them to a new
''' BExSaveForm and collects the OKCode and SavedObject it produces.
''' </summary>
Public Class BExSaveDialog
    Implements IBExSaveDialog

    Private pParent As System.Windows.Forms.IWin32Window
    Private pGlobalData As BExGlobal
    Private pSaveForm As BExSaveForm
    ''' <summary>
    ''' Stays 0 until the first Run copies the form's code.
    ''' </summary>
    Private pOKCode As Short
    Private pSavedObject As SavedObject
    Private pObjectType As String
    Private pTitle As String
    Private pDescription As String
    Private pTechname As String
    Private pCheckObject As Boolean
    Private pNewObject As Boolean
    ''' <summary>
    ''' These two start at True and False, and Run puts them back to these values after each run, so
    ''' a caller who wants other values must set them again before every Run; the other settings
    ''' carry over between runs.
    ''' </summary>
    Private pShowFavorites As Boolean = True
    Private pShowTechnames As Boolean
    Private pDisableInput As Boolean = False
    Private pEnableObjectSelection As Boolean

    Property GlobalData() As BExGlobal Implements IBExSaveDialog.GlobalData
        Get
            Return pGlobalData
        End Get
        Set(ByVal Value As BExGlobal)
            pGlobalData = Value
        End Set
    End Property

    WriteOnly Property Parent() As System.Windows.Forms.IWin32Window Implements IBExSaveDialog.Parent
        Set(ByVal Value As System.Windows.Forms.IWin32Window)
            pParent = Value
        End Set
    End Property

    WriteOnly Property NewObject() As Boolean Implements IBExSaveDialog.NewObject
        Set(ByVal Value As Boolean)
            pNewObject = Value
        End Set
    End Property

    WriteOnly Property ShowFavorites() As Boolean Implements IBExSaveDialog.ShowFavorites
        Set(ByVal Value As Boolean)
            pShowFavorites = Value
        End Set
    End Property

    WriteOnly Property DisableInput() As Boolean Implements IBExSaveDialog.DisableInput
        Set(ByVal Value As Boolean)
            pDisableInput = Value
        End Set
    End Property

    WriteOnly Property ObjectType() As String Implements IBExSaveDialog.ObjectType
        Set(ByVal Value As String)
            ' ObjectType, ObjectTypeEnum and the ObjType members all end in the same code check.
            ObjectTypeString = Value
        End Set
    End Property

    WriteOnly Property ObjectTypeEnum() As BExObjectType Implements IBExSaveDialog.ObjectTypeEnum
        Set(ByVal Value As BExObjectType)
            ' The enum is turned into its string code first, so an enum value outside the accepted
            ' list is rejected like a bad string.
            ObjectTypeString = BExObjectConversions.ObjType2ObjTypeString(Value)
        End Set
    End Property

    WriteOnly Property ObjectTypeString() As String Implements IBExSaveDialog.ObjectTypeString
        Set(ByVal Value As String)

            ' Eight codes pass. Anything else, including Nothing or an empty string, shows the
            ' message and leaves pObjectType as it was (Nothing if it was never set). For example
            ' "VW" is refused here but accepted by BEXOpenDialog.
            If Value = "QU" Or Value = "DP" Or Value = "WB" Or Value = "HT" Or Value = "IL" Or Value = "MA" Or Value = "UR" Or Value = "CR" Then
                pObjectType = Value
            Else
                ' The caption is pTitle, so the message carries the dialog title only if Title was
                ' set before the type.
                MsgBox(BExTextPool.R3Text("ID_OS30_MSG_SELECT_NODE", "This Type is not supported in Save Dialog"), MsgBoxStyle.OkOnly, pTitle)
            End If

        End Set
    End Property

    ''' <summary>
    ''' ObjType, ObjTypeEnum and ObjTypeString are not part of IBExSaveDialog but behave exactly
    ''' like their ObjectType counterparts.
    ''' </summary>
    WriteOnly Property ObjType() As String
        Set(ByVal Value As String)
            ObjectTypeString = Value
        End Set
    End Property

    WriteOnly Property ObjTypeEnum() As BExObjectType
        Set(ByVal Value As BExObjectType)
            ObjectTypeString = BExObjectConversions.ObjType2ObjTypeString(Value)
        End Set
    End Property

    WriteOnly Property ObjTypeString() As String
        Set(ByVal Value As String)

            ' Same list of eight codes and same message as ObjectTypeString.
            If Value = "QU" Or Value = "DP" Or Value = "WB" Or Value = "HT" Or Value = "IL" Or Value = "MA" Or Value = "UR" Or Value = "CR" Then
                pObjectType = Value
            Else
                MsgBox(BExTextPool.R3Text("ID_OS30_MSG_SELECT_NODE", "This Type is not supported in Save Dialog"), MsgBoxStyle.OkOnly, pTitle)
            End If

        End Set
    End Property

    WriteOnly Property Title() As String Implements IBExSaveDialog.Title
        Set(ByVal Value As String)
            pTitle = Value
        End Set
    End Property

    Property SavedObject() As SavedObject Implements IBExSaveDialog.SavedObject
        Get
            Return pSavedObject
        End Get

        Set(ByVal Value As SavedObject)
            pSavedObject = Value
        End Set
    End Property

    ReadOnly Property OKCode() As Short Implements IBExSaveDialog.OKCode
        Get
            Return pOKCode
        End Get
    End Property

    WriteOnly Property CheckObject() As Boolean Implements IBExSaveDialog.CheckObject
        Set(ByVal Value As Boolean)
            pCheckObject = Value
        End Set
    End Property

    WriteOnly Property Description() As String Implements IBExSaveDialog.Description
        Set(ByVal value As String)
            pDescription = value
        End Set
    End Property

    WriteOnly Property Techname() As String Implements IBExSaveDialog.Techname
        Set(ByVal value As String)
            pTechname = value
        End Set
    End Property
    WriteOnly Property ShowTechnames() As Boolean Implements IBExSaveDialog.ShowTechnames
        Set(ByVal value As Boolean)
            pShowTechnames = value
        End Set
    End Property

    Public WriteOnly Property EnableObjectSelection() As Boolean Implements IBExSaveDialog.EnableObjectSelection
        Set(ByVal value As Boolean)
            pEnableObjectSelection = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the save form modally and blocks until it closes, then copies its results into pOKCode
    ''' and pSavedObject.
    ''' </summary>
    Sub Run() Implements IBExSaveDialog.Run

        Dim saveCursor As Cursor
        Dim strMessage1 As String

        strMessage1 = BExTextPool.R3Text("X", "X")

        ' Reads the server version from the shared connection before any form exists, so that
        ' connection must be reachable when Run starts.
        BExTrace.WriteLine(" Server Version : " & CommunicationFactory.SAPConnection.ServerVersion)

        ' A new form for each Run means nothing from an earlier run survives on the form side.
        pSaveForm = New BExSaveForm
        pSaveForm.GlobalData = pGlobalData

        ' Only a Form or UserControl parent has its cursor saved and reset; any other IWin32Window
        ' is left as it is.
        If Not (pParent Is Nothing) Then
            If TypeOf (pParent) Is Form Then
                saveCursor = CType(pParent, Form).Cursor
                CType(pParent, Form).Cursor = Cursors.Default
            ElseIf TypeOf (pParent) Is UserControl Then
                saveCursor = CType(pParent, UserControl).Cursor
                CType(pParent, UserControl).Cursor = Cursors.Default

            End If
        End If

        ' Passes Nothing if no accepted type has been set.
        pSaveForm.ObjectType = pObjectType

        pSaveForm.Title = pTitle
        pSaveForm.Description = pDescription
        pSaveForm.Techname = pTechname
        pSaveForm.CheckObject = pCheckObject
        pSaveForm.NewObject = pNewObject
        pSaveForm.ShowFavorites = pShowFavorites
        pSaveForm.ShowTechnames = pShowTechnames
        pSaveForm.EnableObjectSelection = pEnableObjectSelection
        pSaveForm.DisableInput = pDisableInput

        ' init comes after every setting is copied, so it sees the final values.
        pSaveForm.init()

        ' Passing pParent makes that window the owner of the modal form.
        If pParent Is Nothing Then
            pSaveForm.ShowDialog()
        Else
            pSaveForm.ShowDialog(pParent)
        End If

        ' Results are read before Close and Dispose, while the form is still usable.
        pOKCode = pSaveForm.OKCode
        ' A Nothing result passes the cast unchanged; an object of another type makes it throw.
        pSavedObject = CType(pSaveForm.SavedObject, SavedObject)
        pSaveForm.Description = ""
        pSaveForm.Techname = ""
        ' Only these two fields go back to their defaults; pDescription, pTechname and the other
        ' fields keep their values for the next Run.
        pDisableInput = False
        pShowFavorites = True
        pSaveForm.Close()
        pSaveForm.Dispose()
        ' The restore follows the same Form or UserControl split as the save above.
        If Not (pParent Is Nothing) Then
            If Not (pParent Is Nothing) Then
                If TypeOf (pParent) Is Form Then
                    CType(pParent, Form).Cursor = saveCursor
                ElseIf TypeOf (pParent) Is UserControl Then
                    CType(pParent, UserControl).Cursor = saveCursor
                End If
            End If
        End If

    End Sub


End Class


''' <summary>
''' Open dialog: it follows the same set-properties-then-Run pattern as BExSaveDialog, but returns
''' the selected IOpenedObject and the name of the button that closed the form.
''' </summary>
Public Class BEXOpenDialog
    Implements IBEXOpenDialog

    Public Enum OSCaller As Integer
        oscExcel
        oscQueryManager
        oscPublisher
    End Enum

    Private pGlobalData As BExGlobal
    Private pForm As BExOpenForm
    Private pSelectedItem As IOpenedObject
    Private pOKCode As Short
    ''' <summary>
    ''' Numbering starts at 1, not 0.
    ''' </summary>
    Public Enum BExObjectAction As Integer
        oaDefault = 1
        oaCancel = 2
        oaNew = 3
        oaChange = 4
    End Enum


    Private pObjectTypeString As String
    Private pEnableChange As Boolean
    Private pEnableDisplay As Boolean
    Private pEnableCreate As Boolean
    Private pEnableDelete As Boolean
    Private pClickedButton As String
    Private pParent As Windows.Forms.IWin32Window
    Private pShowFavorites As Boolean
    Private pTitle As String
    Private pShowChangeableOnly As Boolean
    Private pSetListTable As Object
    Private pCaller As OSCaller
    Private pShowTechnames As Boolean

    WriteOnly Property SetListTable() As Object Implements IBEXOpenDialog.SetListTable
        Set(ByVal Value As Object)
            pSetListTable = Value
        End Set
    End Property

    Property GlobalData() As BExGlobal Implements IBEXOpenDialog.GlobalData
        Get
            Return pGlobalData
        End Get
        Set(ByVal Value As BExGlobal)
            pGlobalData = Value
        End Set
    End Property

    WriteOnly Property ObjectType() As String Implements IBEXOpenDialog.ObjectType
        Set(ByVal Value As String)
            ObjectTypeString = Value
        End Set
    End Property

    WriteOnly Property ObjectTypeEnum() As BExObjectType Implements IBEXOpenDialog.ObjectTypeEnum
        Set(ByVal Value As BExObjectType)
            pObjectTypeString = BExObjectConversions.ObjType2ObjTypeString(Value)
        End Set
    End Property

    WriteOnly Property ObjectTypeString() As String Implements IBEXOpenDialog.ObjectTypeString
        Set(ByVal Value As String)

            ' Twelve codes pass, a wider set than the save dialog's eight. A rejected code keeps
            ' the previous value, and the message uses a fixed caption, not Title.
            If Value = "QU" Or Value = "VW" Or Value = "WB" Or Value = "IC" Or Value = "DP" Or Value = "IT" Or Value = "IL" Or Value = "HT" Or Value = "AL" Or Value = "MA" Or Value = "UR" Or Value = "CR" Then
                pObjectTypeString = Value
            Else
                MsgBox(BExTextPool.R3Text("ID_OS30_MSG_NOT_SUPPORTED", "This Object Type in not supported (internal Error)"), MsgBoxStyle.OkOnly, BExTextPool.R3Text("ID_OS30_MSG_QUERY_OPEN_DIALOG", "BEx Open Dialog"))
            End If

        End Set
    End Property

    WriteOnly Property Parent() As Windows.Forms.IWin32Window Implements IBEXOpenDialog.Parent
        Set(ByVal Value As System.Windows.Forms.IWin32Window)
            pParent = Value
        End Set
    End Property

    WriteOnly Property EnableChange() As Boolean Implements IBEXOpenDialog.EnableChange
        Set(ByVal Value As Boolean)
            pEnableChange = Value
        End Set
    End Property

    WriteOnly Property EnableDisplay() As Boolean Implements IBEXOpenDialog.EnableDisplay
        Set(ByVal Value As Boolean)
            pEnableDisplay = Value
        End Set
    End Property

    WriteOnly Property EnableCreate() As Boolean Implements IBEXOpenDialog.EnableCreate
        Set(ByVal Value As Boolean)
            pEnableCreate = Value
        End Set
    End Property

    WriteOnly Property EnableDelete() As Boolean Implements IBEXOpenDialog.EnableDelete
        Set(ByVal Value As Boolean)
            pEnableDelete = Value
        End Set
    End Property

    WriteOnly Property ShowFavorites() As Boolean Implements IBEXOpenDialog.ShowFavorites
        Set(ByVal Value As Boolean)
            pShowFavorites = Value
        End Set
    End Property

    WriteOnly Property Title() As String Implements IBEXOpenDialog.Title
        Set(ByVal Value As String)
            pTitle = Value
        End Set
    End Property

    Property SelectedItem() As IOpenedObject Implements IBEXOpenDialog.SelectedItem
        Get
            Return pSelectedItem
        End Get

        Set(ByVal Value As IOpenedObject)
            pSelectedItem = Value
        End Set
    End Property

    WriteOnly Property Caller() As OSCaller Implements IBEXOpenDialog.Caller
        Set(ByVal Value As OSCaller)
            pCaller = Value
        End Set
    End Property

    WriteOnly Property ShowChangeableOnly() As Boolean Implements IBEXOpenDialog.ShowChangeableOnly
        Set(ByVal Value As Boolean)
            pShowChangeableOnly = Value
        End Set
    End Property

    ReadOnly Property ClickedButton() As String Implements IBEXOpenDialog.ClickedButton
        Get
            Return pClickedButton
        End Get
    End Property

    ReadOnly Property OKCode() As Short Implements IBEXOpenDialog.OKCode
        Get
            Return pOKCode
        End Get
    End Property

    WriteOnly Property ShowTechnames() As Boolean Implements IBEXOpenDialog.ShowTechnames
        Set(ByVal value As Boolean)
            pShowTechnames = value
        End Set
    End Property


    ''' <summary>
    ''' Every Boolean option starts False here, including ShowFavorites, which starts True in
    ''' BExSaveDialog.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Same flow as BExSaveDialog.Run, with the open-specific enable flags and ClickedButton.
    ''' </summary>
    Sub Run() Implements IBEXOpenDialog.Run

        BExTrace.WriteLine("$Open Save: Run  Server Version : " & CommunicationFactory.SAPConnection.ServerVersion)


        pForm = New BExOpenForm
        pForm.GlobalData = pGlobalData
        Dim saveCursor As Cursor

        If Not (pParent Is Nothing) Then
            If TypeOf (pParent) Is Form Then
                saveCursor = CType(pParent, Form).Cursor
                CType(pParent, Form).Cursor = Cursors.Default
            ElseIf TypeOf (pParent) Is UserControl Then
                saveCursor = CType(pParent, UserControl).Cursor
                CType(pParent, UserControl).Cursor = Cursors.Default
            End If
        End If
        pForm.ObjectType = pObjectTypeString
        pForm.EnableDelete = pEnableDelete
        pForm.EnableChange = pEnableChange
        pForm.EnableDisplay = pEnableDisplay
        pForm.EnableCreate = pEnableCreate
        pForm.ShowFavorites = pShowFavorites
        pForm.Title = pTitle
        pForm.ShowTechnames = pShowTechnames
        ' ShowChangeableOnly is set only after init, and it is first forced to False, so the
        ' requested value is always written onto a form that already holds False.
        pForm.init()
        pForm.ShowChangeableOnly = False
        pForm.ShowChangeableOnly = pShowChangeableOnly

        If pParent Is Nothing Then
            pForm.ShowDialog()
        Else
            pForm.ShowDialog(pParent)
        End If
        ' All three results are taken before the form is closed and disposed.
        pOKCode = pForm.OKCode
        pSelectedItem = CType(pForm.SelectedItem, IOpenedObject)
        pClickedButton = pForm.ClickedButton
        ' This resets only the form; pShowFavorites on this class keeps whatever the caller set.
        pForm.ShowFavorites = False
        pForm.Close()
        pForm.Dispose()
        If Not (pParent Is Nothing) Then
            If TypeOf (pParent) Is Form Then
                CType(pParent, Form).Cursor = saveCursor
            ElseIf TypeOf (pParent) Is UserControl Then
                CType(pParent, UserControl).Cursor = saveCursor
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a BExGlobal only when none is assigned, so a GlobalData set earlier is kept, and
    ''' returns whether global data exists afterwards.
    ''' </summary>
    Function CreateBExGlobalResource() As Boolean Implements IBEXOpenDialog.CreateBExGlobalResource

        If pGlobalData Is Nothing Then
            pGlobalData = New BExGlobal
            If pGlobalData Is Nothing Then
                MsgBox("Error in CreateObject SAPBExCommonResources.BExGlobal!")
            End If
        End If
        ' Assigning to the function name sets its return value: True when pGlobalData is not
        ' Nothing.
        CreateBExGlobalResource = Not (pGlobalData Is Nothing)

    End Function
End Class
