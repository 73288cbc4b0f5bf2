' Lists the work kinds (工種番号 and 工種名) from table hyo and lets the user choose one row, or every
' row, before opening an existing-data load, the frmDaichouOut screen, or a new-entry screen on
' double-click. The choice lives in miRowpos and in the cell colors, which the click handlers and
' the select-all button keep in step and which decide whether the action buttons are enabled. Each
' action resolves the chosen kind with GetShisetuName between pPrOpenDB and pPrCloseDB, then calls
' GetKoTableName. The form then hides itself, runs the next screen with ShowDialog, and either
' closes with DialogResult OK or shows itself again.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' Selection is shown only through cell styles: a selected row has a column 0 background of RGB
''' 255,255,128 with black text and a black column 1 with white text, while an unselected row is
''' white with black text.
''' </summary>
Friend Class frmShubetuSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selection state shared by every handler: -1 means no row, 999 means all rows (set by
    ''' cbAllSelect_Click), and any other value is the index of the one highlighted row.
    ''' </summary>
    Public miRowpos As Integer
    Public firstclick As Boolean = False

    ''' <summary>
    ''' The choice is judged from column 0 colors alone: if any row still shows a white column 0,
    ''' every row gets the selected colors and miRowpos becomes 999; only when no row is white are
    ''' all rows whitened and miRowpos set to -1. With three rows and one highlighted, two are
    ''' white, so all three become highlighted; with no rows, nothing is found and the clearing
    ''' branch runs.
    ''' </summary>
    Private Sub cbAllSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbAllSelect.Click

        Dim lCnt As Integer
        Dim Flg As Boolean

        Flg = False

        ' Drops the grid's built-in selection so only the style colors show which rows are chosen.
        DataGridView1.ClearSelection()

        For lCnt = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Item(0, lCnt).Style.BackColor = Color.White Then
                Flg = True
                Exit For
            End If
        Next

        If Not Flg Then
            'オール選択
            For lCnt = 0 To DataGridView1.RowCount - 1
                DataGridView1.Item(0, lCnt).Style.BackColor = Color.White
                DataGridView1.Item(0, lCnt).Style.ForeColor = Color.Black
                DataGridView1.Item(1, lCnt).Style.BackColor = Color.White
                DataGridView1.Item(1, lCnt).Style.ForeColor = Color.Black
            Next
            miRowpos = -1
            cbShubetuSelect2.Enabled = False
            cbShubetuSelect3.Enabled = False
        Else
            'オール解除
            For lCnt = 0 To DataGridView1.RowCount - 1
                DataGridView1.Item(0, lCnt).Style.BackColor = Color.FromArgb(255, 255, 128)
                DataGridView1.Item(0, lCnt).Style.ForeColor = Color.Black
                DataGridView1.Item(1, lCnt).Style.BackColor = Color.Black
                DataGridView1.Item(1, lCnt).Style.ForeColor = Color.White
            Next

            miRowpos = 999
            cbShubetuSelect2.Enabled = True
            cbShubetuSelect3.Enabled = True
        End If
        cbShubetuSelect.Enabled = False
    End Sub


    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        Me.Close()
    End Sub


    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        SendKeys.Send("{F1}")
    End Sub


    ''' <summary>
    ''' Loads existing data for the selected kind, or, when miRowpos is 999, for every listed kind
    ''' in turn.
    ''' </summary>
    Private Sub cbShubetuSelect2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbShubetuSelect2.Click
        Dim lCnt As Integer
        Dim lCnt2 As Integer
        Dim syuno As String
        Dim koname As String

        Try
            If miRowpos < 0 Then Exit Sub

            If miRowpos = 999 Then '全選択

                ' In the all-kinds path frmDataIn is shown once, before the loop; if PFlgKizonData
                ' is 0 once it returns, nothing is loaded.
                PFlgKizonData = 1
                Me.Hide()
                frmDataIn.ShowDialog()

                Me.Show()

                If PFlgKizonData = 0 Then Exit Sub

                For lCnt = 0 To DataGridView1.RowCount - 1

                    ' Reset for each row, because the folder check below may have cleared it for
                    ' the previous row.
                    PFlgKizonData = 1

                    koname = ConvStr(DataGridView1.Item(1, lCnt).Value)
                    syuno = ConvStr(DataGridView1.Item(0, lCnt).Value)

                    ' If the database cannot be opened, the handler returns mid-loop without the
                    ' completion message, leaving the form shown.
                    If Not pPrOpenDB() Then Exit Sub
                    '２．施設名―＞KEY取得
                    Call GetShisetuName(koname, syuno)
                    Call pPrCloseDB()
                    Call GetKoTableName()

                    If giOyaKoFlg = 0 Then
                        ' With giOyaKoFlg 0 the folder name is the first four characters of the
                        ' parent table name, e.g. ABCDEF gives ABCD; a name shorter than four
                        ' characters makes Substring throw, which the outer Catch reports.
                        syuno = gsOyaTableName(giOyaPos).Substring(0, 4)
                        If giInputFlg = 0 Then
                            'フォルダが無かったらデータはいらない
                            Dim path As String
                            path = gsSelPath & "\" & syuno
                            ' A kind whose folder under gsSelPath is missing gets PFlgKizonData 0,
                            ' so neither frm2002_1 nor frmMsg is shown for it.
                            If Directory.Exists(path) = False Then
                                PFlgKizonData = 0
                            End If

                        End If
                    End If

                    Try
                        ' gMichiKey shrinks to one element and glSisetuCnt returns to 0 before
                        ' frm2002_1 runs; any error here is ignored.
                        ReDim gMichiKey(0)
                        glSisetuCnt = 0
                    Catch ex As Exception
                    End Try

                    If PFlgKizonData = 1 Then frm2002_1.ShowDialog()


                    If PFlgKizonData = 1 Then
                        ' frmMsg is shown once per element of gMichiKey with glSisetuCnt set to
                        ' that index; if gMichiKey holds three elements after frm2002_1 returns,
                        ' frmMsg opens three times with 0, 1 and 2.
                        For lCnt2 = 0 To UBound(gMichiKey, 1)
                            glSisetuCnt = lCnt2
                            frmMsg.ShowDialog()
                        Next
                    End If

                Next

                MsgBox("読み込み処理が完了しました。", MsgBoxStyle.Information, )
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else

                ' For a single row frmDataIn opens with PFlgKizonData 0, unlike the 1 of the
                ' all-kinds path; only DialogResult OK from it closes this form.
                PFlgKizonData = 0
                koname = ConvStr(DataGridView1.Item(1, miRowpos).Value)
                syuno = ConvStr(DataGridView1.Item(0, miRowpos).Value)
                If Not pPrOpenDB() Then Exit Sub
                '２．施設名―＞KEY取得
                If Not GetShisetuName(koname, syuno) Then Exit Sub
                Call pPrCloseDB()
                Call GetKoTableName()

                Me.Hide()
                If frmDataIn.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    Me.Show()
                End If
            End If
        Catch ex As Exception
            MsgBox("データ読込：施設種別選択でエラーが発生しました。" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmDaichouOut for every kind (giOyaPos -1 when miRowpos is 999) or for the selected
    ''' kind after resolving its position.
    ''' </summary>
    Private Sub cbShubetuSelect3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbShubetuSelect3.Click

        Dim Syubetu As String
        Dim Kouzyou As String

        '１．施設種別の読込

        If miRowpos = 999 Then
            giOyaPos = -1
        Else
            Syubetu = ConvStr(DataGridView1.Item(1, miRowpos).Value)
            Kouzyou = ConvStr(DataGridView1.Item(0, miRowpos).Value)
            If Not pPrOpenDB() Then Exit Sub
            '２．施設名―＞KEY取得
            Call GetShisetuName(Syubetu, Kouzyou)
            Call pPrCloseDB()
            Call GetKoTableName()
        End If

        '道路台帳読込
        gintInputDaichoFlg = 2

        Me.Hide()

        ' frmDaichouOut is disposed after either result, so its default instance is created anew
        ' the next time it is used.
        Select Case frmDaichouOut.ShowDialog()
            Case System.Windows.Forms.DialogResult.OK
                frmDaichouOut.Dispose()
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Case Else
                frmDaichouOut.Dispose()
                Me.Show()
        End Select


    End Sub


    Private Sub frmShubetuSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Windows.Forms.Keys.F1 Then
            ' The help file is found beside the executable; a new throwaway Control acts as the
            ' help parent.
            Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "12002")

        End If
    End Sub

    Private Sub frmShubetuSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim Datagridview1_type As Type = GetType(DataGridView)
        ' DoubleBuffered is protected on DataGridView, so it is set through reflection with
        ' NonPublic binding, cutting flicker when handlers restyle every row.
        Dim propertyInfo As System.Reflection.PropertyInfo = Datagridview1_type.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        propertyInfo.SetValue(DataGridView1, True, Nothing)

        Dim RS As DAO.Recordset
        Dim Sql As String
        Dim lngKenCnt As Integer

        Try
            miRowpos = -1

            'データベース接続
            If Not pPrOpenDB() Then Exit Sub

            'DBから工種番号と工種名を取り出す
            Sql = "SELECT [工種番号], [工種名] FROM [hyo] WHERE [親子孫関係フラグ] = '1' AND [入力対象有無フラグ] = '1' ORDER BY [工種番号]"

            RS = gprDB.OpenRecordset(Sql, DAO.RecordsetTypeEnum.dbOpenDynaset)

            '施設名をリストへ
            DataGridView1.RowCount = 0
            lngKenCnt = 0
            If Not RS.EOF Then
                ' A DAO dynaset counts only records reached so far, so MoveLast comes first to get
                ' the full RecordCount for sizing the grid, and MoveFirst goes back for the fill
                ' loop.
                RS.MoveLast()
                DataGridView1.RowCount = RS.RecordCount
                RS.MoveFirst()

                Do Until RS.EOF
                    DataGridView1.Item(0, lngKenCnt).Value = RS.Fields(0).Value
                    DataGridView1.Item(1, lngKenCnt).Value = RS.Fields(1).Value

                    ' Every row starts white, matching miRowpos -1.
                    DataGridView1.Item(0, lngKenCnt).Style.BackColor = Color.White
                    DataGridView1.Item(1, lngKenCnt).Style.BackColor = Color.White
                    lngKenCnt = lngKenCnt + 1
                    RS.MoveNext()
                Loop
            End If
            RS.Close()

            'データベースクローズ
            Call pPrCloseDB()

            tbKojiName.Text = gsKojiArray(0)

            ' miRowpos was set to -1 above, so the three buttons start disabled until a row is
            ' clicked.
            If miRowpos = -1 Then
                cbShubetuSelect.Enabled = False
                cbShubetuSelect2.Enabled = False
                cbShubetuSelect3.Enabled = False
            End If

            ' デフォルト設定
            cbShubetuSelect.Visible = False
            cbShubetuSelect2.Text = "既存データ読込"

            Call TitleBer(Me, False)

            ' Removes the default current cell and the row 0 selection so no row looks chosen;
            ' with an empty result Rows(0) throws and the Catch shows the error.
            DataGridView1.CurrentCell = Nothing
            DataGridView1.Rows(0).Selected = False

        Catch ex As Exception
            MsgBox("データ読込：施設種別選択でエラーが発生しました。 " & ex.Message & ")", MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Resolves a kind, given its name (sField) and number (sField1), to an index into
    ''' gsOyaTableName and stores it in giOyaPos; the caller must already have opened gprDB. Single
    ''' quotes are doubled for the SQL literals, e.g. A'B becomes A''B. Only the first table name
    ''' returned is used; if none comes back, reading the field fails and False is returned after a
    ''' message. If no entry matches both table name and number, giOyaPos keeps its old value and
    ''' True is still returned.
    ''' </summary>
    Private Function GetShisetuName(ByVal sField As String, ByVal sField1 As String) As Boolean
        Dim lCnt As Integer
        Dim RS As DAO.Recordset
        Dim Sql As String
        Dim strdbName As String

        Try
            Sql = "SELECT DISTINCT komoku.[ＤＢ表名] " & _
                  "FROM hyo INNER JOIN komoku ON hyo.表番号 = komoku.表番号 " & _
                  "WHERE (((hyo.工種番号)= '" & Replace(sField1, "'", "''") & "') AND ((hyo.工種名)='" & Replace(sField, "'", "''") & "') AND ((hyo.親子孫関係フラグ)='1'))"

            RS = gprDB.OpenRecordset(Sql, DAO.RecordsetTypeEnum.dbOpenDynaset)

            strdbName = ConvStr(RS.Fields(0).Value)
            RS.Close()

            For lCnt = 0 To giOyaTableSu - 1
                If gsOyaTableName(lCnt) = strdbName Then
                    If gsOyaKousyuName(lCnt) = sField1 Then

                        giOyaPos = lCnt
                        Exit For
                    End If
                End If
            Next

            GetShisetuName = True

        Catch ex As Exception
            MsgBox("施設名取得でエラーが発生しました。" & ex.Message)
            GetShisetuName = False
        End Try
    End Function

    ''' <summary>
    ''' Clears the current cell again once the form is first displayed, after Load has done so.
    ''' </summary>
    Private Sub frmShubetuSelect_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        DataGridView1.CurrentCell = Nothing
    End Sub


    ''' <summary>
    ''' Keeps at most one row highlighted and toggles it off when clicked again; column header
    ''' clicks (row -1) change nothing.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        DataGridView1.ClearSelection()
        Dim lCnt As Integer = 0

        If DataGridView1.RowCount = 0 Then Exit Sub

        If e.RowIndex > -1 Then
                If firstclick = True Then
                    DataGridView1.Columns(0).DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 255, 128)
                    DataGridView1.Columns(0).DefaultCellStyle.SelectionForeColor = Color.Black
                    DataGridView1.Columns(1).DefaultCellStyle.SelectionBackColor = Color.Black
                    DataGridView1.Columns(1).DefaultCellStyle.SelectionBackColor = Color.White
                    firstclick = False
                End If


                ' After select-all a click first whitens every row, so it then selects just the
                ' clicked row.
                If miRowpos = 999 Then
                    For lCnt = 0 To DataGridView1.RowCount - 1
                        DataGridView1.Item(0, lCnt).Style.BackColor = Color.White
                        DataGridView1.Item(0, lCnt).Style.ForeColor = Color.Black
                        DataGridView1.Item(1, lCnt).Style.BackColor = Color.White
                        DataGridView1.Item(1, lCnt).Style.ForeColor = Color.Black
                        miRowpos = -1
                    Next
                ElseIf miRowpos > -1 Then
                    DataGridView1.Item(0, miRowpos).Style.BackColor = Color.White
                    DataGridView1.Item(0, miRowpos).Style.ForeColor = Color.Black
                    DataGridView1.Item(1, miRowpos).Style.BackColor = Color.White
                    DataGridView1.Item(1, miRowpos).Style.ForeColor = Color.Black
                End If

                If miRowpos = -1 Then
                    DataGridView1.Item(0, e.RowIndex).Style.BackColor = Color.FromArgb(255, 255, 128)
                    DataGridView1.Item(0, e.RowIndex).Style.ForeColor = Color.Black
                    DataGridView1.Item(1, e.RowIndex).Style.BackColor = Color.Black
                    DataGridView1.Item(1, e.RowIndex).Style.ForeColor = Color.White
                    miRowpos = e.RowIndex
                Else
                    ' Clicking the selected row only deselects it, as it was already whitened
                    ' above. With row 2 selected, clicking row 2 leaves miRowpos -1; clicking row
                    ' 5 instead whitens row 2, highlights row 5 and sets miRowpos to 5.
                    If miRowpos = e.RowIndex Then
                        miRowpos = -1
                    Else
                        DataGridView1.Item(0, e.RowIndex).Style.BackColor = Color.FromArgb(255, 255, 128)
                        DataGridView1.Item(0, e.RowIndex).Style.ForeColor = Color.Black
                        DataGridView1.Item(1, e.RowIndex).Style.BackColor = Color.Black
                        DataGridView1.Item(1, e.RowIndex).Style.ForeColor = Color.White
                        miRowpos = e.RowIndex
                    End If
                End If

                ' miRowpos cannot be 999 here, so the buttons are enabled exactly when one row is
                ' selected.
                If miRowpos > -1 Then
                    cbShubetuSelect.Enabled = True
                    cbShubetuSelect2.Enabled = True
                    cbShubetuSelect3.Enabled = True
                Else
                    cbShubetuSelect.Enabled = False
                    cbShubetuSelect2.Enabled = False
                    cbShubetuSelect3.Enabled = False
                End If
            End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        DataGridView1.ClearSelection()

        ' 新規作成: a facility of the double-clicked kind is entered, in frmShisetuSet2 when the
        ' kind has child tables.
        If e.RowIndex < 0 Then Exit Sub
        If Not pPrOpenDB() Then Exit Sub
        If Not GetShisetuName(ConvStr(DataGridView1.Item(1, e.RowIndex).Value), ConvStr(DataGridView1.Item(0, e.RowIndex).Value)) Then Exit Sub
        Call pPrCloseDB()
        Call GetKoTableName()

        Me.Hide()
        ' giKoTableSu, read after GetKoTableName, picks the entry screen; whatever that screen
        ' returns, this form closes with DialogResult OK.
        If giKoTableSu > 0 Then
            frmShisetuSet2.ShowDialog()
        Else
            frmShisetuSet.ShowDialog()
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        ' Every key pressed in the grid is marked handled so the grid's own KeyDown processing
        ' does not act on it, leaving the selection to clicks only.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each screen opens the next with ShowDialog after hiding or closing itself, so a screen can be
    ''' asked for again while its own earlier ShowDialog is still waiting further down. Mono refuses to
    ''' show such a form modally again (it stays modal until that ShowDialog returns); a new one is shown.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        ' Modal is True only while this instance is inside its own ShowDialog; otherwise the base
        ' call reuses this instance with its current fields.
        If Not Modal Then Return MyBase.ShowDialog()
        ' The substitute is a fresh instance, so its Load refills the grid and resets miRowpos to
        ' -1; Using disposes it once its dialog returns, and its result is passed back unchanged.
        ' Being Shadows, this method is skipped when called through a Form-typed reference.
        Using f As New frmShubetuSelect()
            Return f.ShowDialog()
        End Using
    End Function
End Class
