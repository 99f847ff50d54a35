Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

<System.CLSCompliant(False)> Public Class BExShape
#Region " declarations "
    ''' <summary>
    ''' Holds the Event Handler for the Click Event
    ''' </summary>
    ''' <param name="iShape"></param>
    ''' <param name="iParent"></param>
    ''' <remarks></remarks>
    Public Event Clicked(ByVal iShape As BExShape, ByVal iParent As BExItem)

    Private WithEvents pParent As BExItem
    ''' <summary>
    ''' holds the command which is run when a shape is clicked
    ''' </summary>
    ''' <remarks></remarks>
    Private pCommand As String
    ''' <summary>
    ''' holds the id of this shape before it is created via CreateShapesfrom...
    ''' </summary>
    ''' <remarks></remarks>
    Private pId As String
    ''' <summary>
    ''' holds all pictureshapes that are not used by any worksheet. One pictureshape
    ''' can only be used by one worksheet!
    ''' The pictureshapes are grouped by their name and in each Arraylist are all shapes
    ''' with the same picture and therefore the same id.
    ''' </summary>
    ''' <remarks> </remarks>
    Private Shared psNotUsedShapes As System.Collections.IDictionary
    ''' <summary>
    ''' holds the shapename, which is set, when the shape is created. The shape name 
    ''' is out of the format BEx + guid
    ''' </summary>
    ''' <remarks></remarks>
    Private pShapeName As String
    ''' <summary>
    ''' hold all pictureshapes, which are inserted in any Workbook.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared psShapes As System.Collections.IDictionary
    ''' <summary>
    ''' holds the name of the used workbook
    ''' </summary>
    ''' <remarks></remarks>
    Private pWorkbookName As String

    ''' <summary>
    ''' holds the Macroname used when shape is clicked
    ''' </summary>
    ''' <remarks></remarks>
    Private pOnAction As String

#End Region

