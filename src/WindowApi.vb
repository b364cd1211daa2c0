' Gathers the user32 window calls and constants the program uses behind one class. The four shared
' functions pass their arguments unchanged to WinApiStandIn.User32 and return its result, while
' SendMessage, SetForegroundWindow and EnumWindows bind directly to user32 through Declare. No
' state is kept between calls.
Option Strict Off
Option Explicit On


Friend Class WindowApi
	
	''' <summary>
	''' Pair with GetWindowLong: read the style with GWL_EXSTYLE, change bits, then write the whole
	''' value back, since this replaces the value rather than merging.
	''' </summary>
	Public Shared Function SetWindowLong(ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
		Return WinApiStandIn.User32.SetWindowLong(hWnd, nIndex, dwNewLong)
	End Function
	Public Shared Function GetWindowLong(ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer
		Return WinApiStandIn.User32.GetWindowLong(hWnd, nIndex)
	End Function
	Public Shared Function FindWindowEx(ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
		Return WinApiStandIn.User32.FindWindowEx(hwndParent, hwndChildAfter, lpszClass, lpszWindow)
	End Function
	Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
		Return WinApiStandIn.User32.FindWindow(lpClassName, lpWindowName)
	End Function
	Public Declare Function SendMessage Lib "user32.dll"  Alias "SendMessage"(ByVal hWnd As Integer, ByVal wMsg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
	Public Declare Function SetForegroundWindow Lib "user32.dll"  Alias "SetForegroundWindow"(ByVal hWnd As Integer) As Integer
	
	''' <summary>
	''' EnumWindows calls this once per top-level window, passing its own lParam through; returning
	''' zero stops the enumeration.
	''' </summary>
	Delegate Function EnumWindowsProc(ByVal hWnd As Integer, ByVal lParam As Integer) As Integer
	Public Declare Function EnumWindows Lib "user32"  Alias "EnumWindows"(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As Integer) As Integer
	
	' Constants that we need for windows GUI...
	Public Const WM_SYSCOMMAND As Integer = &H112 'Constant for the Window Message
	''' <summary>
	''' Passed as wParam with WM_SYSCOMMAND through SendMessage to make a window maximize or
	''' minimize.
	''' </summary>
	Public Const SC_MAXIMIZE As Integer = &HF030 'Constant for Maximize Window
	Public Const SC_MINIMIZE As Integer = &HF020 'Constant for Minimize Window
	Public Const GWL_EXSTYLE As Integer = -20 'Constant for Extended Window Style
	
	Private Const NoResizeFlag As Integer = &H80 'Flag for cannot resize
	Private Const ResizeFlag As Integer = &H40000 'Flag for can resize (used for first hide)
	
	Public Const SW_HIDE As Integer = 0
	Public Const SW_SHOWNORMAL As Integer = 1
	Public Const SW_SHOWMINIMIZED As Integer = 2
	Public Const SW_SHOWMAXIMIZED As Integer = 3
	Public Const SW_SHOWNOACTIVATE As Integer = 4
	Public Const SW_SHOW As Integer = 5
End Class
