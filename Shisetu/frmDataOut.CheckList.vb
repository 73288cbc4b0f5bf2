' Rebuilds the list of work-type tables for the project number held in gsKojiArray(1) and gathers
' the detail rows that belong to that project. pShisetuSet opens both databases and calls
' pKoshuMake, which regenerates the project's koshu rows inside one transaction. pShisetuSet then
' walks those rows in 表番号 order. It returns table numbers and work-type names through its two
' ByRef arrays and fills the shared global arrays gstrSisetu, gstrHuzuNo, gstrSeiriNo1 and
' gintKoshuCnt with one entry per detail row. pKoshuMake carries the check date and error flag of
' already-checked tables across its delete-and-reinsert. Show_frmDataOutCheck shows the
' check-result list modally and then clears gCheckResult.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmDataOut
	Inherits System.Windows.Forms.Form
	
    '------------------------------------------------------------------------------------------------
	'   機能:工事情報の作成
	'   返値:False-作成できない、True-作成できる
	'   機能:情報の退避、DB追加を行なう
	'------------------------------------------------------------------------------------------------
    Private Function pShisetuSet(ByRef msHyoNo() As String, ByRef msKousyuNm() As String) As Boolean
        Dim iCnt1 As Integer
        Dim iCnt2 As Integer
        Dim MainDB As DAO.Recordset
        Dim SubDB As DAO.Recordset
        Dim sSQL As String
        Dim HyoName As String
        Dim Tempstr1 As String
        Dim Tempstr2 As String
        Dim Tempstr() As String
        Dim i As Integer
        Dim lTmp As String


        '初期化
        gstrSisetu = Nothing
        gstrHuzuNo = Nothing
        gstrSeiriNo1 = Nothing
        gintKoshuCnt = Nothing

        ' The Finally block runs on every exit from this Try, including the early Exit Function
        ' below, so the cursor is reset and both close routines are called in all cases.
        Try
            iCnt1 = 0
            iCnt2 = 0

            '共通

            If pPrOpenDB() = False Then Exit Function

            ' When either open routine reports failure, the function leaves with its default value
            ' False and shows no message of its own.
            If pSisetuOpenDB() = False Then Exit Function

            ' The koshu rows read below are the ones pKoshuMake has just regenerated, so it must
            ' run after both databases are open and before the SELECT.
            If pKoshuMake() = False Then
                pShisetuSet = False
                Exit Function
            End If

            '--------------------------
            '工事情報読み込み（施設）
            '------------------------------
            sSQL = "SELECT [ＤＢ表名],[チェック日付],[工種名],[表番号],[エラー有無フラグ],[親ＤＢ表名],[子ＤＢ表名] FROM [koshu] WHERE ([作成データ年度]='0000') AND ([工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "') ORDER BY [表番号]"
            MainDB = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If Not MainDB.EOF Then
                MainDB.MoveFirst()
                Do Until MainDB.EOF
                    'データ取得
                    If IsDBNull(MainDB.Fields(0).Value) Then
                        HyoName = ""
                    Else
                        HyoName = ConvStr(MainDB.Fields(0).Value)
                    End If

                    Tempstr1 = ""
                    ' Loop index i maps to SELECT column i-1, so columns 2 to 6 are read; only i=3
                    ' (工種名, kept in Tempstr2) and i=4 (表番号, kept in Tempstr1) are kept, and any
                    ' Date value is formatted as yyyy/mm/dd.
                    For i = 3 To 7
                        lTmp = ""
                        If IsDBNull(MainDB.Fields(i - 1).Value) Then
                            lTmp = ""
                        ElseIf TypeOf MainDB.Fields(i - 1).Value Is Date Then
                            lTmp = VB6.Format(CStr(MainDB.Fields(i - 1).Value), "yyyy/mm/dd")
                        Else
                            lTmp = MainDB.Fields(i - 1).Value
                        End If

                        Select Case (i)
                            Case 3
                                Tempstr2 = lTmp
                            Case 4
                                Tempstr1 = lTmp
                        End Select

                    Next i

                    ' Both output arrays grow by one per koshu row with zero-based index iCnt1, so
                    ' the first row lands at index 0; with no koshu rows the caller's arrays are
                    ' left as they were passed in.
                    ReDim Preserve msHyoNo(iCnt1)
                    ReDim Preserve msKousyuNm(iCnt1)

                    'UPGRADE_WARNING: 配列 msKousyuNm.ConvStr() の下限が 1 から 0 に変更されました。
                    'クリックしてヘルプを表示してください:
                    'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-EC31-475D-967B-2AEE68D383E3"
                    msKousyuNm(iCnt1) = Tempstr2

                    msHyoNo(iCnt1) = ConvStr(Tempstr1)

                    ' iCnt1 is incremented before the detail rows are read, so every detail row of
                    ' the n-th koshu row (index n-1 in msHyoNo) records n in gintKoshuCnt; e.g.
                    ' the first table's rows store 1 and refer to msHyoNo(0).
                    iCnt1 = iCnt1 + 1

                    ' The table name comes from the koshu row and is only wrapped in brackets;
                    ' only the project number has its single quotes doubled.
                    sSQL = "SELECT [工種番号],[附図対応番号],[整理番号１] FROM [" & HyoName & "] WHERE ( [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "') ORDER BY [工種番号],[附図対応番号],[整理番号１]"
                    SubDB = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

                    ' iCnt2 is not reset per table, so the global arrays form one flat list
                    ' ordered first by 表番号, then by 工種番号, 附図対応番号 and 整理番号１.
                    Do Until SubDB.EOF
                        ReDim Preserve gstrSisetu(iCnt2)
                        ReDim Preserve gstrHuzuNo(iCnt2)
                        ReDim Preserve gstrSeiriNo1(iCnt2)
                        ReDim Preserve gintKoshuCnt(iCnt2)

                        gstrSisetu(iCnt2) = Tempstr2

                        ' A null 附図対応番号 becomes an empty string, while 整理番号１ is passed to ConvStr
                        ' as it is.
                        If IsDBNull(SubDB.Fields("附図対応番号").Value) = True Then
                            gstrHuzuNo(iCnt2) = ""
                        Else
                            gstrHuzuNo(iCnt2) = ConvStr(SubDB.Fields("附図対応番号").Value)
                        End If

                        gstrSeiriNo1(iCnt2) = ConvStr(SubDB.Fields("整理番号１").Value)
                        gintKoshuCnt(iCnt2) = iCnt1

                        iCnt2 = iCnt2 + 1
                        SubDB.MoveNext()
                    Loop

                    SubDB.Close()
                    MainDB.MoveNext()

                Loop
            End If
            MainDB.Close()

            pPrCloseDB()
            pSisetuCloseDB()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            pShisetuSet = True

            Exit Function

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Any exception shows the message and returns False; by then the global and output
            ' arrays may already hold part of the rows.
            MsgBox("施設情報取得でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical)
            pShisetuSet = False
            Exit Function
        Finally
            pPrCloseDB()
            pSisetuCloseDB()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Function
	
    '---------------------------------------------------------------------------------------
	'   機能:工事に対する工種データ作成
	'   返値:False-作成できない、True-作成できる
	'   機能:工種データフィールドを追加し、値を書きこむ
	'---------------------------------------------------------------------------------------
	Function pKoshuMake() As Boolean
        'UPGRADE_NOTE: k は k_Renamed にアップグレードされました。 ここをクリックしてヘルプを参照してください。
        Dim k_Renamed As Integer
		Dim i As Integer
        Dim m As Integer
        Dim MainDB As DAO.Recordset
        Dim SetDB As DAO.Recordset
        Dim SubDB As DAO.Recordset
        Dim sSQL As String
        Dim sSQL1 As String
        Dim sSQL2 As String
        Dim sSQL3 As String
		Dim tKoshu() As String
		Dim sChek() As String
		Dim sFlg() As String
		Dim lRecordCount As Integer
        Dim ws As DAO.Workspace


		
		' The read, the delete, the inserts and the restore all run inside one transaction on the
		' first workspace, so a failure at any step rolls koshu back to its earlier rows.
		Try 
			ws = DAODBEngine_definst.Workspaces.Item(0)
			ws.BeginTrans()
			
			
			'------------------------------
			'既に存在する工事の工種読み込み
			'------------------------------
			sSQL = "SELECT [ＤＢ表名],[チェック日付],[工種名],[表番号],[エラー有無フラグ] "
            sSQL = sSQL & "FROM [koshu] WHERE ([作成データ年度]='0000') AND  ([工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "') ORDER BY [表番号]"
            MainDB = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' k_Renamed starts at 1, so the three save arrays are used from index 1 and index 0 is
            ' never filled; rows with a null チェック日付 are skipped, so only checked tables get their
            ' state back later.
            If MainDB.EOF = False Then
                k_Renamed = 1
                Do While MainDB.EOF = False
                    'チェックが行なわれていない表は作成しない
                    If IsDBNull(MainDB.Fields("チェック日付").Value) = False Then
                        'UPGRADE_WARNING: 配列 tKoshu() の下限が 1 から 0 に変更されました。
                        'クリックしてヘルプを表示してください:
                        'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-EC31-475D-967B-2AEE68D383E3"
                        ReDim Preserve tKoshu(k_Renamed)
                        'UPGRADE_WARNING: 配列 sChek() の下限が 1 から 0 に変更されました。
                        'クリックしてヘルプを表示してください:
                        'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-EC31-475D-967B-2AEE68D383E3"
                        ReDim Preserve sChek(k_Renamed)
                        'UPGRADE_WARNING: 配列 sFlg() の下限が 1 から 0 に変更されました。
                        'クリックしてヘルプを表示してください:
                        'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-EC31-475D-967B-2AEE68D383E3"
                        ReDim Preserve sFlg(k_Renamed)
                        tKoshu(k_Renamed) = ConvStr(MainDB.Fields("表番号").Value)
                        sChek(k_Renamed) = ConvStr(MainDB.Fields("チェック日付").Value)
                        sFlg(k_Renamed) = ConvStr(MainDB.Fields("エラー有無フラグ").Value)
                        k_Renamed = k_Renamed + 1
                    End If
                    MainDB.MoveNext()
                Loop
            End If
            MainDB.Close()
            MainDB = Nothing
			
			'------------------------------
			'既に存在する工事の工種削除
			'------------------------------
            sSQL = "DELETE FROM [koshu]"
            sSQL = sSQL & " WHERE [作成データ年度]='0000'"
            sSQL = sSQL & " AND [工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "'"
            ' The project's koshu rows are deleted only after their check state has been copied
            ' into the arrays above.
            gSisetuDB.Execute(sSQL)
			
			'------------------------------
			'工種読み込み
			'------------------------------
            sSQL1 = "SELECT [工種番号],[工種名],[表番号],[ＤＢ表名],[親子孫関係フラグ],[表属性フラグ],[親ＤＢ表名],[子ＤＢ表名] FROM [hyo]"
            ' The master list of tables comes from hyo in gprDB, while koshu and the detail tables
            ' live in gSisetuDB.
            SetDB = gprDB.OpenRecordset(sSQL1, DAO.RecordsetTypeEnum.dbOpenDynaset)

            sSQL2 = "SELECT * FROM [koshu]"
            SubDB = gSisetuDB.OpenRecordset(sSQL2, DAO.RecordsetTypeEnum.dbOpenDynaset)

            Do Until SetDB.EOF
                ' A koshu row is added for a master table only when that table holds at least one
                ' row for this project; e.g. a table with 0 matching rows gets no koshu row, and
                ' any saved check state for it is dropped.
                sSQL3 = "SELECT COUNT(*) FROM  [" & ConvStr(SetDB.Fields("ＤＢ表名").Value) & "] WHERE 工事番号='" & Replace(gsKojiArray(1), "'", "''") & "'"
                MainDB = gSisetuDB.OpenRecordset(sSQL3, DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' COUNT(*) returns a single row, so Fields(0) holds the count.
                lRecordCount = MainDB.Fields(0).Value
                MainDB.Close()
                If (lRecordCount <> 0) Then
                    SubDB.AddNew()
                    SubDB.Fields("作成データ年度").Value = "0000"
                    SubDB.Fields("工種番号").Value = SetDB.Fields("工種番号").Value
                    SubDB.Fields("工種名").Value = SetDB.Fields("工種名").Value
                    SubDB.Fields("表番号").Value = SetDB.Fields("表番号").Value
                    SubDB.Fields("ＤＢ表名").Value = SetDB.Fields("ＤＢ表名").Value
                    SubDB.Fields("親子孫関係フラグ").Value = SetDB.Fields("親子孫関係フラグ").Value
                    SubDB.Fields("表属性フラグ").Value = SetDB.Fields("表属性フラグ").Value
                    SubDB.Fields("親ＤＢ表名").Value = SetDB.Fields("親ＤＢ表名").Value
                    SubDB.Fields("子ＤＢ表名").Value = SetDB.Fields("子ＤＢ表名").Value
                    SubDB.Fields("工事番号").Value = gsKojiArray(1)
                    SubDB.Update()
                End If
                SetDB.MoveNext()

            Loop
            SetDB.Close()
            SubDB.Close()

			'------------------------------
			'工種状態を書き直す
			'------------------------------
			For i = 1 To k_Renamed - 1
                sSQL = "SELECT * FROM [koshu] WHERE ([作成データ年度]='0000') AND  ([工事番号]='" & Replace(gsKojiArray(1), "'", "''") & "') AND  ([表番号]='" & Replace(tKoshu(i), "'", "''") & "')"
                MainDB = gSisetuDB.OpenRecordset(sSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If MainDB.EOF = False Then
                    MainDB.Edit()
                    ' The check date saved as text is turned back into a Date with CDate before it
                    ' is written.
                    MainDB.Fields("チェック日付").Value = CDate(sChek(i))
                    MainDB.Fields("エラー有無フラグ").Value = sFlg(i)
                    MainDB.Update()
                End If
                MainDB.Close()

    
            Next 
			
			' The commit is reached only after every insert and restore has succeeded.
			ws.CommitTrans(0)
            
            pKoshuMake = True
        Catch ex As Exception
            MsgBox("工事に対する工種データ作成でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical)
            ' After the rollback the function returns False, which makes pShisetuSet return False
            ' as well.
            ws.Rollback()
            pKoshuMake = False
        End Try
		
	End Function
	
    '-------------------------------------------------------------------------------
    '   機能:データチェック結果一覧表示
    '-------------------------------------------------------------------------------
    Private Sub Show_frmDataOutCheck()
        ' The check-result list is shown modally, so the lines below run only after the user
        ' closes it; the form is then disposed and gCheckResult is cleared so results do not carry
        ' over to the next display.
        Dim lForm As frmDataOutCheck
        lForm = New frmDataOutCheck
        lForm.ShowDialog()
        lForm.Dispose()
        lForm = Nothing

        gCheckResult = Nothing

    End Sub
End Class