#Region " constructors "
    ''' <summary>
    ''' initialise read Pictures
    ''' </summary>
    ''' <remarks></remarks>
    Shared Sub New()
        ' Runs once before first use of the class, so both dictionaries and the picture service
        ' exist before any shape is created or looked up.
        psShapes = New Hashtable
        psNotUsedShapes = New Hashtable
        Call BExPictureService.Init()
    End Sub

    ''' <summary>
    ''' raise the click event
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RaiseClicked()
        Trace.WriteLine("Icon Clicked: " & Me.Name)
        RaiseEvent Clicked(Me, pParent)
    End Sub

    ''' <summary>
    ''' used during creation of pictureshapes from file
    ''' </summary>
    ''' <param name="iCommand"></param>
    ''' <param name="iSheet"></param>
    ''' <param name="iFileName"></param>
    ''' <param name="iParent"></param>
    ''' <param name="iLeft"></param>
    ''' <param name="iTop"></param>
    ''' <param name="iOnAction"></param>
    ''' <remarks></remarks>
    Private Sub New(ByVal iCommand As String, ByVal iSheet As Object, ByVal iFileName As String, ByVal iParent As BExExcelItem, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iOnAction As String, Optional ByVal iUrl As String = "", Optional ByVal iScreenTip As String = "", Optional ByVal iPrintObject As Boolean = True, Optional ByVal iPlacement As BExShapePlacement = BExShapePlacement.FreeFloating)
        ' The Excel objects are late bound, so member calls on them are resolved at run time.
        Dim lBook As Object
        Dim lShape As Object
        Dim i As Integer
        Dim lFileName As String = ""
        Dim lVisibleReset As Boolean
        Dim lHidden As New ArrayList
        pShapeName = "BEx" & BExGUID.GetGuid25
        Try
            lBook = iParent.Application.Workbook
            pId = iFileName
            pCommand = iCommand
            pParent = iParent
            pOnAction = iOnAction
            Try
                ' The sheet's parent is its workbook. Any failure to read it becomes
                ' FailedToAddPicture.
                pWorkbookName = iSheet.Parent.Name
            Catch
                Throw New FailedToAddPicture
            End Try
            lFileName = BExConnect.Temp & "\" & iFileName
            Dim windowCount As Integer = lBook.windows.count
            ' Excel window collections are 1-based. Any hidden window is shown for the insert, and
            ' those windows are set hidden again after it.
            For i = 1 To windowCount
                If lBook.windows(i).Visible = False Then
                    lVisibleReset = True
                    lHidden.Add(i)
                    lBook.windows(i).Visible = True
                End If
            Next
            Try
                ' LinkToFile False and SaveWithDocument True embed the picture, so the workbook
                ' does not depend on the temp file. The initial size is 10 by 10 points.
                lShape = iSheet.Shapes.AddPicture(lFileName, False, True, iLeft, iTop, 10, 10)
            Catch ex As System.Runtime.InteropServices.COMException
                Trace.WriteLine("BExShape.New: " & ex.Message)
                Throw New FailedToAddPicture
            End Try
            lShape.ControlFormat.PrintObject = iPrintObject
            lShape.Name = Me.pShapeName
            lShape.OnAction = iOnAction
            lShape.Placement = iPlacement
            If iUrl <> "" Then
                iSheet.Hyperlinks.Add(Anchor:=lShape, Address:=iUrl, ScreenTip:=iScreenTip)
            End If
            Call BExConnect.InsertShape(lShape)
            ' Add throws on a duplicate key. The GUID-based name keeps the key unique within the
            ' workbook.
            psShapes.add(
                pShapeName & "!" & pWorkbookName, Me)
            If lVisibleReset Then
                For Each i In lHidden
                    lBook.windows(i).Visible = False
                Next
            End If
        Catch ex As Exception
            For Each i In lHidden
                lBook.windows(i).Visible = False
            Next
            Trace.WriteLine("BExShape.New1: Unable to create Shape: " & ex.Message)
            Trace.WriteLine("BExShape.New1: Unable to create Shape: Filename is " & lFileName)
            Throw ex
        End Try
    End Sub

    Private Sub New(ByVal iShape As Object, ByVal iCommand As String, ByVal iId As String, ByVal iParent As BExExcelItem)
        pShapeName = iShape.Name
        ' The shape keeps its existing name as the key, and only its alternative text gets a new
        ' GUID.
        iShape.AlternativeText = BExGUID.GetGuid25
        BExConnect.InsertShape(iShape)
        pCommand = iCommand
        pId = iId
        pWorkbookName = iParent.Application.Workbook.Name
        Dim lId As String = pShapeName
        ' Registering an already known shape replaces the earlier wrapper, so the last instance
        ' created wins the lookup.
        If psShapes.Contains(lId & "!" & pWorkbookName) Then
            psShapes.Remove(lId & "!" & pWorkbookName)
        End If
        psShapes.Add(lId & "!" & pWorkbookName, Me)
        pParent = iParent
    End Sub
    Public Shared Function CreateShapeFromExistingExcelObject(ByVal iShape As Object, ByVal iCommand As String, ByVal iId As String, ByVal iParent As BExItem) As BExShape
        Return New BExShape(iShape, iCommand, iId, iParent)
    End Function

#End Region

#Region " methods "
    Friend Shared Function CreateShapeFromFile(ByVal iCommand As String, _
            ByVal iSheet As Object, _
            ByVal iFileName As String, _
            ByVal iParent As BExItem, _
            ByVal iOnAction As String, _
            Optional ByVal iUrl As String = "", _
            Optional ByVal iScreenTip As String = "", _
            Optional ByVal iPrintObject As Boolean = True, _
            Optional ByVal iPlacement As BExShapePlacement = BExShapePlacement.Move) As BExShape

        Dim lShape As BExShape
        Try
            ' The pool is keyed by the id (the file name for file-created shapes). The last freed
            ' shape is taken first if it is on iSheet, and a reused shape keeps its old position.
            Dim lArrayList As ArrayList = psNotUsedShapes(iFileName)
            If Not lArrayList Is Nothing AndAlso lArrayList.Count >= 1 Then
                lShape = lArrayList.Item(lArrayList.Count - 1)
                Try
                    ' A pooled shape is reused only while its Excel shape can still be found on iSheet.
                    ' Otherwise a new picture is inserted and the entry is left in the list.
                    If Not lShape.ControlFormat Is Nothing AndAlso lShape.Control.Parent.Name = iSheet.Name AndAlso lShape.pWorkbookName = iSheet.Parent.Name Then
                        lArrayList.RemoveAt(lArrayList.Count - 1)
                        lShape.pCommand = iCommand
                        lShape.OnAction = iOnAction
                        lShape.Control.OnAction = iOnAction
                        lShape.pParent = iParent
                        If iUrl <> "" Then
                            lShape.Control.Hyperlink.Address = iUrl
                            lShape.Control.Hyperlink.ScreenTip = iScreenTip
                            lShape.Control.ControlFormat.PrintObject = iPrintObject
                        End If
                        ' If Control is Nothing here, the shape has already left the pool, and the
                        ' call ends with the error report and Nothing.
                        If Not lShape.Control Is Nothing Then
                            Return lShape
                        End If
                    Else
                        Return New BExShape(iCommand, iSheet, iFileName, iParent, 0, 0, iOnAction, iUrl, iScreenTip, iPrintObject, iPlacement)
                    End If
                Catch ex As System.Runtime.InteropServices.COMException
                    Return New BExShape(iCommand, iSheet, iFileName, iParent, 0, 0, iOnAction, iUrl, iScreenTip, iPrintObject, iPlacement)
                End Try
            Else
                Return New BExShape(iCommand, iSheet, iFileName, iParent, 0, 0, iOnAction, iUrl, iScreenTip, iPrintObject, iPlacement)
            End If

        Catch ex As BExShape.FailedToAddPicture
            Throw ex
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        BExXMessage.RaiseXMessage(New Exception("BExShape.CreateShapeFromFile: Unable to create Shape"))
        Return Nothing
    End Function

    ''' <summary>
    ''' put shape into notUsedShapes-Dictionary for later use
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Free()
        Dim iShapes As ArrayList
        Dim iId As String = pId
        ' The shape stays registered in psShapes and stays on its sheet. There is no duplicate
        ' check, so freeing twice puts the same instance in the list twice.
        iShapes = psNotUsedShapes(iId)
        If iShapes Is Nothing Then
            iShapes = New ArrayList
            psNotUsedShapes.add(iId, iShapes)
        End If
        iShapes.Add(Me)
    End Sub

    Public ReadOnly Property Control() As Object
        Get
            ' The shape is looked up by name in the workbook on every access and may be Nothing,
            ' for example after the shape is deleted. Members that use it without a check fail in
            ' that case.
            Return BExConnect.GetShape(Me.pShapeName, pWorkbookName)
        End Get
    End Property

    Friend Class FailedToAddPicture
        Inherits Exception

        Friend Sub New()
        End Sub
    End Class
    ''' <summary>
    ''' remove the shapes from this item
    ''' </summary>
    ''' <param name="iItem"></param>
    ''' <remarks></remarks>
    Private Sub RemoveShapes(ByVal iItem As BExItem)
        RemoveHandler pParent.Remove, AddressOf RemoveShapes
        pParent = Nothing
        'remove shapes which are not used currently
        psNotUsedShapes.Clear()
        psShapes.clear()
    End Sub
