' Opens the Query Designer's About box. Init registers the command under the name "About" with
' text key "092" and marks it as neither undoable nor changing. UpdateVisibleState calls
' SetVisibility with True for both flags in every context. ExecuteCommand reads the file version
' of the assembly that defines QDbQueryDesigner and passes it to the shared splash-screen about
' box.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.querydesigner.appl
Imports dramevel.bi.et.common.BExControls

Friend Class QDbCommandAbout : Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("About", QDgConstants.IconId.Nil, "092", "About...")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsChanging = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim result As Boolean = True
        Dim informationText As String = ""
        Dim iQueryDesignerAssembly As System.Reflection.Assembly
        Dim iVersionInfo As FileVersionInfo
        iQueryDesignerAssembly = System.Reflection.Assembly.GetAssembly(GetType(QDbQueryDesigner))
        iVersionInfo = Nothing
        ' When the assembly cannot be resolved, the about box gets Nothing as version info;
        ' ExecuteCommand returns True in either case.
        If Not iQueryDesignerAssembly Is Nothing Then
            iVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(iQueryDesignerAssembly.Location)
        End If
        BExSplashScreen.ShowAboutBox(BExApps.QueryDesigner, iVersionInfo, "", Nothing, Nothing)
        Return result
    End Function

End Class
