' Lists the facility records of the current job in a grid and lets the user pick one before
' opening frmImageSet for it. On load, setDatagridview walks each parent table, keeps only the
' types that have a matching 図面類 entry in the hyo table, and fills one grid row per facility
' record with its two IMAGE counts. Cell clicks keep the chosen row index in miRowpos and enable
' cbImgSet only when that row has a number in column 6. cbImgSet_Click copies the row's keys into
' the shared gtImgSel and opens frmImageSet modally. It then rebuilds the grid, which clears the
' selection.
Option Strict Off
Option Explicit On
Friend Class frmImgShuSel
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the row highlighted by hand in DataGridView1, or -1 when none is; cbImgSet_Click
    ''' reads its keys from this row.
    ''' </summary>
    Private miRowpos As Integer
    ''' <summary>
    ''' Only while True does the next cell click set the columns' selection colours, and that click
    ''' sets it back to False.
    ''' </summary>
    Public firstclick As Boolean = False
	
	Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
		'戻るボタンクリックイベント
		Me.Close()
	End Sub
	
    Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
        ' Sends an F1 keystroke to the focused control instead of opening help directly, so help
        ' opens only if that key reaches frmImgShuSel_KeyDown.
        SendKeys.Send("{F1}")

    End Sub
	
    Private Sub cbImgSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbImgSet.Click
        '画像セット選択フォームを表示
        '選択画像情報保持変数・フォームクラスに追加
        '工種(基本データ親工種名称＋杭名表)
        gtImgSel.tKosh = ConvStr(Me.DataGridView1.Item(0, miRowpos).Value)
        '副図対応番号(施設テーブル＋杭名表)
        gtImgSel.tFuzu = ConvStr(Me.DataGridView1.Item(6, miRowpos).Value)
        '整理番号１(施設テーブル＋杭名表)
        gtImgSel.tSei1 = ConvStr(Me.DataGridView1.Item(7, miRowpos).Value)
        '施設名
        gtImgSel.tName = ConvStr(Me.DataGridView1.Item(2, miRowpos).Value)

        '対象図面区分帳票表示
        Call GetZumenTbl(gtImgSel.tKosh)
        ' GetZumenTbl is expected to set gstrZumenTbl for the chosen type; an empty result stops
        ' here, before frmImageSet is shown.
        If (gstrZumenTbl = "") Then
            MsgBox("この工種は、画像登録が不要です。", MsgBoxStyle.Information, "登録情報")
            Exit Sub
        End If

        ' The form is hidden rather than closed, so it can reappear with its grid rebuilt once
        ' frmImageSet returns. The rebuild picks up changed IMAGE counts and leaves no row
        ' selected.
        gintRtnImgFlg = 1
        Me.Hide()
        frmImageSet.ShowDialog()
        frmImageSet.Dispose()
        setDatagridview()
        Me.Show()

    End Sub
	
    Private Sub frmImgShuSel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = System.Windows.Forms.Keys.F1) Then
            ' Opens topic 14002 of the help file that sits next to the executable, with a
            ' throwaway Control as the help parent.
            Call System.Windows.Forms.Help.ShowHelp(New Control, My.Application.Info.DirectoryPath & "\OPHelp_C.chm", HelpNavigator.TopicId, "14002")
        End If
    End Sub

    Private Sub frmImgShuSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            '描写をダブルバッファリングにする
            Dim pi As System.Reflection.PropertyInfo
            Dim t As Type = GetType(DataGridView)
            ' DoubleBuffered is not public on DataGridView, so it is reached by reflection to cut
            ' flicker while the grid repaints.
            pi = t.GetProperty("DoubleBuffered", _
                System.Reflection.BindingFlags.Instance Or _
                System.Reflection.BindingFlags.NonPublic)
            pi.SetValue(Me.DataGridView1, True, Nothing)

            '選択画像情報保持変数・フォームクラス初期化
            gtImgSel.tKosh = ""
            ' Clears every key in gtImgSel so nothing from an earlier selection is carried over.
            gtImgSel.tFuzu = ""
            gtImgSel.tSei1 = ""
            gtImgSel.tName = ""

            'フォームタイトル設定
            Me.tbKojiName.Text = gsOrgArray(0)   '工事名

            '一覧表にデータを表示
            Call setDatagridview()

            'タイトルバー表示
            Call TitleBer(Me, False)

        Catch ex As Exception
            MsgBox("画像設定：施設種別選択ロード時にエラーが発生しました。 " + ex.Message + ")", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Function SqlEsc(ByVal sVal As String) As String
        ' Doubles each single quote so a value can sit inside the '...' literals of the SQL
        ' strings built below.
        Return Replace(sVal, "'", "''")
    End Function

    Private Sub setDatagridview()

        Dim bFlg As Boolean
        Dim i, inum As Integer
        Dim myFzRcSet As DAO.Recordset = Nothing
        Dim myPrRcSet As DAO.Recordset = Nothing
        Dim myChkRcSet As DAO.Recordset = Nothing
        Dim sSQL As String
        Dim sKousyuName As String  '工種
        Dim sKousyu As String  '工種名
        Dim sFzNo As String     '副図対応番号
        Dim sName As String     '施設名
        Dim sSeiNo As String    '整理番号１
        Dim sFld As String
        Dim myRcSet As DAO.Recordset
        Dim sChkSql As String

        Try

            ' A rebuild always drops the current selection, and the button is disabled again at
            ' the end.
            miRowpos = -1

            '施設ＤＢを開く
            If pSisetuOpenDB() Then
            Else
                ' If the facility DB cannot be opened, the grid keeps its old rows.
                Exit Sub
            End If

            '表説明ＤＢを開く
            If pPrOpenDB() Then
            Else
                Call pSisetuCloseDB()
                Exit Sub
            End If

            '表示一覧クリア
            Me.DataGridView1.RowCount = 0

            '表示する行をカウント
            inum = 0

            ' inum is a running row index across all tables. For example, tables with 3 and 2
            ' matching records grow RowCount 0→3→5, and inum runs from 0 to 4.
            For i = 0 To giOyaTableSu - 1

                '施設テーブルオープン
                sSQL = "SELECT * FROM " & gsOyaTableName(i)
                sSQL = sSQL & " WHERE 工事番号='" & SqlEsc(gsKoji_no(0)) & "'"
                sSQL = sSQL & " AND 工種番号='" & SqlEsc(gsOyaKousyuName(i)) & "'"
                ' Closes the previous table's recordset before reusing the variable; only the last
                ' one is closed after the loop.
                If Not myFzRcSet Is Nothing Then
                    myFzRcSet.Close()
                End If
                myFzRcSet = gSisetuDB.OpenRecordset(sSQL, 2)

                '「図面類」のデータが存在するかチェック
                sChkSql = " SELECT [表番号] FROM [hyo] "
                sChkSql = sChkSql & " WHERE [工種番号] ='" & SqlEsc(gsOyaKousyuName(i)) & "' "
                ' In this SQL, * matches any prefix, so any table name ending in 図面類 counts.
                sChkSql = sChkSql & " AND [ＤＢ表名] LIKE '*図面類' "
                sChkSql = sChkSql & " AND [親子孫関係フラグ] = '2' "
                myChkRcSet = gprDB.OpenRecordset(sChkSql, 2)

                If myChkRcSet.EOF Then
                    '図面類のデータが存在しない場合
                    bFlg = False
                Else
                    '図面類のデータが存在する場合
                    bFlg = True
                End If

                'レコードセットクローズ
                myChkRcSet.Close()
                myChkRcSet = Nothing

                ' Types without such an entry are left out of the grid altogether.
                If bFlg Then

                    'データあれば

                    '施設レコード数取得 
                    If Not myFzRcSet.EOF Then
                        ' The move to the last record comes before RecordCount is read, because
                        ' DAO reports the full count only once the last record has been visited.
                        ' MoveFirst then goes back to the start for the fill loop.
                        myFzRcSet.MoveLast(Nothing)
                        DataGridView1.RowCount = DataGridView1.RowCount + myFzRcSet.RecordCount
                        myFzRcSet.MoveFirst()
                    End If

                    While Not myFzRcSet.EOF

                        '基本データ親工種名称
                        sKousyuName = gsOyaKousyuName(i)
                        Me.DataGridView1.Item(0, inum).Value = gsOyaKousyuName(i)

                        '基本データ親工種
                        sKousyu = gsOyaKousyu(i)
                        Me.DataGridView1.Item(1, inum).Value = gsOyaKousyu(i)

                        '副図対応番号
                        If (IsDBNull(myFzRcSet.Fields("附図対応番号").Value)) Then
                            sFzNo = ""
                        Else
                            sFzNo = ConvStr(myFzRcSet.Fields("附図対応番号").Value)
                        End If
                        Me.DataGridView1.Item(3, inum).Value = sFzNo
                        ' The same number goes into visible column 3 and into column 6, which the
                        ' click handler and cbImgSet_Click read.
                        Me.DataGridView1.Item(6, inum).Value = sFzNo

                        '整理番号１
                        If (IsDBNull(myFzRcSet.Fields("整理番号１").Value)) Then
                            sSeiNo = ""
                        Else
                            sSeiNo = ConvStr(myFzRcSet.Fields("整理番号１").Value)
                        End If
                        Me.DataGridView1.Item(7, inum).Value = sSeiNo

                        '施設名取得のフィールド名
                        sSQL = "SELECT ＤＢ表名, 名称欄出力項目フラグ FROM hyo"
                        sSQL = sSQL & " WHERE 表番号 = '" & SqlEsc(gsOyaKousyuName(i)) & "'"
                        myRcSet = gprDB.OpenRecordset(sSQL, 2)
                        ' The hyo flag picks which facility field holds the name shown in column
                        ' 2. A non-numeric flag makes Integer.Parse throw, which the outer Catch
                        ' reports.
                        Select Case Integer.Parse(ConvStr(myRcSet.Fields(1).Value))
                            Case 0 'その他
                                sFld = ""
                            Case 1 '名称
                                sFld = "名称"
                            Case 2 '市区町村
                                sFld = "市区町村"
                            Case 3 '市区町村自
                                sFld = "市区町村自"
                        End Select
                        myRcSet.Close()

                        '施設名
                        Try
                            ' Any failure to read the chosen field is swallowed, so the name cell
                            ' just stays empty.
                            Me.DataGridView1.Item(2, inum).Value = ConvStr(myFzRcSet.Fields(sFld).Value)
                        Catch ex As Exception
                        End Try

                        '設定図面数
                        sSQL = "SELECT COUNT(*) FROM IMAGE"
                        sSQL = sSQL & " WHERE 工事番号='" & SqlEsc(gsKoji_no(0)) & "'"
                        sSQL = sSQL & " AND 工種番号='" & SqlEsc(sKousyuName) & "'"
                        sSQL = sSQL & " AND 附図対応番号='" & SqlEsc(sFzNo) & "'"     '副図対応番号
                        sSQL = sSQL & " AND 整理番号１='" & SqlEsc(sSeiNo) & "'"       '整理番号
                        sSQL = sSQL & " AND 種別=1"
                        ' Counts the IMAGE rows with the same job, type, 附図対応番号 and 整理番号１ and 種別
                        ' 1; the next query repeats this with 種別 2 for column 5.
                        myPrRcSet = gSisetuDB.OpenRecordset(sSQL, 2)
                        Me.DataGridView1.Item(4, inum).Value = myPrRcSet.Fields(0).Value
                        myPrRcSet.Close()

                        '設定写真数
                        sSQL = "SELECT COUNT(*) FROM IMAGE"
                        sSQL = sSQL & " WHERE 工事番号='" & SqlEsc(gsKoji_no(0)) & "'"
                        sSQL = sSQL & " AND 工種番号='" & SqlEsc(sKousyuName) & "'"
                        sSQL = sSQL & " AND 附図対応番号='" & SqlEsc(sFzNo) & "'"     '副図対応番号
                        sSQL = sSQL & " AND 整理番号１='" & SqlEsc(sSeiNo) & "'"       '整理番号
                        sSQL = sSQL & " AND 種別=2"
                        myPrRcSet = gSisetuDB.OpenRecordset(sSQL, 2)
                        Me.DataGridView1.Item(5, inum).Value = myPrRcSet.Fields(0).Value
                        myPrRcSet.Close()

                        myFzRcSet.MoveNext()
                        inum = inum + 1

                    End While

                End If

            Next

            ' myPrRcSet is assigned only inside the row loop, so Nothing here means not a single
            ' facility row was listed.
            If myPrRcSet Is Nothing Then
                MsgBox("施設情報が1件も登録されておりません。", MsgBoxStyle.Exclamation)
            End If

            '工種データセットクローズ
            If Not myFzRcSet Is Nothing Then
                myFzRcSet.Close()
            End If

            '表説明ＤＢを閉じる
            Call pPrCloseDB()

            '施設ＤＢを閉じる
            Call pSisetuCloseDB()

            ' miRowpos was reset to -1 at the start, so the button is disabled after every rebuild
            ' until a row is clicked again.
            If miRowpos = -1 Then
                cbImgSet.Enabled = False
            End If

        Catch ex As Exception
            ' Closing each database also closes the recordsets still open on it.
            Call pPrCloseDB()
            Call pSisetuCloseDB()
            MsgBox("画像設定：施設一覧表作成でエラーが発生しました。 (" + ex.Message + ")", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clears the grid's own selection, since the selected row is shown only through the cell
        ' colours set below.
        Me.DataGridView1.ClearSelection()

        Dim loopX As Integer
        Dim iRowPos As Integer = -1

        If Me.DataGridView1.RowCount = 0 Then
            Exit Sub
        End If

        If e.RowIndex > -1 Then

            If firstclick = True Then

                DataGridView1.Columns(0).DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 255, 128)
                DataGridView1.Columns(0).DefaultCellStyle.SelectionForeColor = Color.Black
                For loopX = 1 To 5
                    DataGridView1.Columns(loopX).DefaultCellStyle.SelectionBackColor = Color.Black
                    DataGridView1.Columns(loopX).DefaultCellStyle.SelectionForeColor = Color.White
                Next
                firstclick = False

            End If


            ' Acts as a toggle. For example, with miRowpos 2, a click on row 2 whitens it and sets
            ' -1. A click on row 4 instead whitens row 2 and highlights row 4. Only columns 0 to 5
            ' are recoloured.
            If miRowpos = -1 Then

                Me.DataGridView1.Item(0, e.RowIndex).Style.BackColor = Color.FromArgb(255, 255, 128)
                Me.DataGridView1.Item(0, e.RowIndex).Style.ForeColor = Color.Black
                For loopX = 1 To 5
                    Me.DataGridView1.Item(loopX, e.RowIndex).Style.BackColor = Color.Black
                    Me.DataGridView1.Item(loopX, e.RowIndex).Style.ForeColor = Color.White
                Next loopX
                miRowpos = e.RowIndex

            Else

                Me.DataGridView1.Item(0, miRowpos).Style.BackColor = Color.White
                Me.DataGridView1.Item(0, miRowpos).Style.ForeColor = Color.Black
                For loopX = 1 To 5
                    Me.DataGridView1.Item(loopX, miRowpos).Style.BackColor = Color.White
                    Me.DataGridView1.Item(loopX, miRowpos).Style.ForeColor = Color.Black
                Next loopX

                If miRowpos = e.RowIndex Then
                    miRowpos = -1
                Else
                    Me.DataGridView1.Item(0, e.RowIndex).Style.BackColor = Color.FromArgb(255, 255, 128)
                    Me.DataGridView1.Item(0, e.RowIndex).Style.ForeColor = Color.Black
                    For loopX = 1 To 5
                        Me.DataGridView1.Item(loopX, e.RowIndex).Style.BackColor = Color.Black
                        Me.DataGridView1.Item(loopX, e.RowIndex).Style.ForeColor = Color.White
                    Next loopX
                    miRowpos = e.RowIndex
                End If

            End If

            If miRowpos > -1 Then

                ' A selected row whose column 6 is empty cannot be used for image setup, so the
                ' button stays disabled and the user is told why.
                If ConvStr(Me.DataGridView1.Item(6, miRowpos).Value) = "" Then
                    cbImgSet.Enabled = False
                    MsgBox("'施設対応番号'が設定されていないので" & vbNewLine & vbNewLine & "画像登録ができません。", MsgBoxStyle.Exclamation, "画像設定")
                Else
                    cbImgSet.Enabled = True
                End If
            Else

                cbImgSet.Enabled = False
            End If

        End If

    End Sub

    Private Sub frmImgShuSel_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Clears the current cell once the form is visible, so no cell looks selected before the
        ' first click.
        Me.DataGridView1.CurrentCell = Nothing
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Keeps the grid's own selection hidden on a double-click as well, as CellClick does.
        Me.DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Swallows every key in the grid, so arrow keys cannot move a selection that miRowpos
        ' would not follow. Rows change only by clicks.
        e.Handled = True
    End Sub
End Class