#End Region

#Region " properties "
    Public Property Command() As String
        Get
            Return pCommand
        End Get
        Set(ByVal Value As String)
            pCommand = Value
        End Set
    End Property

    Public Property ControlFormat() As Object
        Get
            If Control Is Nothing Then
                Return Nothing
            Else
                Return Control.ControlFormat
            End If
        End Get
        Set(ByVal Value As Object)
            Control.ControlFormat = Value
        End Set
    End Property

    Public Property Height() As Single
        Get
            Return Control.Height
        End Get
        Set(ByVal Value As Single)
            Control.Height = Value
        End Set
    End Property

    Public ReadOnly Property Id() As String
        Get
            Return pId
        End Get
    End Property

    Public Shared ReadOnly Property Item(ByVal iName As String, ByVal iWorkbookName As String) As BExShape
        Get
            ' A Hashtable returns Nothing for an unknown key, so a missing shape gives Nothing,
            ' not an exception.
            Return psShapes(iName & "!" & iWorkbookName)
        End Get
    End Property

    Public WriteOnly Property Left() As Single
        Set(ByVal Value As Single)
            If Not Control Is Nothing Then
                Control.Left = Value
            End If
        End Set
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return pShapeName
        End Get
    End Property

    Public Property OnAction() As String
        Get
            Return pOnAction
        End Get
        Set(ByVal Value As String)
            pOnAction = Value
        End Set
    End Property

    Public WriteOnly Property Top() As Single
        Set(ByVal Value As Single)
            If Not Control Is Nothing Then
                Control.Top = Value
            End If
        End Set
    End Property

    Public WriteOnly Property Visible() As Microsoft.Office.Core.MsoTriState
        Set(ByVal Value As Microsoft.Office.Core.MsoTriState)
            If Not Control Is Nothing Then
                Control.Visible = Value
            End If
        End Set
    End Property

    Public Enum BExShapePlacement
        MoveAndSize = 1
        Move = 2
        FreeFloating = 3
    End Enum

#End Region

    ''' <summary>
    ''' change first part of the keys
    ''' </summary>
    ''' <param name="iOldWorkbookName"></param>
    ''' <param name="iNewWorkbookName"></param>
    ''' <remarks></remarks>
    Friend Shared Sub ChangeKeys(ByVal iOldWorkbookName As String, ByVal iNewWorkbookName As String)
        Dim hstKeys As New Hashtable
        Dim ikey As String
        Dim ishape As BExShape
        Dim iDeleteKeys As ArrayList
        Dim iNewKey As String
        iDeleteKeys = New ArrayList
        For Each ikey In psShapes.Keys
            ' Keys have the form shape name & "!" & workbook name, so the workbook part is
            ' everything after the last "!". Example: "BExabc!Book1.xlsx" renamed from
            ' "Book1.xlsx" to "Book2.xlsx" becomes "BExabc!Book2.xlsx".
            If ikey.Substring(ikey.LastIndexOf("!") + 1) = iOldWorkbookName Then

                ishape = psShapes.Item(ikey)
                ishape.pWorkbookName = iNewWorkbookName
                iNewKey = ikey.Substring(0, ikey.LastIndexOf("!") + 1) & iNewWorkbookName
                hstKeys.add(iNewKey, ishape)
                iDeleteKeys.Add(ikey)
            End If
        Next
        ' Removing and adding happen after the loop because changing a Hashtable while enumerating
        ' its Keys throws InvalidOperationException.
        For Each ikey In iDeleteKeys
            psShapes.Remove(ikey)
        Next
        For Each ikey In hstKeys.Keys
            ishape = hstKeys.item(ikey)
            psShapes.Add(ikey, ishape)
        Next
    End Sub

End Class
