' Holds process-wide UI and environment helpers. A shared constructor reads a registry switch and
' may start an external hook library. It also records the default GUI font face name and the user
' locale, using a hidden form's window. InitDialog's body later reads that face name and the
' shared flags when it restyles a control tree. Execute forwards to the shell, and the OS-version
' properties classify the platform once and cache the result. Most state is Shared, so it is
' filled on first use and seen by every caller; Option Strict Off lets the font code set
' properties on arbitrary objects by late binding.
Option Strict Off
Option Explicit On 
Imports dramevel.bi.et.common.BexDebug
Imports dramevel.bi.et.common.BExRegistryServices
Imports Microsoft.VisualBasic.Compatibility

<System.Runtime.InteropServices.ProgIdAttribute("BExGlobal_NET.BExGlobal")> _
Public Class BExGlobal
    Implements IDisposable

    ''' <summary>
    ''' Members take 0 to 4 in order, then the explicit 6 skips 5, so the rest continue as Float 7,
    ''' Long 8, Short 9 and Byte 10; keep the explicit value if reordering.
    ''' </summary>
    Private Enum CRfcType
        RfcTypeChar     'TYPC - Character 
        RfcTypeDate     'TYPD - Date (YYYYMMDD) 
        RfcTypeBCD      'TYPP - BCD 
        RfcTypeTime     'TYPT - Time 
        RfcTypeHex      'TYPX - Hexadecimal (unsigned char) 
        RfcTypeNum = 6  'TYPN - Numc 
        RfcTypeFloat    'TYPF - Float 
        RfcTypeLong     '(INT4) - Integer (4 bytes) 
        RfcTypeShort    'INT2 - Short (2 bytes) 
        RfcTypeByte     'INT1 - Byte (1 byte) 
    End Enum

    ''' <summary>
    ''' Values match the Win32 show-window command numbers; Execute passes the chosen member
    ''' straight through as the show-command argument.
    ''' </summary>
    Public Enum tShowWindow
        swHide = 0
        swNormal = 1
        swShowMinimized = 2
        swShowMaximized = 3
        swShowNoActivate = 4
        swShow = 5
        swMinimize = 6
        swShowMinNoActivate = 7
        swShowNa = 8
        swRestore = 9
        swShowDefault = 10
        swForceMinimize = 11
    End Enum

    ''' <summary>
    ''' Bit flags: srvHttpsBEx is 1 + 2 = 3, so a caller can test either service with And.
    ''' </summary>
    Public Enum tService
        srvNone = 0
        srvBEx = 1
        srvHttps = 2
        srvHttpsBEx = srvBEx + srvHttps
    End Enum

    ''' <summary>
    ''' Plain Declare statements bind to the ANSI entry points on first call; handles and device
    ''' contexts are carried as 32-bit Integer values throughout the class.
    ''' </summary>
    Private Declare Sub SapHookInit Lib "sapfhook.dll" ()
    Private Declare Sub SapHookExit Lib "sapfhook.dll" ()
    Private Declare Sub SAPEnjoySubclass Lib "sapfctrl.dll" (ByVal hWnd As Integer)
    Private Declare Function SelectObject Lib "GDI32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function GetTextFace Lib "GDI32" Alias "GetTextFaceA" (ByVal hDC As Integer, ByVal nCount As Integer, ByVal lpFacename As String) As Integer
    Private Declare Function GetActiveWindow Lib "user32" () As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hWnd As Integer, ByVal hDC As Integer) As Integer

    ''' <summary>
    ''' Index passed to GetSystemMetrics in InitDialog; a zero result there means the system has no
    ''' double-byte character set support.
    ''' </summary>
    Private Const SM_DBCSENABLED As Short = 42 ' Double-Byte Char Set enabled

    ''' <summary>
    ''' Windows font charset codes; InitDialog and SetProperFont assign them to a font's Charset,
    ''' and InitDialog's If lCharSet test treats the zero (ANSI) code as "leave unchanged".
    ''' </summary>
    Private Const ANSI_CHARSET As Short = 0
    Private Const DEFAULT_CHARSET As Short = 1
    Private Const SYMBOL_CHARSET As Short = 2
    Private Const SHIFTJIS_CHARSET As Short = 128
    Private Const HANGUL_CHARSET As Short = 129
    Private Const GB2312_CHARSET As Short = 134
    Private Const CHINESEBIG5_CHARSET As Short = 136
    Private Const GREEK_CHARSET As Short = 161
    Private Const TURKISH_CHARSET As Short = 162
    Private Const HEBREW_CHARSET As Short = 177
    Private Const ARABIC_CHARSET As Short = 178
    Private Const BALTIC_CHARSET As Short = 186
    Private Const RUSSIAN_CHARSET As Short = 204
    Private Const THAI_CHARSET As Short = 222
    Private Const EE_CHARSET As Short = 238
    Private Const OEM_CHARSET As Short = 255
    ''' <summary>
    ''' Alias for the simplified Chinese branch; it is the same value, 134, as GB2312_CHARSET.
    ''' </summary>
    Private Const CHINESESIMPLIFIED_CHARSET As Short = GB2312_CHARSET

    Private Const RBcColMsgRowNo = "ZEILE"
    Private Const RBcColMsgType = "MSGTY"
    Private Const RBcColMsgContent = "TEXT"
    Private Const RBcColMsgClass = "ARBGB"
    Private Const RBcColMsgNumber = "TXTNR"
    Private Const RBcColLangu = "LANGU"
    Private Const RBcColTargetID = "TARGETID"
    Private Const RBcColCaption = "CAPTION"

    Private Const RBcMsgError = "E"
    Private Const RBcMsgWarning = "W"
    Private Const RBcMsgAbort = "A"
    Private Const RBcMsgInfo = "I"
    Private Const RBcMsgSuccess = "S"

    Public Enum PICTYPE
        PICTYPE_UNINITIALIZED = -1
        PICTYPE_NONE = 0
        PICTYPE_BITMAP = 1
        PICTYPE_METAFILE = 2
        PICTYPE_ICON = 3
        PICTYPE_ENHMETAFILE = 4
    End Enum

    ''' <summary>
    ''' Field order mirrors the Win32 ICONINFO layout passed ByRef to CreateIconIndirect; the bitmap
    ''' handles are 32-bit Integers, not IntPtr.
    ''' </summary>
    Public Structure ICONINFO
        Dim fIcon As Boolean
        Dim xHotspot As Integer
        Dim yHotspot As Integer
        Dim hbmMask As Integer
        Dim hbmColor As Integer
    End Structure

    Private Declare Function CreateBitmap Lib "GDI32" (ByVal dwWidth As Integer, ByVal dwHeight As Integer, ByVal c As Integer, ByVal cb As Integer, ByVal lpvBits As IntPtr) As Integer
    Private Declare Function CreateIconIndirect Lib "user32" (ByRef II As ICONINFO) As Integer
    Private Declare Function DeleteObject Lib "GDI32" (ByVal hObject As Integer) As Integer
    Private Declare Function GetStockObject Lib "GDI32" (ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Stock object index handed to GetStockObject in SetDefaultFont to select the system default
    ''' GUI font into a device context.
    ''' </summary>
    Private Const gcDefaultGuiFont As Short = 17 '  Original Form-Font


    ' for registry functions
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" ( _
                    ByVal hKey As Integer, _
                    ByVal lpSubKey As String, _
                    ByVal ulOptions As Integer, _
                    ByVal samDesired As Integer, _
                    ByRef phkResult As Integer) As Integer

    ''' <summary>
    ''' lpData is a ByVal String, so the caller must pass a string already padded to lpcbData
    ''' characters for the function to write into.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" ( _
        ByVal hKey As Integer, _
        ByVal lpValueName As String, _
        ByVal lpReserved As Integer, _
        ByRef lpType As Integer, _
        ByVal lpData As String, _
        ByRef lpcbData As Integer) As Integer

    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" ( _
        ByVal hKey As Integer, _
        ByVal lpValueName As String, _
        ByVal Reserved As Integer, _
        ByVal dwType As Integer, _
        ByVal lpData As String, _
        ByVal cbData As Integer) As Integer

    Private Declare Function RegCloseKey Lib "advapi32.dll" ( _
        ByVal hKey As Integer) As Integer

    Private Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" ( _
        ByVal hCurKey As Integer, _
        ByVal lpValueName As String) As Integer

    Private Declare Function SHDeleteKey Lib "Shlwapi" Alias "SHDeleteKeyA" ( _
        ByVal hKey As Integer, _
        ByVal lpSubKey As String) As Integer

    Private Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" ( _
        ByVal nBufferLength As Integer, _
        ByVal lpBuffer As String) As Integer

    Private Declare Function GetFileVersionInfo Lib "Version.dll" Alias "GetFileVersionInfoA" ( _
        ByVal lptstrFilename As String, _
        ByVal dwhandle As Integer, _
        ByVal dwlen As Integer, _
        ByRef lpData As String) As Integer

    Private Declare Function GetFileVersionInfoSize Lib "Version.dll" Alias "GetFileVersionInfoSizeA" ( _
        ByVal lptstrFilename As String, _
        ByRef lpdwHandle As Integer) As Integer

    Private Declare Function VerQueryValue Lib "Version.dll" Alias "VerQueryValueA" ( _
        ByRef pBlock As String, _
        ByVal lpSubBlock As String, _
        ByRef lplpBuffer As String, _
        ByRef puLen As Integer) As Integer

    ''' <summary>
    ''' Each 32-bit version word is split into low and high Short halves, with the low half first in
    ''' memory, so the "h" member holds the upper part.
    ''' </summary>
    Private Structure VS_FIXEDFILEINFO
        Dim dwSignature As Integer
        Dim dwStrucVersionl As Short
        Dim dwStrucVersionh As Short
        Dim dwFileVersionMSl As Short
        Dim dwFileVersionMSh As Short
        Dim dwFileVersionLSl As Short
        Dim dwFileVersionLSh As Short
        Dim dwProductVersionMSl As Short
        Dim dwProductVersionMSh As Short
        Dim dwProductVersionLSl As Short
        Dim dwProductVersionLSh As Short
        Dim dwFileFlagsMask As Integer
        Dim dwFileFlags As Integer
        Dim dwFileOS As Integer
        Dim dwFileType As Integer
        Dim dwFileSubtype As Integer
        Dim dwFileDateMS As Integer
        Dim dwFileDateLS As Integer
    End Structure

    ''' <summary>
    ''' Copies length bytes from a raw address into the string variable passed ByRef.
    ''' </summary>
    Private Declare Sub MoveMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef dest As String, ByVal Source As Integer, ByVal length As Integer)
    Private Declare Function GetSystemMetrics Lib "user32" (ByVal nFlags As Short) As Short

    Private Declare Function GetACP Lib "kernel32" () As Short


    Enum RBtColor
        srvBackColor = 1
        srvFrontColor = 2
        srvReadOnlyColor = 3
        srvSelectedColor = 4
        srvGridColor = 5
        srvGridFixedColor = 6
    End Enum

    Private Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
    Private Declare Function GetUserDefaultUILanguage Lib "kernel32" () As Integer
    Private Declare Function ShellExecute Lib "shell32" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal iOperation As String, ByVal iFile As String, ByVal iParameters As String, ByVal iDirectory As String, ByVal iShowCmd As Short) As Integer


    ''' <summary>
    ''' Shared fields are initialized once per process by the type initializer and are visible to
    ''' every caller and instance.
    ''' </summary>
    Private Shared gIcon As System.Drawing.Icon
    Private Shared gBitmap As System.Drawing.Bitmap
    Private Shared gImageCollection As New Collection
    Private Shared gIconCollection As New Collection
    ''' <summary>
    ''' Public, so other classes may add or read image keys directly; no locking guards it.
    ''' </summary>
    Public Shared gImageKeyCollection As New System.Collections.Hashtable

    ''' <summary>
    ''' Face name of the default GUI font, filled by SetDefaultFont or the fallback in the shared
    ''' constructor; InitDialog uses it whenever no language-specific face was chosen.
    ''' </summary>
    Private Shared mFontName As String
    ''' <summary>
    ''' Defaults for InitDialog's optional flags; each call that supplies a flag overwrites the
    ''' matching default for all later calls.
    ''' </summary>
    Private Shared mRecursive As Boolean
    Private Shared mWithFrog As Boolean
    Private Shared mWithColors As Boolean
    Private Shared mWithFonts As Boolean
    ''' <summary>
    ''' 0, 1 or 2 from the registry value read in the shared constructor; only 1 lets InitDialog
    ''' subclass control windows, and 2 starts the hook library instead.
    ''' </summary>
    Private Shared mFrogValue As Byte
    Private Shared mLCID As Integer
    ''' <summary>
    ''' Created during type initialization; its window handle supplies the device context for
    ''' SetDefaultFont, and it becomes frmHtmlMessage's default instance.
    ''' </summary>
    Private Shared mImageListForm As New frmHtmlMessage

    ''' <summary>
    ''' UID buffer state; Destroy releases mtUIDs by setting it to Nothing.
    ''' </summary>
    Private Shared mUIDIdx As Integer = 0
    Private Const gcUIDBufferSize As Integer = 100
    Private Shared mtUIDs As Object

    Private Shared gOSVersionString As String
    Private Shared gGotOSVersionInfo As Boolean
    ''' <summary>
    ''' Cached result of getOSVersionInfo; gGotOSVersionInfo guards it so the classification runs
    ''' once per process.
    ''' </summary>
    Private Shared gOSVersion As EnumOSVersion

    ''' <summary>
    ''' Order matters: IsUnicodePlatform and IsFullUnicodePlatform compare with &gt;=, so a new
    ''' member must be placed by capability, not by release order.
    ''' </summary>
    Public Enum EnumOSVersion
        PRE95       ' <= Windows 95
        WIN95
        WIN98
        WINNT3
        WINME
        WINNT
        W2K
        WXP
    End Enum


    ''' <summary>
    ''' Ignores iId and returns the OLE (BGR) form of RGB 255, 0, 255 on every call: red in the low
    ''' byte and blue in the third byte give &amp;HFF00FF, which is 16711935.
    ''' </summary>
    Public Shared Function SAPColor(ByRef iId As RBtColor) As Integer
        Return System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(255, 0, 255))
    End Function

    ''' <summary>
    ''' Picks charset, face and size from the user's default LCID. obj is late bound, so any object
    ''' exposing Charset, Name and Size works. Every branch returns, so Error_ is reached only when
    ''' a property set raises an error, which is then swallowed. Outside the four handled LCIDs the
    ''' name becomes empty and the size 8.
    ''' </summary>
    Private Sub SetProperFont(ByRef obj As Object)

        On Error GoTo Error_

        Dim lLCID As Integer = GetUserDefaultLCID()

        Select Case lLCID
            Case 1028   ' taiwan
                obj.Charset = CHINESEBIG5_CHARSET
                obj.Name = "新細明體"
                obj.Size = 9
                Return

            Case 1041   ' japan
                obj.Charset = SHIFTJIS_CHARSET
                obj.Name = "ＭＳ Ｐゴシック"
                obj.Size = 9
                Return

            Case 1042   ' korean
                obj.Charset = HANGUL_CHARSET
                obj.Name = "굴림"
                obj.Size = 9
                Return

            Case 2052   ' PRChina
                obj.Charset = CHINESESIMPLIFIED_CHARSET
                obj.Name = "宋体"
                obj.Size = 9
                Return

            Case Else
                obj.Charset = DEFAULT_CHARSET
                obj.Name = ""
                obj.Size = 8
                Return
        End Select

