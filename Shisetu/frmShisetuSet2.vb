' Edits the item grid of one facility record at the parent, child or grandchild level, and makes
' most actions ask about saving unsaved changes first. Load fills spShubetuSakusei through
' pSetSisetuData, lists the next level's facility names in spKo_Mago, and clears the dirty flags.
' Grid edits and the paste button set iHozonFlg; giSikutyosonFlg is only cleared here. The action
' handlers repeat one save prompt that calls mDataSave: a return of 1 keeps the user on this
' screen, and 0 means the record was written and the flags were cleared. Leaving closes this form
' and then shows frmShisetuSelect modally.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmShisetuSet2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 1 once the grid has been changed since Load or the last successful mDataSave; both of those
    ''' reset it to 0.
    ''' </summary>
    Private iHozonFlg As Short
    ''' <summary>
    ''' 1 while Load fills the grid, so spShubetuSakusei_Change ignores edits made by code.
    ''' </summary>
    Private ifrmflg As Short


    ''' <summary>
    ''' Asks about saving only when something is dirty. Yes saves and leaves unless mDataSave
    ''' returns 1. No leaves without saving. Cancel, or closing the box, stays on this screen.
    ''' </summary>
    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click

        Dim iAns As Short

        Dim sMsg As String

        '2010/11/26
        '上書き処理を呼ぶためのコードです
        If iHozonFlg = 1 Or giSikutyosonFlg = 1 Then

            ' giShisetu 0 means the facility has never been registered, so the wording differs
            ' from the changed-data case.
            If giShisetu = 0 Then
                sMsg = "データが登録されていません。" & vbCr & "登録しますか。"
            Else
                sMsg = "データは変更されています。" & vbCr & "登録しますか。"
            End If

            iAns = MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "データ作成")

            ' The empty vbNo branch falls through to the exit code below. Every other answer
            ' except Yes is treated as Cancel.
            If iAns = vbYes Then

                iAns = mDataSave()              'データベースを更新します

                If iAns = 1 Then
                    '更新ではなく閉じるが選ばれた
                    Exit Sub
                End If
            ElseIf iAns = vbNo Then

            Else

                Exit Sub

            End If

        End If

        ' For child and grandchild levels giShisetu is forced to 1 here, as mDataSave does, even
        ' when nothing was saved.
        If giOyaKoFlg <> 0 Then
            giShisetu = 1
        End If

        ' The form closes before the selection screen opens, and this handler does not return
        ' until that modal screen is dismissed.
        Me.Close()
        frmShisetuSelect.ShowDialog()
    End Sub


    ''' <summary>
    ''' Unlike cbBack, this also prompts for an unchanged but unregistered facility (giShisetu 0).
    ''' That prompt offers only OK/Cancel, so output can only go ahead on a record that has been
    ''' saved.
    ''' </summary>
    Private Sub cbDaichoOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDaichoOut.Click

        Dim iAns As Short


        '2010/11/26
        '上書き処理を呼ぶためのコードです
        'データが存在しないか若しくは下の条件が満たされなければ上書きの処理をしない
        If giShisetu = 0 Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then


            If giShisetu = 0 Then
                iAns = MsgBox("データが登録されていません。" & vbCr & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")

                If iAns = vbOK Then
                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If
                Else
                    Exit Sub

                End If
            Else
                iAns = MsgBox("データは変更されています。" & vbCr & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "データ作成")

                If iAns = vbYes Then

                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If

                ElseIf iAns = vbNo Then

                Else

                    Exit Sub

                End If
            End If

        End If


        ' Each array is rebuilt with the one facility at index 0, so the output form gets exactly
        ' one facility.
        gstrSisetu = Nothing
        gstrHuzuNo = Nothing
        gstrSeiriNo1 = Nothing

        ReDim gstrSisetu(0)
        ReDim gstrHuzuNo(0)
        ReDim gstrSeiriNo1(0)

        ' The facility-type entry always comes from the parent-level array at giOyaPos, whatever
        ' giOyaKoFlg is.
        gstrSisetu(0) = gsOyaKousyu(giOyaPos)
        gstrHuzuNo(0) = gtypeSisetuKey.FuzuNo
        gstrSeiriNo1(0) = gtypeSisetuKey.Seri1

        ' Mode value read by frmDaichouOut. cbDaichoSave passes 5 to the same form instead.
        gintInputDaichoFlg = 6

        frmDaichouOut.ShowDialog()
    End Sub


    ''' <summary>
    ''' Uses the same save gate as cbDaichoOut, but after frmDaichouOut returns, this screen closes
    ''' and goes back to selection.
    ''' </summary>
    Private Sub cbDaichoSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDaichoSave.Click

        Dim iAns As Short

        '2010/11/26
        '上書き処理を呼ぶためのコードです
        'データが存在しないか若しくは下の条件が満たされなければ上書きの処理をしない
        If giShisetu = 0 Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then


            If giShisetu = 0 Then
                iAns = MsgBox("データが登録されていません。" & vbCr & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")

                If iAns = vbOK Then
                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If
                Else
                    Exit Sub

                End If
            Else
                iAns = MsgBox("データは変更されています。" & vbCr & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "データ作成")

                If iAns = vbYes Then

                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If

                ElseIf iAns = vbNo Then

                Else

                    Exit Sub

                End If
            End If

        End If

        gintInputDaichoFlg = 5

        frmDaichouOut.ShowDialog()

        ' Runs only after the modal frmDaichouOut has been dismissed.
        Me.Close()
        frmShisetuSelect.ShowDialog()

    End Sub


    ''' <summary>
    ''' stHelp is indexed by the grid's active row number, and an empty entry gives the fixed "no
    ''' explanation" message.
    ''' </summary>
    Private Sub cbDataHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataHelp.Click
        Dim SpKouji As Object = spShubetuSakusei

        'アクティブな行のヘルプを表示する
        With SpKouji
            If stHelp(.ActiveRow) = "" Then
                MsgBox("その項目の解説は存在しません。")
            Else
                MsgBox(stHelp(.ActiveRow))
            End If
        End With

    End Sub


    ''' <summary>
    ''' Here vbNo jumps straight to Pri_001, which has the same effect as the fall-through in the
    ''' other handlers.
    ''' </summary>
    Private Sub cbDataPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataPrint.Click

        '------------------------------------------------------------------------------------------------
        '   機能：工事管理データの編集画面でプレビュー表示する
        '   
        '   戻値：
        '   備考：
        '------------------------------------------------------------------------------------------------
        Dim iNum As Short   'Excelシート数
        Dim i As Short      'ワーク変数
        Dim j As Short      'ワーク変数
        Dim Ret As Short    'ワーク変数
        Dim Result As Short 'メッセージ応答
        Dim xlApp As Object             'アプリケーション
        Dim xlWS As Object              'ワークシート
        Dim xlWB As Object              'ワークブック
        Dim stBook As String            'エクセルブック名
        Dim stTmp As String             'エクセルブック名

        Dim b As Boolean

        '2010/11/26
        '上書き処理を呼ぶためのコードです
        'データが存在しないか若しくは下の条件が満たされなければ上書きの処理をしない
        If giShisetu = 0 Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then

            If giShisetu = 0 Then

                Result = MsgBox("データが登録されていません。" & vbCr & "登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")

                If Result = vbOK Then
                    Result = mDataSave()              'データベースを更新します
                    If Result = 1 Then
                        Exit Sub
                    End If
                Else

                    Exit Sub

                End If

            Else
                Result = MsgBox("データは変更されています。" & vbCr & "登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "データ作成")

                If Result = vbYes Then

                    Result = mDataSave()              'データベースを更新します

                    If Result = 1 Then
                        Exit Sub
                    End If

                ElseIf Result = vbNo Then

                    GoTo Pri_001

                Else

                    Exit Sub

                End If

            End If

        End If

Pri_001:
        ' OK goes on to the preview, and Cancel ends the handler with nothing opened.
        Result = MsgBox("印刷プレビューを表示します。よろしいですか？", MsgBoxStyle.Information + vbOKCancel, gstrSystemTitle)
        If Result = vbCancel Then
            Exit Sub        '処理を中止します
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Both databases are opened and closed again before the workbook is built, and a return of
        ' 1 from either opener ends the handler.
        Ret = pSisetuOpenDB()
        If Ret = 1 Then
            Exit Sub
        End If

        Ret = pPrOpenDB()
        If Ret = 1 Then
            Exit Sub
        End If

        stBook = My.Application.Info.DirectoryPath & "\f1.xls"
        stTmp = My.Application.Info.DirectoryPath & "\tmp.xls"

        ' Dir returns an empty string when f1.xls is missing. Only its presence is checked,
        ' because the preview opens tmp.xls.
        If Dir(stBook) = "" Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Excelファイルを正常に開くことができませんでした。", MsgBoxStyle.Critical, gstrSystemTitle)
            Exit Sub
        End If

        '------------------------------------------------
        'データベースクローズ
        Ret = pPrCloseDB()
        Ret = pSisetuCloseDB()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The grid is written to tmp.xls, and that book is opened for the preview.
        If spShubetuSakusei.ExportToExcel(stTmp, "") Then
            ' b starts as False, so a failed export and a failed open both reach the message
            ' below.
            b = GetExcelObject(stTmp, xlApp, xlWB, xlWS)
            If b Then iNum = xlWB.Worksheets.Count
        End If

        If b = False Then
            MsgBox("Excelファイルを正常に開くことができませんでした。", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' From here on, any Excel error jumps to Err_PrintPreView and is reported as an unusable
        ' printer.
        On Error GoTo Err_PrintPreView

        With xlApp
            .ScreenUpdating = False
        End With

        ' Worksheets are numbered from 1. Turning Zoom off lets FitToPagesWide and FitToPagesTall
        ' take effect, so each sheet shrinks to one page.
        For i = 1 To iNum            ' 各シートごとに
            With xlWB.Worksheets(i)
                .PageSetup.Zoom = False
                .PageSetup.FitToPagesWide = 1
                .PageSetup.FitToPagesTall = 1

            End With
        Next

        xlApp.ScreenUpdating = True

        ' Blocks until the user closes the Excel preview window.
        xlWB.Worksheets.PrintPreview()


        On Error GoTo 0

        b = CutExcelObject(True, xlApp, xlWB, xlWS)

        ' tmp.xls is deleted only after the Excel objects have been released, since an open
        ' workbook would hold the file.
        Kill(stTmp) '2007.12.10 印刷ファイルを消す

        Exit Sub

Err_PrintPreView:

        MsgBox("プリンタが使用できる状態にないため、プレビュー及び印刷ができません。", MsgBoxStyle.Critical)
        Exit Sub

    End Sub


    ''' <summary>
    ''' Saves only when something is dirty, and after a successful save the form stays open. With
    ''' nothing dirty it returns to the selection screen.
    ''' </summary>
    Private Sub cbDataSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataSave.Click

        Dim stMSG As String
        Dim iAns As Short

        '施設が存在し更新がされている場合
        If iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            stMSG = "データを登録します。よろしいですか。"
            iAns = MsgBox(stMSG, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "データ作成")

            If iAns = vbYes Then        '更新処理へ

                iAns = mDataSave()              'データベースを更新します

                If iAns = 1 Then        '更新ではなく閉じるが選ばれた

                    Exit Sub

                End If


                ' Re-runs the Load handler to reset both dirty flags and rebuild the grid and the
                ' child/grandchild list from the saved state.
                frmShisetuSet2_Load(Me, New System.EventArgs())

                stMSG = "データの登録は完了しましたが、続けてデータの修正が行えます。"
                MsgBox(stMSG)

            Else

                Exit Sub

            End If

        Else

            stMSG = "何もデータは入力されていないので前画面に戻ります。"
            MsgBox(stMSG)

            Me.Close()
            frmShisetuSelect.ShowDialog()

            Exit Sub

        End If

        ' Reached only after a successful save; this mirrors the child/grandchild marking done in
        ' cbBack.
        If giOyaKoFlg <> 0 Then
            giShisetu = 1
        End If
        Exit Sub

    End Sub


    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click

        ' Sends a simulated F1 key press to the focused control, so the form's normal F1 help
        ' handling runs.
        System.Windows.Forms.SendKeys.Send("{F1}")

    End Sub


    ''' <summary>
    ''' Uses the same save gate, then needs a facility number before it fills gtImgSel and opens
    ''' frmImageSet.
    ''' </summary>
    Private Sub cbImgSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbImgSet.Click

        Dim stMSG As String
        Dim iAns As Short
        Dim i As Short

        Dim stValue As Object
        Dim SpKouji As Object = spShubetuSakusei

        '2010/11/26
        '上書き処理を呼ぶためのコードです
        'データが存在しないか若しくは下の条件が満たされなければ上書きの処理をしない
        If giShisetu = 0 Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then

            If giShisetu = 0 Then
                stMSG = "データが登録されていません。" & vbCr & "データを登録しますか。"
                iAns = MsgBox(stMSG, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")

                If iAns = vbOK Then
                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If
                Else
                    Exit Sub

                End If
            Else
                stMSG = "データは変更されています。" & vbCr & "データを登録しますか。"
                iAns = MsgBox(stMSG, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "データ作成")

                If iAns = vbYes Then
                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If
                ElseIf iAns = vbNo Then

                Else

                    Exit Sub

                End If
            End If

        End If


        '対応番号が空欄の場合は画像登録がでけへん
        If RTrim(gtypeSisetuKey.FuzuNo) = "" Then

            ' RTrim makes an all-space number count as blank, so no image can be attached.
            MsgBox("'施設対応番号'が設定されていないので" & vbCr & vbCr & "画像登録ができません。", MsgBoxStyle.Exclamation, "画像設定")
            Exit Sub

        Else
            gsKoji_no = Nothing
            ReDim gsKoji_no(0)
            ' The array is rebuilt with a single element, taken from index 1 of gsKojiArray. The
            ' tbKoji box shows index 0.
            gsKoji_no(0) = gsKojiArray(1)
            gtImgSel.tKosh = gsOyaKousyuName(giOyaPos)
            gtImgSel.tFuzu = gtypeSisetuKey.FuzuNo
            gtImgSel.tSei1 = gtypeSisetuKey.Seri1
            With SpKouji
                ' Scans column 2 for the row labelled 名称 and takes its value from column 3. If no
                ' row has that label, tName keeps its earlier value.
                For i = 1 To .MaxRows
                    .GetText(2, i, stValue)
                    If CStr(stValue) = "名称" Then
                        .GetText(3, i, stValue)
                        gtImgSel.tName = CStr(stValue)
                        Exit For

                    End If
                Next i
            End With

            gintRtnImgFlg = 3
            ' Hide keeps this instance and its dirty flags alive while frmImageSet is shown, and
            ' Show brings it back afterwards.
            Me.Hide()
            frmImageSet.ShowDialog()
            Me.Show()
        End If

        Exit Sub

    End Sub


    ''' <summary>
    ''' Pastes CopyData.Obj(2, i) into column 3, one row per copied item, and stops at the grid's
    ''' last row. For example, 12 items on a 10-row grid fill rows 1 to 10. Only a non-blank pasted
    ''' value marks the form dirty. Load enables this button only when the copy came from the same
    ''' table.
    ''' </summary>
    Private Sub cmdRet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRet.Click

        Dim i As Short
        Dim SpKouji As Object = spShubetuSakusei
        With SpKouji
            .Col = 3
            For i = 1 To CopyData.iCnt

                If i > .MaxRows Then
                    Exit For
                End If
                .Row = i
                .Text = CopyData.Obj(2, i)
                If CopyData.Obj(2, i) <> "" Then iHozonFlg = 1
            Next i

        End With

    End Sub


    ''' <summary>
    ''' Centres the two frames horizontally and stacks moveF3 below moveF1 and Picture1. It also
    ''' stores the size, which Load applies to later instances.
    ''' </summary>
    Private Sub frmShisetuSet2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Static locals keep the first size this instance had. Frames move only while the form is
        ' at least that size.
        Static sWdt2 As Integer
        Static sHgt2 As Integer

        '縮小した時の処理を追加 2013/6/21
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        If sHgt2 = 0 Then
            ' The form's height in twips, taken once from the first Resize.
            sHgt2 = VB6.PixelsToTwipsY(Me.Height)
        End If

        If sWdt2 = 0 Then
            sWdt2 = VB6.PixelsToTwipsX(Me.Width)
        End If

        If sWdt2 <= VB6.PixelsToTwipsX(Me.Width) Then
            ' Example: a 12000-twip form and an 8000-twip frame give Left = (12000 - 8000) / 2 =
            ' 2000 twips, converted back to pixels.
            moveF1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(moveF1.Width)) / 2)
            moveF3.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(moveF3.Width)) / 2)
        End If

        If sHgt2 <= VB6.PixelsToTwipsY(Me.Height) Then
            ' Sits 100 twips below the combined height of moveF1 and Picture1.
            moveF3.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(moveF1.Height) + VB6.PixelsToTwipsY(Picture1.Height) + 100)
        End If

        ' Saving the size while minimized would be meaningless, which is why the minimized state
        ' returns early above.
        frmShisetuSet2W = VB6.PixelsToTwipsX(Me.Width)
        frmShisetuSet2H = VB6.PixelsToTwipsY(Me.Height)

    End Sub


    ''' <summary>
    ''' After the save gate, this moves one level down: parent to child, or child to grandchild. At
    ''' grandchild level the flags stay the same. The form then closes and the selection screen
    ''' opens.
    ''' </summary>
    Private Sub spKo_Mago_ButtonClicked(ByVal Col As Integer, ByVal Row As Integer, ByVal ButtonDown As Short) Handles spKo_Mago.ButtonClicked

        Dim stMSG As String
        Dim iAns As Short

        '2010/11/26
        '上書き処理を呼ぶためのコードです
        'データが存在しないか若しくは下の条件が満たされなければ上書きの処理をしない
        If giShisetu = 0 Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then

            If giShisetu = 0 Then
                stMSG = "データが登録されていません。" & vbCr & "登録しますか。"
                iAns = MsgBox(stMSG, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")

                If iAns = vbOK Then
                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If
                Else
                    Exit Sub

                End If
            Else
                stMSG = "データは変更されています。" & vbCr & "登録しますか。"
                iAns = MsgBox(stMSG, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, "データ作成")

                If iAns = vbYes Then
                    iAns = mDataSave()              'データベースを更新します

                    If iAns = 1 Then
                        '更新ではなく閉じるが選ばれた
                        Exit Sub
                    End If
                ElseIf iAns = vbNo Then

                Else

                    Exit Sub

                End If
            End If
        End If

        '親が読みだされていない状態
        If giOyaKoFlg = 0 Then
            giOyaKoFlg = 1
            ' The name arrays are 0-based while grid rows start at 1, matching Load, which writes
            ' name(i - 1) into row i.
            giKoPos = Row - 1
        ElseIf giOyaKoFlg = 1 Then
            giOyaKoFlg = 2
            giMagoPos = Row - 1
        End If

        Me.Close()
        frmShisetuSelect.ShowDialog()
        Exit Sub

    End Sub


    ''' <summary>
    ''' Restores the last saved size, then fills the screen while ifrmflg is 1 so the grid's Change
    ''' events do not set the dirty flag.
    ''' </summary>
    Private Sub frmShisetuSet2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim iRsu As Short
        Dim stSql As String
        Dim stTable As String
        Dim dbRecord As Object = spShubetuSakusei

        If frmShisetuSet2W <> 0 And frmShisetuSet2H <> 0 Then
            Me.Width = VB6.TwipsToPixelsX(frmShisetuSet2W)
            Me.Height = VB6.TwipsToPixelsY(frmShisetuSet2H)
        End If


        ifrmflg = 1




        ' Both dirty flags start at 0, so a freshly loaded record raises no save prompt.
        giSikutyosonFlg = 0
        iHozonFlg = 0
        giFrmFlg = 2

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        '抽出レコード数初期化
        giRow = 0

        '施設情報データベースオープン 09/01/16
        iRsu = pPrOpenDB
        If iRsu = 1 Then
            Exit Sub
        End If

        '空データセット
        iRsu = pSetSisetuData(dbRecord)

        '子・孫施設のボタン
        With spKo_Mago
            ' A parent lists its child facilities. Any other level lists grandchild names,
            ' including the grandchild level itself.
            .MaxRows = If(giOyaKoFlg = 0, giKoTableSu, giMagoTableSu)
            .Col = 1
            For i As Short = 1 To .MaxRows
                .Row = i
                .Text = If(giOyaKoFlg = 0, gsKoSisetuName(i - 1), gsMagoSisetuName(i - 1))
            Next
        End With

        '施設情報データベースクローズ 09/01/16
        iRsu = pPrCloseDB()

        '画面フラグダウン
        ifrmflg = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        tbKoji.Text = gsKojiArray(0)

        ' stTable stays Nothing if giOyaKoFlg is outside 0 to 2, and then it cannot match
        ' CopyData.stHyo.
        Select Case giOyaKoFlg
            Case 0
                stTable = gsOyaTableName(giOyaPos)
                tbShisetu.Text = gsOyaSisetuName(giOyaPos)
            Case 1
                stTable = gsKoTableName(giKoPos)
                tbShisetu.Text = gsKoSisetuName(giKoPos)
            Case 2
                stTable = gsMagoTableName(giMagoPos)
                tbShisetu.Text = gsMagoSisetuName(giMagoPos)
        End Select

        ' Pasting is allowed only when the copied data came from the same table as the current
        ' level.
        If stTable = CopyData.stHyo Then
            cmdRet.Enabled = True
        Else
            cmdRet.Enabled = False
        End If

        ScreenChange(Me)    'Ｚ軸修正
        TitleBer(Me, False)

    End Sub


    Private Sub spShubetuSakusei_Change(ByVal Col As Integer, ByVal Row As Integer) Handles spShubetuSakusei.Change
        ' Skips edits made while Load fills the grid. Any later change marks the form dirty.
        If ifrmflg = 1 Then Exit Sub
        iHozonFlg = 1
    End Sub

    ''' <summary>
    ''' A click in column 3 on a row whose column 6 holds the code AM999907 opens frmSiKuChoSon for
    ''' that row, passing the row number in giRow.
    ''' </summary>
    Private Sub spShubetuSakusei_Click(ByVal Col As Integer, ByVal Row As Integer) Handles spShubetuSakusei.Click

        Dim stMSG As String
        Dim iHani As Short
        Dim iAns As Short
        Dim dbRecord As Object
        Dim SpKouji As Object = spShubetuSakusei


        With SpKouji
            If Col = 3 Then
                .Row = Row
                .Col = 6
                If .Value = "AM999907" Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    giRow = CShort(Row)
                    Me.Enabled = False
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' The form is disabled before this modal call. It is re-enabled below once the
                    ' dialog closes, and also after every other click.
                    frmSiKuChoSon.ShowDialog(Me)
                ElseIf .Value = "" Then

                End If
            End If

            Me.Enabled = True
        End With


    End Sub
    ''' <summary>
    ''' Returns 0 after a save and 1 when either database cannot be opened or the item check
    ''' fails. Every caller treats 1 as "stay on this screen".
    ''' </summary>
    Private Function mDataSave() As Object
        ' The grid is passed to the check and update routines as a late-bound Object.
        Dim jj As Object = spShubetuSakusei
        Dim stMSG As String
        Dim Ret As Short
        Dim i As Integer
        Dim stFNo As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Only the construction number is copied across before the update. The other key fields
        ' come back from gtypeTourokuKey afterwards.
        gtypeTourokuKey.kojiNo = gtypeSisetuKey.kojiNo

        '施設情報データベースオープン
        If Not pPrOpenDB() Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            mDataSave = 1
            Exit Function
        End If

        '道路施設情報データベースオープン
        If Not pSisetuOpenDB() Then
            GoTo OpenErr
        End If

        'チェック
        Ret = pChkKoumoku(jj)
        ' A failed item check skips the update and closes both databases under HozonErr.
        If Ret = 1 Then GoTo HozonErr
        Ret = pSisetuUpdate(jj)


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        '施設情報データベースクローズ
        Ret = pPrCloseDB()
        '道路施設情報データベースクローズ
        Ret = pSisetuCloseDB()
        ' Points the screen's key at the record as registered, so later output and image actions
        ' use the saved key.
        gtypeSisetuKey.FuzuNo = gtypeTourokuKey.FuzuNo
        gtypeSisetuKey.kojiNo = gtypeTourokuKey.kojiNo
        gtypeSisetuKey.Seri1 = gtypeTourokuKey.Seri1
        gtypeSisetuKey.Seri2 = gtypeTourokuKey.Seri2
        gtypeSisetuKey.Seri3 = gtypeTourokuKey.Seri3

        ' The first successful save marks the facility as registered, which turns later prompts
        ' into changed-data prompts.
        If giShisetu = 0 Then
            giShisetu = 1
        End If
        ' Sets a registered flag for the parent or child level. A grandchild save sets neither
        ' flag.
        If giOyaKoFlg = 0 Then      '親の場合
            giTurokuOyaFlg = 1
        End If
        If giOyaKoFlg = 1 Then      '子の場合
            giTurokuKoFlg = 1
        End If

        ' Clearing both flags stops the save gates from asking again until the next edit.
        iHozonFlg = 0
        giSikutyosonFlg = 0        '市区町村が更新された
        mDataSave = 0
        Exit Function
' Only the first database is closed on this path, because the second one failed to open.
OpenErr:
        stMSG = "道路施設情報データベースは更新されませんでした。"
        MsgBox(stMSG, MsgBoxStyle.Critical, "データ作成")
        'データベースクローズ
        Ret = pPrCloseDB()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        mDataSave = 1
        Exit Function
HozonErr:
        stMSG = "道路施設情報データベースは更新されませんでした。"
        MsgBox(stMSG, MsgBoxStyle.Critical, "データ作成")
        'データベースクローズ
        Ret = pPrCloseDB()
        '道路施設情報データベースクローズ
        Ret = pSisetuCloseDB()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        mDataSave = 1
    End Function


    ''' <summary>
    ''' Mode 0 is ignored. For a combo-box cell (CellType 8) that has text, the combo is made
    ''' editable for a moment so its index and string can be reset. It is then locked again.
    ''' </summary>
    Private Sub spShubetuSakusei_EditMode(ByVal Col As Integer, ByVal Row As Integer, ByVal Mode As Short, ByVal ChangeMade As Boolean) Handles spShubetuSakusei.EditMode
        Dim SpKouji As Object = spShubetuSakusei

        If Mode = 0 Then
            Exit Sub
        End If

        With SpKouji
            .Col = Col
            .Row = Row
            If .CellType = 8 Then
                If .Text = "" Then
                    Exit Sub
                End If
                .TypeComboBoxEditable = True
                .TypeComboBoxIndex = 0
                .Action = 27
                .TypeComboBoxIndex = 0
                .TypeComboBoxString = ""
                .TypeComboBoxEditable = False
                Exit Sub
            End If

        End With

    End Sub

    Private Sub Text1_Change()

    End Sub


    Private Sub tb_Change()

    End Sub
    ''' <summary>
    ''' Counts the rows in table stTname that match the current key at the current level. Each
    ''' deeper level adds one more sort-number column and uses that level's facility-type name. A
    ''' blank facility number is matched with IS NULL.
    ''' </summary>
    Private Function get_SisetuCount(ByRef stTname As String) As Short
        Dim stSQL As String
        Dim Ret As Short
        Dim dbRecord As Object

        Ret = pSisetuOpenDB()
        ' If the database cannot be opened, the function returns its default of 0.
        If Ret = 1 Then
            Exit Function
        End If

        '親子区分が親の場合は親のチェック
        Select Case giOyaKoFlg
            Case 0

                stSQL = "SELECT count(*) "
                stSQL = stSQL & "FROM  [" & stTname & "] "
                stSQL = stSQL & "WHERE (((工事番号)= '" & SqlStr(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    stSQL = stSQL & "AND ((附図対応番号)='" & SqlStr(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    stSQL = stSQL & "AND ((附図対応番号) IS NULL) "
                End If
                stSQL = stSQL & "AND ((整理番号１)='" & SqlStr(gtypeSisetuKey.Seri1) & "')"
                stSQL = stSQL & "AND ((工種番号)='" & SqlStr(gsOyaKousyuName(giOyaPos)) & "')"
                stSQL = stSQL & ")"

                '親子区分が子の場合は子のチェック
            Case 1

                stSQL = "SELECT count(*) "
                stSQL = stSQL & "FROM  [" & stTname & "] "
                stSQL = stSQL & "WHERE (((工事番号)= '" & SqlStr(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    stSQL = stSQL & "AND ((附図対応番号)='" & SqlStr(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    stSQL = stSQL & "AND ((附図対応番号) IS NULL) "
                End If
                stSQL = stSQL & "AND ((整理番号１)='" & SqlStr(gtypeSisetuKey.Seri1) & "') "
                stSQL = stSQL & "AND ((整理番号２)='" & SqlStr(gtypeSisetuKey.Seri2) & "')"
                stSQL = stSQL & "AND ((工種番号)='" & SqlStr(gsKoKousyuName(giKoPos)) & "')"
                stSQL = stSQL & ")"

                '親子区分が孫の場合は孫のチェック
            Case 2

                stSQL = "SELECT count(*) "
                stSQL = stSQL & "FROM  [" & stTname & "] "
                stSQL = stSQL & "WHERE (((工事番号)= '" & SqlStr(gtypeSisetuKey.kojiNo) & "') "
                If gtypeSisetuKey.FuzuNo <> "" Then
                    stSQL = stSQL & "AND ((附図対応番号)='" & SqlStr(gtypeSisetuKey.FuzuNo) & "') "
                Else
                    stSQL = stSQL & "AND ((附図対応番号) IS NULL) "
                End If
                stSQL = stSQL & "AND ((整理番号１)='" & SqlStr(gtypeSisetuKey.Seri1) & "') "
                stSQL = stSQL & "AND ((整理番号２)='" & SqlStr(gtypeSisetuKey.Seri2) & "') "
                stSQL = stSQL & "AND ((整理番号３)='" & SqlStr(gtypeSisetuKey.Seri3) & "')"
                stSQL = stSQL & "AND ((工種番号)='" & SqlStr(gsMagoKousyuName(giMagoPos)) & "')"
                stSQL = stSQL & ")"

        End Select

        dbRecord = gSisetuDB.OpenRecordset(stSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

        ' The single COUNT(*) column is read from the first row of the recordset.
        get_SisetuCount = dbRecord.Fields(0).Value

        '道路施設情報データベースクローズ
        Ret = pSisetuCloseDB()

    End Function

    'SQL文字列リテラル用に引用符を二重化します
    Private Function SqlStr(ByVal stValue As String) As String
        ' For example, A'B becomes A''B, so the quote stays inside the SQL string literal.
        SqlStr = Replace(stValue, "'", "''")
    End Function

    ''' <summary>
    ''' Each screen opens the next with ShowDialog after hiding or closing itself, so a screen can be
    ''' asked for again while its own earlier ShowDialog is still waiting further down. Mono refuses to
    ''' show such a form modally again (it stays modal until that ShowDialog returns); a new one is shown.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        ' Modal is true only while this instance is already being shown modally. Otherwise the
        ' normal base ShowDialog runs.
        If Not Modal Then Return MyBase.ShowDialog()
        ' The new instance goes through Load, so it takes the saved size and fresh flags. Using
        ' disposes it once its dialog closes.
        Using f As New frmShisetuSet2()
            Return f.ShowDialog()
        End Using
    End Function
End Class
