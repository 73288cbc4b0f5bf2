' Wraps Win32 kernel, shell, networking and common-dialog calls for drive and file work. It lists
' logical drives, reads a drive's type, free and total space and display name, maps and unmaps
' network drives, and shows the connect, disconnect, format, folder-browse and open/save dialogs.
' Each public method fills any structure the call needs, makes one or two native calls, and maps
' the Integer result onto a public enum or returns a string. mFormatDialog relies on
' mEnumLogicalDrive to turn a drive root into a drive number. The only instance state is
' m_Delegate, the folder-browse callback.
Option Strict Off
Option Explicit On

Friend Class clsDisk
    '清掃ファイル条項(登録されている条項のみ)
    'ファイル名　０９４　N-018 

    '内部変数/定数宣言
    '-------------------------------------------------------------------------------

    '------------------------------------------------------------
    ' クラス名            ： clsDisk
    ' 機能                ： ディスク操作機能（クラス）
    ' 備考                ： 
    ' Ver                 ：   0.0
    '------------------------------------------------------------

    '*** API定数 ***
    'Ver           ：   0.0

    ' ドライバタイプ
    Private Const DRIVE_UNKNOWN As Integer = 0
    ''' <summary>
    ''' These are the values GetDriveType returns, and GENUMDISKDRIVETYPE reuses them so each API
    ''' code and its enum member have the same number.
    ''' </summary>
    Private Const DRIVE_NO_ROOT_DIR As Integer = 1
    Private Const DRIVE_REMOVABLE As Integer = 2
    Private Const DRIVE_FIXED As Integer = 3
    Private Const DRIVE_REMOTE As Integer = 4
    Private Const DRIVE_CDROM As Integer = 5
    Private Const DRIVE_RAMDISK As Integer = 6

    ' フォーマットオプション
    Private Const SHFMT_OPT_QUICK As Integer = 0
    ''' <summary>
    ''' Option values passed as the last argument of SHFormatDrive through GENUMDISKFORMATOPT.
    ''' </summary>
    Private Const SHFMT_OPT_FULL As Integer = 1
    Private Const SHFMT_OPT_SYSONLY As Integer = 2
    ''' <summary>
    ''' Passed as the format ID so that SHFormatDrive uses its default format for the drive.
    ''' </summary>
    Private Const SHFMT_ID_DEFAULT As Integer = &HFFFF

    ' フォーマット結果
    Private Const SHFMT_ERROR As Integer = -1
    ''' <summary>
    ''' SHFormatDrive reports failure, cancel and an unformattable drive with these negative codes,
    ''' and mFormatDialog passes them through unchanged onto GENUMDISKFORMATRESULT.
    ''' </summary>
    Private Const SHFMT_CANCEL As Integer = -2
    Private Const SHFMT_NOFORMAT As Integer = -3

    ' NETWORKディスク接続在プションリソース
    Private Const RESOURCETYPE_DISK As Integer = &H1
    ''' <summary>
    ''' Resource type given to the connection dialogs and set in NETRESOURCE.dwType; only the disk
    ''' type is used by mNetAddConnect.
    ''' </summary>
    Private Const RESOURCETYPE_PRINT As Integer = &H2

    ' NETWORKDISK接続結果
    ' その他の戻り値は マニュアルを参照してください
    Private Const ERROR_EXTENDED_ERROR As Integer = &H4B8
    ''' <summary>
    ''' Win32 error codes returned by the WNet functions; the enums below reuse them so a raw return
    ''' value converts directly with CType.
    ''' </summary>
    Private Const ERROR_INVALID_PASSWORD As Integer = 86
    Private Const ERROR_NO_NETWORK As Integer = &H4C6
    Private Const ERROR_NOT_ENOUGH_MEMORY As Integer = 8

    Private Const ERROR_ACCESS_DENIED As Integer = 5
    Private Const ERROR_ALREADY_ASSIGNED As Integer = 85
    Private Const ERROR_BAD_DEV_TYPE As Integer = 66
    Private Const ERROR_BAD_DEVICE As Integer = 1200
    Private Const ERROR_BAD_NET_NAME As Integer = 67
    Private Const ERROR_BAD_PROFILE As Integer = 1206
    Private Const ERROR_CANNOT_OPEN_PROFILE As Integer = 1205
    Private Const ERROR_DEVICE_ALREADY_REMEMBERED As Integer = 1202
    Private Const ERROR_NO_NET_OR_BAD_PATH As Integer = 1203

    ''' <summary>
    ''' Both dialog wrappers treat this code and a return of -1 as a cancel.
    ''' </summary>
    Private Const CANCEL_ERROR As Integer = 1223 'キャンセルボタンを押した時のエラー

    ''' <summary>
    ''' Flag asking WNetAddConnection2 and WNetCancelConnection2 to update the stored user profile,
    ''' so that a mapping is kept or removed beyond the current session.
    ''' </summary>
    Private Const CONNECT_UPDATE_PROFILE As Integer = &H1

    '*** 定数 ***
    ' システムパス要素外部参照定数（SHFILEINFO用）
    '以下のフラグも参照
    Private Const SHGFI_DISPLAYNAME As Integer = &H200

    ' サイズ定数（汎用）
    Private Const MAX_PATH As Integer = 260
    ''' <summary>
    ''' &amp;H105 is 261, one more than MAX_PATH, leaving room for a terminating NUL.
    ''' </summary>
    Private Const MAX_PATH_PLUS1 As Integer = &H105&

    ' フォルダブラウズ用定数
    Private Const CSIDL_DESKTOP As Short = &H0s
    ''' <summary>
    ''' Passed as BROWSEINFO.ulFlags by mFolderDlg.
    ''' </summary>
    Private Const BIF_CLOSE As Short = 1 ' 閉じれる

    '****** OPENFILEDIALOG　定数******
    'フラグ
    Private Const OFN_ALLOWMULTISELECT As Short = 512   'ファイルの複数選択を許可する
    Private Const OFN_CREATEPROMPT As Short = 8192      '存在しないファイルを指定すると新規作成するか聞いてくる
    Private Const OFN_FILEMUSTEXIST As Short = 4096     '[ファイル名]にはダイアログに表示されるファイルしか入力できない
    Private Const OFN_HIDEREADONLY As Short = 4         '[読み取り専用ファイルを開く]を表示しない
    Private Const OFN_NOCHANGEDIR As Short = 8          'カレントディレクトリが変更されるの防ぐ
    ''' <summary>
    ''' -32768 is the top bit of a Short written as a signed value.
    ''' </summary>
    Private Const OFN_NOREADONLYRETURN As Short = -32768 '読み取り専用ファイルは選択できない
    Private Const OFN_NOVALIDATE As Short = 256
    Private Const OFN_OVERWRITEPROMPT As Short = 2      '既存のファイルを指定すると上書きしてよいか聞いてくる
    Private Const OFN_PATHMUSTEXIST As Short = 2048     '存在しないパスは入力できない
    Private Const OFN_READONLY As Short = 1             '最初から[読み取り専用ファイルを開く]をチェックする
    Private Const OFN_SHOWHELP As Short = 16            '[ヘルプ]ボタンを表示する
    '****** OPENFILEDIALOG　定数******

    Private m_Delegate As BrowseCallbackDelegate

    ' フォルダブラウズのコールバック用デリゲート
    Public Delegate Function BrowseCallbackDelegate(ByVal hWnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer

    '*** API関数 ***

    ' ディスク容量取得（BYTES）オフセットを指定し取得する
    Private Declare Function GetDiskFreeSpace Lib "kernel32" Alias "GetDiskFreeSpaceA" (ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTtoalNumberOfClusters As Integer) As Integer

    ' 論理ドライブ列挙
    Private Declare Function GetLogicalDriveStrings Lib "kernel32" Alias "GetLogicalDriveStringsA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer

    ' ドラパタイプリターン
    Private Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer

    ' システムパス取得
    Private Declare Function SHGetFileInfo Lib "SHELL32" Alias "SHGetFileInfoA" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As Integer

    ' Netディスクドライブ接続ダイアログ
    Private Declare Function WNetConnectionDialog Lib "mpr.dll" (ByVal hWnd As Integer, ByVal dwType As Integer) As Integer

    ' Netディスクドライブ放座ダイアログ
    Private Declare Function WNetDisconnectDialog Lib "mpr.dll" (ByVal hWnd As Integer, ByVal dwType As Integer) As Integer

    ' Netディスクドライブ接続コマンド
    Private Declare Function WNetAddConnection2 Lib "mpr.dll" Alias "WNetAddConnection2A" (ByRef lpNetResource As NETRESOURCE, ByVal lpPassword As String, ByVal lpUserName As String, ByVal dwFlags As Integer) As Integer

    ' Netディスクドライブ匪断コマンド
    Private Declare Function WNetCancelConnection2 Lib "mpr.dll" Alias "WNetCancelConnection2A" (ByVal lpName As String, ByVal dwFlags As Integer, ByVal fForce As Integer) As Integer

    ' ディスクドライブフォーマット
    Private Declare Function SHFormatDrive Lib "SHELL32" (ByVal hWnd As Integer, ByVal Drive As Integer, ByVal fmtID As Integer, ByVal opt As Integer) As Integer

    ' フォルダブラウズダイアログ用API
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" (ByRef lpBrowseInfo As BROWSEINFO) As Integer
    ''' <summary>
    ''' SHBrowseForFolder returns the selected item's PIDL as an Integer, or zero on cancel, and
    ''' SHGetPathFromIDList writes that item's file-system path into the caller's string buffer.
    ''' </summary>
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" (ByVal pidl As Integer, ByVal pszPath As String) As Integer

    'ファイル保存ダイアログ呼び出し用
    Private Declare Function GetSaveFileName Lib "comdlg32.dll" Alias "GetSaveFileNameA" (ByRef pOpenfilename As OPENFILENAME) As Integer

    'ファイル選択ダイアログ呼び出し用
    Private Declare Function GetOpenFileName Lib "comdlg32.dll" Alias "GetOpenFileNameA" (ByRef pOpenfilename As OPENFILENAME) As Integer


    '*** 列挙体 ***

    ' ドライブタイプ
    Public Enum GENUMDISKDRIVETYPE
        eDriveUnknown = DRIVE_UNKNOWN
        eDriveNoRootDir = DRIVE_NO_ROOT_DIR
        eDriveRemovable = DRIVE_REMOVABLE
        eDriveFixed = DRIVE_FIXED
        eDriveRemote = DRIVE_REMOTE
        eDriveCDROM = DRIVE_CDROM
        eDriveRamDisk = DRIVE_RAMDISK
    End Enum

    ' NETWORKディスク接続オプション
    Public Enum GENUMDISKCONNECTTYPE
        eDriveConnectDisk = RESOURCETYPE_DISK
        eDriveConnectPrint = RESOURCETYPE_PRINT
    End Enum

    ' NETWORKディスク接続結果
    Public Enum GENUMDISKCONNECTRESULT
        ''' <summary>
        ''' 1 is not an API code; it is the value mConnectionDialog returns for every result it does
        ''' not map to a listed error.
        ''' </summary>
        eDriveConnect = 1 ' ディスク接続
        eDriveConnectCancel = CANCEL_ERROR
        eDriveConnectInvalidPassword = ERROR_INVALID_PASSWORD
        eDriveConnectExtended = ERROR_EXTENDED_ERROR
        eDriveConnectNoNetwork = ERROR_NO_NETWORK
        eDriveConnectNotEnoughMemory = ERROR_NOT_ENOUGH_MEMORY
    End Enum

    ' Netディスク匪断結果
    Public Enum GENUMDISKDISCONNECTRESULT
        ''' <summary>
        ''' As with the connect result, 1 stands for every code mDisConnectDialog does not map to an
        ''' error.
        ''' </summary>
        eDriveDisConnect = 1
        eDriveDisConnectCancel = CANCEL_ERROR
        eDriveDisConnectExtended = ERROR_EXTENDED_ERROR
        eDriveDisConnectNoNetwork = ERROR_NO_NETWORK
        eDriveDisConnectNotEnoughMemory = ERROR_NOT_ENOUGH_MEMORY
    End Enum

    ' フォーマットオプション
    Public Enum GENUMDISKFORMATOPT
        eDriveFormatQuick = SHFMT_OPT_QUICK
        eDriveFormatFull = SHFMT_OPT_FULL
        eDriveFormatSysOnly = SHFMT_OPT_SYSONLY
    End Enum

    ' フォーマット結果
    Public Enum GENUMDISKFORMATRESULT
        ''' <summary>
        ''' Stands for any positive SHFormatDrive result, which mFormatDialog folds into this single
        ''' value.
        ''' </summary>
        eDriveFormt = 1
        eDriveFormatError = SHFMT_ERROR
        eDriveFormatCancel = SHFMT_CANCEL
        eDriveFormatNone = SHFMT_NOFORMAT
    End Enum

    ' NETWORKドライブ接続プロファイルオプション
    Public Enum GENUMDISKNETCONNECTOPT
        eDriveNetProfileUpdate = CONNECT_UPDATE_PROFILE
        ''' <summary>
        ''' Zero means no flags, so the connection change applies only to the current session.
        ''' </summary>
        eDriveNetProFileNone = 0
    End Enum

    ' NETWORKドライブ接続結果（RPAからリクエストの合った場合の手抜き）
    Public Enum GENUMDISKNETCONNECTRESULT
        ''' <summary>
        ''' Zero is the WNet success code; codes not named here still come back through CType as
        ''' unnamed enum values.
        ''' </summary>
        eDriveNetSuccess = 0&
        eDriveNetExtended = ERROR_EXTENDED_ERROR
        eDriveNetInvalidedPassword = ERROR_INVALID_PASSWORD
        eDriveNetNoNetWork = ERROR_NO_NETWORK
        eDriveNetNotEnoughMemory = ERROR_NOT_ENOUGH_MEMORY
        eDriveNetAccessDenied = ERROR_ACCESS_DENIED
        eDriveNetAlreadyAssigned = ERROR_ALREADY_ASSIGNED
        eDriveNetBadDevType = ERROR_BAD_DEV_TYPE
        eDriveNetBadDevice = ERROR_BAD_DEVICE
        eDriveNetBadNetName = ERROR_BAD_NET_NAME
        eDriveNetBadProfile = ERROR_BAD_PROFILE
        eDriveNetCannotOpenProfile = ERROR_CANNOT_OPEN_PROFILE
        eDriveNetDeviceAlreadyRememberd = ERROR_DEVICE_ALREADY_REMEMBERED
        eDriveNetNoNetOrBadPath = ERROR_NO_NET_OR_BAD_PATH
    End Enum

    ' 空き容量オフセットタイプ
    Public Enum GENUMDISKFREESPACE
        ''' <summary>
        ''' Chooses the unit the two space methods report: bytes, sectors or clusters.
        ''' </summary>
        eDriveFreeBytes = 0
        eDriveFreeSector = 1
        eDriveFreeClusters = 2
    End Enum

    '*** 構造体 ***
    ' システムパス要素構造体
    Private Structure SHFILEINFO
        ''' <summary>
        ''' Both Char arrays are marshalled inline with fixed lengths of 260 and 80, matching the
        ''' fixed-size name fields of the native structure.
        ''' </summary>
        Dim hIcon As Integer                               ' : shell32.dll で置いてあるアイコンファイル名
        Dim iIcon As Integer                               ' : アイコンのインデックス
        Dim dwAttributes As Integer                        ' : （本来は）PIDLのパス要素の属性が入るよう
        <VBFixedString(MAX_PATH), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_PATH)> Dim szDisplayName() As Char             ' : PIDL上のパス要素の共通略称が入
        <VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=80)> Dim szTypeName() As Char ' : PIDL上の属性説明文
    End Structure

    ' フォルダブラウズ用構造体
    Private Structure BROWSEINFO
        ''' <summary>
        ''' lpfn is marshalled as a function pointer, and lParam carries the start path that the
        ''' dialog hands to the callback as lpData.
        ''' </summary>
        Dim hwndOwner As Integer
        Dim pidlRoot As Integer
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfn As BrowseCallbackDelegate
        Dim lParam As String
        Dim iImage As Integer
    End Structure

    '更新 2004.7.8 by copy from class
    ' NETWORKドライブオプション
    Private Structure NETRESOURCE
        ''' <summary>
        ''' mNetAddConnect fills only the local name, remote name and type, so the other fields keep
        ''' their zero or Nothing defaults.
        ''' </summary>
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        Dim lpLocalName As String
        Dim lpRemoteName As String
        Dim lpComment As String
        Dim lpProvider As String
    End Structure

    ' ファイル選択ダイアログ用構造体
    Private Structure OPENFILENAME
        ''' <summary>
        ''' lStructSize must be set to the structure size before the call, and lpstrFile serves as
        ''' both the initial name and the buffer that receives the chosen path.
        ''' </summary>
        Dim lStructSize As Integer
        Dim hwndOwner As Integer
        Dim hInstance As Integer
        Dim lpstrFilter As String
        Dim lpstrCustomFilter As String
        Dim nMaxCustFilter As Integer
        Dim nFilterIndex As Integer
        Dim lpstrFile As String
        Dim nMaxFile As Integer
        Dim lpstrFileTitle As String
        Dim nMaxFileTitle As Integer
        Dim lpstrInitialDir As String
        Dim lpstrTitle As String
        Dim flags As Integer
        Dim nFileOffset As Short
        Dim nFileExtension As Short
        Dim lpstrDefExt As String
        Dim lCustData As Integer
        Dim lpfnHook As Integer
        Dim lpTemplateName As String
    End Structure


    '*** プロシージャ
    '--------------------------------------------------------------------------------------
    ' mNetCancelConnect
    ' 機能        ： ネットワークドライブ匪断
    ' 備考        ： 
    ' 引数        ： ARG1     : 匪断するドライブパス
    ' 　　　　　　　 ARG2(OP) : ユーザー設定情報更新任意  省略時ストーアプロファイル
    ' 戻り値      ： 匪断状態
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mNetCancelConnect(ByVal strLocalName As String, _
                               Optional ByRef enumProfile As GENUMDISKNETCONNECTOPT = clsDisk.GENUMDISKNETCONNECTOPT.eDriveNetProfileNone _
                               ) As clsDisk.GENUMDISKNETCONNECTRESULT

        Dim lngRet As Integer
        Dim enumRet As GENUMDISKNETCONNECTRESULT

        ' Any value other than eDriveNetProfileUpdate becomes eDriveNetProfileNone; because the
        ' argument is ByRef, the caller's variable is rewritten as well.
        enumProfile = CType(IIf(enumProfile = GENUMDISKNETCONNECTOPT.eDriveNetProfileUpdate, GENUMDISKNETCONNECTOPT.eDriveNetProfileUpdate, GENUMDISKNETCONNECTOPT.eDriveNetProfileNone), clsDisk.GENUMDISKNETCONNECTOPT)

        ' True converts to -1 as the fForce Integer, and a nonzero fForce asks for the connection
        ' to be cancelled even if files on it are open.
        lngRet = WNetCancelConnection2(strLocalName, enumProfile, True)

        ' The raw code is cast without mapping, so 0 gives eDriveNetSuccess and an unlisted code
        ' comes back as its number.
        enumRet = CType(lngRet, GENUMDISKNETCONNECTRESULT)

        ' 戻り値
        mNetCancelConnect = enumRet

    End Function

    '--------------------------------------------------------------------------------------
    ' mNetAddConnect
    ' 機能        ： ネットワークドライブ接続
    ' 備考        ： 
    ' 引数        ： ARG1     : 接続するローカルドライブパス
    ' 　　　　　　　 ARG2     : 接続するリモートドライブパス
    ' 　　　　　　　 ARG3(OP) : ユーザー設定情報更新任意  省略時ストア
    ' 戻り値      ： 接続結果
    '--------------------------------------------------------------------------------------
    Public Function mNetAddConnect(ByVal strLocalName As String, _
                               ByVal strRemoteName As String, _
                               Optional ByRef enumProfile As GENUMDISKNETCONNECTOPT = clsDisk.GENUMDISKNETCONNECTOPT.eDriveNetProfileUpdate _
                               ) As clsDisk.GENUMDISKNETCONNECTRESULT

        Dim lngRet As Integer
        Dim enumRet As GENUMDISKNETCONNECTRESULT
        Dim rNet As NETRESOURCE

        rNet.lpRemoteName = strRemoteName
        rNet.lpLocalName = strLocalName
        rNet.dwType = RESOURCETYPE_DISK

        Dim strPass As String
        Dim strUser As String

        strPass = Nothing
        strUser = Nothing

        ' With the default eDriveNetProfileUpdate, flag 1 is passed, so the new mapping is stored
        ' in the user profile.
        lngRet = WNetAddConnection2(rNet, strPass, strUser, CInt(enumProfile))

        enumRet = CType(lngRet, GENUMDISKNETCONNECTRESULT)

        mNetAddConnect = enumRet

    End Function

    '--------------------------------------------------------------------------------------
    ' mConnecionDialog
    ' 機能        ： 接続ドライブマウントダイアログ表示
    ' 備考        ： 
    ' 引数        ： ARG1     : 所有ウィンドウハンドル
    ' 　　　　　　　 ARG2(OP) : 接続するデバイスタイプ  省略時ディスク
    ' 戻り値      ： 接続結果
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mConnectionDialog( _
                                ByVal lngDestWindow As Integer, _
                                Optional ByVal enumConnectType As GENUMDISKCONNECTTYPE = clsDisk.GENUMDISKCONNECTTYPE.eDriveConnectDisk _
                                ) As clsDisk.GENUMDISKCONNECTRESULT

        ' Only the five listed codes are reported as such, and -1 (cancelled) as eDriveConnectCancel.
        ' Zero and every other code come back as eDriveConnect.
        Dim lngRet As Integer
        Dim enumRet As GENUMDISKCONNECTRESULT

        lngRet = WNetConnectionDialog(lngDestWindow, enumConnectType)

        Select Case lngRet
            Case -1
                enumRet = GENUMDISKCONNECTRESULT.eDriveConnectCancel
            ' A return of 1223 also converts to eDriveConnectCancel, because both share the value
            ' CANCEL_ERROR.
            Case CANCEL_ERROR, ERROR_EXTENDED_ERROR, ERROR_INVALID_PASSWORD, ERROR_NO_NETWORK, ERROR_NOT_ENOUGH_MEMORY
                enumRet = CType(lngRet, GENUMDISKCONNECTRESULT)
            Case Else
                enumRet = GENUMDISKCONNECTRESULT.eDriveConnect
        End Select

        ' 戻り値
        mConnectionDialog = enumRet

    End Function

    ''' <summary>
    ''' フォルダ選択ダイアログ
    ''' </summary>
    ''' <param name="rStartPath">開始パス　空文字の時は開始パスを設定しない</param>
    ''' <param name="nHwnd">呼び出し元のフォーム基ハンドル</param>
    ''' <returns>選択されたフォルダ（キャンセル時は "Cancel"）</returns>
    Public Function mFolderDlg(ByRef nHwnd As Integer, Optional ByRef rStartPath As String = "") As String

        Dim udtBrowseInfo As BROWSEINFO
        Dim lngReturn As Integer
        Dim strPath As String

        With udtBrowseInfo
            ' The dialog is owned by the caller's window.
            .hwndOwner = nHwnd
            .lpszTitle = "ドライブ ＆ フォルダの選択"
            ' A zero pidlRoot roots the browse tree at the desktop.
            .pidlRoot = 0
            .ulFlags = BIF_CLOSE
        End With
        ' The callback is installed only when a start path is given; otherwise lpfn stays Nothing
        ' and the dialog opens without one.
        If rStartPath <> "" Then
            m_Delegate = New BrowseCallbackDelegate(AddressOf WinApi.BrowseCallbackProc)
            udtBrowseInfo.lpfn = m_Delegate
            udtBrowseInfo.lParam = rStartPath
        End If

        lngReturn = SHBrowseForFolder(udtBrowseInfo)

        ' The 256-NUL buffer receives the path, and TrimEnd then drops the unused NULs, so
        ' "C:\Temp" followed by 249 NULs becomes "C:\Temp".
        strPath = StrDup(256, ChrW(0))
        ' Option Strict Off lets the Integer PIDL serve as the test, so any nonzero handle counts
        ' as a selection.
        If lngReturn Then
            SHGetPathFromIDList(lngReturn, strPath)
            mFolderDlg = strPath.TrimEnd(ChrW(0))
        Else
            ' Callers must compare the result with the literal "Cancel" to detect a cancelled
            ' dialog.
            mFolderDlg = "Cancel"
        End If
    End Function

    '--------------------------------------------------------------------------------------
    ' mDisConnectDialog
    ' 機能        ： 匪断ドライブマウントダイアログ表示
    ' 備考        ： 
    ' 引数        ： ARG1     : 所有ウィンドウハンドル
    ' 　　　　　　　 ARG2(OP) : 匪断するデバイスタイプ  省略時ディスク
    ' 戻り値      ： 匪断結果
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mDisConnectDialog(ByVal lngDestWindow As Integer, _
                               Optional ByVal enumConnectType As GENUMDISKCONNECTTYPE = clsDisk.GENUMDISKCONNECTTYPE.eDriveConnectDisk _
                               ) As clsDisk.GENUMDISKDISCONNECTRESULT
        ' 備考        ： 
        ' Ver         ：   0.0

        Dim lngRet As Integer
        Dim enumRet As GENUMDISKDISCONNECTRESULT

        lngRet = WNetDisconnectDialog(lngDestWindow, enumConnectType)

        ' Unlike mConnectionDialog, ERROR_INVALID_PASSWORD is not listed here, so a return of 86
        ' is reported as eDriveDisConnect; both -1 and 1223 give eDriveDisConnectCancel.
        Select Case lngRet
            Case -1
                enumRet = GENUMDISKDISCONNECTRESULT.eDriveDisConnectCancel
            Case CANCEL_ERROR, ERROR_EXTENDED_ERROR, ERROR_NO_NETWORK, ERROR_NOT_ENOUGH_MEMORY
                enumRet = CType(lngRet, GENUMDISKDISCONNECTRESULT)
            Case Else
                enumRet = GENUMDISKDISCONNECTRESULT.eDriveDisConnect
        End Select

        ' 戻り値
        mDisConnectDialog = enumRet

    End Function

    '--------------------------------------------------------------------------------------
    ' mFormatDialog
    ' 機能        ： フォーマットダイアログ表示
    ' 備考        ： 
    ' 引数        ： ARG1     : 所有ウィンドウハンドル
    ' 　　　　　　　 ARG2     : フォーマットドライブ名称（文字列に変換する事）
    ' 　　　　　　　 ARG3(OP) : フォーマットオプション  省略時クイックフォーマット
    ' 戻り値      ： フォーマット結果
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mFormatDialog(ByVal lngDestWindow As Integer, _
                           ByVal strDstDriveName As String, _
                           Optional ByVal enumFormatOpt As GENUMDISKFORMATOPT = clsDisk.GENUMDISKFORMATOPT.eDriveFormatQuick _
                           ) As clsDisk.GENUMDISKFORMATRESULT

        ' strDstDriveName must match an entry exactly as mEnumLogicalDrive stores it, e.g. "C:\"
        ' in upper case. Its drive letter gives the number passed to SHFormatDrive.
        Dim lngIdx As Integer
        ' -1 marks "not found" until the loop matches a drive.
        Dim lngDriveNo As Integer = -1
        Dim lngRet As Integer
        Dim enumRet As GENUMDISKFORMATRESULT
        Dim lngNumLogDevice As Integer
        Dim strDriveName() As String

        lngNumLogDevice = mEnumLogicalDrive(strDriveName)

        For lngIdx = 0 To lngNumLogDevice - 1
            If strDriveName(lngIdx) = strDstDriveName Then
                ' The drive number is the letter's offset from "A": "C:\" gives 67 - 65 = 2.
                lngDriveNo = Asc(strDriveName(lngIdx)) - Asc("A")
                Exit For
            End If
        Next

        ' An unmatched name returns eDriveFormatError without showing any dialog.
        If lngDriveNo < 0 Then
            mFormatDialog = GENUMDISKFORMATRESULT.eDriveFormatError
            Exit Function
        End If

        lngRet = SHFormatDrive(lngDestWindow, lngDriveNo, SHFMT_ID_DEFAULT, enumFormatOpt)

        ' Any positive result is folded into eDriveFormt; -1, -2 and -3 map to the named failure
        ' members, and zero, which has no member, comes back as the raw value 0.
        If lngRet > 0 Then
            enumRet = GENUMDISKFORMATRESULT.eDriveFormt
        Else
            enumRet = CType(lngRet, GENUMDISKFORMATRESULT)
        End If

        ' 戻り値
        mFormatDialog = enumRet

    End Function

    '--------------------------------------------------------------------------------------
    ' mEnumLogicalDrive
    ' 機能        ： 論理ドライブ列挙
    ' 備考        ： 
    ' 引数        ： ARG1 : 取得情報配列格納局所
    ' 戻り値      ： 取得情報個数
    '--------------------------------------------------------------------------------------
    Public Function mEnumLogicalDrive(ByRef strlpDriveName() As String) As Integer

        Dim lngIdx As Integer
        Dim lngReach As Integer
        ' 90 characters hold up to 22 four-character entries such as "C:\" plus a NUL, with room
        ' for the final NUL.
        Dim strDriveName As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(90)
        Dim strTmp As String

        lngReach = Len(strDriveName.Value)

        ' The call's return value is not checked; the loop below reads whatever the buffer holds.
        Call GetLogicalDriveStrings(lngReach, strDriveName.Value)

        lngIdx = 0

        ' The loop stops when the remaining text starts with a NUL, which is the extra NUL that
        ' ends the list.
        Do While Left(strDriveName.Value, 1) <> ChrW(0)
            ' Takes the text before the first NUL; for "c:\" NUL "d:\" NUL NUL the first pass
            ' yields "c:\" and the second "d:\".
            strTmp = Left(strDriveName.Value, InStr(strDriveName.Value, ChrW(0)) - 1)
            ' The caller's array grows by one element per drive; with no drives the loop never
            ' runs and the array is left as passed.
            ReDim Preserve strlpDriveName(lngIdx)

            ' ルート部を格納する（大文字で）
            strlpDriveName(UBound(strlpDriveName)) = StrConv(strTmp, VbStrConv.Uppercase)

            lngIdx = lngIdx + 1
            ' Drops the entry just read together with its NUL so the next pass starts at the
            ' following root.
            strDriveName.Value = Mid(strDriveName.Value, InStr(strDriveName.Value, ChrW(0)) + 1)
        Loop

        ' 戻り値
        mEnumLogicalDrive = lngIdx

    End Function

    '--------------------------------------------------------------------------------------
    ' mGetDriveType
    ' 機能        ： ドライブタイプ取得
    ' 備考        ： 
    ' 引数        ： ARG1 : 取得するドラブ文字列
    ' 戻り値      ： ドライブタイプ
    '           ： ※誤入力チェックは上位で行うこと
    '--------------------------------------------------------------------------------------
    Public Function mGetDriveType(ByVal strDstDriveName As String) As clsDisk.GENUMDISKDRIVETYPE
        Dim enumRet As GENUMDISKDRIVETYPE
        Dim strPathName As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(MAX_PATH_PLUS1)
        Dim lngRet As Integer
        Dim enumDriveType As GENUMDISKDRIVETYPE

        ' ドライブタイプ取得
        lngRet = GetDriveType(strDstDriveName)
        ' Each API value maps onto the member with the same number; any value outside 0 to 6
        ' leaves enumRet at 0, which is eDriveUnknown.
        Select Case lngRet
            Case DRIVE_UNKNOWN
                enumRet = GENUMDISKDRIVETYPE.eDriveUnknown
            Case DRIVE_NO_ROOT_DIR
                enumRet = GENUMDISKDRIVETYPE.eDriveNoRootDir
            Case DRIVE_REMOVABLE
                enumRet = GENUMDISKDRIVETYPE.eDriveRemovable
            Case DRIVE_FIXED
                enumRet = GENUMDISKDRIVETYPE.eDriveFixed
            Case DRIVE_REMOTE
                enumRet = GENUMDISKDRIVETYPE.eDriveRemote
            Case DRIVE_CDROM
                enumRet = GENUMDISKDRIVETYPE.eDriveCDROM
            Case DRIVE_RAMDISK
                enumRet = GENUMDISKDRIVETYPE.eDriveRamDisk
        End Select
        enumDriveType = enumRet

        ' 戻り値
        mGetDriveType = enumDriveType

    End Function

    '--------------------------------------------------------------------------------------
    ' mGetDiskOffFreeSpace
    ' 機能        ： 空きエリア情報の取得
    ' 備考        ： 
    ' 引数        ： ARG1     : 取得ドライブパス
    ' 　　　　　　　 ARG2(OP) : 取得オフセットタイプ －非可変長
    ' 戻り値      ： 空きエリア
    '--------------------------------------------------------------------------------------
    Public Function mGetDiskOffFreeSpace(ByVal strDstDriveName As String, _
                                  Optional ByVal enumOff As GENUMDISKFREESPACE = clsDisk.GENUMDISKFREESPACE.eDriveFreeBytes _
                                    ) As Long

        Dim lngRet As Integer
        Dim lngNumberOfFreeClusters As Integer
        Dim lngTtoalNumberOfClusters As Integer
        Dim lngSectorsPerCluster As Integer
        Dim lngBytesPerSector As Integer
        Dim lngReturn As Long

        ' The API's success flag is not checked, so the result depends only on what the ByRef
        ' outputs hold after the call.
        lngRet = GetDiskFreeSpace(strDstDriveName, lngSectorsPerCluster, lngBytesPerSector, lngNumberOfFreeClusters, lngTtoalNumberOfClusters)

        Select Case enumOff
            Case GENUMDISKFREESPACE.eDriveFreeBytes
                ' Converting to Long before multiplying keeps the product out of Integer range:
                ' 1,000,000 clusters × 8 sectors × 512 bytes is 4,096,000,000.
                lngReturn = CLng(lngNumberOfFreeClusters) * lngSectorsPerCluster * lngBytesPerSector
            Case GENUMDISKFREESPACE.eDriveFreeClusters
                lngReturn = lngNumberOfFreeClusters
            Case GENUMDISKFREESPACE.eDriveFreeSector
                ' Free sectors are free clusters times sectors per cluster; an enumOff outside the
                ' three members leaves the result at 0.
                lngReturn = CLng(lngNumberOfFreeClusters) * lngSectorsPerCluster
        End Select

        mGetDiskOffFreeSpace = lngReturn

    End Function

    '--------------------------------------------------------------------------------------
    ' mGetDiskTotalFreeSpace
    ' 機能        ： 全体エリア情報の取得
    ' 備考        ： 
    ' 引数        ： ARG1     : 取得ドライブパス
    ' 　　　　　　　 ARG2(OP) : 取得オフセットタイプ －非可変長
    ' 戻り値      ： 全体エリア
    '--------------------------------------------------------------------------------------
    Public Function mGetDiskTotalFreeSpace(ByVal strDstDriveName As String, _
                                    Optional ByVal enumOff As GENUMDISKFREESPACE = clsDisk.GENUMDISKFREESPACE.eDriveFreeBytes _
                                        ) As Long
        Dim lngRet As Integer
        Dim lngNumberOfFreeClusters As Integer
        Dim lngTtoalNumberOfClusters As Integer
        Dim lngSectorsPerCluster As Integer
        Dim lngBytesPerSector As Integer
        Dim lngReturn As Long

        lngRet = GetDiskFreeSpace(strDstDriveName, lngSectorsPerCluster, lngBytesPerSector, lngNumberOfFreeClusters, lngTtoalNumberOfClusters)

        Select Case enumOff
            Case GENUMDISKFREESPACE.eDriveFreeBytes
                ' Same computation as for free space but using the total cluster count: 1,000,000
                ' clusters × 8 × 512 gives 4,096,000,000 bytes.
                lngReturn = CLng(lngTtoalNumberOfClusters) * lngSectorsPerCluster * lngBytesPerSector
            Case GENUMDISKFREESPACE.eDriveFreeClusters
                lngReturn = lngTtoalNumberOfClusters
            Case GENUMDISKFREESPACE.eDriveFreeSector
                lngReturn = CLng(lngTtoalNumberOfClusters) * lngSectorsPerCluster
        End Select
        mGetDiskTotalFreeSpace = lngReturn
    End Function

    '--------------------------------------------------------------------------------------
    ' mGetDirplayName
    ' 機能        ： ルート情報の取得
    ' 備考        ： 
    ' 引数        ： ARG1 : 取得するドライブパス
    ' 戻り値      ： 略称
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mGetDisplayName(ByVal strDestDriveName As String) As String
        Dim lngRet As Integer
        Dim strResult As String
        Dim udtSysInfo As SHFILEINFO

        ' システムパス取得
        lngRet = SHGetFileInfo(strDestDriveName, 0, udtSysInfo, Len(udtSysInfo), SHGFI_DISPLAYNAME)

        ' Converts the fixed Char array to a string and keeps the text before its first NUL.
        strResult = Left(New String(udtSysInfo.szDisplayName), InStr(New String(udtSysInfo.szDisplayName), ChrW(0)) - 1)

        ' 戻り値
        mGetDisplayName = strResult
    End Function

    '--------------------------------------------------------------------------------------
    ' mSaveDlg
    ' 機能        ： ファイルの保存ダイアログ
    ' 備考        ： 
    ' 引数        ： ARG1 : 所有ウィンドウハンドル
    '             ： ARG2 : ファイルタイプ
    '             ： ARG3 : 初期ファイル名
    ' 戻り値      ： 選択されたファイル（キャンセル時は Nothing）
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mSaveDlg(ByRef nHandle As Integer, ByRef nFilter As String, ByRef nFile As String) As String
        Dim udtOpenFileName As OPENFILENAME
        Dim lngRet As Integer

        With udtOpenFileName
            ' The path must exist, and the read-only check box is hidden.
            .flags = OFN_PATHMUSTEXIST Or OFN_HIDEREADONLY
            .hInstance = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.GetHInstance.ToInt32)
            .hwndOwner = nHandle
            .lpstrTitle = "ファイルを保存"
            .lpstrFilter = nFilter
            ' The dialog reads this size to know the structure layout, so it must be set before
            ' the call.
            .lStructSize = Len(udtOpenFileName)
            ' 250 matches the lengths of the file and title buffers built below.
            .nMaxFile = 250
            .lpstrFileTitle = New String(ChrW(0), 250)
            .nMaxFileTitle = 250
            ' The initial name is padded with NULs to 250 characters, so "out.csv" (7 characters)
            ' gets 243 NULs; the dialog writes the chosen path back into this buffer.
            .lpstrFile = nFile & New String(ChrW(0), 250 - Len(nFile))
        End With

        lngRet = GetSaveFileName(udtOpenFileName)
        If lngRet = 0 Then 'キャンセルなら呼出元へ戻る
            ' On cancel or dialog error the caller gets Nothing rather than an empty string.
            mSaveDlg = Nothing
            Exit Function
        End If
        mSaveDlg = udtOpenFileName.lpstrFile
    End Function

    '--------------------------------------------------------------------------------------
    ' mOpenDlg
    ' 機能        ： ファイルの選択ダイアログ
    ' 備考        ： 
    ' 引数        ： ARG1 : 所有ウィンドウハンドル
    '             ： ARG2 : ファイルタイプ
    ' 戻り値      ： 選択されたファイル（キャンセル時は Nothing）
    ' Ver         ：   0.0
    '--------------------------------------------------------------------------------------
    Public Function mOpenDlg(ByRef nHandle As Integer, ByRef nFilter As String) As String
        Dim udtOpenFileName As OPENFILENAME
        Dim lngRet As Integer

        With udtOpenFileName
            ' Adding OFN_FILEMUSTEXIST limits the choice to files that already exist.
            .flags = OFN_FILEMUSTEXIST Or OFN_PATHMUSTEXIST Or OFN_HIDEREADONLY
            .hInstance = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.GetHInstance.ToInt32)
            .hwndOwner = nHandle
            .lpstrTitle = "ファイルを開く"
            .lpstrFilter = nFilter
            .lStructSize = Len(udtOpenFileName)
            .nMaxFile = 250
            .lpstrFileTitle = New String(ChrW(0), 250)
            .nMaxFileTitle = 250
            ' No initial name is given; the 250 NULs only reserve space for the chosen path.
            .lpstrFile = New String(ChrW(0), 250)
        End With

        lngRet = GetOpenFileName(udtOpenFileName)
        If lngRet = 0 Then 'キャンセルなら呼出元へ戻る
            mOpenDlg = Nothing
            Exit Function
        End If
        mOpenDlg = udtOpenFileName.lpstrFile
    End Function

End Class
