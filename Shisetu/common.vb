' Provides one shared DAO database engine, plus Win32 declarations and constants for the rest of
' the program. The API entries cover these tasks: finding the Windows and special folders, writing
' INI sections, and opening files through the shell. They also cover closing a window found by
' title with WM_CLOSE, and waiting for a process to end. For that wait, a handle comes from
' OpenProcess, goes to WaitForSingleObject, then is released with CloseHandle, in that order.
' Declares without the Unicode keyword marshal strings as ANSI.
Imports System.Runtime.InteropServices

Friend Module UpgradeSupport
    ''' <summary>
    ''' Module fields are created on first use of the module, so every caller shares this single
    ''' engine instance.
    ''' </summary>
    Friend DAODBEngine_definst As New DAO.DBEngine
End Module

Friend Module WinApi
    '------------------------------'
    ' WM_CLOSEメッセージの定数宣言
    '------------------------------'
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias _
    "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' lpString holds key=value pairs, each ended by a null character, with one extra null at the
    ''' end; the call replaces the whole named section in lpFileName.
    ''' </summary>
    Public Declare Function WritePrivateProfileSection Lib "kernel32" Alias _
    "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' The A form passes strings as ANSI, while the W form below is declared Unicode so paths
    ''' outside the ANSI code page are kept; a result above 32 means success.
    ''' </summary>
    Public Declare Function ShellExecuteA Lib "SHELL32" (ByVal hwd As Integer, ByVal ope As String, ByVal file As String, ByVal para As String, ByVal cdir As String, ByVal show As Integer) As Integer
    Public Declare Unicode Function ShellExecuteW Lib "SHELL32" (ByVal hwd As Integer, ByVal ope As String, ByVal file As String, ByVal para As String, ByVal cdir As String, ByVal show As Integer) As Integer
    ''' <summary>
    ''' Passing Nothing for lpClassName matches on the window title alone; the handle found is what
    ''' SendMessage receives with WM_CLOSE.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' lParam is ByRef, so the address of the caller's Integer is passed rather than its value.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Public Const WM_CLOSE = &H10


    ''' <summary>
    ''' Access right that lets OpenProcess read a process's exit code, which is compared with
    ''' STILL_ACTIVE.
    ''' </summary>
    Public Const PROCESS_QUERY_INFORMATION As Short = &H400
    ''' <summary>
    ''' STILL_ACTIVE (259) is the exit code a process reports while it is still running.
    ''' </summary>
    Public Const STILL_ACTIVE As Short = &H103
    ''' <summary>
    ''' &amp;HFFFFS is -1 as a Short; widened to WaitForSingleObject's Integer timeout it becomes
    ''' &amp;HFFFFFFFF, the wait-forever value.
    ''' </summary>
    Public Const INFINITE As Short = &HFFFFS

    '---------------------'
    ' GetSpecialFolder用
    '---------------------'
    Public Const CSIDL_DESKTOP As Short = 0
    Public Const CSIDL_PROGRAMS As Short = 2
    Public Const CSIDL_CONTROLS As Short = 3
    Public Const CSIDL_PRINTERS As Short = 4
    Public Const CSIDL_PERSONAL As Short = 5
    Public Const CSIDL_FAVORITES As Short = 6
    Public Const CSIDL_STARTUP As Short = 7
    Public Const CSIDL_RECENT As Short = 8
    Public Const CSIDL_SENDTO As Short = 9
    Public Const CSIDL_BITBUCKET As Short = 10
    Public Const CSIDL_STARTMENU As Short = 11
    Public Const CSIDL_DESKTOPDIRECTORY As Short = &H10
    Public Const CSIDL_DRIVES As Short = &H11
    Public Const CSIDL_NETWORK As Short = &H12
    Public Const CSIDL_NETHOOD As Short = &H13
    Public Const CSIDL_FONTS As Short = &H14
    Public Const CSIDL_TEMPLATES As Short = &H15
    Public Const BIF_RETURNONLYFSDIRS As Short = &H1
    Public Const BIF_DONTGOBELOWDOMAIN As Short = &H2
    Public Const BIF_STATUSTEXT As Short = &H4
    Public Const BIF_RETURNFSANCESTORS As Short = &H8
    Public Const BIF_EDITBOX As Short = &H10
    Public Const BIF_VALIDATE As Short = &H20
    Public Const BIF_NEWDIALOGSTYLE As Short = &H40
    ''' <summary>
    ''' Evaluates to &amp;H50, the new dialog style combined with the edit box flag.
    ''' </summary>
    Public Const BIF_USENEWUI As Short = ((&H40) + (&H10))
    Public Const BIF_BROWSEINCLUDEURLS As Short = &H80
    Public Const BIF_BROWSEFORCOMPUTER As Short = &H1000
    Public Const BIF_BROWSEFORPRINTER As Short = &H2000
    Public Const BIF_BROWSEINCLUDEFILES As Short = &H4000
    Public Const BIF_SHAREABLE As Short = &H8000S
    Public Const WM_USER As Short = &H400
    ''' <summary>
    ''' Evaluates to &amp;H466 (1024 + 102 = 1126), the message that preselects a folder in the
    ''' browse dialog.
    ''' </summary>
    Public Const BFFM_SETSELECTIONA As Integer = (WM_USER + 102)
    Public Const BFFM_INITIALIZED As Short = 1

    ''' <summary>
    ''' The result is never assigned, so the callback returns 0 for every message.
    ''' </summary>
    Public Function BrowseCallbackProc(ByVal hWnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer
        If uMsg = BFFM_INITIALIZED Then
        End If
    End Function
    ''' <summary>
    ''' Returns the passed value unchanged.
    ''' </summary>
    Public Function FARPROC(ByRef pfn As Integer) As Integer
        FARPROC = pfn
    End Function
    Public Declare Function SHGetPathFromIDList Lib "shell32.dll" _
    Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    ''' <summary>
    ''' lpszPath must be preallocated to at least 260 characters, nFolder takes one of the CSIDL
    ''' constants above, and a nonzero fCreate creates the folder when it is missing.
    ''' </summary>
    Public Declare Function SHGetSpecialFolderPath Lib "SHELL32" _
    Alias "SHGetSpecialFolderPathA" (ByVal hwndOwner As Integer, _
                                     ByVal lpszPath As String, _
                                     ByVal nFolder As Integer, _
                                     ByVal fCreate As Integer) As Integer
    ''' <summary>
    ''' Frees memory from the COM task allocator, such as an item ID list after SHGetPathFromIDList
    ''' has read its path.
    ''' </summary>
    Public Declare Sub CoTaskMemFree Lib "ole32" (ByVal pv_Renamed As Integer)
    '' プロセスのハンドルを取得
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer

    '' 終了を検知
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    '' 簡易定数登録
    Public Const SYNCHRONIZE As Integer = &H100000


    '' プロセスのハンドルを解放させる
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
End Module
