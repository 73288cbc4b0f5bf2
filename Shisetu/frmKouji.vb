' Provides the form that creates or edits a construction project's basic record and writes it to
' the KOJI table through DAO. frmKouji_Load fills the boxes from the shared arrays gsKojiArray and
' gsOrgArray. cbUpdate_Click then validates with mTextChk, classifies the key change with mChkKey
' and writes with mKojiUpdate. When an existing project's number changes, it also repoints
' dependent tables with UpdateSisetuDB before copying the saved values back into the shared
' arrays. The TextChanged handlers feed the unsaved-changes flag that cbBack_Click checks before
' closing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmKouji
	Inherits System.Windows.Forms.Form
    '******************************************************************************
    '    FUNCTION NAME:frmKouji
    '
    '        FUNCTION:工事基本情報データの登録及び修正を行う
    '
    '*******************************************************************************

    Private Const NumCtrl As Integer = 23
    ''' <summary>
    ''' Maps an error index to the control that gets focus in showErrorMessage; slots 0 to 22 are
    ''' filled in frmKouji_Load, and the indexes passed by mTextChk must match that order.
    ''' </summary>
    Private Ctrl(NumCtrl - 1) As System.Windows.Forms.Control
    ''' <summary>
    ''' Becomes True when any TextChanged handler fires; cbBack_Click uses it to decide whether to
    ''' offer saving.
    ''' </summary>
    Dim iChange As Boolean
    ''' <summary>
    ''' 1 when the form opened with an empty project name in gsKojiArray(0), otherwise 0;
    ''' cbUpdate_Click then stores the project number in gsOrgArray(0).
    ''' </summary>
    Dim iiNewFlg As Integer
    ''' <summary>
    ''' Set by cbUpdate_Click when validation fails, so a Back click after a rejected save closes
    ''' without asking again.
    ''' </summary>
    Dim iiErrFlg As Boolean

    ''' <summary>
    ''' Closes the form, first asking to save when the input changed and the last save attempt did
    ''' not fail validation.
    ''' </summary>
    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        '***************************************************************************
        '　機能：入力された内容を未登録のまま工事情報の登録を終了する時の処理
        '　引数：なし
        '　機能説明：
        '　備考：
        '***************************************************************************
        If iChange AndAlso Not iiErrFlg Then
            ' Yes saves, No discards and closes, Cancel keeps the form open.
            Select Case MsgBox("入力された工事情報が未登録です。保存しますか？", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes '保存（そのまま次へ）
                    ' cbUpdate_Click closes the form itself on success, so this path returns at
                    ' once; if validation or the key check fails, the form stays open for
                    ' correction.
                    Call cbUpdate_Click(cbUpdate, New System.EventArgs())
                    Exit Sub
                ' No leaves the Select empty and falls through to the close below without writing
                ' anything.
                Case MsgBoxResult.No '次へ（入力が変更されたと見なす）<-工事情報は一度登録

                Case MsgBoxResult.Cancel 'キャンセル（次に進む場合はクリックする必要がある）
                    Exit Sub
            End Select
        End If

        Me.Close()

        ' Only a form opened from frmMain gets its main screen redrawn after closing.
        If gsForm = "frmMain" Then
            pMainDraw(1)
        End If
    End Sub


    ''' <summary>
    ''' Saves the project in a fixed order: validate, open both databases, check the key, write
    ''' KOJI, repoint child tables, close the databases, and only then publish the new values to the
    ''' shared arrays.
    ''' </summary>
    Private Sub cbUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbUpdate.Click
        '***************************************************************************
        '　機能：初期化を行う
        '　引数：なし
        '　機能説明：
        '　　１．工事DBのレコード追加・修正と編集用の変数設定を行う
        '　備考：DAOインターフェースに対応
        '***************************************************************************
        Dim iKosin_flg As Integer

        ' The key fields are trimmed before validation and before mChkKey compares them with the
        ' stored number, so added spaces are not treated as a new number.
        tbKojiNo.Text = Trim(tbKojiNo.Text)
        tbKojiYear.Text = Trim(tbKojiYear.Text)
        'チェック処理（工事名・工事番号・工事年度の重複チェック）
        If Not mTextChk() Then
            ' Remembered so cbBack_Click skips its save prompt after a rejected save.
            iiErrFlg = True
            Exit Sub
        End If
        iiErrFlg = False
        giOrgInFlg = 1
        ' Both databases must be open before mChkKey and mKojiUpdate run their queries against
        ' gSisetuDB.
        If Not pPrOpenDB() Then Exit Sub '工事住所DB open
        If Not pSisetuOpenDB() Then Exit Sub

        'キーチェック ※既存工事チェック
        iKosin_flg = mChkKey()
        ' On a duplicate number nothing is written; the databases are closed and the form stays
        ' open so the user can change the number.
        If iKosin_flg = 3 Then
            Call pSisetuCloseDB()
            Call pPrCloseDB()
            Exit Sub
        End If
        Call mKojiUpdate(iKosin_flg) '工事情報の更新

        ' The child-table renames read the old number from gsKojiArray(1), so they must run before
        ' that slot is overwritten below.
        If iKosin_flg = 1 Then
            Call UpdateSisetuDB()
            ' The parentheses pass the text as a temporary value, so a ByRef parameter in
            ' UpdateKizonDB cannot write back into the text box.
            Call UpdateKizonDB((tbKojiNo.Text))
        End If

        Call pSisetuCloseDB() '施設DBをクローズ
        Call pPrCloseDB() '工事住所DBをクローズ

        ' The arrays are refreshed only after all database work, because mKojiUpdate and
        ' UpdateSisetuDB key their queries on the old values still held here.
        ReDim gsKoji_no(0)
        gsKoji_no(0) = tbKojiNo.Text
        gsKojiArray(0) = tbKojiName.Text
        gsKojiArray(1) = tbKojiNo.Text
        gsKojiArray(2) = tbKojiYear.Text
        gsKojiArray(3) = tbHatyusha.Text
        gsKojiArray(4) = tbKaisha.Text
        gsKojiArray(5) = tbSekininsha.Text
        gsKojiArray(6) = tbTelno.Text

        '工事名・工事番号・工事年度を編集用の変数に設定
        gsOrgArray(0) = tbKojiName.Text
        ' Slots 4 and 6 of gsOrgArray are neither written here nor read in frmKouji_Load.
        gsOrgArray(1) = dcKyoyo.Text
        gsOrgArray(2) = tbYear.Text
        gsOrgArray(3) = tbMonth.Text
        gsOrgArray(5) = tbUkeSyunin.Text
        gsOrgArray(7) = tbUkeFax.Text
        gsOrgArray(8) = tbUkeMail.Text
        gsOrgArray(9) = tbKanBusyo.Text
        gsOrgArray(10) = tbKanSyunin.Text
        gsOrgArray(11) = tbKantokuin.Text
        gsOrgArray(12) = tbHacyu.Text
        ' Stores the start date as yyyymmdd, e.g. year 2021, month 4 and day 5 give "20210405"; if
        ' any part is not numeric, the slot is stored empty.
        If IsNumeric(tbFromYear.Text) And IsNumeric(tbFromMonth.Text) And IsNumeric(tbFromDay.Text) Then
            gsOrgArray(13) = VB6.Format(tbFromYear.Text, "0000") & VB6.Format(tbFromMonth.Text, "00") & VB6.Format(tbFromDay.Text, "00")
        Else
            gsOrgArray(13) = ""
        End If
        ' The end date is packed the same way as the start date.
        If IsNumeric(tbToYear.Text) And IsNumeric(tbToMonth.Text) And IsNumeric(tbToDay.Text) Then
            gsOrgArray(14) = VB6.Format(tbToYear.Text, "0000") & VB6.Format(tbToMonth.Text, "00") & VB6.Format(tbToDay.Text, "00")
        Else
            gsOrgArray(14) = ""
        End If

        ' For a project that was new when the form opened, slot 0 receives the project number in
        ' place of the name set above.
        If iiNewFlg = 1 Then
            gsOrgArray(0) = tbKojiNo.Text
        End If
        If gsForm = "frmMain" Then
            pMainDraw(1)
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the form from the shared arrays, registers the controls for error focusing and sets
    ''' which date fields can be edited.
    ''' </summary>
    Private Sub frmKouji_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' An empty project name in the shared array marks the form as a new entry.
        If gsKojiArray(0) = "" Then
            iiNewFlg = 1
        Else
            iiNewFlg = 0
        End If
        tbKojiName.Text = gsKojiArray(0)
        tbKojiNo.Text = gsKojiArray(1)
        tbKojiYear.Text = gsKojiArray(2)
        tbHatyusha.Text = gsKojiArray(3)
        tbKaisha.Text = gsKojiArray(4)
        tbSekininsha.Text = gsKojiArray(5)
        tbTelno.Text = gsKojiArray(6)

        dcKyoyo.Text = gsOrgArray(1)
        tbYear.Text = gsOrgArray(2)
        tbMonth.Text = gsOrgArray(3)
        tbUkeSyunin.Text = gsOrgArray(5)
        tbUkeFax.Text = gsOrgArray(7)
        tbUkeMail.Text = gsOrgArray(8)
        tbKanBusyo.Text = gsOrgArray(9)
        tbKanSyunin.Text = gsOrgArray(10)
        tbKantokuin.Text = gsOrgArray(11)
        tbHacyu.Text = gsOrgArray(12)

        ' Unpacks a yyyymmdd string; month and day go through CShort to drop leading zeros, so
        ' "20210405" gives 2021, 4 and 5. An empty or short string leaves the month and day boxes
        ' unchanged because IsNumeric fails on the empty piece.
        tbFromYear.Text = (Mid(gsOrgArray(13), 1, 4))
        If IsNumeric(Mid(gsOrgArray(13), 5, 2)) Then
            tbFromMonth.Text = CStr(CShort(Mid(gsOrgArray(13), 5, 2)))
        End If
        If IsNumeric(Mid(gsOrgArray(13), 7, 2)) Then
            tbFromDay.Text = CStr(CShort(Mid(gsOrgArray(13), 7, 2)))
        End If
        tbToYear.Text = Mid(gsOrgArray(14), 1, 4)
        If IsNumeric(Mid(gsOrgArray(14), 5, 2)) Then
            tbToMonth.Text = CStr(CShort(Mid(gsOrgArray(14), 5, 2)))
        End If
        If IsNumeric(Mid(gsOrgArray(14), 7, 2)) Then
            tbToDay.Text = CStr(CShort(Mid(gsOrgArray(14), 7, 2)))
        End If

        ' The order here fixes the error indexes used in mTextChk, e.g. 3 focuses the start year
        ' and 17 the in-service selector.
        Ctrl(0) = tbKojiName
        Ctrl(1) = tbKojiNo
        Ctrl(2) = tbKojiYear
        Ctrl(3) = tbFromYear
        Ctrl(4) = tbFromMonth
        Ctrl(5) = tbFromDay
        Ctrl(6) = tbToYear
        Ctrl(7) = tbToMonth
        Ctrl(8) = tbToDay
        Ctrl(9) = tbHatyusha
        Ctrl(10) = tbHacyu
        Ctrl(11) = tbKaisha
        Ctrl(12) = tbSekininsha
        Ctrl(13) = tbUkeSyunin
        Ctrl(14) = tbTelno
        Ctrl(15) = tbUkeFax
        Ctrl(16) = tbUkeMail
        Ctrl(17) = dcKyoyo
        Ctrl(18) = tbYear
        Ctrl(19) = tbMonth
        Ctrl(20) = tbKanBusyo
        Ctrl(21) = tbKanSyunin
        Ctrl(22) = tbKantokuin

        ' In ledger mode the construction period cannot be edited; mTextChk skips its checks and
        ' mKojiUpdate stores the period as null under the same flag.
        If gblnDaichouFlg = True Then
            tbFromYear.Enabled = False
            tbFromMonth.Enabled = False
            tbFromDay.Enabled = False
            tbToYear.Enabled = False
            tbToMonth.Enabled = False
            tbToDay.Enabled = False
        End If

        ' The Text assignments above fire the TextChanged handlers, so the change flag is reset
        ' only after loading is finished.
        iChange = False
        iiErrFlg = False

        Call TitleBer(Me, False)

        ' Applies the same rule as dcKyoyo_SelectedIndexChanged: year and month are editable only
        ' for "供用", and otherwise they are cleared.
        If dcKyoyo.Text = "供用" Then
            tbYear.Enabled = True
            tbMonth.Enabled = True
        Else
            tbYear.Enabled = False
            tbMonth.Enabled = False
            tbYear.Text = ""
            tbMonth.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Validates the fields in a fixed order and stops at the first failure, showing its message
    ''' and focusing that control. Returns True only when every check passes.
    ''' </summary>
    Private Function mTextChk() As Boolean
        Dim ss As String
        Dim hh, mm As Integer
        Dim blnErrFlg As Boolean

        blnErrFlg = False
        If tbKojiNo.Text = "" Then
            ss = "工事番号がありません"
            showErrorMessage(ss, 1)
            mTextChk = False
            Exit Function
        End If
        If tbKojiYear.Text = "" Then
            ss = "工事年度がありません"
            showErrorMessage(ss, 2)
            mTextChk = False
            Exit Function
        End If

        ' Text size limits are measured with VBStrings.LenB, while the year, month, day and phone
        ' lengths use Len.
        If VBStrings.LenB(tbKojiName.Text) > 60 Then
            ss = "工事名のデータが大きすぎます。"
            showErrorMessage(ss, 0)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbKojiNo.Text) > 16 Then
            ss = "工事番号のデータが大きすぎます。"
            showErrorMessage(ss, 1)
            mTextChk = False
            Exit Function
        End If

        ' The year must be 4 characters, numeric and at least 1900; AndAlso keeps CShort from
        ' running on non-numeric text such as "20x1".
        If Len(tbKojiYear.Text) <> 4 Then blnErrFlg = True
        If Not IsNumeric(tbKojiYear.Text) Then blnErrFlg = True
        If Not blnErrFlg AndAlso CShort(tbKojiYear.Text) < 1900 Then blnErrFlg = True
        If blnErrFlg = True Then
            showErrorMessage("工事年度の値が間違っています。", 2)
            mTextChk = False
            Exit Function
        End If

        ' Skipped in ledger mode. When all six period boxes are empty, the period is optional and
        ' accepted; once any box has text, all six must pass.
        If Not gblnDaichouFlg Then
            If Not (tbFromYear.Text = "" AndAlso tbFromMonth.Text = "" AndAlso tbFromDay.Text = "" _
                    AndAlso tbToYear.Text = "" AndAlso tbToMonth.Text = "" AndAlso tbToDay.Text = "") Then

                ' In each ElseIf chain the first failing test chooses the message, so an empty box
                ' is caught by the length test.
                If Len(tbFromYear.Text) <> 4 Then
                    ss = "工期開始日の年の値が間違っています。"
                    blnErrFlg = True
                ElseIf Not IsNumeric(tbFromYear.Text) Then
                    ss = "工期開始日の年の値が間違っています。"
                    blnErrFlg = True
                ElseIf CShort(tbFromYear.Text) < 1900 Then
                    ss = "工期開始日の年の値が間違っています。"
                    blnErrFlg = True
                ElseIf tbFromYear.Text = "" Then 'vbLenBが２に対応できないため
                    ss = "工期開始日の年のデータがありません。"
                    blnErrFlg = True

                End If
                If blnErrFlg = True Then
                    showErrorMessage(ss, 3)
                    mTextChk = False
                    Exit Function
                Else
                    ' A month must have 1 or 2 digits and lie between 1 and 12.
                    If Len(tbFromMonth.Text) > 2 Or Len(tbFromMonth.Text) < 1 Then
                        ss = "工期開始日の月の値が間違っています。"
                        blnErrFlg = True
                    ElseIf Not IsNumeric(tbFromMonth.Text) Then
                        ss = "工期開始日の月の値が間違っています。"
                        blnErrFlg = True
                    ElseIf CShort(tbFromMonth.Text) < 1 Or CShort(tbFromMonth.Text) > 12 Then
                        ss = "工期開始日の月の値が間違っています。"
                        blnErrFlg = True
                    ElseIf tbFromMonth.Text = "" Then 'vbLenBが２に対応できないため
                        ss = "工期開始日の月のデータがありません。"
                        blnErrFlg = True
                    End If
                    If blnErrFlg = True Then
                        showErrorMessage(ss, 4)
                        mTextChk = False
                        Exit Function
                    Else
                        ' A day only needs to be between 1 and 31 here; the IsDate test below
                        ' rejects impossible dates such as 2021/2/30.
                        If Len(tbFromDay.Text) > 2 Or Len(tbFromDay.Text) < 1 Then
                            ss = "工期開始日の日の値が間違っています。"
                            blnErrFlg = True
                        ElseIf Not IsNumeric(tbFromDay.Text) Then
                            ss = "工期開始日の日の値が間違っています。"
                            blnErrFlg = True
                        ElseIf CShort(tbFromDay.Text) < 1 Or CShort(tbFromDay.Text) > 31 Then
                            ss = "工期開始日の日の値が間違っています。"
                            blnErrFlg = True
                        ElseIf tbFromDay.Text = "" Then 'vbLenBが２に対応できないため
                            ss = "工期開始日の日のデータがありません。"
                            blnErrFlg = True
                        End If
                        ' Runs even when a day test already failed and then replaces the message,
                        ' so a bad day may be reported as a bad start date.
                        If Not IsDate(tbFromYear.Text & "/" & tbFromMonth.Text & "/" & tbFromDay.Text) Then
                            ss = "工期開始日の値が間違っています。"
                            blnErrFlg = True
                        End If
                        If blnErrFlg = True Then
                            showErrorMessage(ss, 5)
                            mTextChk = False
                            Exit Function
                        Else
                            ' The end date is checked with the same rules as the start date; its
                            ' errors focus indexes 6, 7 and 8.
                            If Len(tbToYear.Text) <> 4 Then
                                ss = "工期終了日の年の値が間違っています。"
                                blnErrFlg = True
                            ElseIf Not IsNumeric(tbToYear.Text) Then
                                ss = "工期終了日の年の値が間違っています。"
                                blnErrFlg = True
                            ElseIf CShort(tbToYear.Text) < 1900 Then
                                ss = "工期終了日の年の値が間違っています。"
                                blnErrFlg = True
                            ElseIf tbToYear.Text = "" Then 'vbLenBが２に対応できないため
                                ss = "工期終了日の年のデータがありません。"
                                blnErrFlg = True
                            End If
                            If blnErrFlg = True Then
                                showErrorMessage(ss, 6)
                                mTextChk = False
                                Exit Function
                            Else
                                If Len(tbToMonth.Text) > 2 Or Len(tbToMonth.Text) < 1 Then
                                    ss = "工期終了日の月の値が間違っています。"
                                    blnErrFlg = True
                                ElseIf Not IsNumeric(tbToMonth.Text) Then
                                    ss = "工期終了日の月の値が間違っています。"
                                    blnErrFlg = True
                                ElseIf CShort(tbToMonth.Text) < 1 Or CShort(tbToMonth.Text) > 12 Then
                                    ss = "工期終了日の月の値が間違っています。"
                                    blnErrFlg = True
                                ElseIf tbToMonth.Text = "" Then 'vbLenBが２に対応できないため
                                    ss = "工期終了日の月のデータがありません。"
                                    blnErrFlg = True
                                End If
                                If blnErrFlg = True Then
                                    showErrorMessage(ss, 7)
                                    mTextChk = False
                                    Exit Function
                                Else
                                    If Len(tbToDay.Text) > 2 Or Len(tbToDay.Text) < 1 Then
                                        ss = "工期終了日の日の値が間違っています。"
                                        blnErrFlg = True
                                    ElseIf Not IsNumeric(tbToDay.Text) Then
                                        ss = "工期終了日の日の値が間違っています。"
                                        blnErrFlg = True
                                    ElseIf CShort(tbToDay.Text) < 1 Or CShort(tbToDay.Text) > 31 Then
                                        ss = "工期終了日の日の値が間違っています。"
                                        blnErrFlg = True
                                    ElseIf tbToDay.Text = "" Then 'vbLenBが２に対応できないため
                                        ss = "工期終了日の日のデータがありません。"
                                        blnErrFlg = True
                                    End If
                                    If Not IsDate(tbToYear.Text & "/" & tbToMonth.Text & "/" & tbToDay.Text) Then
                                        ss = "工期終了日の値が間違っています。"
                                        blnErrFlg = True
                                    End If
                                    If Not blnErrFlg Then
                                        ' The period is rejected only when the start is later than
                                        ' the end, e.g. 2021/5/1 to 2021/4/30; a one-day period
                                        ' with equal dates passes.
                                        If CDate(tbFromYear.Text & "/" & tbFromMonth.Text & "/" & tbFromDay.Text) > CDate(tbToYear.Text & "/" & tbToMonth.Text & "/" & tbToDay.Text) Then
                                            ss = "工期の範囲が間違っています。"
                                            blnErrFlg = True
                                        End If
                                    End If
                                    If blnErrFlg = True Then
                                        showErrorMessage(ss, 8)
                                        mTextChk = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If '台帳データの時はチェックしない。
        If VBStrings.LenB(tbHatyusha.Text) > 40 Then
            ss = "発注者名のデータが大きすぎます。"
            showErrorMessage(ss, 9)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbHacyu.Text) > 127 Then
            ss = "発注担当課長のデータが大きすぎます。"
            showErrorMessage(ss, 10)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbKaisha.Text) > 40 Then
            ss = "請負会社名のデータが大きすぎます。"
            showErrorMessage(ss, 11)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbSekininsha.Text) > 20 Then
            ss = "請負責任者名のデータが大きすぎます。"
            showErrorMessage(ss, 12)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbUkeSyunin.Text) > 127 Then
            ss = "請負会社（主任技術者）のデータが大きすぎます。"
            showErrorMessage(ss, 13)
            mTextChk = False
            Exit Function
        End If

        ' Phone must have at most 12 characters and must not start or end with a hyphen. The
        ' second InStr starts at the last character, so it is non-zero only when that character is
        ' a hyphen, e.g. "03-1234-" fails.
        If Len(tbTelno.Text) > 12 Then blnErrFlg = True
        If tbTelno.Text.Length > 0 Then
            hh = InStr(tbTelno.Text, "-")
            mm = InStr(Len(tbTelno.Text), tbTelno.Text, "-")
            If hh = 1 Or Not mm = 0 Then blnErrFlg = True
        End If
        If blnErrFlg = True Then
            ss = "電話番号の値が間違っています。"
            showErrorMessage(ss, 14)
            mTextChk = False
            Exit Function
        End If


        ' blnErrFlg is still False here because every earlier failure exited, so the fax check
        ' uses the same rules as the phone check.
        If Len(tbUkeFax.Text) > 12 Then blnErrFlg = True
        If tbUkeFax.Text <> "" Then
            hh = InStr(tbUkeFax.Text, "-")
            mm = InStr(Len(tbUkeFax.Text), tbUkeFax.Text, "-")
            If hh = 1 Or Not mm = 0 Then blnErrFlg = True
        End If
        If blnErrFlg = True Then
            ss = "ＦＡＸ番号の値が間違っています。"
            showErrorMessage(ss, 15)
            mTextChk = False
            Exit Function
        End If


        If VBStrings.LenB(tbUkeMail.Text) > 127 Then
            ss = "請負会社（Ｅ－Ｍａｉｌ）のデータが大きすぎます。"
            showErrorMessage(ss, 16)
            mTextChk = False
            Exit Function
        End If

        ' An in-service choice is required; only "供用" also requires a 4-digit year from 1900 and a
        ' month from 1 to 12.
        If dcKyoyo.Text = "" Then
            ss = "供用未供用の別のデータがありません。"
            showErrorMessage(ss, 17)
            mTextChk = False
            Exit Function
        Else

            If dcKyoyo.Text = "供用" Then
                If Len(tbYear.Text) <> 4 Then
                    ss = "供用年の値が間違っています。"
                    blnErrFlg = True
                ElseIf Not IsNumeric(tbYear.Text) Then
                    ss = "供用年の値が間違っています。"
                    blnErrFlg = True
                ElseIf CShort(tbYear.Text) < 1900 Then
                    ss = "供用年の値が間違っています。"
                    blnErrFlg = True
                ElseIf tbYear.Text = "" Then
                    ss = "供用年のデータがありません。"
                    blnErrFlg = True
                End If
                If blnErrFlg = True Then
                    showErrorMessage(ss, 18)
                    mTextChk = False
                    Exit Function
                End If

                If Len(tbMonth.Text) > 2 Or Len(tbMonth.Text) < 1 Then
                    ss = "供用月の値が間違っています。"
                    blnErrFlg = True
                ElseIf Not IsNumeric(tbMonth.Text) Then
                    ss = "供用月の値が間違っています。"
                    blnErrFlg = True
                ElseIf CShort(tbMonth.Text) < 1 Or CShort(tbMonth.Text) > 12 Then
                    ss = "供用月の値が間違っています。"
                    blnErrFlg = True
                ElseIf tbMonth.Text = "" Then
                    ss = "供用月のデータがありません。"
                    blnErrFlg = True
                End If
                If blnErrFlg = True Then
                    showErrorMessage(ss, 19)
                    mTextChk = False
                    Exit Function
                End If
            End If
        End If

        If VBStrings.LenB(tbKanBusyo.Text) > 127 Then
            ss = "監督職員（監督部署）のデータが大きすぎます。"
            showErrorMessage(ss, 20)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbKanSyunin.Text) > 127 Then
            ss = "監督職員（主任監督員）のデータが大きすぎます。"
            showErrorMessage(ss, 21)
            mTextChk = False
            Exit Function
        End If

        If VBStrings.LenB(tbKantokuin.Text) > 127 Then
            ss = "監督職員（監督員）のデータが大きすぎます。"
            showErrorMessage(ss, 22)
            mTextChk = False
            Exit Function
        End If

        mTextChk = True
    End Function

    ''' <summary>
    ''' Shows a critical message box and moves focus to Ctrl(ctlno); it depends on frmKouji_Load
    ''' having filled Ctrl.
    ''' </summary>
    Private Sub showErrorMessage(ByVal errmsg As String, ByVal ctlno As Integer)
        '***************************************************************************
        '　機能：エラーメッセージの表示とフォーカスセット
        '　引数：エラーの時変更するコントロール番号と表示するメッセージ
        '　機能説明：
        '　備考：
        '***************************************************************************
        Call MsgBox(errmsg, MsgBoxStyle.Critical, "入力エラー")
        Ctrl(ctlno).Focus()
    End Sub

    ''' <summary>
    ''' Writes the KOJI row for the project; the row is found by the old number and year from
    ''' gsKojiArray(1) and gsKojiArray(2). When an existing number changed, it also renames the TEMP
    ''' folder and repoints IMAGE and koshu rows.
    ''' </summary>
    Private Sub mKojiUpdate(ByRef iKosin_flg As Integer)
        '***************************************************************************
        '　機能：初期化を行う
        '　引数：なし
        '　機能説明：
        '　備考：
        '***************************************************************************
        Dim rs As DAO.Recordset
        Dim dFolder, kFolder As String
        Dim sql As String
        Dim fso As New Scripting.FileSystemObject

        ' Single quotes are doubled so the values stay inside the SQL string literals.
        sql = "SELECT * FROM [KOJI] WHERE [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "' AND [工事年度] = '" & Replace(gsKojiArray(2), "'", "''") & "'"
        ' Flag 2 adds a new row with the new key; flags 0 and 1 edit the current row found by the
        ' old key.
        If iKosin_flg = 2 Then
            '新規追加
            rs = gSisetuDB.OpenRecordset(sql, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs.AddNew()
            rs.Fields("工事番号").Value = tbKojiNo.Text
            rs.Fields("工事年度").Value = tbKojiYear.Text
            gsKojiNo = tbKojiNo.Text
            gsKojiNen = tbKojiYear.Text
        Else
            '更新
            rs = gSisetuDB.OpenRecordset(sql, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs.Edit()
            ' Only flag 1 rewrites the key columns; with flag 0 the number is unchanged, and a
            ' changed year is written further down.
            If iKosin_flg = 1 Then ' 工事番号が変更になった場合
                rs.Fields("工事番号").Value = tbKojiNo.Text
                rs.Fields("工事年度").Value = tbKojiYear.Text
            End If
            gsKojiNo = tbKojiNo.Text
            gsKojiNen = tbKojiYear.Text
        End If
        With rs
            ' Each empty box is stored as a database null instead of an empty string.
            If tbKojiName.Text = "" Then ' 工事名称
                .Fields("工事名称").Value = System.DBNull.Value
            Else
                .Fields("工事名称").Value = tbKojiName.Text
            End If
            If tbHatyusha.Text = "" Then ' 発注者名
                .Fields("発注者名").Value = System.DBNull.Value
            Else
                .Fields("発注者名").Value = tbHatyusha.Text
            End If
            If tbKaisha.Text = "" Then ' 請負会社名
                .Fields("請負会社名").Value = System.DBNull.Value
            Else
                .Fields("請負会社名").Value = tbKaisha.Text
            End If
            If tbSekininsha.Text = "" Then '請負責任者名
                .Fields("請負責任者名").Value = System.DBNull.Value
            Else
                .Fields("請負責任者名").Value = tbSekininsha.Text
            End If
            If tbTelno.Text = "" Then ' 請負者電話番号
                .Fields("請負者電話番号").Value = System.DBNull.Value
            Else
                .Fields("請負者電話番号").Value = tbTelno.Text
            End If
            If dcKyoyo.Text = "" Then ' 供用未供用
                .Fields("供用未供用").Value = System.DBNull.Value
            Else
                .Fields("供用未供用").Value = dcKyoyo.Text
            End If
            If tbYear.Text = "" Then ' 供用年
                .Fields("供用年").Value = System.DBNull.Value
            Else
                .Fields("供用年").Value = tbYear.Text
            End If
            If tbMonth.Text = "" Then '供用月
                .Fields("供用月").Value = System.DBNull.Value
            Else
                .Fields("供用月").Value = tbMonth.Text
            End If
            ' The responsible person is also written to 現場代理人, and the phone number to both phone
            ' columns.
            If tbSekininsha.Text = "" Then '現場代理人
                .Fields("現場代理人").Value = System.DBNull.Value
            Else
                .Fields("現場代理人").Value = tbSekininsha.Text
            End If
            If tbUkeSyunin.Text = "" Then '主任技術者
                .Fields("主任技術者").Value = System.DBNull.Value
            Else
                .Fields("主任技術者").Value = tbUkeSyunin.Text
            End If
            If tbTelno.Text = "" Then '請負者電話
                .Fields("請負者電話").Value = System.DBNull.Value
            Else
                .Fields("請負者電話").Value = tbTelno.Text
            End If
            If tbUkeFax.Text = "" Then 'FAX番号
                .Fields("請負者FAX番号").Value = System.DBNull.Value
            Else
                .Fields("請負者FAX番号").Value = tbUkeFax.Text
            End If

            If tbUkeMail.Text = "" Then '請負者EMAIL
                .Fields("請負者EMAIL").Value = System.DBNull.Value
            Else
                .Fields("請負者EMAIL").Value = tbUkeMail.Text
            End If
            If tbKanBusyo.Text = "" Then '監督部署
                .Fields("監督部署").Value = System.DBNull.Value
            Else
                .Fields("監督部署").Value = tbKanBusyo.Text
            End If

            If tbKanSyunin.Text = "" Then ' 主任監督員
                .Fields("主任監督員").Value = System.DBNull.Value
            Else
                .Fields("主任監督員").Value = tbKanSyunin.Text
            End If
            If tbKantokuin.Text = "" Then ' 監督員
                .Fields("監督員").Value = System.DBNull.Value
            Else
                .Fields("監督員").Value = tbKantokuin.Text
            End If
            If tbHacyu.Text = "" Then '発注担当課長
                .Fields("発注担当課長").Value = System.DBNull.Value
            Else
                .Fields("発注担当課長").Value = tbHacyu.Text
            End If
            ' 新規に追加する場合は日付を登録するため
            If gsKojiArray(1) = "" Then
                .Fields("登録日付").Value = Today
            End If
            ' Writes the year when only the year changed (flag 0), e.g. number unchanged but year
            ' 2020 changed to 2021.
            If gsKojiArray(2) <> tbKojiYear.Text Then
                rs.Fields("工事年度").Value = tbKojiYear.Text
            End If

            ' The period is stored as yyyymmdd text, or null in ledger mode or when the year is
            ' empty.
            If tbFromYear.Text = "" Or gblnDaichouFlg = True Then
                .Fields("工期FROM").Value = System.DBNull.Value
            Else
                .Fields("工期FROM").Value = VB6.Format(tbFromYear.Text, "0000") & VB6.Format(tbFromMonth.Text, "00") & VB6.Format(tbFromDay.Text, "00")
            End If
            If tbToYear.Text = "" Or gblnDaichouFlg = True Then
                .Fields("工期TO").Value = System.DBNull.Value
            Else
                .Fields("工期TO").Value = VB6.Format(tbToYear.Text, "0000") & VB6.Format(tbToMonth.Text, "00") & VB6.Format(tbToDay.Text, "00")
            End If
            .Update()
            .Close()
        End With
        ' Renames only when the stored number really differs from the entered one.
        If iKosin_flg = 1 And gsKojiArray(1) <> RTrim(tbKojiNo.Text) Then

            'マップイメージフォルダ名の変更
            kFolder = (gsAppFPath) & "\TEMP\" & gsKojiArray(1)
            dFolder = (gsAppFPath) & "\TEMP\" & RTrim(tbKojiNo.Text)
            ' The TEMP folder is moved only if the old folder exists and the new name is not
            ' already taken, so existing folders are never overwritten.
            If fso.FolderExists(kFolder) And Not fso.FolderExists(dFolder) Then
                fso.MoveFolder(kFolder, dFolder)
            End If

            '画像ファイル工事番号の変更
            sql = "SELECT * FROM IMAGE WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
            rs = gSisetuDB.OpenRecordset(sql, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not rs.EOF ' レコードのデータがなくなるまで処理
                rs.Edit()
                rs.Fields("工事番号").Value = RTrim(tbKojiNo.Text)
                rs.Update()
                rs.MoveNext()
            Loop
            rs.Close()

            sql = "SELECT * FROM koshu WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
            rs = gSisetuDB.OpenRecordset(sql, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not rs.EOF ' レコードのデータがなくなるまで処理
                rs.Edit()
                rs.Fields("工事番号").Value = RTrim(tbKojiNo.Text)
                rs.Update()
                rs.MoveNext()
            Loop
            rs.Close()
        End If
    End Sub
    ' 戻り値 0:主キーに変更無し
    '        1:主キーに変更あり
    '        2:新規入力
    '        3:工事番号が既存の工事と重複
    Private Function mChkKey() As Integer
        ' 工事処理用
        ' メニューから既存の工事を選択した時に、その工事の工事番号を変更した時
        '   END の中に行なう必要があるので、変更された工事番号が既存の工事と
        '   かぶっているかの検索を行なういわゆる主キー検索
        If gsKojiArray(1) <> tbKojiNo.Text Then
            ' The duplicate check queries by number alone, so a number already used in any year
            ' counts as a duplicate.
            Dim rs As DAO.Recordset
            Dim sql As String
            sql = "SELECT * FROM [KOJI] WHERE [工事番号] = '" & Replace(tbKojiNo.Text, "'", "''") & "' "
            rs = gSisetuDB.OpenRecordset(sql, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' A match is reported and returns 3; otherwise a non-empty old number gives 1 and an
            ' empty one gives 2.
            If Not rs.EOF Then
                Call MsgBox("工事番号が既存の工事情報で使用されています。" & Chr(13) & Chr(10) _
                           & "工事番号を変更して下さい。", MsgBoxStyle.Critical, _
                            "エラー")
                mChkKey = 3 ' 工事番号が既存と重なるので、終了処理は行なわない
            ElseIf gsKojiArray(1) <> "" Then
                mChkKey = 1 '主キーに変更あり
            Else
                mChkKey = 2 '新規入力
            End If
            rs.Close()
        Else
            ' An unchanged number returns 0 even when the year changed; mKojiUpdate handles that
            ' case.
            mChkKey = 0
        End If
    End Function
    ''' <summary>
    ''' Repoints the project number in a three-level hierarchy of parent, child and grandchild
    ''' tables from the old number in gsKojiArray(1) to the text box. It must run before
    ''' cbUpdate_Click overwrites that slot.
    ''' </summary>
    Public Sub UpdateSisetuDB()
        Dim i, ii, uu As Integer
        Dim rs, rs2, rs3 As DAO.Recordset

        Dim sql, sql2, sql3 As String

        ' Shows the wait cursor during the nested updates, which may touch many tables.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        For i = 0 To giOyaTableSu - 1
            sql = "SELECT * FROM [" & gsOyaTableName(i) & "] WHERE [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "'"
            rs = gSisetuDB.OpenRecordset(sql, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not rs.EOF ' レコードのデータがなくなるまで処理
                rs.Edit()
                rs.Fields("工事番号").Value = tbKojiNo.Text
                rs.Update()
                rs.MoveNext()
            Loop
            rs.Close()
            ' The child loop below reads giKoTableSu and gsKoTableName as they stand after this
            ' call for the current parent.
            Call pGetKoHyoTable(gprDB, gsOyaTableName(i), gsOyaKousyuName(i))
            For ii = 0 To giKoTableSu - 1
                sql2 = "SELECT * FROM " & gsKoTableName(ii)
                sql2 = sql2 & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                rs2 = gSisetuDB.OpenRecordset(sql2, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
                Do While Not rs2.EOF
                    rs2.Edit()
                    rs2.Fields("工事番号").Value = tbKojiNo.Text
                    rs2.Update()
                    rs2.MoveNext()
                Loop
                rs2.Close()
                ' Likewise, the grandchild loop reads giMagoTableSu and gsMagoTableName after this
                ' call for the current child.
                Call pGetMagoHyoTable(gprDB, gsKoTableName(ii), gsKoKousyuName(ii))
                For uu = 0 To giMagoTableSu - 1
                    sql3 = "SELECT * FROM " & gsMagoTableName(uu)
                    sql3 = sql3 & " WHERE [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
                    rs3 = gSisetuDB.OpenRecordset(sql3, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset)
                    Do While Not rs3.EOF
                        rs3.Edit()
                        rs3.Fields("工事番号").Value = tbKojiNo.Text
                        rs3.Update()
                        rs3.MoveNext()

                    Loop
                    rs3.Close()
                Next
            Next
        Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Any edit marks the form as changed; the following TextChanged handlers all do the same for
    ''' their boxes.
    ''' </summary>
    Private Sub tbKoji_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbHacyu.TextChanged, tbKojiNo.TextChanged, tbKojiName.TextChanged, tbHatyusha.TextChanged
        iChange = True
    End Sub


    Private Sub tbKojiYear_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbKojiYear.TextChanged
        iChange = True
    End Sub
    Private Sub tbKojiYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tbKojiYear.KeyPress
        ' Setting Handled to True drops the key, so only keys that checkInputKeyNumric allows
        ' reach the box.
        eventArgs.Handled = checkInputKeyNumric(eventArgs.KeyChar)
    End Sub
    Private Sub tbFrom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbFromMonth.TextChanged, tbFromYear.TextChanged, tbFromDay.TextChanged
        iChange = True
    End Sub
    Private Sub tbFrom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tbFromMonth.KeyPress, tbFromYear.KeyPress, tbFromDay.KeyPress
        eventArgs.Handled = checkInputKeyNumric(eventArgs.KeyChar)
    End Sub

    Private Sub tbTo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbToMonth.TextChanged, tbToYear.TextChanged, tbToDay.TextChanged
        iChange = True
    End Sub
    Private Sub tbTo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tbToMonth.KeyPress, tbToYear.KeyPress, tbToDay.KeyPress
        eventArgs.Handled = checkInputKeyNumric(eventArgs.KeyChar)
    End Sub

    Private Sub tbKaisha_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbUkeMail.TextChanged, tbUkeSyunin.TextChanged, tbSekininsha.TextChanged, tbKaisha.TextChanged
        iChange = True
    End Sub

    Private Sub tbTelno_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbUkeFax.TextChanged, tbTelno.TextChanged
        iChange = True
    End Sub
    Private Sub tbTelno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tbUkeFax.KeyPress, tbTelno.KeyPress
        ' Phone and fax boxes also accept the hyphen.
        eventArgs.Handled = checkInputKeyTelno(eventArgs.KeyChar)
    End Sub
    Private Sub dcKyoyo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dcKyoyo.TextChanged
        iChange = True
    End Sub

    ''' <summary>
    ''' Choosing anything but "供用" disables and clears the in-service year and month, so mKojiUpdate
    ''' stores them as null.
    ''' </summary>
    Private Sub dcKyoyo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dcKyoyo.SelectedIndexChanged
        If dcKyoyo.Text = "供用" Then
            tbYear.Enabled = True
            tbMonth.Enabled = True
        Else
            tbYear.Enabled = False
            tbMonth.Enabled = False
            tbYear.Text = ""
            tbMonth.Text = ""
        End If
    End Sub
    Private Sub tbYear_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbMonth.TextChanged, tbYear.TextChanged
        iChange = True
    End Sub
    Private Sub tbYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tbMonth.KeyPress, tbYear.KeyPress
        eventArgs.Handled = checkInputKeyNumric(eventArgs.KeyChar)
    End Sub
    Private Sub tbKanBusyo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbKantokuin.TextChanged, tbKanSyunin.TextChanged, tbKanBusyo.TextChanged
        iChange = True
    End Sub
    ''' <summary>
    ''' Returns True to block a key. Control characters other than Enter pass, e.g. Backspace (8).
    ''' Enter (13) and every other key pass only if they are among the digits, e.g. "5" is allowed
    ''' and "a" is blocked.
    ''' </summary>
    Private Function checkInputKeyNumric(ByVal keychar As Char) As Boolean
        Dim iSyu, iAns1 As Integer

        iSyu = Asc(keychar)
        If 0 <= iSyu And iSyu < 32 And iSyu <> 13 Then
            checkInputKeyNumric = False
            Exit Function
        End If
        iAns1 = InStr("1234567890", Chr(iSyu))
        If iAns1 = 0 Then
            checkInputKeyNumric = True
        Else
            checkInputKeyNumric = False
        End If
    End Function
    ''' <summary>
    ''' Same rule as checkInputKeyNumric, with the hyphen added to the allowed characters.
    ''' </summary>
    Private Function checkInputKeyTelno(ByVal keychar As Char) As Boolean
        Dim iSyu, iAns1 As Integer

        iSyu = Asc(keychar)
        If 0 <= iSyu And iSyu < 32 And iSyu <> 13 Then
            checkInputKeyTelno = False
            Exit Function
        End If
        iAns1 = InStr("1234567890-", Chr(iSyu))
        If iAns1 = 0 Then
            checkInputKeyTelno = True
        Else
            checkInputKeyTelno = False
        End If
    End Function

    Private Sub cbhelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbhelp.Click
        ' Simulates an F1 key press instead of opening the help file directly.
        SendKeys.Send("{F1}")
    End Sub
    Private Sub frmKouji_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            ' Opens the compiled help file in the application folder at a fixed topic id, with a
            ' new Control as the parent.
            Help.ShowHelp(New Control(), My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "11001")
        End If
    End Sub
End Class
