Imports System.Runtime.InteropServices
Imports System.Text
Imports javaSpy.frmNetStats

''' <summary>
''' The Windows API declarations of the program, in one place. Where Windows is absent the build
''' compiles the stand-in module of the same name in stubs/ instead (see README).
''' </summary>
Friend Module modWinAPI

    ' IP Helper, for frmNetSpy
    Friend Declare Function GetTcpTable Lib "IPhlpAPI" (ByVal pTcpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer
    ''' <summary>
    ''' pdwSize is in and out: when the byte buffer is too small the call fails and writes the size
    ''' it needs, so callers can call once to size the buffer and again to fill it. A nonzero bOrder
    ''' asks for a sorted table. GetTcpTable behaves the same way.
    ''' </summary>
    Friend Declare Function GetUdpTable Lib "IPhlpAPI" (ByVal pUdpTable() As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer

    ' IP Helper, for frmNetStats
    Friend Declare Function GetIpStatistics Lib "IPhlpAPI" (ByRef pStats As MIB_IPSTATS) As Integer
    ''' <summary>
    ''' ByRef passes the structure's address, and the call writes the counters into it. The
    ''' structures are declared in frmNetStats.
    ''' </summary>
    Friend Declare Function GetIcmpStatistics Lib "IPhlpAPI" (ByRef pStats As MIBICMPINFO) As Integer
    ''' <summary>
    ''' The structure is filled in place through ByRef, as with GetIcmpStatistics.
    ''' </summary>
    Friend Declare Function GetTcpStatistics Lib "IPhlpAPI" (ByRef pStats As MIB_TCPSTATS) As Integer
    Friend Declare Function GetUdpStatistics Lib "IPhlpAPI" (ByRef pStats As MIB_UDPSTATS) As Integer

    ' user32, for clsWindowObject
    Friend Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    ''' <summary>
    ''' Sequential layout keeps the fields in native order (left, top, right, bottom); reordering
    ''' them would scramble what GetWindowRect writes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' The delegate is only needed while the call runs, since EnumWindows calls back synchronously
    ''' before it returns.
    ''' </summary>
    Friend Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Friend Declare Function EnumChildWindows Lib "user32" (ByVal hWndParent As IntPtr, ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Friend Declare Function GetWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr
    Friend Declare Function GetParent Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Friend Declare Function SetParent Lib "user32" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
    ''' <summary>
    ''' Auto picks the wide-character entry point on Unicode Windows, and the StringBuilder is
    ''' marshaled as a writable buffer of its capacity.
    ''' </summary>
    Friend Declare Auto Function GetWindowText Lib "user32" (ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
    Friend Declare Auto Function GetWindowTextLength Lib "user32" (ByVal hWnd As IntPtr) As Integer
    Friend Declare Auto Function GetClassName Lib "user32" (ByVal hWnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer
    ''' <summary>
    ''' The native BOOL is marshaled to Boolean, with any nonzero value read as True.
    ''' </summary>
    Friend Declare Function IsWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function IsWindowVisible Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function IsWindowEnabled Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function EnableWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
    ''' <summary>
    ''' Returns the thread id and writes the process id through the ByRef argument.
    ''' </summary>
    Friend Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Friend Declare Function GetWindowRect Lib "user32" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    ''' <summary>
    ''' The return value reports whether the window was visible before, not whether the call
    ''' succeeded.
    ''' </summary>
    Friend Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Friend Declare Function SetWindowPos Lib "user32" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    ''' <summary>
    ''' IntPtr parameters and result keep the native pointer width on both 32- and 64-bit processes.
    ''' </summary>
    Friend Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' Returns as soon as the message is queued, without waiting for the target to handle it.
    ''' </summary>
    Friend Declare Auto Function PostMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    Friend Declare Function GetMenu Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Friend Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As IntPtr) As Integer
    Friend Declare Function GetMenuItemID Lib "user32" (ByVal hMenu As IntPtr, ByVal nPos As Integer) As Integer
    Friend Declare Function GetSubMenu Lib "user32" (ByVal hMenu As IntPtr, ByVal nPos As Integer) As IntPtr
    ''' <summary>
    ''' uFlag decides how uIDItem is read: MF_BYPOSITION, as clsWindowObject passes, makes it a
    ''' position rather than a command id.
    ''' </summary>
    Friend Declare Auto Function GetMenuString Lib "user32" (ByVal hMenu As IntPtr, ByVal uIDItem As Integer, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer, ByVal uFlag As Integer) As Integer

End Module
