' Starts the application by pointing the ini reader at the searched Sisetu.ini and running the
' login routines, ending the program if GetDBLoginINI fails. It then fills globals and matches
' gstrSubTitle against a regional office name table to copy the matching code workbook into place
' before showing frmTop. A second launch only activates the open forms and reports the duplicate
' start.
Option Strict Off
Option Explicit On

Namespace My
Partial Class MyApplication

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        'ディレクトリのパス名と共にinifile名を取得する。
        Dim Ini As IniAccess
        Ini = New IniAccess(gsSisetuIni, 255)


        gsSisetuIni = IniFileSerch("Sisetu.ini")

        Ini.FileName = gsSisetuIni

        '接続関連情報を読み込む
        If GetDBLoginINI() = False Then
            End
        End If

        'DB名を取得
        gSisetuDBName = gsDBPath & gsDSN

        'アプリケーションバージョンの取得
        If gAppVer.Length < 1 Then
            gAppVer = My.Application.Info.Version.Major & "." & _
                My.Application.Info.Version.Minor & "." & _
                My.Application.Info.Version.Build


        End If

        gsAppFPath = My.Application.Info.DirectoryPath

        'ユーザーの出力指定フォルダのカウンター初期化
        giOrgInFlg = 0

        '地方整備局名を配列に格納（添え字１から数えるため）
        '（サブタイトル部に表示されるため）
        gstrChiseiName(0) = ""
        gstrChiseiName(1) = "北海道開発局"
        gstrChiseiName(2) = "東北地方整備局"
        gstrChiseiName(3) = "関東地方整備局"
        gstrChiseiName(4) = "北陸地方整備局"
        gstrChiseiName(5) = "中部地方整備局"
        gstrChiseiName(6) = "近畿地方整備局"
        gstrChiseiName(7) = "中国地方整備局"
        gstrChiseiName(8) = "四国地方整備局"
        gstrChiseiName(9) = "九州地方整備局"
        gstrChiseiName(10) = "沖縄総合開発事務局"

        ' If this fails, startup returns without copying the code file or showing frmTop.
        If GetHistoryDBLogin() = False Then Exit Sub

        ''地整名を認識して値をぶち込み
        Dim liCnt As Integer
        liCnt = 1
        Do Until gstrChiseiName(liCnt) = gstrSubTitle
            liCnt = liCnt + 1
        Loop

        ' liCnt is the matched table index, so 関東地方整備局 at index 3 copies CODE_83.XLS over
        ' CODE.xls.
        FileCopy(gsAppFPath & "\TDAICHOU\CODE\CODE_" & (80 + liCnt) & ".XLS", gsAppFPath & "\TDAICHOU\CODE\CODE.xls")

        My.Forms.frmTop.Show()
    End Sub

    Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        Dim Form As Form
        For Each Form In My.Application.OpenForms
            Form.Activate()
        Next
        MsgBox("既に起動されています。", vbInformation, "二重起動")
    End Sub
End Class
End Namespace
