' Edits one road-facility record in the spShubetuSakusei grid and moves between the screens that
' work with it. Load fills the grid through pSetSisetuData while ifrmflg is 1, so the fill does
' not count as an edit. After that, grid changes and pastes set iHozonFlg. Every button that
' leaves the form or hands the record to another screen first checks iHozonFlg, giSikutyosonFlg
' and giShisetu, offers mDataSave1, and stops when it returns 1. Data for the next screen goes
' through module-level globals (gstrSisetu, gtImgSel, gintInputDaichoFlg, giRow) set just before
' that screen's ShowDialog.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmShisetuSet
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Unsaved-change flag: 1 after a grid edit or a non-empty paste, cleared by Load and by a
    ''' successful mDataSave1.
    ''' </summary>
    Dim iHozonFlg As Short
    Dim ispflg As Short

    ''' <summary>
    ''' Set to 1 for the length of Load so that Change events raised while the grid is filled are
    ''' ignored.
    ''' </summary>
    Dim ifrmflg As Short
    ''' <summary>
    ''' A new record (giShisetu 0) and an edited one get different prompts. Yes saves and stays on
    ''' this form if the save fails, No leaves without saving, and Cancel stays.
    ''' </summary>
    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        Dim inRtn As Short
        If iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            Dim msg As String
            If giShisetu = 0 Then
                msg = "データが登録されていません。" & Chr(13) & "登録しますか。"
            Else
                msg = "データは変更されています。" & Chr(13) & "登録しますか。"
            End If
            inRtn = MsgBox(msg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "データ作成")
            If inRtn = MsgBoxResult.Yes Then
                inRtn = mDataSave1() '登録ロ－チン
                If inRtn = 1 Then Exit Sub
            ElseIf inRtn = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' When a child or grandchild level is shown (giOyaKoFlg not 0), giShisetu is set to 1
        ' before going back to the selection screen.
        If giOyaKoFlg <> 0 Then
            giShisetu = 1
        End If

        ' This form closes first, and then the selection screen is shown as a dialog.
        Me.Close()
        frmShisetuSelect.ShowDialog()
    End Sub
    ''' <summary>
    ''' An unregistered record must be saved before output, so it only gets OK/Cancel. A changed
    ''' record gets Yes/No/Cancel, and No goes on to output without saving.
    ''' </summary>
    Private Sub cbDaichoOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDaichoOut.Click
        Dim inRtn As Short

        'データ登録中かチェックを行う
        If (giShisetu = 0) Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            If giShisetu = 0 Then
                inRtn = MsgBox("データが登録されていません。" & Chr(13) & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")
                If inRtn = MsgBoxResult.Ok Then
                    inRtn = mDataSave1() '登録ロ－チン
                    If inRtn = 1 Then Exit Sub
                Else
                    Exit Sub
                End If
            Else
                inRtn = MsgBox("データは変更されています。" & Chr(13) & "データを登録しますか。", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "データ作成")
                If inRtn = MsgBoxResult.Yes Then
                    inRtn = mDataSave1() '登録ロ－チン
                    If inRtn = 1 Then Exit Sub
                ElseIf inRtn = MsgBoxResult.No Then
                End If
            End If
        End If

        ' Each array is cleared and holds the current facility alone, at index 0.
        gstrSisetu = Nothing
        gstrHuzuNo = Nothing
        gstrSeiriNo1 = Nothing

        ReDim gstrSisetu(0)
        ReDim gstrHuzuNo(0)
        ReDim gstrSeiriNo1(0)

        ' The single entry is the current kind name at giOyaPos with its FuzuNo and Seri1 key.
        ' Mode 4 tells frmDaichouOut how it was opened, unlike mode 3 in cbDaichoSave_Click.
        gstrSisetu(0) = gsOyaKousyu(giOyaPos)
        gstrHuzuNo(0) = gtypeSisetuKey.FuzuNo
        gstrSeiriNo1(0) = gtypeSisetuKey.Seri1
        gintInputDaichoFlg = 4
        frmDaichouOut.ShowDialog()

    End Sub
    ''' <summary>
    ''' Uses the same save guard as cbDaichoOut_Click, then opens frmDaichouOut in mode 3 without
    ''' filling the key arrays.
    ''' </summary>
    Private Sub cbDaichoSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDaichoSave.Click
        Dim inRtn As Short

        'データ登録中かチェックを行う
        If (giShisetu = 0) Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            If giShisetu = 0 Then
                inRtn = MsgBox("データが登録されていません。" & Chr(13) & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")
                If inRtn = MsgBoxResult.Ok Then
                    inRtn = mDataSave1() '登録ロ－チン
                    If inRtn = 1 Then Exit Sub
                Else
                    Exit Sub
                End If
            Else
                inRtn = MsgBox("データは変更されています。" & Chr(13) & "データを登録しますか。", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "データ作成")
                If inRtn = MsgBoxResult.Yes Then
                    inRtn = mDataSave1() '登録ロ－チン
                    If inRtn = 1 Then Exit Sub
                ElseIf inRtn = MsgBoxResult.No Then
                End If
            End If
        End If
        gintInputDaichoFlg = 3  '読込み用
        frmDaichouOut.ShowDialog()

        Me.Close()
        Me.Show()
    End Sub
    ''' <summary>
    ''' Looks up the help text for the grid's active row in stHelp. An empty entry gives the "no
    ''' explanation" message.
    ''' </summary>
    Private Sub cbDataHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataHelp.Click
        Dim cntrl As Object = spShubetuSakusei
        If stHelp(cntrl.ActiveRow) = "" Then
            MsgBox("その項目の解説は存在しません。")
        Else
            MsgBox(stHelp(cntrl.ActiveRow))
        End If
    End Sub
    ''' <summary>
    ''' After the save guard and a confirmation, it opens both databases, checks that f1.xls exists
    ''' beside the program and closes the databases again. It then exports the grid to tmp.xls, fits
    ''' the first sheet onto one page and shows Excel's print preview. Excel is released through
    ''' CutExcelObject and tmp.xls is deleted afterwards.
    ''' </summary>
    Private Sub cbDataPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataPrint.Click
        Dim inRtn As Short
        Dim i As Short
        Dim xlApp As Object
        Dim xlBook As Object
        Dim bRc As Boolean
        Dim res1 As MsgBoxResult
        Dim strMsg As String
        Dim strFileName1, strFileName2 As String
        'データ登録中かチェックを行う
        If giShisetu = 0 Or iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            If giShisetu = 0 Then
                inRtn = MsgBox("データが登録されていません。" & Chr(13) & "データを登録しますか。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "データ作成")
                If inRtn = MsgBoxResult.Ok Then
                    inRtn = mDataSave1() '登録ロ－チン
                    If inRtn = 1 Then Exit Sub
                Else
                    Exit Sub
                End If
            Else
                inRtn = MsgBox("データは変更されています。" & Chr(13) & "データを登録しますか。", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "データ作成")
                If inRtn = MsgBoxResult.Yes Then
                    inRtn = mDataSave1() '登録ロ－チン
                    If inRtn = 1 Then Exit Sub
                ElseIf inRtn = MsgBoxResult.No Then
                End If
            End If
        End If
        strMsg = "印刷プレビューを表示します。よろしいですか？"
        res1 = MsgBox(strMsg, MsgBoxStyle.OkCancel + MsgBoxStyle.Information, gstrSystemTitle)
        If res1 = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Each open function returns 1 on failure, which ends the click.
        inRtn = pSisetuOpenDB() 'open database()
        If inRtn = 1 Then
            Exit Sub
        End If
        inRtn = pPrOpenDB() 'open database()
        If inRtn = 1 Then
            Exit Sub
        End If
        strFileName1 = My.Application.Info.DirectoryPath & "\f1.xls"
        strFileName2 = My.Application.Info.DirectoryPath & "\tmp.xls"
        ' Excel Open
        If Dir(strFileName1) = "" Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Excelファイルを正常に開くことができませんでした。", MsgBoxStyle.Critical, gstrSystemTitle)
            Exit Sub
        End If

        ' Both databases are closed before Excel starts, so they are not held open while the
        ' preview is on screen.
        inRtn = pPrCloseDB() 'ClosePrintDB()
        inRtn = pSisetuCloseDB() 'CloseSikutyosonDB()
        Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The grid is written to tmp.xls, and that book is opened for the preview.
        If spShubetuSakusei.ExportToExcel(strFileName2, "") Then
            bRc = GetExcelObject(strFileName2, xlApp, xlBook, xlBook)
        End If

        ' Excelが正常に開かれた

        If bRc = False Then
            MsgBox("Excelファイルを正常に開くことができませんでした。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' From here any runtime error in page setup or preview jumps to ERROR_Renamed, which
        ' reports the printer as unusable.
        On Error GoTo ERROR_Renamed

        xlApp.ScreenUpdating = False

        ' The loop runs once and so affects only worksheet 1.
        For i = 1 To 1
            With xlBook.Worksheets(i).PageSetup
                ' Zoom must be False for FitToPagesWide and FitToPagesTall to take effect. With
                ' both set to 1, the whole sheet is scaled onto one page.
                .Zoom = False
                .FitToPagesWide = 1
                .FitToPagesTall = 1
            End With
        Next i

        xlApp.ScreenUpdating = True
        xlBook.Worksheets.PrintPreview()

        ' Error trapping is switched off before cleanup, so errors from CutExcelObject or Kill are
        ' raised normally and are not reported as printer errors.
        On Error GoTo 0

        ' エラーが無い場合はここで復帰
        bRc = True

        '終了してエラーが無い場合はここで復帰
        bRc = CutExcelObject(bRc, CType(xlApp, Microsoft.Office.Interop.Excel.Application), CType(xlBook, Microsoft.Office.Interop.Excel.Workbook), CType(xlBook, Microsoft.Office.Interop.Excel.Workbook))

        ' Excel保存用に使用したファイルを削除
        Kill(strFileName2)
        Exit Sub

' The handler only shows the message. The CutExcelObject and Kill steps run only on the normal
' path above.
ERROR_Renamed:
        MsgBox("プリンタが使用できる状態にないため、プレビュー及び印刷ができません。", MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' With unsaved changes it asks Yes/No. After a good save it clears both flags and reruns Load
    ''' to refill the grid from the database, so the user stays on this form. With no changes it
    ''' goes straight back to the selection screen.
    ''' </summary>
    Private Sub cbDataSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDataSave.Click
        Dim msg, MsgStr As String
        Dim inRtn As Short
        If iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            msg = "データを登録します。よろしいですか。"
            MsgStr = "データ作成"
            inRtn = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, MsgStr)
            If inRtn = MsgBoxResult.Yes Then
                inRtn = mDataSave1() '登録ロ－チン
                If inRtn = 1 Then
                    Exit Sub
                End If
                iHozonFlg = 0
                giSikutyosonFlg = 0
                ' Load sets ifrmflg to 1 while it refills, so the reload does not mark the record
                ' as changed again.
                Call frmShisetuSet_Load(Me, New System.EventArgs())
                MsgBox("データの登録は完了しましたが、続けてデータの修正が行えます。")
            ElseIf inRtn = vbNo Then
                Exit Sub
            End If
        Else
            MsgBox("何もデータは入力されていないので前画面に戻ります。")
            If giOyaKoFlg <> 0 Then
                giShisetu = 1
            End If

            Me.Close()
            frmShisetuSelect.ShowDialog()
            Exit Sub
        End If
        If giOyaKoFlg <> 0 Then
            giShisetu = 1
        End If

    End Sub
    ''' <summary>
    ''' Simulates an F1 key press on the focused control instead of opening help directly.
    ''' </summary>
    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        SendKeys.Send("{F1}")
    End Sub
    ''' <summary>
    ''' After the save guard it needs a non-blank FuzuNo; RTrim makes a value of only spaces count
    ''' as blank. It fills gtImgSel with the kind name, FuzuNo, Seri1 and the record's name, then
    ''' hides this form while frmImageSet is open.
    ''' </summary>
    Private Sub cbImgSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbImgSet.Click
        Dim msg, MsgStr As String
        Dim inRtn, i As Short
        Dim cntrl As Object = spShubetuSakusei
        Dim stName As Object
        If iHozonFlg = 1 Or giSikutyosonFlg = 1 Then
            If giShisetu = 0 Then
                msg = "データが登録されていません。" & Chr(13) & "登録しますか。"
            Else
                msg = "データは変更されています。" & Chr(13) & "登録しますか。"
            End If
            MsgStr = "データ作成"
            inRtn = MsgBox(msg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, MsgStr)
            If inRtn = MsgBoxResult.Yes Then
                inRtn = mDataSave1() '登録ロ－チン
                If inRtn = 1 Then
                    Exit Sub
                End If
            ElseIf inRtn = vbCancel Then
                Exit Sub
            End If
        End If
        If RTrim(gtypeSisetuKey.FuzuNo) = "" Then
            MsgBox("'施設対応番号'が設定されていないので" & Chr(13) & Chr(13) & "画像登録ができません。", MsgBoxStyle.Exclamation, "画像設定")
            Exit Sub
        End If
        gsKoji_no = Nothing
        ReDim gsKoji_no(0)
        ' gsKoji_no gets the single entry gsKojiArray(1), while Load shows gsKojiArray(0) in
        ' tbKoji.
        gsKoji_no(0) = gsKojiArray(1)
        gtImgSel.tKosh = gsOyaKousyuName(giOyaPos)
        gtImgSel.tFuzu = gtypeSisetuKey.FuzuNo
        gtImgSel.tSei1 = gtypeSisetuKey.Seri1
        With cntrl
            ' The name is the column-3 value of the first row whose column 2 reads 名称. If no row
            ' matches, gtImgSel.tName keeps its earlier value.
            For i = 1 To .MaxRows
                .GetText(2, i, stName)
                If stName = "名称" Then
                    .GetText(3, i, stName)
                    gtImgSel.tName = stName
                    Exit For
                End If
            Next i
        End With
        gintRtnImgFlg = 2
        Me.Hide()
        frmImageSet.ShowDialog()
        Me.Show()
    End Sub
    ''' <summary>
    ''' Pastes CopyData.Obj(2, i) into column 3, row by row, and stops at the grid's last row. For
    ''' example, iCnt 40 with MaxRows 30 writes rows 1 to 30. Load enables this button only when
    ''' CopyData.stHyo matches the current table.
    ''' </summary>
    Private Sub cmdRet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRet.Click
        Dim i As Short
        Dim cntrl As Object = spShubetuSakusei
        cntrl.Col = 3
        For i = 1 To CopyData.iCnt
            If i > cntrl.MaxRows Then Exit For
            cntrl.Row = i
            cntrl.Text = CopyData.Obj(2, i)
            ' An empty copied value still overwrites the cell, but only a non-empty one marks the
            ' record as changed.
            If CopyData.Obj(2, i) <> "" Then iHozonFlg = 1
        Next i
    End Sub
    ''' <summary>
    ''' Resets the change flags, restores the saved window size, fills the grid and facility name
    ''' from the print database, and enables cmdRet when the copy buffer came from the same table.
    ''' </summary>
    Private Sub frmShisetuSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim inRtn As Short
        Dim stTable As String 'テーブル名
        Dim stSikuTab As Object = spShubetuSakusei 'テーブル名
        ifrmflg = 1
        giSikutyosonFlg = 0
        iHozonFlg = 0
        giFrmFlg = 1
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '----- 前回のウィンドウ位置を復元する -----
        If Not (frmShisetuSetW = 0) And Not (frmShisetuSetH = 0) Then
            Me.Width = VB6.TwipsToPixelsX(frmShisetuSetW)
            Me.Height = VB6.TwipsToPixelsY(frmShisetuSetH)
        End If
        giRow = 0
        inRtn = pPrOpenDB() 'open database()
        If inRtn = 1 Then
            Exit Sub
        End If

        '台帳種別による表示
        inRtn = pSetSisetuData(stSikuTab)

        ' giOyaKoFlg chooses the level: 0 parent, 1 child, 2 grandchild. Each level has its own
        ' name array and position index.
        If giOyaKoFlg = 0 Then
            tbShisetu.Text = gsOyaSisetuName(giOyaPos)
        ElseIf giOyaKoFlg = 1 Then
            tbShisetu.Text = gsKoSisetuName(giKoPos)
        ElseIf giOyaKoFlg = 2 Then
            tbShisetu.Text = gsMagoSisetuName(giMagoPos)
        End If
        inRtn = pPrCloseDB() 'CloseDatabase
        ifrmflg = 0
        tbKoji.Text = gsKojiArray(0)

        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' For a giOyaKoFlg other than 0, 1 or 2, stTable stays Nothing when it is compared with
        ' CopyData.stHyo.
        Select Case giOyaKoFlg
            Case 0
                stTable = gsOyaTableName(giOyaPos)
            Case 1
                stTable = gsKoTableName(giKoPos)
            Case 2
                stTable = gsMagoTableName(giMagoPos)
        End Select
        If stTable = CopyData.stHyo Then
            cmdRet.Enabled = True
        Else
            cmdRet.Enabled = False
        End If
        ScreenChange(Me)
        TitleBer(Me, False)
    End Sub
    ''' <summary>
    ''' The size seen at the first non-minimized resize acts as a minimum, and controls are moved
    ''' only when the form is at least that large on an axis. For example, a form 12000 twips wide
    ''' with moveF2 300 twips wide gives Picture1 11100 twips, with moveF1 and moveF3 centred.
    ''' </summary>
    Private Sub frmShisetuSet_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Static ctlLimWidth, ctlLimHeight As Integer

        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        '-- スクロール用に高さ・幅を取得する --
        If ctlLimHeight = Nothing Then
            ctlLimHeight = VB6.PixelsToTwipsY(Me.Height)
        End If
        If ctlLimWidth = Nothing Then
            ctlLimWidth = VB6.PixelsToTwipsX(Me.Width)
        End If

        '高さ・幅を最小にした時にコントロールを動かさない
        '------  X軸  ------
        If ctlLimWidth <= VB6.PixelsToTwipsX(Me.Width) Then
            '表示位置用
            Picture1.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(Me.moveF2.Width) * 2 - 100)
            moveF1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(Me.moveF1.Width)) / 2)
            moveF3.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(Me.moveF3.Width)) / 2)
        End If
        '------  Y軸  ------
        If ctlLimHeight <= VB6.PixelsToTwipsY(Me.Height) Then
            '表示位置用
            Picture1.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.moveF1.Height) - VB6.PixelsToTwipsY(Me.moveF3.Height))
            ' moveF3 sits 100 twips below Picture1, whose height is what remains after moveF1 and
            ' moveF3.
            moveF3.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.moveF1.Height) + VB6.PixelsToTwipsY(Me.Picture1.Height) + 100)
        End If

        '----- 現在のウィンドウ位置を保存する -----
        frmShisetuSetW = VB6.PixelsToTwipsX(Me.Width)
        frmShisetuSetH = VB6.PixelsToTwipsY(Me.Height)

        Exit Sub

    End Sub
	
	
    Private Sub spShubetuSakusei_Change(ByVal Col As Integer, ByVal Row As Integer) Handles spShubetuSakusei.Change
        ' Changes made while Load fills the grid do not set the unsaved flag.
        If ifrmflg = 1 Then Exit Sub
        iHozonFlg = 1
    End Sub
    ''' <summary>
    ''' Only clicks in column 3 are handled. If column 6 of that row holds the code tested below,
    ''' the row is stored in giRow and frmSiKuChoSon opens modally with this form as owner. The form
    ''' is enabled again after any click.
    ''' </summary>
    Private Sub spShubetuSakusei_Click(ByVal Col As Integer, ByVal Row As Integer) Handles spShubetuSakusei.Click
        Dim cntrl As Object = spShubetuSakusei
        If Col = 3 Then
            cntrl.Row = Row
            cntrl.Col = 6
            If cntrl.Value = "AM999907" Then
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                giRow = CShort(Row)
                Me.Enabled = False
                Cursor.Current = System.Windows.Forms.Cursors.Default
                frmSiKuChoSon.ShowDialog(Me)
            End If
        End If
        Me.Enabled = True
        cntrl = Nothing
    End Sub
    ''' <summary>
    ''' Returns 0 on success and 1 on failure; callers test for 1. It validates the grid with
    ''' pChkKoumoku, writes it with pSisetuUpdate, and then copies every key field from
    ''' gtypeTourokuKey back into gtypeSisetuKey, so later screens use the saved key.
    ''' </summary>
    Private Function mDataSave1() As Object
        Dim stTokoKijyo As Object = spShubetuSakusei
        Dim inRtn As Short
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        gtypeTourokuKey.kojiNo = gtypeSisetuKey.kojiNo
        ' If the print database fails to open, it returns 1 with no message.
        If Not pPrOpenDB() Then 'open database()
            Cursor.Current = System.Windows.Forms.Cursors.Default
            mDataSave1 = 1
            Exit Function
        End If
        If Not pSisetuOpenDB() Then 'open database()
            ' errRtn closes only the print database, because the facility database did not open.
            GoTo errRtn
        End If

        inRtn = pChkKoumoku(stTokoKijyo)
        ' When the check fails, both databases are closed under errRtn1 and nothing is written.
        If inRtn = 1 Then GoTo errRtn1
        inRtn = pSisetuUpdate(stTokoKijyo)
        Cursor.Current = System.Windows.Forms.Cursors.Default

        inRtn = pPrCloseDB() 'Call ClosePrintDB
        inRtn = pSisetuCloseDB() 'Close Database

        gtypeSisetuKey.FuzuNo = gtypeTourokuKey.FuzuNo
        gtypeSisetuKey.kojiNo = gtypeTourokuKey.kojiNo
        gtypeSisetuKey.Seri1 = gtypeTourokuKey.Seri1
        gtypeSisetuKey.Seri2 = gtypeTourokuKey.Seri2
        gtypeSisetuKey.Seri3 = gtypeTourokuKey.Seri3
        ' The first save marks the record as registered, so later prompts use the "changed"
        ' message and no longer require saving before output.
        If giShisetu = 0 Then
            giShisetu = 1
        End If
        If giOyaKoFlg = 0 Then
            giTurokuOyaFlg = 1
        End If
        iHozonFlg = 0
        giSikutyosonFlg = 0
        mDataSave1 = 0
        Exit Function
errRtn:
        MsgBox("道路施設情報データベースは更新されませんでした。", MsgBoxStyle.Critical, "データ作成")
        inRtn = pPrCloseDB() 'Call ClosePrintDB
        Cursor.Current = System.Windows.Forms.Cursors.Default
        mDataSave1 = 1
        Exit Function
errRtn1:
        MsgBox("道路施設情報データベースは更新されませんでした。", MsgBoxStyle.Critical, "データ作成")
        inRtn = pPrCloseDB() 'Call ClosePrintDB
        inRtn = pSisetuCloseDB() 'Close Database
        Cursor.Current = System.Windows.Forms.Cursors.Default
        mDataSave1 = 1
    End Function
    ''' <summary>
    ''' Runs only when editing begins (Mode not 0), for cells with CellType 8 that already hold
    ''' text. It makes the cell editable, sets index 0, issues Action 27, sets index 0 again, clears
    ''' the string and makes it read-only again.
    ''' </summary>
    Private Sub spShubetuSakusei_EditMode(ByVal Col As Integer, ByVal Row As Integer, ByVal Mode As Short, ByVal ChangeMade As Boolean) Handles spShubetuSakusei.EditMode
        Dim cntrl As Object = spShubetuSakusei
        If Mode = 0 Then Exit Sub
        cntrl.Col = Col
        cntrl.Row = Row
        If cntrl.CellType = 8 Then
            If cntrl.Text = "" Then
                Exit Sub
            End If
            cntrl.TypeComboBoxEditable = True
            cntrl.TypeComboBoxIndex = 0
            cntrl.Action = 27
            cntrl.TypeComboBoxIndex = 0
            cntrl.TypeComboBoxString = ""
            cntrl.TypeComboBoxEditable = False
        End If
        cntrl = Nothing
    End Sub

    ''' <summary>
    ''' Each screen opens the next with ShowDialog after hiding or closing itself, so a screen can be
    ''' asked for again while its own earlier ShowDialog is still waiting further down. Mono refuses to
    ''' show such a form modally again (it stays modal until that ShowDialog returns); a new one is shown.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        ' Modal is True only while this instance is already inside its own ShowDialog. A fresh
        ' instance then runs its own Load, and Using disposes it when its dialog closes.
        If Not Modal Then Return MyBase.ShowDialog()
        Using f As New frmShisetuSet()
            Return f.ShowDialog()
        End Using
    End Function
End Class
