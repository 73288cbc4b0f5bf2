' Loads the program's settings from Sisetu.ini into module-level globals: folder paths, database
' and print file names, a read-mode flag, feature switches, parameter database names and Row/Col
' cell positions for three print layouts. IniFileSerch must find the file first, and it ends the
' whole process if no candidate exists. Each text value is passed through pStrCorrect, which cuts
' off the first control character it finds. GetDBLoginINI returns True only when every key has
' been read; a configuration conflict or any exception returns False, and globals assigned before
' that point keep their new values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Module Module2

    ''' <summary>
    ''' Returns False instead of throwing, so the caller must check the result before using any of
    ''' the globals set here.
    ''' </summary>
    Public Function GetDBLoginINI() As Boolean

        ' The file name starts empty and is filled in from IniFileSerch, so no key is read before
        ' the search has succeeded.
        Dim objINI As New IniAccess("", 255)
        Dim iret As Integer
        Dim iPos As Integer
        Dim sData As String
        Dim InputFlg As String
        Dim TitleName As String
        Dim pr As System.Diagnostics.Process

        Try
            'INIファイルパスの取得
            gsSisetuIni = IniFileSerch("Sisetu.ini")
            ' IniFileSerch may return the relative candidate "..\Sisetu.ini", so that path depends
            ' on the current directory at this moment.
            objINI.FileName = gsSisetuIni

            ' An empty subtitle is the sign that the file has not been set up yet.
            TitleName = objINI.GetProfile("SubTitle", "TitleName").ToString()

            If TitleName = "" Then
                ' WaitForExit blocks this thread until the setup program closes. The keys are then
                ' read, but TitleName is not checked again, so loading continues even if it is
                ' still empty.
                pr = System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\INIFILE設定.exe")
                '外部プロセスの終了を待機する
                pr.WaitForExit()
            End If

            ''INIファイルから設定を取得
            'プログラムパスの取得
            gsPath = pStrCorrect(objINI.GetProfile("General", "APP_PATH").ToString())
            ' Trim is used only for the test, and the backslash is added to the untrimmed value:
            ' "D:\App" becomes "D:\App\". An empty key falls back to the executable's folder.
            If Len(gsPath) > 0 Then
                If VB.Right(Trim(gsPath), 1) <> "\" Then gsPath = gsPath & "\"
            Else
                gsPath = My.Application.Info.DirectoryPath & "\"
            End If

            'データベースパスの取得
            gsDBPath = pStrCorrect(objINI.GetProfile("General", "DB_PATH").ToString())
            ' Same rule as APP_PATH: a trailing backslash is ensured, and an empty key means the
            ' executable's folder.
            If Len(gsDBPath) > 0 Then
                If VB.Right(Trim(gsDBPath), 1) <> "\" Then gsDBPath = gsDBPath & "\"
            Else
                gsDBPath = My.Application.Info.DirectoryPath & "\"
            End If

            ' Both names are stored exactly as read and are not joined to gsDBPath here.
            gsDSN = pStrCorrect(objINI.GetProfile("Sisetu", "DBFileName").ToString())
            gsPrName = pStrCorrect(objINI.GetProfile("Sisetu", "PRFileName").ToString())

            'FLDの読込方法　ACCESSのデータベースに座標を入れる　0:する 1:しない
            InputFlg = pStrCorrect(objINI.GetProfile("Sisetu", "FileSpec").ToString())
            ' Any value other than "0" or "1", including an empty key, becomes "0", so the CShort
            ' below cannot fail.
            If InputFlg <> "0" And InputFlg <> "1" Then InputFlg = "0"
            giInputFlg = CShort(InputFlg)

            'バージョン
            gAppVer = pStrCorrect(objINI.GetProfile("Sisetu", "Ver").ToString())

            'SSCと合わせるため　階層の名称を下記にする
            '[地建]事務所 出張所
            '[地建]管理所 出張所
            '[地建]支所 出張所
            gsTikenCode = pStrCorrect(objINI.GetProfile("Sisetu", "地建C").ToString())
            gsJimshoCode = pStrCorrect(objINI.GetProfile("Sisetu", "事務所C").ToString())
            gsShutyoCode = pStrCorrect(objINI.GetProfile("Sisetu", "出張所C").ToString())

            '総括表印刷の情報
            '工事年度RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "工事年度RC").ToString())
            ' Every RC key holds "Row-Col". Example "3-12": iret=4, iPos=2, Row=CShort("3")=3,
            ' Col=CShort(Mid(s,3,2))=12. If the key is empty or has no dash, the entry is left as
            ' it was.
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    ' A part that is not a number, such as "A-5", makes CShort throw; the Catch
                    ' then aborts the whole load with False.
                    gtypeSoukatuRC(1).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    ' The length iret-iPos takes exactly the characters after the dash, because
                    ' iret was measured on the same trimmed string.
                    gtypeSoukatuRC(1).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '工事件名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "工事件名RC").ToString())
            ' Each block below repeats the same parse and writes to a fixed slot; the summary
            ' layout uses slots 1 to 12 in key order.
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(2).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(2).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '発注者RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "発注者RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(3).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(3).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '会社名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "会社名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(4).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(4).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '責任者名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "責任者名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(5).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(5).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '工事番号RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "工事番号RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(6).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(6).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            'TELRC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "TELRC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(7).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(7).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '施設名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "施設名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(8).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(8).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '新設RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "新設RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(9).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(9).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '改良RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "改良RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(10).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(10).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '撤去RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "撤去RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(11).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(11).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '計RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCSoukatu", "計RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeSoukatuRC(12).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeSoukatuRC(12).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '一覧表印刷の情報
            '年度RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "年度RC").ToString())
            ' The list layout begins here at slot 1. Its slot 12 is filled further down, from the
            ' 施設名RC key of this same section.
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(1).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(1).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '工事名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "工事名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(2).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(2).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '工事番号RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "工事番号RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(3).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(3).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '附図対応番号RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "附図対応番号RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(4).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(4).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '名称RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "名称RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(5).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(5).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '新設RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "新設RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(6).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(6).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '改良RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "改良RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(7).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(7).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '撤去RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "撤去RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(8).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(8).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '路線名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "路線名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(9).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(9).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '現旧区分RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "現旧区分RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(10).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(10).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '施工区間RC 
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "施工区間RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(11).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(11).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '基本情報
            'ＮＯRC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "ＮＯRC").ToString())
            ' The basic-information layout has its own array, filled in slots 1 to 7.
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(1).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(1).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '項目名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "項目名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(2).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(2).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '入力欄RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "入力欄RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(3).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(3).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '単位RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "単位RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(4).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(4).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '施設名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCItiran", "施設名RC").ToString())
            ' Reads section PrintRCItiran, not PrintRCKihon, and writes gtypeItiranRC(12), even
            ' though it sits between the basic-information keys.
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeItiranRC(12).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeItiranRC(12).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '年度RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "年度RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(5).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(5).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If
            '工事名RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "工事名RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(6).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(6).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If

            '工事番号RC
            sData = pStrCorrect(objINI.GetProfile("PrintRCKihon", "工事番号RC").ToString())
            iret = Len(Trim(sData))
            If iret > 0 Then
                iPos = InStr(Trim(sData), "-")
                If iPos > 0 Then
                    gtypeKihonRC(7).Row = CShort(Mid(Trim(sData), 1, iPos - 1))
                    gtypeKihonRC(7).Col = CShort(Mid(Trim(sData), iPos + 1, iret - iPos))
                End If
            End If


            ''ザ・道路台帳システムの情報取得 2010.03  'GISアドオン対応　20111201
            '道路台帳機能ができるか
            If objINI.GetProfile("Mode", "道路台帳機能").ToString().ToUpper = "ON" Then
                gblnDaichouFlg = True
            Else
                gblnDaichouFlg = False
            End If

            '道路台帳機能ができる時データ入力機能ができるか
            If gblnDaichouFlg Then
                If objINI.GetProfile("Mode", "データ入力機能").ToString().ToUpper = "ON" Then
                    gblnInputFlg = True
                Else
                    gblnInputFlg = False
                End If
            Else
                ' With the ledger feature off, data input is always allowed, whatever the Mode key
                ' says.
                gblnInputFlg = True
            End If

            ' Read here because the conflict message just below uses it as its caption.
            gstrSystemTitle = pStrCorrect(objINI.GetProfile("SystemTitle", "TitleName").ToString())

            'ザ・道路台帳用に追加　2011.04 既存データ利用機能
            '既存データ読込み機能 
            If objINI.GetProfile("Mode", "既存データ読込み機能").ToString().ToUpper = "OFF" And gblnDaichouFlg Then
                MsgBox("道路台帳機能は既存データ読込み機能がONの時に利用可能です。", MsgBoxStyle.Exclamation, gstrSystemTitle)
                ' Returning here leaves gstrSubTitle, gstrParameterMdb and gHistoryDBName
                ' unassigned by this call.
                Return False
            ElseIf objINI.GetProfile("Mode", "既存データ読込み機能").ToString().ToUpper = "ON" Then
                gblnKizonFlg = True
            Else
                gblnKizonFlg = False
            End If

            '副題タイトル名
            gstrSubTitle = pStrCorrect(objINI.GetProfile("SubTitle", "TitleName").ToString())

            ''ザ・道路台帳用に追加　2010.04   'GISアドオン対応　20111201
            'パラメータ用Mdb
            For iret = 1 To 10
                ' iret is reused as the loop counter, so the keys are "81" to "90" filling slots 1
                ' to 10. These values skip pStrCorrect and keep any control characters.
                gstrParameterMdb(iret) = objINI.GetProfile("ParameterMdb", CStr(80 + iret)).ToString()
            Next

            'おなじフォルダ内のパスで管理できるようにMdbは1つにする　2011.04  'GISアドオン対応　20111201
            '履歴管理用
            gsHiName = pStrCorrect(objINI.GetProfile("Daichou", "HiFileName").ToString())
            ' The history database path is built from the APP_PATH folder, not from DB_PATH.
            gHistoryDBName = gsPath & gsHiName

            ' Reached only after every key has been read without an exception.
            Return True
        Catch ex As Exception
            ' Any exception above, such as a failed CShort, ends here; slots and flags assigned
            ' before it keep their new values.
            MsgBox("INIファイルの設定取得でエラーが発生しました。" + vbCrLf + "(Module2:GetDBLoginINI " & ex.Message & ")", MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for the file in three places, in order: the parent of the current directory, the
    ''' Windows directory, then the executable's folder. It returns the first path that exists and
    ''' never returns an empty string, because the process ends when all three are missing.
    ''' </summary>
    Public Function IniFileSerch(ByRef sName As String) As String

        ' A 256-character buffer for the API call to write into; its size matches the length
        ' passed to GetWindowsDirectory.
        Dim vRetChar As New VB6.FixedLengthString(256) '初期化用（文字数変更可）
        Dim iret As Integer
        Dim sPath As String
        Dim wDirPath As String

        'ファイル名の初期化
        IniFileSerch = ""

        'INIファイルがAppフォルダに有無チェック
        sPath = "..\" & sName
        ' Dir returns an empty string when nothing matches, so an empty result means the file is
        ' not at this location.
        If VB.Dir(sPath) = "" Then
            '検索エラーチェック
            iret = WinApi.GetWindowsDirectory(vRetChar.Value, 256)
            ' Keeps only the characters the API wrote, dropping the buffer's padding. If iret is
            ' 0, sPath becomes just "\" plus the file name.
            wDirPath = Mid(vRetChar.Value, 1, iret)
            sPath = wDirPath
            If VB.Right(sPath, 1) <> "\" Then sPath = sPath & "\"
            sPath = sPath & sName

            ' Checks the Windows-directory candidate.
            If VB.Dir(sPath) = "" Then

                'Appフォルダに存在するか確認
                sPath = My.Application.Info.DirectoryPath & "\" & sName
                ' Last fallback is the executable's own folder.
                If VB.Dir(sPath) = "" Then
                    ' After the message, End terminates the application at once, so callers never
                    ' get a failure value back from this function.
                    MsgBox(sName & "が存在しません。" & vbCr _
                           & vbCr & "処理を終了します。", MsgBoxStyle.Exclamation, sName & "検索エラー")
                    End
                End If

            End If

        End If

        ' sName is declared ByRef but is never changed; only this return value carries the result.
        IniFileSerch = sPath

    End Function
    ''*************************
    '''''最後の1文字が指定文字ならば、指定文字を消す
    Public Function pStrCorrect(ByVal rstrValue As String) As String
        ' rByte walks the control codes 0 to 31 in ascending order, and the search stops at the
        ' first code that occurs anywhere in the string.
        Dim rByte As Short
        Dim rPos As Integer

        ' If no control code occurs, the input is returned unchanged, without any trimming.
        pStrCorrect = rstrValue

        rByte = 0

        Do
            ' InStr finds the first occurrence of the current code; 0 means it is absent, and any
            ' position above 0 counts as True in the test below.
            rPos = InStr(rstrValue, Chr(rByte))
            If rPos Then
                ' The Mid statement overwrites only as many characters as the replacement has, so
                ' just that one character becomes a space. RTrim then removes it only if nothing
                ' but spaces follows. Example: "ABC" & Chr(0) becomes "ABC " and then "ABC".
                Mid(rstrValue, rPos) = " "
                pStrCorrect = RTrim(rstrValue)
                ' Only one character is ever replaced per call: a later copy of the same code, or
                ' a different control code, stays in the result.
                Exit Do
            End If
            rByte = rByte + 1
            ' Codes above 31 are printable characters, so the search ends once 31 has been
            ' checked.
            If rByte > 31 Then
                Exit Do
            End If
        Loop

    End Function
End Module
