' Gathers user32 entry points, a structure and message constants for finding windows, replacing a
' window procedure, setting cursors and tracking mouse hover and leave. The class cannot be
' instantiated, so its members are reached through the type name.
Imports System.Runtime.InteropServices

Friend NotInheritable Class BExWinAPI

	''' <summary>
	''' Mirrors the Win32 TRACKMOUSEEVENT layout; cbSize must hold the structure's size before
	''' TrackMouseEvent is called.
	''' </summary>
	<StructLayout( LayoutKind.Sequential, CharSet:=CharSet.Unicode )> _
	Public Structure TRACKMOUSEEVENTs

		<MarshalAs(UnmanagedType.U4)> Dim cbSize As Int32
		<MarshalAs(UnmanagedType.U4)> Dim dwFlags As Int32
		Dim hwndTrack As IntPtr
		<MarshalAs(UnmanagedType.U4)> Dim dwHoverTime As Int32
	End Structure

	Friend Declare Function GetWindow32 Lib "USER32" Alias "GetWindow" (ByVal hWnd As IntPtr, ByVal wCmd As Int32) As IntPtr

	''' <summary>
	''' The caller supplies a string buffer of nmaxCount characters; the return value is the number
	''' of characters copied.
	''' </summary>
	Friend Declare Function GetClassName32 Lib "USER32" Alias "GetClassNameA" (ByVal hWnd As IntPtr, ByVal lpClassName As String, ByVal nmaxCount As Int32) As Int32

	Friend Declare Function CallWindowProc Lib "USER32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Int32, ByVal hWnd As Int32, ByVal Msg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32

	Friend Declare Function DragDetect Lib "user32.dll" (ByVal hWnd As Int32, ByVal pnt As Int32) As Int32

	<DllImport("user32.dll", EntryPoint:="FindWindow")> _
	Friend Shared Function FindWindow(ByVal strClassName As String, ByVal strWindowName As String) As Integer
	End Function

	<DllImport("user32.dll", EntryPoint:="FindWindowEx")> _
	Friend Shared Function FindWindowEx(ByVal hwndParent As Int32, ByVal hwndChildAfter As Int32, ByVal lpszClass As String, ByVal lpszWindow As String) As Int32
	End Function

	Friend Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As Point) As Int32

	<DllImport("user32.dll", EntryPoint:="LoadCursorFromFile")> _
	Friend Shared Function LoadCursorFromFile(ByVal iFileName As String) As Integer
	End Function

	Friend Declare Function SetCursor Lib "user32" (ByVal iCursor As Int32) As Int32

	''' <summary>
	''' Passing cGWL_WNDPROC installs the delegate as the window procedure and returns the previous
	''' one, which CallWindowProc needs to forward messages; the delegate must stay referenced while
	''' installed, or the garbage collector may free it.
	''' </summary>
	Friend Declare Function SetWindowLong Lib "USER32.DLL" Alias "SetWindowLongA" (ByVal hwnd As Int32, _
				                         ByVal attr As Int32, ByVal lVal As SubClassProcDelegate) As Int32
	''' <summary>
	''' Same entry point taking a raw value, for putting a previous procedure back.
	''' </summary>
	Friend Declare Function SetWindowLongFromPointer Lib "USER32.DLL" Alias "SetWindowLongA" (ByVal hwnd As Int32, ByVal attr As Int32, ByVal lVal As Int32) As Int32

	Public Delegate Function SubClassProcDelegate(ByVal hwnd As Int32, ByVal msg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32

	<DllImport("user32.dll", EntryPoint:="TrackMouseEvent")> _
	Public Shared Function TrackMouseEvent(<MarshalAs(UnmanagedType.Struct)> ByRef lpEventTrack As TRACKMOUSEEVENTs) As Int32
	End Function

	Public Const cGWL_WNDPROC As Int32 = -4

	Public Const cWM_NCHITTEST As Int32 = &H84
	Public Const cHTCLIENT As Int32 = 1
	Public Const cWM_MOUSEMOVE As Int32 = &H200
	Public Const cWM_LBUTTONDOWN As Int32 = &H201
	Public Const cWM_LBUTTONDBLCLK As Int32 = &H203
	Public Const cWM_RBUTTONDOWN As Int32 = &H204
	Public Const cWM_LBUTTONUP As Int32 = &H202
	Public Const cWM_NCMOUSEMOVE As Int32 = &HA0
	Public Const cWM_SETCURSOR As Int32 = &H20
	Public Const cWM_MOUSELEAVE As Int32 = &H2A3
	''' <summary>
	''' Flags for TRACKMOUSEEVENTs.dwFlags; leave tracking ends with WM_MOUSELEAVE, or with
	''' WM_NCMOUSELEAVE when the non-client flag is set.
	''' </summary>
	Public Const cTME_LEAVE As Int16 = &H2
	Public Const cTME_NONCLIENT As Int16 = &H10
	Public Const cWM_NCMOUSELEAVE As Int32 = &H2A2

	Public Const cMK_LBUTTON As Int32 = &H1

	''' <summary>
	''' Private, so no instance can be created.
	''' </summary>
	Private Sub New()
	End Sub

End Class