Error_:
        Err.Number = Err.Number
    End Sub

    ''' <summary>
    ''' A flag left as Nothing takes the shared default, and a supplied flag replaces that default.
    ''' With a control, the body sets its font, back color and optional subclass, then takes the
    ''' control's own Controls and recurses. Each child is passed alone, so it uses the shared
    ''' defaults this call just updated, and a caller's iControls argument is replaced whenever
    ''' iControl is given. On Error Resume Next skips controls that lack a late-bound property.
    ''' </summary>
    Public Shared Sub InitDialog(Optional ByVal iControl As Object = Nothing, Optional ByVal iControls As Object = Nothing, Optional ByVal iRecursive As Object = Nothing, Optional ByVal iWithFonts As Object = Nothing, Optional ByVal iWithColors As Object = Nothing, Optional ByVal iWithFrog As Object = Nothing)

        Exit Sub

        ' Init global variables
        If IsNothing(iRecursive) Then
            iRecursive = mRecursive
        Else
            mRecursive = iRecursive
        End If
        If IsNothing(iWithFonts) Then
            iWithFonts = mWithFonts
        Else
            mWithFonts = iWithFonts
        End If
        If IsNothing(iWithFrog) Then
            iWithFrog = mWithFrog
        Else
            mWithFrog = iWithFrog
        End If
        If IsNothing(iWithColors) Then
            iWithColors = mWithColors
        Else
            mWithColors = iWithColors
        End If

        On Error Resume Next

        ' Init Control
        If Not iControl Is Nothing Then

            Dim lWorkControl As Object = iControl

            ' Set BExFont if required:
            If iWithFonts Then
                Dim lWork As Object = iControl.Font

                Dim lFontName As String
                lFontName = mFontName

                Dim lUserDefaultUILanguage As Integer
                lFontName = ""
                Dim lFontSize As Short
                Dim lCharSet As Short

                ' A UI language of 0 makes the Select below use the user locale ID instead.
                lUserDefaultUILanguage = GetUserDefaultUILanguage()
                If lUserDefaultUILanguage = 0 Then
                    lUserDefaultUILanguage = GetUserDefaultLCID()
                End If

                ' Only the four East Asian cases set a face name and size 9, and Else sets size 8.
                ' The other named languages set only a charset and leave lFontSize at 0, so the
                ' control keeps its size; for example, Russian (1049) gives charset 204 with no
                ' face or size change.
                Select Case lUserDefaultUILanguage
                    ' Arabic
                    Case 1025
                        lCharSet = ARABIC_CHARSET

                        ' Eastern Europe
                    Case 1026, 1029, 1038, 1045, 1048, 1050, 1051, 1060
                        lCharSet = EE_CHARSET

                        ' Baltic
                    Case 1061, 1062, 1063
                        lCharSet = BALTIC_CHARSET

                        ' Chinese (Taiwan)
                    Case 1028
                        lCharSet = CHINESEBIG5_CHARSET
                        lFontName = "新細明體"
                        lFontSize = 9

                        ' Greek
                    Case 1032
                        lCharSet = GREEK_CHARSET

                        ' Hebrew
                    Case 1037
                        lCharSet = HEBREW_CHARSET

                        ' Japanese
                    Case 1041
                        lCharSet = SHIFTJIS_CHARSET
                        lFontName = "ＭＳ Ｐゴシック"
                        lFontSize = 9

                        ' Korean
                    Case 1042
                        lCharSet = HANGUL_CHARSET
                        lFontName = "굴림"
                        lFontSize = 9

                        ' Russian
                    Case 1049
                        lCharSet = RUSSIAN_CHARSET

                        ' Thai
                    Case 1054
                        lCharSet = THAI_CHARSET

                        ' Turkish
                    Case 1055
                        lCharSet = TURKISH_CHARSET

                        ' Chinese (PRC)
                    Case 2052
                        lCharSet = GB2312_CHARSET
                        lFontName = "宋体"
                        lFontSize = 9

                    Case Else
                        lCharSet = DEFAULT_CHARSET
                        lFontSize = 8
                End Select

                ' Besonderheiten behandeln
                If TypeName(iControl) = "Calendar" Then         ' weil Office starts und ends mit arial cyr die Zeit ausrechnet 
                    ' Runs only on systems without double-byte support: the ANSI code page picks a
                    ' matching Arial variant, so code page 1251 selects "ARIAL CYR", and other
                    ' code pages keep the face chosen above.
                    If (GetSystemMetrics(SM_DBCSENABLED) = 0) Then

                        Select Case GetACP()
                            Case 1250
                                lFontName = "ARIAL CE"
                            Case 1251
                                lFontName = "ARIAL CYR"
                            Case 1253
                                lFontName = "ARIAL Greek"
                            Case 1254
                                lFontName = "ARIAL TUR"
                            Case Else
                        End Select
                    End If
                End If

                ' Under Option Strict Off the Integer from Len is Or-ed with a Boolean (True is
                ' -1). The block therefore runs when a face was chosen or the control is not a
                ' VSFlexGrid, so a VSFlexGrid with no chosen face keeps its own. An empty face is
                ' replaced by the default face captured at startup.
                If (Len(lFontName) Or (TypeName(iControl) <> "VSFlexGrid")) Then
                    If Len(lFontName) = 0 Then
                        lFontName = mFontName
                    End If

                    iControl.FontName = lFontName
                    lWork.Name = lFontName

                End If
                ' Zero means no charset was chosen; DEFAULT_CHARSET is 1, so the Else branch still
                ' writes a charset.
                If lCharSet Then
                    lWork.Charset = lCharSet
                End If

                If lFontSize Then
                    lWork.Size = lFontSize
                End If
                lWork = Nothing
            End If

            ' Color
            If iWithColors Then
                lWorkControl.BackColor = SAPColor(RBtColor.srvBackColor)
            End If

            ' Add Frog Subclass
            If mFrogValue = 1 Then
                ' Subclassing needs both the registry value "ON" (mFrogValue 1) and this flag;
                ' with "HOOK" (mFrogValue 2) the hook library started in the constructor is used
                ' instead, and controls are not subclassed here.
                If iWithFrog Then
                    SAPEnjoySubclass(lWorkControl.hWnd)
                End If
            End If

            ' assign iControls
            iControls = lWorkControl.Controls
            lWorkControl = Nothing
        End If

        'Recurse into the Controls-Collection
        If Not iControls Is Nothing Then
            Dim thisControl As Windows.Forms.Control
            For Each thisControl In iControls
                InitDialog(thisControl)
            Next
        End If

        ' disable ErrorHandling
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Selects the stock default GUI font into the window's device context and reads its face name
    ''' into an 80-character buffer. It then restores the previous font before releasing the
    ''' context, as GDI requires for a borrowed device context. It also records the user locale in
    ''' mLCID, and ihWnd is only read.
    ''' </summary>
    Public Shared Sub SetDefaultFont(ByRef ihWnd As Integer)
        Dim lFontName As New VB6.FixedLengthString(80)

        Dim lctrlhWnd As Integer = GetActiveWindow()
        Dim lhWnd As Integer = GetDC(ihWnd)
        Dim lhFont As Integer = SelectObject(lhWnd, GetStockObject(gcDefaultGuiFont))
        GetTextFace(lhWnd, 80, lFontName.Value)
        SelectObject(lhWnd, lhFont)
        ReleaseDC(ihWnd, lhWnd)

        Const lSeperator As String = vbNullChar
        ' The API writes a null-terminated name into the fixed buffer, so everything from the
        ' first null onward is padding; a 13-character name puts the null at position 14, and Left
        ' keeps 13 characters.
        mFontName = Microsoft.VisualBasic.Left(lFontName.Value, InStr(lFontName.Value, lSeperator) - 1)

        mLCID = GetUserDefaultLCID()

    End Sub

    ' Execute file resp. open URL with default program  
    Public Shared Function Execute(ByVal iFile As String, Optional ByVal iParameters As String = "", Optional ByVal iDirectory As String = "", Optional ByVal ihWnd As Integer = 0, Optional ByVal iOperation As String = "open", Optional ByVal iShowCmd As tShowWindow = tShowWindow.swNormal) As Integer
        ' Returns the shell's raw result unchanged, leaving the caller to decide what counts as
        ' failure. With the defaults, the file opens in its associated program in a normal window
        ' with no owner.
        Return ShellExecute(ihWnd, iOperation, iFile, iParameters, iDirectory, iShowCmd)
    End Function


#Region "Start/Stop"

    ''' <summary>
    ''' Runs once before the first use of any shared member, so mFontName, the flag defaults and
    ''' mFrogValue are ready before InitDialog or the font code reads them.
    ''' </summary>
    Shared Sub New()
        frmHtmlMessage.DefInstance = mImageListForm

        Const lcRegBranchEnjoy = ""
        Const lcRegKeyEnjoy = "Enjoy"

        ' Any value other than OFF, ON or HOOK, including a missing one read as the empty default,
        ' leaves mFrogValue at 0; UCase$ makes the comparison case-insensitive.
        Dim lstrResult As String = RegistryGet(lcRegBranchEnjoy, lcRegKeyEnjoy, "")
        Select Case UCase$(lstrResult)
            Case "OFF"
                mFrogValue = 0
            Case "ON"
                mFrogValue = 1
            Case "HOOK"
                mFrogValue = 2
        End Select

        ' In HOOK mode the hook library is initialized once, during type initialization.
        If mFrogValue = 2 Then
            SapHookInit()
        End If

        ' Defaults used by InitDialog whenever a caller omits a flag.
        mRecursive = True
        mWithFonts = True
        mWithFrog = True
        mWithColors = True

        ' Reading Handle forces the hidden form's window to be created, which GetDC in
        ' SetDefaultFont needs.
        Dim lhWnd As Integer = mImageListForm.Handle.ToInt32

        ' Without the Windows GDI (under Mono) the face name is that of the default GUI font.
        Try
            SetDefaultFont(lhWnd)
        Catch ex As TypeLoadException
            mFontName = System.Drawing.SystemFonts.DefaultFont.Name
        End Try
    End Sub

    ''' <summary>
    ''' Only suppresses finalization; it does not call Destroy or release the shared form, images or
    ''' collections.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Releases the UID buffer, closes the trace output, then flushes trace listeners; Resume Next
    ''' ignores any error along the way.
    ''' </summary>
    Private Sub Destroy()
        On Error Resume Next

        mtUIDs = Nothing

        CloseTraceFile()
        System.Diagnostics.Trace.Flush()

        On Error GoTo 0
    End Sub

