''' <summary>
''' Builds a where-used list for the selected elements and opens the where-used panel when that
''' succeeds. WhereUsed first scans the views to see whether any selected element is reusable or a
''' structure member, and initializes the shared where-used manager with that flag. It then adds
''' every element to both the internal and the external reference lists and shows the result in the
''' main window.
''' </summary>
Friend Class QDbCommandWhereUsed
    Inherits QDbCommandBase
    Protected Overrides Sub Init()
        Init("WhereUsed", QDgConstants.IconId.WhereUsed, "043", "Where used list")
    End Sub
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsContextDependent = True
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lDone As Boolean
        lDone = WhereUsed(Views)
        If lDone Then CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Open)
        Return lDone
    End Function

    Public Function WhereUsed(ByVal iViews As QDcView) As Boolean
        Dim lView As IQDView
        Dim lContainsReusable As Boolean
        ' An empty selection leaves the function with its default False result, so ExecuteCommand
        ' opens no panel.
        If iViews.Count > 0 Then
            For Each lView In iViews
                ' Model objects that are not elements are skipped in both passes.
                If Not (TypeOf (lView.ModelObject) Is QDbElement) Then Continue For
                lContainsReusable = (DirectCast(lView.ModelObject, QDbElement).Reusable OrElse TypeOf (lView.ModelObject) Is IQDStructureMember)
                ' The scan stops at the first reusable element or structure member, leaving the
                ' flag True.
                If lContainsReusable Then Exit For
            Next lView
            QDbWhereUsedManager.InitWhereUsed(lContainsReusable)

            For Each lView In iViews
                If Not (TypeOf (lView.ModelObject) Is QDbElement) Then
                    Continue For
                Else
                    Dim lElement As QDbElement = DirectCast(lView.ModelObject, QDbElement)
                    ' Each element is added twice: False for the internal list and True for the
                    ' external one.
                    QDbWhereUsedManager.InternalReferences.AddElementInfo(lElement, False)
                    QDbWhereUsedManager.ExternalReferences.AddElementInfo(lElement, True)
                End If
            Next lView
            QDbWhereUsedManager.Display(MainWindow)
            Return True
        End If
    End Function
End Class
