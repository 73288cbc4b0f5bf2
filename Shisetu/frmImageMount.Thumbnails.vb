Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmImageMount
    Inherits System.Windows.Forms.Form

#Region "フォーム変数宣言"
#End Region

#Region "入力された項目のチェック"
    '''=========================================================================
    '''<summary>入力された項目のチェック</summary>
    '''=========================================================================
    Private Function ChkInputKomoku() As Boolean
        '20110926 Modify Start 
        Dim FSO As New Scripting.FileSystemObject
        ' Starts as False so that every early exit below, including the Exit Function in the slot
        ' loop, reports failure.
        ChkInputKomoku = False

        ' The checks run in order and stop at the first failure, so the user sees one message at a
        ' time. The empty ChkLenB branches need no body because ChkLenB has already shown its own
        ' message.
        If RTrim(Me.txtFileName.Text) = "" Then
            MsgBox("ファイル名を入力してください。", MsgBoxStyle.OKOnly + MsgBoxStyle.Information)
            '2013.02.05 データ編集項目の文字数チェックを追加 START
        ElseIf Not ChkLenB(Me.txtShisetuName.Text, 20, "名称", 1) Then
        ElseIf Not ChkLenB(Me.txtDispSort.Text, 3, "表示出力順") Then
        ElseIf Not ChkLenB(Me.txtZumenName.Text, 20, "図面名称", 1) Then
        ElseIf Not ChkLenB(Me.txtMakeDate.Text, 6, "作成年月") Then
        ElseIf Not ChkLenB(Me.txtZumenSize.Text, 2, "図面サイズ") Then
        ElseIf Not ChkLenB(Me.txtFileName.Text, 8, "ファイル名", 1) Then
        ElseIf Not ChkLenB(Me.txtBaitaiName.Text, 10, "図面媒体名称", 1) Then
            '2013.02.05 データ編集項目の文字数チェックを追加 END
        ElseIf FSO.FileExists(Me.ImgImgThumb.FilePath & _
                              "\" & Trim(Me.txtFileName.Text) & ".JPG") Then
            '---画像フォルダにファイルが存在する場合------------------
            MsgBox("入力されたファイル名が既に存在しています。" & vbCr & _
                   "別のファイル名を入力してください。", MsgBoxStyle.OKOnly + MsgBoxStyle.Information)
        Else

            '---画像全セットチェック------------------------------------
            Dim i As Short
            ' Slots are shown as a contiguous run from 0 by cmbPattern_SelectedIndexChanged, so
            ' the first hidden slot ends the check. For a 3-image layout, slots 0 to 2 must each
            ' hold an image (ImageHandle not 0).
            For i = 0 To 3
                If Me.ImgGazou(i).Visible = True Then
                    If Me.ImgGazou(i).ImageHandle = 0 Then
                        MsgBox("画像が全てセットされておりません。", _
                                   MsgBoxStyle.OKOnly + _
                                   MsgBoxStyle.Information)
                        Exit Function
                    End If
                Else
                    Exit For
                End If
            Next
            '20110926 Modify End
            ChkInputKomoku = True
        End If
    End Function
#End Region
    '   MsgBoxメッセージ  +++++++++++++++++++++++++++++++++++++++++++++++++++++
    '      ByVal     strText as String  チェック対象文字列
    '      ByVal     lngMaxByte As Long 最大バイト数
    '      ByVal     strName As String  チェック対象項目名
    '      ByVal     intEmFlg As Integer メッセージ用半角or全角フラグ
    Private Function ChkLenB(ByRef strText As String, _
                            ByRef lngMaxByte As Integer, _
                            ByRef strName As String, _
                            Optional ByRef intEmFlg As Short = 0) As Boolean
        '********************************************************************
        '*　機能：バイト数が指定の範囲内かチェック                          *
        '*　引数：ByVal     strText as String  チェック対象文字列          *
        '*　　　　ByVal     lngMaxByte As Long 最大バイト数                 *
        '*　　　　ByVal     strName As String  チェック対象項目名           *
        '*　　　　ByVal     intEmFlg As Integer メッセージ用半角or全角フラグ*
        '*　戻値：True：範囲内、False：範囲外 or Error                      *
        '********************************************************************

        Dim strMsg As String = ""
        ' Holds LenB's count for the text; the limit is compared against that count, not against a
        ' character count.
        Dim intLength As Integer

        ChkLenB = False

        intLength = LenB(strText)


        ' Only going over the limit fails, so an empty text or a text exactly at the limit passes.
        If intLength > lngMaxByte Then '桁数オーバー
            ' Flag 0 describes the limit in half-width characters only. Any other flag also gives
            ' the full-width count as half the byte limit.
            If intEmFlg = 0 Then
                strMsg = strMsg & strName & "が最大桁数を超えました。" & vbCr & _
                         "半角" & lngMaxByte & "文字以内で入力してください。"
            Else
                ' Worked example: for 名称 with limit 20 and flag 1, the message asks for 20
                ' half-width or 10 full-width characters. An odd limit such as 3 would show 1.5.
                strMsg = strMsg & strName & "が最大桁数を超えました。" & vbCr & _
                         "半角" & lngMaxByte & "文字、または全角" & _
                         (lngMaxByte / 2) & "文字以内で入力してください。"
            End If
            MsgBox(strMsg, MsgBoxStyle.Information)
        Else
            ChkLenB = True
        End If

        Exit Function

    End Function
    ''' <summary>
    ''' Removes thumbnail intImgNumber from the list control and redraws it. Because all three state
    ''' arguments are ByRef, the caller's selection fields are cleared, and the number becomes -1.
    ''' ThumbKeyDown then ignores keys until a new file is selected.
    ''' </summary>
    Private Function DelImgThumb(ByRef ctlThumb As AxIMAGEKIT7THUMBLib.AxImageKitThumb,
                                 ByRef strFilePath As String,
                                 ByRef strFileName As String,
                                 ByRef intImgNumber As Short)

        With ctlThumb
            .Delete(intImgNumber)                   ' 削除時処理

            .Refresh()
        End With

        intImgNumber = -1
        strFilePath = ""
        strFileName = ""
    End Function
    ''' <summary>
    ''' Prepares both thumbnail lists. FromOle reads OLE colours as BGR, so &amp;HFF&amp; is red
    ''' text and &amp;HFF0000 is blue selected text. ImgOrgThumb is the drag source and target,
    ''' limited to the listed extensions.
    ''' </summary>
    Private Sub InitThumb()
        With ImgOrgThumb
            .TextColor = ColorTranslator.FromOle(&HFF&)
            .TextBackColor = ColorTranslator.FromOle(&HC0C0FF)
            .TextTransparent = False
            .SelectTextColor = ColorTranslator.FromOle(&HFF0000)
            .SelectTextBackColor = ColorTranslator.FromOle(&HFF8080)
            .SelectTextTransparent = False
            .ClearOnLoad = False
            .EnableOLEDrag = False
            .EnableArrowKeys = True
            .EnableDragTarget = True
            .EnableDragSource = True
            .FileExt = "JPG;JPEG;P21;TIF;TIFF"  '20120703 MOD

        End With
        ' ImgImgThumb only shows registered images, so dragging is switched off both ways;
        ' SetThumb sets its path and file list.
        With ImgImgThumb
            .TextColor = ColorTranslator.FromOle(&HFF&)
            .TextBackColor = ColorTranslator.FromOle(&HC0C0FF)
            .TextTransparent = False
            .SelectTextColor = ColorTranslator.FromOle(&HFF0000)
            .SelectTextBackColor = ColorTranslator.FromOle(&HFF8080)
            .SelectTextTransparent = False
            .ClearOnLoad = False
            .EnableOLEDrag = False
            .EnableArrowKeys = True
            .EnableDragTarget = False
            .EnableDragSource = False
        End With
    End Sub
    ''' <summary>
    ''' Creates, level by level, the working folder
    ''' gsAppFPath\TEMP\&lt;koji&gt;\&lt;kosh&gt;\&lt;fuzu&gt;&lt;sei1&gt;&lt;sKind&gt; and returns
    ''' its path. Each level is created only when missing, so repeated calls are harmless.
    ''' </summary>
    Public Function MakeFolder(ByRef sKind As String) As String
        Dim FSO As New Scripting.FileSystemObject
        With FSO
            Dim sFolder As String = gsAppFPath & "\TEMP"
            If Not .FolderExists(sFolder) Then
                .CreateFolder(sFolder)
            End If
            ' gsKoji_no(0) is the same work number used as the key in every query on this form.
            sFolder += "\" & gsKoji_no(0)
            If Not .FolderExists(sFolder) Then
                .CreateFolder(sFolder)
            End If
            sFolder += "\" & gtImgSel.tKosh
            If Not .FolderExists(sFolder) Then
                .CreateFolder(sFolder)
            End If
            sFolder += "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & sKind
            ' "?" becomes "_" the same way SetThumb builds strWork, so a kind of "1" or "2"
            ' matches the folder SetThumb looks in for 種別 1 or 2.
            sFolder = ConvStr(Replace(sFolder, "?", "_", 1, -1, CompareMethod.Text))
            If Not .FolderExists(sFolder) Then
                .CreateFolder(sFolder)
            End If
            Return sFolder
        End With
    End Function
    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function SqlText(ByVal strValue As String) As String
        ' Doubling quotes keeps a value inside its '...' literal, e.g. a'b becomes a''b.
        Return Replace(strValue, "'", "''")
    End Function
    ''' <summary>
    ''' Fills a combo with "code" + two spaces + "content" items from the code master, with a blank
    ''' item first. cmbDataKbn_SelectedIndexChanged treats that blank item as no choice, and
    ''' UpdImage splits the text at the first space.
    ''' </summary>
    Private Sub SetCmbList(ByRef ctlCmb As System.Windows.Forms.ComboBox,
                           ByRef strKomoku As String)
        Dim rs As DAO.Recordset
        Try
            '---コードマスタからコード変換番号の取得------------------------
            Dim sSql As String = "SELECT [コード変換表ＮＯ] FROM [komoku]"
            ' First step: komoku maps this table and column to a code table number; that number
            ' selects the rows of CODE in the second query.
            sSql += " WHERE [ＤＢ表名] = '" & SqlText(gstrZumenTbl) & "' "
            sSql += " AND [ＤＢ項目名] = '" & SqlText(strKomoku) & "' "
            rs = gprDB.OpenRecordset(sSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Dim Code_No As String
            ' With no komoku row, Code_No is never assigned before it is used in the next query.
            If Not rs.EOF Then
                Code_No = ConvStr(rs.Fields("コード変換表ＮＯ").Value)
            End If
            rs.Close()
            rs = Nothing

            '-------------------------------------------------------------------
            '-- コンボボックス作成処理
            '-- ○処理概要：図面データ作成画面の「図面種別」コンボボックスを
            '-- 　　　　　　作成する。
            '-- ○戻り値　：なし
            '-- ○引数　　：ctlCmb ・・・作成するコンボボックス
            '--　　　　　　Code_No・・・コードマスタのコード変換表番号
            '-------------------------------------------------------------------
            sSql = " SELECT [コード], [コード内容] FROM [CODE]"
            sSql += " WHERE [コード変換表ＮＯ] = '" & SqlText(Code_No) & "' "
            sSql += " ORDER BY [コード表示順] "
            rs = gprDB.OpenRecordset(sSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            Dim i As Integer
            With ctlCmb
                ' Clearing first lets the list be rebuilt without doubling its items.
                .Items.Clear() '2012.01.10 Add
                .Items.Add("")
                i = 0
                Do Until rs.EOF
                    .Items.Add(CStr(rs.Fields("コード").Value) & Space(2) & CStr(rs.Fields("コード内容").Value))
                    ' Only for cmbZumen, gscmbZumenNo(k) gets the code of combo item k+1, since
                    ' item 0 is blank. For example, with codes 101 and 435 the array holds 101 and
                    ' 435 at 0 and 1. ReDim Preserve to i leaves one unused slot at the end.
                    If ctlCmb.Name = "cmbZumen" Then
                        i = i + 1
                        ReDim Preserve gscmbZumenNo(i)
                        gscmbZumenNo(i - 1) = rs.Fields("コード").Value
                    End If
                    rs.MoveNext()
                Loop
            End With
            rs.Close()
            rs = Nothing

        Catch ex As Exception
            MsgBox("コンボボックス作成でエラーが発生しました。" & " (" & ex.Message & ")", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Lists in ImgImgThumb the image files already registered for the current entry. Each file is
    ''' counted only if it still exists in the TEMP folder of its 種別. Opens and closes the facility
    ''' database itself.
    ''' </summary>
    Private Sub SetThumb(Optional ByRef strZumenCd As String = "")
        Dim FSO As New Scripting.FileSystemObject
        Try
            Dim i As Integer
            Dim strFieldVal As String
            Dim strFileName As String
            Dim strWork() As String
            ReDim strWork(2)
            Dim rs As DAO.Recordset
            strFileName = ""

            ' Without the facility database there is nothing to list, and the thumbnail stays as
            ' InitThumb left it.
            If pSisetuOpenDB() = False Then
                Exit Sub
            End If
            '---画像データが登録されている場合この情報を再表示する----------------------
            Dim sSql As String = " SELECT [IMG].[ファイル名] , [IMG].[種別] "
            ' Joining on the four keys and the file name keeps only IMAGE rows that also have a
            ' matching row in the drawing table.
            sSql += " FROM [IMAGE] [IMG] INNER JOIN [" & gstrZumenTbl & "] [ZUMEN] "
            sSql += " ON [IMG].[工事番号] = [ZUMEN].[工事番号] "
            sSql += " AND [IMG].[工種番号] = [ZUMEN].[工種番号] "
            sSql += " AND [IMG].[附図対応番号] = [ZUMEN].[附図対応番号] "
            sSql += " AND [IMG].[整理番号１] = [ZUMEN].[整理番号１] "
            sSql += " AND [IMG].[ファイル名] = [ZUMEN].[ファイル名] "
            sSql += " WHERE [IMG].[工事番号] = '" & SqlText(gsKoji_no(0)) & "' "
            sSql += " AND [IMG].[工種番号] = '" & SqlText(gtImgSel.tKosh) & "' "
            sSql += " AND [IMG].[附図対応番号] = '" & SqlText(gtImgSel.tFuzu) & "' "
            sSql += " AND [IMG].[整理番号１] = '" & SqlText(gtImgSel.tSei1) & "' "
            rs = gSisetuDB.OpenRecordset(sSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' strWork(1) and strWork(2) are the relative folders for 種別 1 and 2, built like
            ' MakeFolder's path. Index 0 stays unused, and a 種別 outside 0 to 2 raises and ends in
            ' the Catch.
            For i = 1 To 2
                strWork(i) = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & i & "\"
                strWork(i) = ConvStr(Replace(strWork(i), "?", "_", 1, -1, CompareMethod.Text))
            Next

            Do Until rs.EOF
                strFieldVal = ConvStr(rs.Fields("ファイル名").Value)
                ' Worked example: files a.JPG then b.JPG, both found. FileExt becomes "a.JPG" and
                ' then "a.JPG;b.JPG", because Mid(...,2) drops the leading ";". Each found file
                ' reloads the list with FilePath set to that row's folder.
                If FSO.FileExists(gsAppFPath & strWork(CShort(rs.Fields("種別").Value)) & strFieldVal) Then
                    strFileName = strFileName & ";" & strFieldVal
                    With ImgImgThumb
                        .FilePath = gsAppFPath & strWork(CShort(rs.Fields("種別").Value))
                        .FileExt = Mid(strFileName, 2)
                        .GetFiles()
                        .Display()
                    End With
                End If
                rs.MoveNext()
            Loop
            rs.Close()  'Recordset破棄
            rs = Nothing

            '---画像ＤＢのクローズ------------------------------------------------------
            pSisetuCloseDB()
        Catch excep As System.Exception
            ' The Catch closes the database too, so an error never leaves it open.
            pSisetuCloseDB()
            MsgBox("画像一覧表示でエラーが発生しました。" & " (" & excep.Message & ")", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Registers the entry in one transaction: first an IMAGE row, then, if the parent table has
    ''' the entry, a drawing-table row with the next 整理番号２. After the commit, txtFileName gets a
    ''' fresh name for the next registration.
    ''' </summary>
    Private Sub UpdImage()
        '----------------------------------------------------------------------
        '　機能： 画像を操作
        '----------------------------------------------------------------------
        Dim FSO As New Scripting.FileSystemObject
        ' Starts as Nothing so the Catch can refer to it.
        Dim pwsc1 As DAO.Workspace = Nothing ' Dao.Workspace型の変数
        Try
            Dim g_rs As DAO.Recordset
            Dim rs As DAO.Recordset
            Dim strFieldVal As String
            Dim strIMGPath As String

            '---画像ＤＢのオープン------------------------------------------------------
            If pSisetuOpenDB() = False Then
                Exit Sub
            End If

            '---現在のワークスペース取得------------------------------------------------
            pwsc1 = DAODBEngine_definst.Workspaces(0)

            '---トランザクション開始----------------------------------------------------
            pwsc1.BeginTrans()


            '---Recordset宣言＆インスタンス生成----------------------------------------
            strFieldVal = "SELECT * FROM [IMAGE]"
            g_rs = gSisetuDB.OpenRecordset(strFieldVal, DAO.RecordsetTypeEnum.dbOpenDynaset)

            With g_rs
                .AddNew()  ' 新規レコード挿入

                '---工事番号----------------------------------------------------------
                .Fields("工事番号").Value = gsKoji_no(0)
                '---工種------------------------------------------------------------
                .Fields("工種番号").Value = gtImgSel.tKosh
                '---附図対応番号-------------------------------------------------------
                .Fields("附図対応番号").Value = gtImgSel.tFuzu
                '---整理番号１--------------------------------------------------------
                .Fields("整理番号１").Value = gtImgSel.tSei1
                '---種別--------------------------------------------------------------
                Dim Code As String
                ' Items read "code  content", so the code is the text before the first space.
                ' Worked example: "435  写真" has its first space at position 4, so Mid(…,1,3) gives
                ' "435" and 種別 becomes 2. Any other code gives 1. SetThumb and MakeFolder use this
                ' number as the folder suffix.
                Code = Mid(cmbZumen.Text, 1, InStr(cmbZumen.Text, Space(1)) - 1)
                ' A cmbZumen text with no space makes InStr return 0 and Mid get a length of -1,
                ' which raises and rolls back. cmbDataKbn_SelectedIndexChanged keeps the run
                ' button disabled while the blank item is chosen.
                If Code = "435" Then
                    .Fields("種別").Value = 2
                Else
                    .Fields("種別").Value = 1  'スナップ写真
                End If
                '---ファイル名--------------------------------------------------------
                .Fields("ファイル名").Value = Trim(txtFileName.Text) & ".JPG"

                '---データを更新する--------------------------------------------------
                .Update(1)

                .Close()  'Recordset破棄
            End With
            g_rs = Nothing

            '----------------------------------------------------------------------------$
            '---図面ファイル登録部------------------------------------------------------
            '----------------------------------------------------------------------------$
            '----------------------------------------------------------------------------$
            '　整理番号２取得処理[-------------------------------------------------------
            '----------------------------------------------------------------------------$
            strFieldVal = " SELECT [地建Ｃ], [事務所Ｃ], [出張所Ｃ], [路線], [現旧区分Ｃ], [地建], [事務所], [出張所], [現旧区分] "
            strFieldVal += " FROM [" & mstrOyaTblName & "] "
            strFieldVal += " WHERE [工事番号] = '" & SqlText(gsKoji_no(0)) & "' "
            strFieldVal += " AND [工種番号] = '" & SqlText(gtImgSel.tKosh) & "' "
            strFieldVal += " AND [附図対応番号] = '" & SqlText(gtImgSel.tFuzu) & "' "
            strFieldVal += " AND [整理番号１] = '" & SqlText(gtImgSel.tSei1) & "' "
            rs = gSisetuDB.OpenRecordset(strFieldVal, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' With no parent row, only the IMAGE row is written and committed; no drawing row is
            ' added.
            If Not rs.EOF Then
                '---整理番号２－------------------------------------------------------
                strFieldVal = " SELECT MAX([整理番号２]) "
                strFieldVal += " FROM [" & gstrZumenTbl & "] "
                strFieldVal += " WHERE [工事番号] = '" & SqlText(gsKoji_no(0)) & "' "
                strFieldVal += " AND [工種番号] = '" & SqlText(gtImgSel.tKosh) & "' "
                strFieldVal += " AND [附図対応番号] = '" & SqlText(gtImgSel.tFuzu) & "' "
                strFieldVal += " AND [整理番号１] = '" & SqlText(gtImgSel.tSei1) & "' "
                ' GROUP BY makes the query return no row at all when the entry has no drawings
                ' yet, which the EOF test below turns into "0001".
                strFieldVal += " GROUP BY [整理番号１] "
                g_rs = gSisetuDB.OpenRecordset(strFieldVal, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If g_rs.EOF Then
                    strIMGPath = "0001"
                Else
                    ' Worked example: a current maximum of 12 gives 13, formatted as "0013".
                    strIMGPath = VB6.Format(CInt(g_rs.Fields(0).Value) + 1, "0000")
                End If
                g_rs.Close()  'Recordset破棄
                g_rs = Nothing
                '----------------------------------------------------------------------------$
                '　整理番号２取得処理]-------------------------------------------------------
                '----------------------------------------------------------------------------$
                strFieldVal = "SELECT * FROM [" & gstrZumenTbl & "]"
                g_rs = gSisetuDB.OpenRecordset(strFieldVal, DAO.RecordsetTypeEnum.dbOpenDynaset)

                With g_rs
                    .AddNew()  ' 新規レコード挿入
                    '---工事番号----------------------------------------------------------
                    .Fields("工事番号").Value = gsKoji_no(0)
                    '---工種------------------------------------------------------------
                    .Fields("工種番号").Value = gtImgSel.tKosh
                    '---附図対応番号-------------------------------------------------------
                    .Fields("附図対応番号").Value = gtImgSel.tFuzu
                    '---整理番号１--------------------------------------------------------
                    .Fields("整理番号１").Value = gtImgSel.tSei1
                    '---整理番号２--------------------------------------------------------
                    .Fields("整理番号２").Value = strIMGPath

                    '---地建Ｃ-------------------------------------------------------------
                    .Fields("地建Ｃ").Value = rs.Fields("地建Ｃ").Value
                    '---事務所Ｃ----------------------------------------------------------
                    .Fields("事務所Ｃ").Value = rs.Fields("事務所Ｃ").Value
                    '---出張所Ｃ----------------------------------------------------------
                    .Fields("出張所Ｃ").Value = rs.Fields("出張所Ｃ").Value
                    '---路線--------------------------------------------------------------
                    .Fields("路線").Value = rs.Fields("路線").Value
                    '---現旧区分Ｃ--------------------------------------------------------
                    .Fields("現旧区分Ｃ").Value = rs.Fields("現旧区分Ｃ").Value
                    '---地建（漢字）------------------------------------------------------
                    .Fields("地建").Value = rs.Fields("地建").Value
                    '---事務所（漢字）----------------------------------------------------
                    .Fields("事務所").Value = rs.Fields("事務所").Value
                    '---出張所（漢字）----------------------------------------------------
                    .Fields("出張所").Value = rs.Fields("出張所").Value
                    '---路線（漢字）------------------------------------------------------
                    .Fields("路線").Value = rs.Fields("路線").Value
                    '---現旧区分（漢字）--------------------------------------------------
                    .Fields("現旧区分").Value = rs.Fields("現旧区分").Value

                    '---工事区分Ｃ--------------------------------------------------------
                    .Fields("工事区分Ｃ").Value = Mid(Me.cmbDataKbn(0).Text, 1, 1)
                    '---工事区分----------------------------------------------------------
                    .Fields("工事区分").Value = Mid(Me.cmbDataKbn(0).Text, InStr(Me.cmbDataKbn(0).Text, Space(1)) + 2)
                    '---図面種別Ｃ--------------------------------------------------------
                    .Fields("図面種別Ｃ").Value = Mid(Me.cmbZumen.Text, 1, InStr(Me.cmbZumen.Text, Space(1)) - 1)
                    '---図面種別----------------------------------------------------------
                    .Fields("図面種別").Value = Mid(Me.cmbZumen.Text, InStr(Me.cmbZumen.Text, Space(1)) + 2)
                    '---施設名称----------------------------------------------------------
                    If RTrim(Me.txtShisetuName.Text) <> "" Then
                        .Fields("施設名称").Value = Me.txtShisetuName.Text
                    End If
                    '---表示出力順--------------------------------------------------------
                    If RTrim(Me.txtDispSort.Text) <> "" Then
                        .Fields("表示出力順").Value = Me.txtDispSort.Text
                    End If
                    '---図面名称----------------------------------------------------------
                    If RTrim(Me.txtZumenName.Text) <> "" Then
                        .Fields("図面名称").Value = Me.txtZumenName.Text
                    End If
                    '---作成年月----------------------------------------------------------
                    If RTrim(Me.txtMakeDate.Text) <> "" Then
                        .Fields("作成年月").Value = Me.txtMakeDate.Text
                    End If
                    '---図面サイズ--------------------------------------------------------
                    If RTrim(Me.txtZumenSize.Text) <> "" Then
                        .Fields("図面サイズ").Value = Me.txtZumenSize.Text
                    End If
                    '---ファイル名--------------------------------------------------------
                    If RTrim(Me.txtFileName.Text) <> "" Then
                        .Fields("ファイル名").Value = Trim(txtFileName.Text) & ".JPG"
                    End If
                    '---図面媒体名称------------------------------------------------------
                    If RTrim(Me.txtBaitaiName.Text) <> "" Then
                        .Fields("図面媒体名称").Value = Me.txtBaitaiName.Text
                    End If
                    '---初期登録日付------------------------------------------------------
                    .Fields("初期登録日付").Value = VB6.Format(Now, "yyyy/MM/dd")

                    '---データを更新する--------------------------------------------------
                    .Update(1)

                    .Close()  'Recordset破棄
                End With
                g_rs = Nothing
            End If
            rs.Close()  'Recordset破棄
            rs = Nothing

            ' Commit only after both recordsets are closed.
            pwsc1.CommitTrans()
            pwsc1 = Nothing

            ' The next default name is made from the first three characters of the work type, then
            ' sStr36 of the two-digit year, then GetRenban(), then two sStr36 values of 35*Rnd().
            txtFileName.Text = _
                VB.Left(gtImgSel.tKosh, 3) & _
                sStr36(CInt(VB6.Format(Now, "yy"))) & _
                GetRenban() & _
                sStr36(35 * Rnd()) & _
                sStr36(35 * Rnd())

            '---画像ＤＢのクローズ------------------------------------------------------
            pSisetuCloseDB()

        Catch excep As System.Exception
            ' Undoes everything since BeginTrans, then closes the database and reports the error.
            pwsc1.Rollback()
            pwsc1 = Nothing
            pSisetuCloseDB()
            MsgBox("DB登録処理でエラーが発生しました。" & " (" & excep.Message & ")", MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        ' The F1 key goes through the form's own KeyDown handler, so the button and the key open
        ' the same help topic.
        SendKeys.Send("{F1}")
    End Sub
    Private Sub cmbDataKbn_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDataKbn.SelectedIndexChanged, cmbZumen.SelectedIndexChanged, cmbPattern.SelectedIndexChanged
        '20110816 Modify Start 
        ' Index 0 is the blank entry and -1 means nothing is chosen. Run is enabled only when all
        ' three combos hold a real selection.
        If cmbDataKbn(0).SelectedIndex < 1 Or Me.cmbZumen.SelectedIndex < 1 Or Me.cmbPattern.SelectedIndex < 1 Then
            pbRun.Enabled = False
        Else
            pbRun.Enabled = True
        End If
        '20110816 Modify End
    End Sub
    ''' <summary>
    ''' Runs once when the form opens. Order matters here: the combo lists and the pattern list must
    ''' exist before any selection handler reads them, and InitThumb must run before SetThumb fills
    ''' ImgImgThumb.
    ''' </summary>
    Private Sub frmImageMount_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short

        ' 1 drawings, 2 photos: the list the caller's button stood for (frmImageSet.pbThumb1/2,
        ' frmImageThumb.pdMount).
        mintGazouFlg = giGazouMode

        ' The parent table of the facility's work type, which UpdImage copies route and offices from.
        For i = 0 To giOyaTableSu - 1
            If gsOyaKousyuName(i) = gtImgSel.tKosh Then
                mstrOyaTblName = gsOyaTableName(i)
                lblKoushu.Text = gsOyaKousyu(i)
            End If
        Next i
        txtShisetuName.Text = gtImgSel.tName

        '---図面種別・工事区分をコードマスタから---------------------------------
        If pPrOpenDB() Then
            Call SetCmbList(cmbZumen, "図面種別Ｃ")
            Call SetCmbList(cmbDataKbn(0), "工事区分Ｃ")
            Call pPrCloseDB()
        End If

        ' The layouts pbRun_Click composes, by SelectedIndex; item 0 is "not chosen".
        cmbPattern.Items.Clear()
        If mintGazouFlg = 2 Then
            cmbPattern.Items.AddRange(New Object() {"", "1枚", "2枚（左右）", "3枚（上1・下2）", "3枚（上2・下1）", "4枚", "1枚（元画像のまま）"})
        Else
            cmbPattern.Items.AddRange(New Object() {"", "1枚（元画像のまま）", "2枚（上下）", "2枚（左右）"})
        End If
        ' Setting index 0 raises SelectedIndexChanged, which hides every slot and disables pbRun
        ' until a layout is picked.
        cmbPattern.SelectedIndex = 0

        Call InitThumb()
        Call SetThumb()

        Call TitleBer(Me, False)
    End Sub
    Private Sub frmImageMount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is on, so the F1 that cbHelp_Click sends arrives here.
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' Opens the compiled help file next to the executable at the topic ID given here.
            Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "14004")
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        '戻る
        Me.Close()
    End Sub
    Private Sub cmbPattern_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPattern.SelectedIndexChanged
        ' Slots 0 to n-1 take the layout's n images in pbRun_Click's order, and the captions shown are
        ' the ones pbRun_Click draws for it (photos only). ChkInputKomoku asks an image of each slot
        ' shown.
        Dim intImages() As Short
        Dim intComments() As Short
        Dim i As Short
        ' Worked example for photos: index 5 "4枚" shows all four slots and all four captions.
        ' Index 6 "1枚（元画像のまま）" shows slot 0 and no caption. For drawings, index 2 or 3 shows two
        ' slots and no captions.
        If mintGazouFlg = 2 Then
            intImages = New Short() {0, 1, 2, 3, 3, 4, 1}
            intComments = New Short() {0, 2, 4, 3, 3, 4, 0}
        Else
            intImages = New Short() {0, 1, 2, 2}
            intComments = New Short() {0, 0, 0, 0}
        End If
        If cmbPattern.SelectedIndex < 0 Then Exit Sub
        For i = 0 To 3
            ImgGazou(i).Visible = (i < intImages(cmbPattern.SelectedIndex))
            txtComment(i).Visible = (i < intComments(cmbPattern.SelectedIndex))
        Next i
    End Sub
    Private Sub ImgGazou_Progress(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7Lib._IImageKitEvents_ProgressEvent) Handles ImgGazou.Progress
        Dim Index As Short = ImgGazou.GetIndex(eventSender)
        ' A slot reports the image dropped on it: its drop note goes, and the first slot's file is
        ' the one the single-image layouts save as it is (ImgWork2 in pbRun_Click).
        lblNotes(Index).Visible = (ImgGazou(Index).ImageHandle = 0)
        If Index = 0 Then
            ImgWork2.File.FileName = ImgGazou(0).File.FileName
        End If
    End Sub
    Private Sub ImgGazou_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImgGazou.DblClick
        Dim Index As Short = ImgGazou.GetIndex(eventSender)
        ' An empty slot has nothing to open.
        If ImgGazou(Index).ImageHandle <> 0 Then
            Call ShowFile(ImgGazou(Index).File.FileName)
        End If
    End Sub
    Private Sub ImgOrgThumb_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImgOrgThumb.DblClick
        ' Uses the path and name stored by ImgOrgThumb_SelectFile; ShowFile ignores the call if
        ' that file does not exist.
        Call ShowFile(mstrOrgPath & "\" & mstrOrgName)
    End Sub
    Private Sub ImgImgThumb_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImgImgThumb.DblClick
        Call ShowFile(mstrImgPath & "\" & mstrImgName)
    End Sub
    '画像ファイルを関連付けられたアプリケーションで開く
    Private Sub ShowFile(ByVal strFile As String)
        ' Opens the file with the "Open" verb and show command 1 (normal window), only when it
        ' exists; otherwise nothing happens.
        Dim FSO As New Scripting.FileSystemObject
        If FSO.FileExists(strFile) Then
            Call WinApi.ShellExecuteA(Me.Handle.ToInt32, "Open", strFile, "", "", 1)
        End If
    End Sub
    Private Sub ImgThumb_StartLoadFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEvent) Handles ImgOrgThumb.StartLoadFile, ImgImgThumb.StartLoadFile
        ' Both lists share one progress bar. DoEvents lets it repaint while the control loads, and
        ' it is hidden again at the end of the load.
        ProgBar.Value = 50
        ProgBar.Visible = True
        Application.DoEvents()
    End Sub
    Private Sub ImgThumb_EndLoadFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEvent) Handles ImgOrgThumb.EndLoadFile, ImgImgThumb.EndLoadFile
        ProgBar.Value = 100
        Application.DoEvents()
        ProgBar.Visible = False
    End Sub
    Private Sub ImgOrgThumb_SelectFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEvent) Handles ImgOrgThumb.SelectFile
        ' A non-positive number means no image was hit, so the previous selection is cleared
        ' before the stored state is replaced.
        If eventArgs.imageNumber <= 0 Then
            Call ImgOrgThumb.DeSelectImage(mintOrgNumber)
        End If
        ' These fields feed ImgOrgThumb_DblClick and ThumbKeyDown.
        mstrOrgPath = eventArgs.pathName
        mstrOrgName = eventArgs.fileName
        mintOrgNumber = eventArgs.imageNumber
    End Sub
    Private Sub ImgImgThumb_SelectFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEvent) Handles ImgImgThumb.SelectFile
        If eventArgs.imageNumber <= 0 Then
            Call ImgImgThumb.DeSelectImage(mintImgNumber)
        End If
        ' Same bookkeeping for the registered-image list, used by ImgImgThumb_DblClick and
        ' ThumbKeyDown.
        mstrImgPath = eventArgs.pathName
        mstrImgName = eventArgs.fileName
        mintImgNumber = eventArgs.imageNumber
    End Sub
    Private Sub ImgOrgThumb_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEvent) Handles ImgOrgThumb.KeyDownEvent
        Call ThumbKeyDown(ImgOrgThumb, mstrOrgPath, mstrOrgName, mintOrgNumber, eventArgs.keyCode)
    End Sub
    Private Sub ImgImgThumb_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEvent) Handles ImgImgThumb.KeyDownEvent
        Call ThumbKeyDown(ImgImgThumb, mstrImgPath, mstrImgName, mintImgNumber, eventArgs.keyCode)
    End Sub
    ' 46 (Delete) takes the selected thumbnail off the list (the file stays); the arrows move the
    ' selection over the two columns. Nothing happens while none is selected.
    Private Sub ThumbKeyDown(ByRef ctlThumb As AxIMAGEKIT7THUMBLib.AxImageKitThumb,
                             ByRef strFilePath As String,
                             ByRef strFileName As String,
                             ByRef intImgNumber As Short,
                             ByVal intKeyCode As Short)
        If intImgNumber <= 0 Then Exit Sub
        Select Case intKeyCode
            Case 46
                Call DelImgThumb(ctlThumb, strFilePath, strFileName, intImgNumber)
                Exit Sub
            Case 38
                ' Up and Down move by 2 because the list has two columns, e.g. from image 5 Up
                ' selects 3 and Down selects 7. Left and Right move by 1.
                intImgNumber = intImgNumber - 2
            Case 40
                intImgNumber = intImgNumber + 2
            Case 37
                intImgNumber = intImgNumber - 1
            Case 39
                intImgNumber = intImgNumber + 1
        End Select
        ' Changes the selection through the control; the stored number has already been changed
        ' through the ByRef argument.
        ctlThumb.SelectImage(intImgNumber)
    End Sub

End Class
