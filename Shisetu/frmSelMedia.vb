' Lets the user pick a storage folder for each media of a multi-media delivery, other than giMDNo
' and giAddMediaNo, then checks and rewrites the index XML in each folder. The load handler builds
' one grid row per listed media: column 0 is the label, column 1 the chosen path, column 2 the
' browse button, and hidden column 3 the media number. The browse handler fills column 1 through a
' folder dialog, and Timer1 sends keystrokes into that dialog while it is open. pbWrite_Click
' first validates every row and stops with yellow highlights if any row fails. Only when all rows
' pass does it rebuild each folder's index file from the _ORG template in gsAppFPath and replace
' OTHRS.XML where one exists.
Option Strict Off
Option Explicit On

Friend Class frmSelMedia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Media number left out of the grid; when nonzero, pbWrite_Click expects the existing files to
    ''' record one media fewer than giMDSum, since this media is not yet counted in them.
    ''' </summary>
    Public giAddMediaNo As Integer      '追加メディア番号
    ''' <summary>
    ''' Folder the browse dialog opens at; it starts as gsSelPath on load and is replaced by each
    ''' accepted selection.
    ''' </summary>
    Dim msCurPath As String             '選択対象のパス

    '----------------------------------------------------------------------------
    '　処理概要　：　処理選択のフォームロード処理
    '
    '　パラメータ説明
    '　    sender, e： (I)イベント
    '
    '　備考　　　：　　
    '----------------------------------------------------------------------------
    Private Sub frmSelMedia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Indexed 1..giMDSum with element 0 unused; a value of 1 marks a media that gets no grid
        ' row.
        Dim lMakeMediaFlg() As Integer
        Dim iMakePos As Integer
        Dim iMedia As Integer

        'メディア数 > 1 (２メディア以上)
        If giMDSum > 1 Then
            'メディア数を調べる
            ReDim lMakeMediaFlg(giMDSum)
            ' Counts the rows needed. Example: giMDSum=4, giMDNo=1, giAddMediaNo=3 gives flags
            ' 1,0,1,0 for media 1..4 and iMakePos=2, so only media 2 and 4 are listed.
            iMakePos = 0
            For iMedia = 1 To giMDSum
                '処理対象か調べる
                lMakeMediaFlg(iMedia) = 0
                If iMedia = giAddMediaNo Or iMedia = giMDNo Then
                    lMakeMediaFlg(iMedia) = 1
                Else
                    iMakePos = iMakePos + 1
                End If
            Next iMedia
        End If

        '行数設定（１行もメディア作成しない場合を除く）
        DataGridView1.RowCount = iMakePos
        ' Reused as the next row to fill, so rows appear in ascending media order with no gaps for
        ' excluded media.
        iMakePos = 0

        For iMedia = 1 To UBound(lMakeMediaFlg)
            ' Column 3 holds the media number that pbWrite_Click reads back, both to check each
            ' folder and to write into its file; column 0 is only the visible label.
            If lMakeMediaFlg(iMedia) <> 1 Then
                'メディア番号設定
                DataGridView1.Item(0, iMakePos).Value = "　メディア " & iMedia & " "
                '非表示項目にメディア番号を設定
                DataGridView1.Item(3, iMakePos).Value = iMedia

                iMakePos = iMakePos + 1
            End If
        Next iMedia

        'カレントセル解除
        DataGridView1.CurrentCell = Nothing

        Call TitleBer(Me, False)
        ' The prompt names gsINDEX_XML, the same file pbWrite_Click looks for inside each chosen
        ' folder.
        Label1.Text = "工事管理ファイル（" + gsINDEX_XML + "）が保存されているフォルダを指定して下さい。"

        msCurPath = gsSelPath
    End Sub

    '----------------------------------------------------------------------------
    '　処理概要　：　指定フォルダの工事管理ファイル更新処理
    '
    '　パラメータ説明
    '　    sender, e： (I)イベント
    '
    '　備考　　　：　　
    '----------------------------------------------------------------------------
    Private Sub pbWrite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbWrite.Click
        Dim fsoCopyFrom As Scripting.File          'コピー元　File
        Dim fsoCopyInto As Scripting.File          'コピー先　File
        Dim fsoFld As Scripting.Folder          'フォルダーオブジェクト
        Dim tsrcFrom As Scripting.TextStream      '読込みファイル
        Dim tsrcInto As Scripting.TextStream      '出力ファイル
        Dim fso As New Scripting.FileSystemObject

        Dim lPos As Integer
        Dim lPos1 As Integer

        Dim iUpMedia As Integer
        Dim iMedia As Short
        Dim sFLine As String
        Dim iInputMeida As Integer
        Dim iInputMSum As Short
        Dim iTitleSum As Integer

        Dim sInput_Path As String
        Dim sErr_Mess As String
        Dim sTitle_Mess As String
        Dim sHead_Mess As String

        Dim iErrFlg() As Short

        Dim sKoji_No As String

        Try
            '処理待ちカーソル表示
            Cursor.Current = Cursors.WaitCursor

            'タイトルメッセージのメディア総数カウント
            iTitleSum = giMDSum
            ' Sets the total the existing files should already record. Example: giMDSum=5 with an
            ' added media means folders must currently say 4, while the write phase later stores
            ' 5.
            If giAddMediaNo <> 0 Then
                iTitleSum = iTitleSum - 1
            End If

            sErr_Mess = ""
            ' One flag per grid row; a 1 makes that row's path cell turn yellow.
            ReDim iErrFlg(DataGridView1.RowCount - 1)

            'メディア数分のデータ作成
            For iUpMedia = 0 To DataGridView1.RowCount - 1
                sInput_Path = ""
                sTitle_Mess = ""

                ' An empty path cell becomes "" and an empty number cell becomes 0, so a row never
                ' browsed fails the first check below.
                If DataGridView1.Item(1, iUpMedia).Value Is Nothing Then
                    sInput_Path = ""
                Else
                    sInput_Path = ConvStr(DataGridView1.Item(1, iUpMedia).Value)
                End If

                If DataGridView1.Item(3, iUpMedia).Value Is Nothing Then
                    iInputMeida = 0
                Else
                    iInputMeida = CInt(DataGridView1.Item(3, iUpMedia).Value)
                End If

                sHead_Mess = "メディア " & iInputMeida & " : "
                iErrFlg(iUpMedia) = 0

                '保存先が入力されていない場合
                If sInput_Path.Length = 0 Then
                    ' The checks run in order and stop at the first failure, so each row reports
                    ' only one problem.
                    sTitle_Mess = sHead_Mess & "保存先が指定されていません。"
                    iErrFlg(iUpMedia) = 1
                    'メディアのフォルダが存在しない場合
                ElseIf fso.FolderExists(sInput_Path) = False Then
                    sTitle_Mess = sHead_Mess & "指定のフォルダは存在しません。"
                    iErrFlg(iUpMedia) = 1
                    'INDEX_C.XMLが存在しない場合
                ElseIf fso.FileExists(sInput_Path & "\" & gsINDEX_XML) = False Then
                    sTitle_Mess = sHead_Mess & "工事管理ファイル(" & gsINDEX_XML & ") がある電子納品データ保存先フォルダを指定して下さい。"
                    iErrFlg(iUpMedia) = 1
                Else
                    'INDEX_C.XMLファイルを開く
                    tsrcFrom = fso.OpenTextFile(sInput_Path & "\" & gsINDEX_XML, 1)

                    'index_c.xmlファイル読込み
                    Do Until tsrcFrom.AtEndOfStream()
                        sFLine = tsrcFrom.ReadLine()

                        'メディア番号の検索
                        lPos = InStr(sFLine, "</メディア番号>")
                        If lPos <> 0 Then
                            lPos1 = InStr(sFLine, ">")
                            ' Takes the text between the first '>' on the line and the closing
                            ' tag, so both tags must sit on one line. Example: tab +
                            ' "<メディア番号>2</メディア番号>" gives lPos1 at the '>' of the opening tag and
                            ' lPos at "</", and Mid returns "2".
                            iMedia = CShort(Mid(sFLine, lPos1 + 1, lPos - lPos1 - 1))
                        End If

                        'メディア総枚数の検索
                        lPos = InStr(sFLine, "</メディア総枚数>")
                        If lPos <> 0 Then
                            lPos1 = InStr(sFLine, ">")
                            iInputMSum = CShort(Mid(sFLine, lPos1 + 1, lPos - lPos1 - 1))
                        End If

                        '工事番号の検索
                        lPos = InStr(sFLine, "</工事番号>")
                        If lPos <> 0 Then
                            lPos1 = InStr(sFLine, ">")
                            ' Every line is scanned and each match overwrites the earlier value,
                            ' so the last matching line in the file wins.
                            sKoji_No = Mid(sFLine, lPos1 + 1, lPos - lPos1 - 1)
                        End If
                    Loop
                    tsrcFrom.Close()
                    tsrcFrom = Nothing

                    '工事番号チェック
                    If sKoji_No <> gsKoji_no(0) Then
                        ' The project number is always checked first; the later checks run only
                        ' while no message is set, which keeps one message per row.
                        sTitle_Mess = sHead_Mess & "指定したフォルダは、選択した工事（工事番号）の電子納品データ保存先フォルダではありません。"
                        iErrFlg(iUpMedia) = 1
                    End If

                    'メディア番号の不一致チェック
                    If sTitle_Mess = "" Then
                        If iMedia <> iInputMeida Then
                            sTitle_Mess = sHead_Mess & "指定したフォルダは、指定されたメディア番号の電子納品データ保存先フォルダではありません。"
                            iErrFlg(iUpMedia) = 1
                        End If
                    End If

                    If sTitle_Mess = "" Then
                        ' Compared with iTitleSum, the pre-addition total worked out above, not
                        ' with giMDSum.
                        If iInputMSum <> iTitleSum Then
                            sTitle_Mess = sHead_Mess & "指定したフォルダの電子納品データは、工事管理ファイル(" & gsINDEX_XML & ")のメディア総枚数が正しくありません。"
                            iErrFlg(iUpMedia) = 1
                        End If
                    End If
                End If

                'フォルダ入力チェックエラーの場合
                If sTitle_Mess <> "" Then
                    ' Messages are joined with line breaks, one line per failing row, and shown
                    ' together in one box.
                    If sErr_Mess <> "" Then
                        sErr_Mess = sErr_Mess & vbCrLf
                    End If
                    sErr_Mess = sErr_Mess & sTitle_Mess
                End If
            Next iUpMedia

            'エラーがある場合
            If sErr_Mess <> "" Then
                ' Any failed row ends the click here, so validation must pass for every row before
                ' any file is written.
                MsgBox(sErr_Mess, CType(MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), "メディア保存先の指定確認")

                'エラーフォルダの色変更（黄色）
                For iUpMedia = 0 To DataGridView1.RowCount - 1
                    If iErrFlg(iUpMedia) = 1 Then
                        ' Failed rows turn yellow and passing rows are reset to white, which
                        ' clears highlights left by an earlier attempt.
                        DataGridView1.Item(1, iUpMedia).Style.BackColor = Color.FromArgb(255, 255, 0)
                    Else
                        DataGridView1.Item(1, iUpMedia).Style.BackColor = Color.White
                    End If
                Next iUpMedia

                '通常カーソル表示
                Cursor.Current = Cursors.Default

                Exit Sub
            End If

            'INDEX_C.XML作成
            'メディア数分のデータ作成
            For iUpMedia = 0 To DataGridView1.RowCount - 1
                'メディアの保存先を取得
                sInput_Path = ConvStr(DataGridView1.Item(1, iUpMedia).Value)
                'メディア番号を取得
                iInputMeida = CInt(DataGridView1.Item(3, iUpMedia).Value)

                'ファイル作成（一時保存）
                tsrcInto = fso.CreateTextFile(gsAppFPath & "\Temp.XML", True)

                'index_c.xmlファイルを開く
                tsrcFrom = fso.OpenTextFile(gsAppFPath & "\" & ConvStr(Replace(gsINDEX_XML, ".", "_ORG.")))

                '内容コピー及び項目書き換え
                Do Until tsrcFrom.AtEndOfStream()
                    ' For each row, Temp.XML is recreated from the template in gsAppFPath. The
                    ' template name is gsINDEX_XML with "." replaced by "_ORG.", so a name like
                    ' A.XML becomes A_ORG.XML. Only the two tagged lines differ between media.
                    sFLine = tsrcFrom.ReadLine()
                    'メディア総枚数の書き換え
                    If InStr(sFLine, "<メディア総枚数>") <> 0 Then
                        ' The whole line is replaced by a tab-indented element, so any other text
                        ' on it is dropped. The value written is giMDSum, the new total that
                        ' includes the added media.
                        sFLine = vbTab & "<メディア総枚数>" & giMDSum & "</メディア総枚数>"
                        tsrcInto.WriteLine((sFLine))
                        'メディア番号の書き換え
                    ElseIf InStr(sFLine, "<メディア番号>") <> 0 Then
                        ' The number comes from the row's hidden column, so each folder gets its
                        ' own media number.
                        sFLine = vbTab & "<メディア番号>" & iInputMeida & "</メディア番号>"
                        tsrcInto.WriteLine((sFLine))
                    Else
                        tsrcInto.WriteLine((sFLine))
                    End If
                Loop

                ' Both streams are closed before copying, so Temp.XML is complete on disk when it
                ' is copied.
                tsrcInto.Close()
                tsrcInto = Nothing

                tsrcFrom.Close()
                tsrcFrom = Nothing

                'ファイルコピー
                fsoCopyFrom = fso.GetFile(gsAppFPath & "\Temp.XML")

                'フォルダーオブジェクトにセットする
                fsoFld = fso.GetFolder(sInput_Path)
                '初期化
                If fsoFld.Attributes = 17 Then
                    ' In FileSystemObject attributes, 17 is Directory (16) plus ReadOnly (1), and
                    ' subtracting 1 clears read-only. Only that exact value is handled, so a
                    ' folder with extra attribute bits keeps its flag.
                    fsoFld.Attributes = fsoFld.Attributes - 1
                End If
                fsoFld = Nothing

                fsoCopyInto = fso.GetFile(sInput_Path & "\" & gsINDEX_XML)
                '初期化
                If (fsoCopyInto.Attributes And 1) = 1 Then
                    ' Unlike the folder's exact-match test, this bit test clears read-only
                    ' whatever other bits are set. That lets the copy below, with -1 meaning
                    ' overwrite, replace the file.
                    fsoCopyInto.Attributes = fsoCopyInto.Attributes - 1
                End If
                fsoCopyInto = Nothing

                'ファイルコピー
                fsoCopyFrom.Copy((sInput_Path & "\" & gsINDEX_XML), -1)
                fsoCopyFrom = Nothing

                'OTHRS.XMLが存在する場合
                If fso.FileExists(sInput_Path & "\OTHRS\OTHRS.XML") = True Then
                    ' OTHRS.XML is replaced whole from OTHRS_ORG.XML in the app folder, with the
                    ' same content for every media, and only in folders that already contain one.
                    fsoCopyFrom = fso.GetFile(gsAppFPath & "\OTHRS_ORG.XML")

                    fsoCopyInto = fso.GetFile(sInput_Path & "\OTHRS\OTHRS.XML")

                    '初期化
                    If (fsoCopyInto.Attributes And 1) = 1 Then
                        fsoCopyInto.Attributes = fsoCopyInto.Attributes - 1
                    End If
                    fsoCopyInto = Nothing

                    fsoCopyFrom.Copy((sInput_Path & "\OTHRS\OTHRS.XML"), -1)
                    fsoCopyFrom = Nothing
                End If
            Next iUpMedia
            fso = Nothing

            '通常カーソル表示
            Cursor.Current = Cursors.Default

            ' The form closes only after every row has been written.
            Me.Close()
        Catch ex As Exception
            '通常カーソル表示
            Cursor.Current = Cursors.Default

            ' Err.Description is filled from the caught exception. Rows handled before the failure
            ' keep their rewritten files.
            MsgBox(Err.Description, CType(MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "全メディアの更新")

            If (fso IsNot Nothing) Then
                fso = Nothing
            End If
            ' Streams still open at the point of failure are closed so their file handles are
            ' released.
            If (tsrcFrom IsNot Nothing) Then
                tsrcFrom.Close()
                tsrcFrom = Nothing
            End If
            If (tsrcInto IsNot Nothing) Then
                tsrcInto.Close()
                tsrcInto = Nothing
            End If
            If (fsoCopyFrom IsNot Nothing) Then
                fsoCopyFrom = Nothing
            End If

            ' The form closes whether the write succeeds or fails.
            Me.Close()
        End Try
    End Sub

    '----------------------------------------------------------------------------
    '　処理概要　：　Mouse Event (Leave control) -> for SendKey (title bar enable)
    '
    '　パラメータ説明
    '　    sender, e： (I)イベント
    '
    '　備考　　　：　　
    '----------------------------------------------------------------------------
    Private WithEvents Timer1 As New System.Windows.Forms.Timer With {.Interval = 15}
    ''' <summary>
    ''' Runs once, about 15 ms after the browse handler starts it, while the modal dialog is
    ''' showing. It sends two tabs and then down and up to the focused window, moving focus and
    ''' stepping the selection down and back. It then stops so the keys are not sent again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        SendKeys.Send("{TAB}{TAB}{DOWN}{UP}")
        Timer1.Stop()
    End Sub

    '----------------------------------------------------------------------------
    '　処理概要　：　ファイルダイアログ呼び出し
    '
    '　パラメータ説明
    '　    sender, e： (I)イベント
    '
    '　備考　　　：　　
    '----------------------------------------------------------------------------
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim clsCls As New clsDisk
        Dim fso As New Scripting.FileSystemObject

        Dim fsoFold As Scripting.Folder          'フォルダーオブジェクト

        ' Only the browse button column reacts; clicks in other columns do nothing.
        Try
            '［…選択］クリック時
            If e.ColumnIndex = 2 Then
                '----------------------------------------------------------
                'フォルダ選択のＤＩＡＬＯＧ設定
                '----------------------------------------------------------
                Dim fld As New FolderBrowserDialog()
                Dim sSelPath As String

                ' ------------------------------------------
                ' 戻されるパスのフォルダにある
                ' 「新しいフォルダ作成ボタン」を非表示にする
                ' ------------------------------------------
                ' ダイアログボックスの説明文を指定する
                fld.Description = "ドライブ ＆ フォルダの選択"

                ' ルートフォルダを指定する
                ' デフォルトでDesktop
                fld.RootFolder = System.Environment.SpecialFolder.Desktop

                ' 最初に選択するフォルダを指定する
                ' RootFolder以下にあるフォルダである必要がある
                fld.SelectedPath = msCurPath
                ' ユーザーが新しいフォルダを作成できるようにする
                ' デフォルトでTrue

                fld.ShowNewFolderButton = False

                '----------------------------------------------------------------------------
                '　コントロールのタイムロング後ダイアログが表示されるよう　（スタート）
                '----------------------------------------------------------------------------
                Timer1.Start()
                'フォルダ選択のＤＩＡＬＯＧ　表示
                If fld.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    '選択されたフォルダ
                    sSelPath = fld.SelectedPath

                    'フォルダー情報オブジェクトを積む
                    fsoFold = fso.GetFolder(sSelPath)

                    '書き込み禁止属性の場合
                    If fsoFold.Attributes = 17 Then
                        ' A folder that is exactly Directory plus ReadOnly (17) is rejected, and
                        ' the cell keeps its previous path.
                        MsgBox("書き込み可能なフォルダを選択して下さい。", CType(MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), "書き込み不可")
                        fsoFold = Nothing
                        Exit Sub
                    End If

                    'パス更新
                    msCurPath = sSelPath
                    'クリックした場所を更新
                    DataGridView1.Item(1, e.RowIndex).Value = sSelPath
                    ' A white background clears any yellow highlight left by an earlier failed
                    ' write attempt.
                    DataGridView1.Item(1, e.RowIndex).Style.BackColor = Color.White
                End If
            End If

            Exit Sub
        Catch ex As Exception
            MsgBox("全メディアの更新でエラーが発生しました。 (" & ex.Message & ")", CType(MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle))
            Dim lErr As Integer = Err.Number And &HFFFF
            Dim sErr As String = ErrorToString(lErr)
            Exit Sub
        End Try
    End Sub
End Class
