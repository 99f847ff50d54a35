' A user control pairs a text box with a button to pick a file or folder through the standard open
' and save dialogs, and remembers the last value in the registry. Mode selects one of three
' pickers: existing file, new-or-old file, or folder. For the two file pickers, IsForSave also
' decides whether the save dialog is used. Each picker starts in the nearest existing ancestor of
' the current text and returns Nothing on cancel. A non-Nothing result is written to txtFilename
' and FileObjectSelected is raised. Every text change is mirrored into the control's Text and
' stored through RegSetValue, while the Load handler and RegGetValue read it back, so RegKeyAppKey
' and RegKeyValueKey must be set before either of those runs.
Namespace BExControls
''' <summary>
''' A file or folder picker control that implements IBExBCRegSetGet, so callers can set its registry
''' keys and mode through the interface and trigger loading and saving.
''' </summary>
Public Class BExFileSelectBox
    Implements IBExBCRegSetGet

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Seeds the box with the terminal server user directory so the pickers have a starting
        ' folder. This raises TextChanged, but RegKeyAppKey is still empty here, so RegSetValue
        ' writes nothing.
        txtFilename.Text = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()

    End Sub


    ''' <summary>
    ''' Runs the same picker dispatch as the button and reports the outcome: Cancel when the picker
    ''' returned Nothing, otherwise OK. Each ForSave mode goes to the same picker as its plain mode,
    ''' and IsForSave inside the picker chooses the dialog.
    ''' </summary>
    Public Overloads Function SelectObject() As DialogResult
        Dim s As String = ""
        Select Case Mode
            Case BExFileSelectMode.SelectExistingFile, BExFileSelectMode.SelectExistingFileForSave
                s = GetExistingFile(txtFilename.Text, oMask)
            Case BExFileSelectMode.SelectNewOrOldFile, BExFileSelectMode.SelectNewOrOldFileForSave
                s = GetNewOrOldFile(txtFilename.Text, oMask)
            Case BExFileSelectMode.SelectFolder, BExFileSelectMode.SelectFolderForSave
                s = GetExistingDir(txtFilename.Text, oMask)
            Case Else
                s = GetExistingFile(txtFilename.Text, oMask)
        End Select

        ' Setting the text fires TextChanged first, so the new path is already in Text and the
        ' registry before FileObjectSelected handlers run.
        If s IsNot Nothing Then
            txtFilename.Text = s
            RaiseEvent FileObjectSelected(Me, New System.EventArgs())
        End If
        If s Is Nothing Then
            Return DialogResult.Cancel
        End If
        Return DialogResult.OK

    End Function

#Region "REGISTRY-ACCESS FUNCTION"
    ' Variable used to store the Registry Key
    Public mRegKeyAppKey As String = ""

    ''' <summary>
    ''' Application key under which values are stored; when it is Nothing or empty, every registry
    ''' read and write in this control is skipped.
    ''' </summary>
    Public Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            Return mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefix for the two stored values, which are named by appending "_FILE" and "_DIR".
    ''' </summary>
    Private mRegKeyValueKey As String = ""

    Public Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            Return mRegKeyValueKey
        End Get
        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property

    Private mRegInit As Boolean = False

    ''' <summary>
    ''' ModeSet suppresses reads in RegGetValue and ModeGet suppresses writes in RegSetValue; the
    ''' Load handler reads without checking this mode.
    ''' </summary>
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet
    Public Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            Return mRegMode
        End Get
        Set(ByVal value As BExControlsConst.EnumRegMode)
            mRegMode = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the three settings, then delegates to the parameterless overload so both paths share
    ''' one loading routine.
    ''' </summary>
    Sub RegGetValue(ByVal iRegKeyAppKey As String, ByVal iRegKeyValueKey As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
        Me.RegKeyAppKey = iRegKeyAppKey
        Me.RegKeyValueKey = iRegKeyValueKey
        Me.RegMode = iRegMode

        Me.RegGetValue()
    End Sub

    Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        mRegInit = True
        ' When reading is skipped, oFilename and oFoldername keep whatever Foldername, FileName or
        ' an earlier load put there. The defaults are "" for the file and "c:/" for the folder.
        If mRegInit AndAlso Me.RegMode <> BExControlsConst.EnumRegMode.ModeSet AndAlso Me.RegKeyAppKey IsNot Nothing AndAlso Me.RegKeyAppKey.Length > 0 Then
            oFilename = BExCommon.BExRegistryServices.RegistryGet(Me.RegKeyAppKey, Me.RegKeyValueKey & "_FILE", "")
            oFoldername = BExCommon.BExRegistryServices.RegistryGet(Me.RegKeyAppKey, Me.RegKeyValueKey & "_DIR", "c:/")
        End If

        ' Fallback chain: stored file, then stored folder, then the user directory. Example: if
        ' neither value exists, _FILE gives "" and _DIR gives "c:/", so the box shows "c:/". Each
        ' assignment raises TextChanged, which writes the shown value back when the mode allows.
        txtFilename.Text = oFilename
        If txtFilename.Text = "" Then
            txtFilename.Text = oFoldername
        End If

        If txtFilename.Text = "" Then
            txtFilename.Text = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()
            Me.Text = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()
        End If

    End Sub

    ''' <summary>
    ''' Assigning any value triggers a registry load and the value itself is ignored. Reading
    ''' returns the control's Text, which TextChanged keeps equal to the box.
    ''' </summary>
    Property InitReg() As String       'synonym
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.RegGetValue()
        End Set
    End Property

    ''' <summary>
    ''' Behaves exactly like InitReg: setting reloads from the registry and reading returns Text.
    ''' </summary>
    Property ZInitReg() As String       'synonym
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.RegGetValue()
        End Set
    End Property

    ''' <summary>
    ''' Writes the current text to both _FILE and _DIR in every mode. On the next load _FILE is
    ''' non-empty, so it wins the fallback chain. It is called from TextChanged.
    ''' </summary>
    Private Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        If Me.RegKeyAppKey IsNot Nothing AndAlso Me.RegKeyAppKey.Length > 0 AndAlso Me.RegMode <> BExControlsConst.EnumRegMode.ModeGet Then
            If Mode = BExFileSelectMode.SelectExistingFile Or Mode = BExFileSelectMode.SelectNewOrOldFile Then
                BExCommon.BExRegistryServices.RegistrySet(Me.RegKeyAppKey, Me.RegKeyValueKey & "_FILE", txtFilename.Text)
                BExCommon.BExRegistryServices.RegistrySet(Me.RegKeyAppKey, Me.RegKeyValueKey & "_DIR", txtFilename.Text)
            Else
                BExCommon.BExRegistryServices.RegistrySet(Me.RegKeyAppKey, Me.RegKeyValueKey & "_FILE", txtFilename.Text)
                BExCommon.BExRegistryServices.RegistrySet(Me.RegKeyAppKey, Me.RegKeyValueKey & "_DIR", txtFilename.Text)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The ForSave members differ from their plain counterparts only through IsForSave, which sets
    ''' the button tooltip and makes the file pickers use SaveFileDialog1.
    ''' </summary>
    Public Enum BExFileSelectMode
        SelectExistingFile
        SelectNewOrOldFile
        SelectFolder
        SelectNewOrOldFileForSave
        SelectFolderForSave
        SelectExistingFileForSave
    End Enum


    ''' <summary>
    ''' Starts at SelectExistingFile, the first member. The Mode setter acts only on a change, so
    ''' assigning that value first leaves the tooltip as the designer set it.
    ''' </summary>
    Protected oMode As BExFileSelectMode
    ''' <summary>
    ''' Filter string the button and SelectObject pass to the pickers, overriding the ".rtf" default
    ''' of their optional parameter.
    ''' </summary>
    Protected oMask As String = "All Files(*.*)|*.*"
    ''' <summary>
    ''' Last folder loaded from the registry or set through Foldername; it is the second choice for
    ''' the initial text.
    ''' </summary>
    Protected oFoldername As String
    ''' <summary>
    ''' Last file loaded from the registry or set through FileName; it is the first choice for the
    ''' initial text.
    ''' </summary>
    Protected oFilename As String

    Property Mode() As BExFileSelectMode
        Get
            Return oMode
        End Get
        Set(ByVal Value As BExFileSelectMode)
            ' Updates the tooltip only when the mode actually changes, so ForSave modes read "Save
            ' File..." and all others read "Open File...".
            If oMode <> Value Then
                oMode = Value
                If IsForSave() Then
                    ToolTip1.SetToolTip(btnOF, "Save File...")
                Else
                    ToolTip1.SetToolTip(btnOF, "Open File...")
                End If
            End If
        End Set
    End Property

    Property Mask() As String
        Get
            Return oMask
        End Get
        Set(ByVal Value As String)
            oMask = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored field rather than the box, so after a pick or an edit the getter can
    ''' differ from what is shown.
    ''' </summary>
    Property Foldername() As String
        Get
            Return oFoldername
        End Get
        Set(ByVal Value As String)
            txtFilename.Text = Value
            oFoldername = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live box text, so it reflects the latest pick even though oFilename is not
    ''' updated. The dialog FileName values set here are replaced by the pickers before any dialog
    ''' opens.
    ''' </summary>
    Property FileName() As String
        Get
            Return txtFilename.Text
        End Get
        Set(ByVal Value As String)
            txtFilename.Text = Value
            oFilename = Value
            OpenFileDialog1.FileName = Value
            SaveFileDialog1.FileName = Value
        End Set
    End Property
  

    ''' <summary>
    ''' Folder picker built on OpenFileDialog1. CheckFileExists is False, so any name in a valid
    ''' path is accepted, and the result is reduced to an existing directory. Example: choosing
    ''' "C:\Data\report.txt" returns "C:\Data".
    ''' </summary>
    Public Function GetExistingDir(ByVal dirname As String, Optional ByVal mask As String = ".rtf|*.rtf|All Files|*.*") As String

        ' Climbs from the input to its nearest existing ancestor. Example: "C:\Data\Old\x.rtf"
        ' with only C:\Data present becomes "C:\Data". If GetParent returns Nothing, or the input
        ' is empty, the exception is swallowed and dirname stays as it was passed.
        Try
            Dim buf As String = dirname
            If Not System.IO.Directory.Exists(dirname) Then
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While

            End If
            dirname = buf

        Catch
        End Try


        OpenFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
        ' Cleared so the dialog opens in InitialDirectory with no name preselected.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = mask
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.CheckFileExists = False

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return Nothing
        Else
            dirname = OpenFileDialog1.FileName
            ' A chosen file or typed name that is not a directory is replaced by the closest
            ' existing directory above it.
            If Not System.IO.Directory.Exists(dirname) Then
                Dim buf As String = dirname
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While
                If System.IO.Directory.Exists(buf) Then
                    dirname = buf
                End If
            End If
            Return dirname
        End If
    End Function


    ''' <summary>
    ''' True for the three ForSave modes. It is read by the Mode setter and by the two instance file
    ''' pickers.
    ''' </summary>
    Private Function IsForSave() As Boolean

        If Mode = BExFileSelectMode.SelectExistingFileForSave OrElse Mode = BExFileSelectMode.SelectFolderForSave OrElse Mode = BExFileSelectMode.SelectNewOrOldFileForSave Then
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Picks a file that must exist. It starts in the nearest existing ancestor of the input and
    ''' preselects the input's file part only when that file exists. Example: "C:\Data\a.rtf" starts
    ''' in C:\Data and preselects a.rtf if present. It returns the dialog's FileName, or Nothing on
    ''' cancel.
    ''' </summary>
    Public Function GetExistingFile(ByVal ifdirname As String, Optional ByVal mask As String = ".rtf|*.rtf|All Files|*.*") As String
        Dim dirname As String = ifdirname
        Dim filename As String = ifdirname

        Try
            Dim buf As String = dirname
            If Not System.IO.Directory.Exists(dirname) Then
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While

            End If
            dirname = buf

        Catch
        End Try

        ' ForSave modes use SaveFileDialog1 and the others use OpenFileDialog1. Both set
        ' CheckFileExists True, so even in save mode the user can only confirm an existing file.
        If IsForSave() Then

            SaveFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
            filename = BExCommon.BExFileServices.RemoveTrailingSlash(dirname) & "\" & BExCommon.BExFileServices.ExtractFile(ifdirname)
            SaveFileDialog1.FileName = filename
            If Not System.IO.File.Exists(filename) Then
                SaveFileDialog1.FileName = ""
            End If
            SaveFileDialog1.Filter = mask
            SaveFileDialog1.CheckPathExists = True
            SaveFileDialog1.CheckFileExists = True

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return Nothing
            Else
                dirname = SaveFileDialog1.FileName
                If Not System.IO.File.Exists(dirname) Then
                    Dim buf As String = dirname
                    While Not System.IO.Directory.Exists(buf)
                        buf = System.IO.Directory.GetParent(buf).FullName
                    End While
                    If System.IO.Directory.Exists(buf) Then
                        dirname = buf
                    End If
                End If
                Return SaveFileDialog1.FileName
            End If
        Else
            OpenFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
            filename = BExCommon.BExFileServices.RemoveTrailingSlash(dirname) & "\" & BExCommon.BExFileServices.ExtractFile(ifdirname)
            OpenFileDialog1.FileName = filename
            If Not System.IO.File.Exists(filename) Then
                OpenFileDialog1.FileName = ""
            End If
            OpenFileDialog1.Filter = mask
            OpenFileDialog1.CheckPathExists = True
            OpenFileDialog1.CheckFileExists = True

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return Nothing
            Else
                dirname = OpenFileDialog1.FileName
                If Not System.IO.File.Exists(dirname) Then
                    Dim buf As String = dirname
                    While Not System.IO.Directory.Exists(buf)
                        buf = System.IO.Directory.GetParent(buf).FullName
                    End While
                    If System.IO.Directory.Exists(buf) Then
                        dirname = buf
                    End If
                End If
                Return OpenFileDialog1.FileName
            End If

        End If

    End Function


    ''' <summary>
    ''' Picks a file that may or may not exist, because CheckFileExists is False. The start folder
    ''' comes from walking up ExtractPathFull of the input. If that throws, for example on an empty
    ''' input, it falls back to the user directory.
    ''' </summary>
    Public Function GetNewOrOldFile(ByVal ifiledirname As String, Optional ByVal mask As String = ".rtf|*.rtf|All Files|*.*") As String
        
        Dim dirname As String = ""

        Try
            Dim buf As String = BExCommon.BExFileServices.ExtractPathFull(ifiledirname) 'with filename
            If Not System.IO.Directory.Exists(buf) Then
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While

            End If
            dirname = buf

        Catch
            dirname = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()

        End Try

        If IsForSave() Then

            SaveFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
            ' With no file part, the dialog opens with an empty name. Otherwise it opens with the
            ' start folder joined to that name by cDirSep.
            If BExCommon.BExFileServices.ExtractFile(ifiledirname) = String.Empty Then
                SaveFileDialog1.FileName = ""
            Else
                SaveFileDialog1.FileName = BExCommon.BExFileServices.RemoveTrailingSlash(dirname) & BExCommon.BExFileServices.cDirSep & BExCommon.BExFileServices.ExtractFile(ifiledirname)
            End If
            SaveFileDialog1.Filter = mask
            SaveFileDialog1.CheckPathExists = True
            SaveFileDialog1.CheckFileExists = False

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return Nothing
            Else
                ifiledirname = SaveFileDialog1.FileName
                Return SaveFileDialog1.FileName
            End If
        Else

            OpenFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
            If BExCommon.BExFileServices.ExtractFile(ifiledirname) = String.Empty Then
                OpenFileDialog1.FileName = ""
            Else
                OpenFileDialog1.FileName = BExCommon.BExFileServices.RemoveTrailingSlash(dirname) & BExCommon.BExFileServices.cDirSep & BExCommon.BExFileServices.ExtractFile(ifiledirname)
            End If
            OpenFileDialog1.Filter = mask
            OpenFileDialog1.CheckPathExists = True
            OpenFileDialog1.CheckFileExists = False

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return Nothing
            Else
                ifiledirname = OpenFileDialog1.FileName
                Return OpenFileDialog1.FileName
            End If
        End If

    End Function

    ''' <summary>
    ''' Shared folder picker for callers without a control instance. It uses the given dialog, or a
    ''' new one when Nothing is passed, and returns the nearest existing directory of the choice, or
    ''' Nothing on cancel.
    ''' </summary>
    Public Shared Function GetExistingDir(ByVal OpenFileDialog1 As OpenFileDialog, ByVal dirname As String, Optional ByVal mask As String = ".rtf|*.rtf|All Files|*.*") As String

        If OpenFileDialog1 Is Nothing Then
            OpenFileDialog1 = New OpenFileDialog()
        End If

        Try
            Dim buf As String = dirname
            If Not System.IO.Directory.Exists(dirname) Then
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While

            End If
            dirname = buf

        Catch
        End Try


        OpenFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = mask
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.CheckFileExists = False

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return Nothing
        Else
            dirname = OpenFileDialog1.FileName
            If Not System.IO.Directory.Exists(dirname) Then
                Dim buf As String = dirname
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While
                If System.IO.Directory.Exists(buf) Then
                    dirname = buf
                End If
            End If
        End If

        Return dirname
    End Function

    ''' <summary>
    ''' Shared existing-file picker that always uses an open dialog. It preselects the input's file
    ''' part only when that file exists in the start folder and returns the chosen path, or Nothing
    ''' on cancel.
    ''' </summary>
    Public Shared Function GetExistingFile(ByVal OpenFileDialog1 As OpenFileDialog, ByVal dirname As String, Optional ByVal mask As String = ".rtf|*.rtf|All Files|*.*") As String

        If OpenFileDialog1 Is Nothing Then
            OpenFileDialog1 = New OpenFileDialog()
        End If
        ' Keeps the unreduced input, because dirname is overwritten by the ancestor walk and the
        ' file part must come from the original.
        Dim ifdirname As String = dirname

        Try
            Dim buf As String = dirname
            If Not System.IO.Directory.Exists(dirname) Then
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While

            End If
            dirname = buf

        Catch
        End Try


        OpenFileDialog1.InitialDirectory = BExCommon.BExFileServices.RemoveTrailingSlash(dirname)
        OpenFileDialog1.FileName = BExCommon.BExFileServices.RemoveTrailingSlash(dirname) & BExCommon.BExFileServices.cDirSep & BExCommon.BExFileServices.ExtractFile(ifdirname)
        ' FileName is cleared unless it names an existing file.
        If Not System.IO.File.Exists(OpenFileDialog1.FileName) Then
            OpenFileDialog1.FileName = ""
        End If
        OpenFileDialog1.Filter = mask
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.CheckFileExists = True

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return Nothing
        Else
            dirname = OpenFileDialog1.FileName
            If Not System.IO.File.Exists(dirname) Then
                Dim buf As String = dirname
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While
                If System.IO.Directory.Exists(buf) Then
                    dirname = buf
                End If
            End If
        End If

        Return OpenFileDialog1.FileName
    End Function

    ''' <summary>
    ''' Shared new-or-old picker on an open dialog with CheckFileExists False. It accepts a name
    ''' that does not exist yet and returns Nothing on cancel.
    ''' </summary>
    Public Shared Function GetNewOrOldFile(ByVal OpenFileDialog1 As OpenFileDialog, ByVal ifiledirname As String, Optional ByVal mask As String = ".rtf|*.rtf|All Files|*.*") As String

        If OpenFileDialog1 Is Nothing Then
            OpenFileDialog1 = New OpenFileDialog()
        End If

        Dim dirname As String

        Try
            Dim buf As String = BExCommon.BExFileServices.ExtractPathFull(ifiledirname) 'with filename
            If Not System.IO.Directory.Exists(buf) Then
                While Not System.IO.Directory.Exists(buf)
                    buf = System.IO.Directory.GetParent(buf).FullName
                End While

            End If
            dirname = buf

        Catch
            dirname = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()
        End Try

        ' Guarantees a trailing separator so the file part can be appended directly on the next
        ' lines.
        If dirname.EndsWith(BExCommon.BExFileServices.cDirSep) = False Then dirname = dirname & BExCommon.BExFileServices.cDirSep

        OpenFileDialog1.InitialDirectory = dirname
        OpenFileDialog1.FileName = dirname & BExCommon.BExFileServices.ExtractFile(ifiledirname)
        ' Trims one character at a time while the name ends in two backslashes. Example:
        ' "C:\Data\\" becomes "C:\Data\".
        While OpenFileDialog1.FileName.EndsWith("\\")
            OpenFileDialog1.FileName = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.Length - 1)
        End While
        ' When no file part was appended, the name ends in a separator, so "*.*" is added and the
        ' dialog opens with a wildcard name instead of a bare folder.
        If OpenFileDialog1.FileName.EndsWith("\") Then
            OpenFileDialog1.FileName &= "*.*"
        End If
        OpenFileDialog1.Filter = mask
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.CheckFileExists = False

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return Nothing
        Else
            ifiledirname = OpenFileDialog1.FileName
            Return OpenFileDialog1.FileName
        End If

    End Function

    ''' <summary>
    ''' Button handler using the same dispatch as SelectObject. A cancelled dialog leaves the box
    ''' and the registry untouched.
    ''' </summary>
    Private Sub btnOF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOF.Click
        Dim s As String = ""
        Select Case Mode
            Case BExFileSelectMode.SelectExistingFile, BExFileSelectMode.SelectExistingFileForSave
                s = GetExistingFile(txtFilename.Text, oMask)
            Case BExFileSelectMode.SelectNewOrOldFile, BExFileSelectMode.SelectNewOrOldFileForSave
                s = GetNewOrOldFile(txtFilename.Text, oMask)
            Case BExFileSelectMode.SelectFolder, BExFileSelectMode.SelectFolderForSave
                s = GetExistingDir(txtFilename.Text, oMask)
            Case Else
                s = GetExistingFile(txtFilename.Text, oMask)
        End Select

        If s IsNot Nothing Then
            txtFilename.Text = s
            RaiseEvent FileObjectSelected(Me, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Restores the last value when the control loads. It reads whenever the app key is set,
    ''' whatever RegMode is, and then applies the same fallback chain as RegGetValue.
    ''' </summary>
    Private Sub BExFileSelectBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If RegKeyAppKey IsNot Nothing AndAlso RegKeyAppKey.Length > 0 Then
            oFilename = BExCommon.BExRegistryServices.RegistryGet(RegKeyAppKey, RegKeyValueKey & "_FILE", "")
            oFoldername = BExCommon.BExRegistryServices.RegistryGet(RegKeyAppKey, RegKeyValueKey & "_DIR", "c:/")
        End If
        txtFilename.Text = oFilename
        If txtFilename.Text = "" Then
            txtFilename.Text = oFoldername
        End If
        If txtFilename.Text = "" Then
            txtFilename.Text = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()
            Me.Text = BExCommon.BExFileServices.SafeTerminalServerUserDirectory()
        End If

    End Sub

    ''' <summary>
    ''' Keeps Text equal to the box and saves on every change, including each typed character, so
    ''' the registry always holds the latest text.
    ''' </summary>
    Private Sub txtFilename_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilename.TextChanged
        Me.Text = txtFilename.Text
        RegSetValue()
    End Sub

    ''' <summary>
    ''' Raised only after a picker returns a path through the button or SelectObject, never for
    ''' typed edits or property assignments.
    ''' </summary>
    Public Event FileObjectSelected(ByVal e As Object, ByVal args As System.EventArgs)

End Class
End Namespace