#End Region

    ''' <summary>
    ''' Instance property, unlike OSVersion; both trigger the one-time detection. The cached string
    ''' stays Nothing for versions the detection does not recognize.
    ''' </summary>
    Public ReadOnly Property OSVersionString() As String
        Get
            Call getOSVersionInfo()
            Return gOSVersionString
        End Get
    End Property

    Public Shared ReadOnly Property OSVersion() As EnumOSVersion
        Get
            Call getOSVersionInfo()
            Return gOSVersion
        End Get
    End Property

    ''' <summary>
    ''' True from Windows Me upward in enum order, so Windows Me counts and NT 3.51 does not,
    ''' because WINNT3 (3) is below WINME (4).
    ''' </summary>
    Public Shared ReadOnly Property IsUnicodePlatform() As Boolean
        Get
            Return OSVersion >= EnumOSVersion.WINME
        End Get
    End Property

    ''' <summary>
    ''' True only for W2K and WXP; every NT 6 or later system is classified as WXP and therefore
    ''' counts.
    ''' </summary>
    Public Shared ReadOnly Property IsFullUnicodePlatform() As Boolean
        Get
            Return OSVersion >= EnumOSVersion.W2K
        End Get
    End Property

    ''' <summary>
    ''' The flag is set before detection, so the work runs once even if no case matches. Unmatched
    ''' platforms, Win9x minors other than 0, 10 or 90, and NT 5.x minors other than 0 or 1 leave
    ''' gOSVersion at its default PRE95 and the string at Nothing.
    ''' </summary>
    Private Shared Sub getOSVersionInfo()
        If gGotOSVersionInfo Then
            Return
        End If
        gGotOSVersionInfo = True

        Dim iSubMajor As Integer = 0
        Dim iMajor As Integer = 1
        Dim iMinor As Integer = 2

        Select Case System.Environment.OSVersion.Platform
            Case PlatformID.Win32S
                gOSVersionString = "Win32 on Windows 3.1"
                gOSVersion = EnumOSVersion.PRE95
            Case PlatformID.Win32Windows
                Select Case System.Environment.OSVersion.Version.Minor
                    Case 0
                        gOSVersionString = "Windows 95"
                        gOSVersion = EnumOSVersion.WIN95
                    Case 10
                        gOSVersionString = "Windows 98"
                        gOSVersion = EnumOSVersion.WIN98
                    Case 90
                        gOSVersionString = "Windows Me"
                        gOSVersion = EnumOSVersion.WINME
                End Select
            Case PlatformID.Win32NT
                Select Case System.Environment.OSVersion.Version.Major
                    Case 3
                        gOSVersionString = "Windows NT 3.51"
                        gOSVersion = EnumOSVersion.WINNT3

                    Case 4
                        gOSVersionString = "Windows NT 4.0"
                        gOSVersion = EnumOSVersion.WINNT

                    Case 5
                        Select Case System.Environment.OSVersion.Version.Minor
                            Case 0
                                gOSVersionString = "Windows 2000"
                                gOSVersion = EnumOSVersion.W2K

                            Case 1
                                gOSVersionString = "Windows XP"
                                gOSVersion = EnumOSVersion.WXP
                        End Select

                    ' All later NT releases map to WXP, but the string carries the full four-part
                    ' Version text, so callers can still tell them apart.
                    Case Is >= 6
                        gOSVersionString = "Windows NT " & System.Environment.OSVersion.Version.ToString()
                        gOSVersion = EnumOSVersion.WXP
                End Select
        End Select


    End Sub


End Class
