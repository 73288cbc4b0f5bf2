' Manages two DAO databases held in module-level globals, a parameter DB (gprDB) and a road
' facility DB (gSisetuDB), each with an open/close function pair. pMainDraw opens the facility DB,
' copies every KOJI row into frmMain.DataGridView1 and closes it again. GetOyaTable reads parent
' entries from the hyo table into four parallel global arrays, using a gprDB that the caller must
' already have opened. GetKoTableName and pGetMagoTableName each open the parameter DB themselves,
' filter hyo by the entry chosen through giOyaPos or giKoPos, fill their own parallel arrays and
' close the DB. They must therefore run in that order: parents, then children once giOyaPos is
' set, then grandchildren once giKoPos is set.
Imports DAO

Module Module1

    ''' <summary>
    ''' Opens the DB named by gprDBName into gprDB; on any failure it shows that path in a critical
    ''' message box and returns False.
    ''' </summary>
    Public Function pPrOpenDB() As Boolean
        Try
            gprDB = DAODBEngine_definst.OpenDatabase(gprDBName)
            pPrOpenDB = True
        Catch ex As Exception
            MsgBox("パラメータDBが開けません" & vbCr & vbCr & gprDBName, vbCritical)
            pPrOpenDB = False
        End Try
    End Function

    ''' <summary>
    ''' Returns False if Close throws, including when gprDB is already Nothing, but the Finally
    ''' always clears gprDB.
    ''' </summary>
    Public Function pPrCloseDB() As Boolean

        Try
            gprDB.Close()

            pPrCloseDB = True
        Catch ex As Exception
            pPrCloseDB = False
        Finally
            gprDB = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Works like pPrOpenDB for the facility DB, but the message shows the exception text rather
    ''' than the path.
    ''' </summary>
    Public Function pSisetuOpenDB() As Boolean
        Try
            gSisetuDB = DAODBEngine_definst.OpenDatabase(gSisetuDBName)
            pSisetuOpenDB = True
        Catch ex As Exception
            MsgBox("道路施設情報DBが開けません(" & ex.Message & ")", vbCritical)
            pSisetuOpenDB = False
        End Try
    End Function

    Public Function pSisetuCloseDB() As Boolean

        Try
            gSisetuDB.Close()

            pSisetuCloseDB = True
        Catch ex As Exception
            pSisetuCloseDB = False
        Finally
            gSisetuDB = Nothing
        End Try

    End Function

    ''' <summary>
    ''' A nonzero iFlg shows the wait cursor for the duration; the grid is filled only if the
    ''' facility DB opens.
    ''' </summary>
    Public Function pMainDraw(iFlg As Short) As Short
        Dim strSQL As String
        Dim gsSiRs As Recordset
        Dim li As Short

        If iFlg Then Cursor.Current = Cursors.WaitCursor
        If pSisetuOpenDB() Then

            ' The 21 fields map in order to grid columns 1–21 (field li-1 goes to column li), so
            ' adding a field also means changing ColumnCount and the loop bound.
            strSQL = "SELECT [工事名称],[工事番号],[工事年度],[発注者名],[請負会社名]," & _
                     "[請負責任者名],[請負者電話番号],[供用未供用],[供用年],[供用月]," & _
                     "[現場代理人],[主任技術者],[請負者電話],[請負者FAX番号],[請負者EMAIL]," & _
                     "[監督部署],[主任監督員],[監督員],[発注担当課長],[工期FROM]," & _
                     "[工期TO] FROM [KOJI]"
            gsSiRs = gSisetuDB.OpenRecordset(strSQL, RecordsetTypeEnum.dbOpenDynaset)

            Dim k As Integer = 0
            ' Column 0 stays blank and columns 8 and up are hidden, so only the first seven fields
            ' (工事名称 through 請負者電話番号) are visible.
            frmMain.DataGridView1.ColumnCount = 22
            For ii As Integer = 8 To frmMain.DataGridView1.ColumnCount - 1 Step 1
                frmMain.DataGridView1.Columns(ii).Visible = False
            Next

            ' A dynaset's RecordCount only counts rows already visited, so MoveLast gives the full
            ' count for sizing the grid before MoveFirst rewinds.
            If Not gsSiRs.EOF() Then
                gsSiRs.MoveLast()
                frmMain.DataGridView1.RowCount = gsSiRs.RecordCount()
                gsSiRs.MoveFirst()
            Else
                frmMain.DataGridView1.RowCount = 0
            End If

            Do While Not gsSiRs.EOF
                frmMain.DataGridView1.Item(0, k).Value = vbNullString

                For li = 1 To 21   '列ループ
                    '設定済み列の処理
                    frmMain.DataGridView1.Item(li, k).Value = ConvStr(gsSiRs.Fields(li - 1).Value)
                Next

                k += 1
                gsSiRs.MoveNext()
            Loop

            ' The loop has visited every row by now, so RecordCount is the total.
            frmMain.tbKensu.Text = gsSiRs.RecordCount
            gsSiRs.Close()
            pSisetuCloseDB()

            setAutoColumnWidth(frmMain.DataGridView1)

            ' Clearing the current cell leaves no row selected after loading.
            frmMain.DataGridView1.CurrentCell = Nothing
        End If

        If iFlg Then Cursor.Current = Cursors.Default
    End Function

    ''' <summary>
    ''' 点検表DBの親テーブルのテーブル名を取得する
    ''' </summary>
    Public Function GetOyaTable() As Boolean
        ' Starts as Nothing so the Finally can tell whether OpenRecordset succeeded before
        ' closing.
        Dim I_RS As Recordset = Nothing
        Try
            Dim POS As Integer
            Dim STRSQL As String

            ' The arrays are cleared first, so they stay Nothing if the query fails.
            gsOyaTableName = Nothing
            gsOyaSisetuName = Nothing
            gsOyaKousyuName = Nothing
            gsOyaKousyu = Nothing

            ' Field 2 (工種番号) is stored in gsOyaKousyuName and field 3 (工種名) in gsOyaKousyu; the
            ' child and grandchild queries rely on this order.
            STRSQL = "SELECT ＤＢ表名, 表示施設名, 工種番号, 工種名 FROM hyo " & _
                "WHERE (((親子孫関係フラグ) = '1') AND ((入力対象有無フラグ)= '1' )) ORDER BY (工種番号)"

            I_RS = gprDB.OpenRecordset(STRSQL, RecordsetTypeEnum.dbOpenDynaset)

            POS = 0
            giOyaTableSu = 0
            If Not I_RS.EOF Then
                I_RS.MoveLast()
            End If

            ' With no rows the count is 0 and ReDim to -1 gives zero-length arrays rather than
            ' Nothing; with 3 rows the indices are 0 to 2.
            giOyaTableSu = I_RS.RecordCount
            If giOyaTableSu > 0 Then I_RS.MoveFirst()

            ReDim gsOyaTableName(giOyaTableSu - 1)
            ReDim gsOyaSisetuName(giOyaTableSu - 1)
            ReDim gsOyaKousyuName(giOyaTableSu - 1)
            ReDim gsOyaKousyu(giOyaTableSu - 1)

            Do While Not I_RS.EOF

                gsOyaTableName(POS) = ConvStr(I_RS.Fields(0).Value)
                gsOyaSisetuName(POS) = ConvStr(I_RS.Fields(1).Value)
                gsOyaKousyuName(POS) = ConvStr(I_RS.Fields(2).Value)
                gsOyaKousyu(POS) = ConvStr(I_RS.Fields(3).Value)

                I_RS.MoveNext()
                POS = POS + 1
            Loop

            Return True
        Catch ex As Exception
            MsgBox("親テーブルのテーブル名を取得失敗しました。(Module1:GetOyaTable() " & ex.Message & ")", MsgBoxStyle.Exclamation)
            Return False

        Finally
            If I_RS IsNot Nothing Then I_RS.Close()
        End Try

    End Function

    ''' <summary>
    ''' 点検表DBの子テーブルのテーブル名を取得する
    ''' </summary>
    Public Function GetKoTableName() As Boolean

        Dim I_RS As Recordset
        Dim STRSQL As String
        Dim qd As QueryDef

        Try
            Dim RECORD As Integer
            gsKoTableName = Nothing
            gsKoSisetuName = Nothing
            gsKoKousyuName = Nothing
            gsKoKousyu = Nothing
            '****************************KDBオープン**********************************
            If pPrOpenDB() = False Then
                GetKoTableName = False
                Exit Function
            End If

            ' Selects direct children of the chosen parent: entries whose 子ＤＢ表名 is Null, which
            ' excludes grandchild entries.
            STRSQL = "PARAMETERS [pOyaTableName] Text, [pKousyuName] Text; " & _
                "SELECT ＤＢ表名, 表示施設名 FROM hyo " & _
                "WHERE (((親DB表名) = [pOyaTableName]) AND ((工種番号) = [pKousyuName]) " & _
                "AND ((子ＤＢ表名) Is Null ) AND ((入力対象有無フラグ)= '1' )) ORDER BY (表示順)"

            qd = gprDB.CreateQueryDef("", STRSQL)
            ' giOyaPos must be a valid index into the arrays from GetOyaTable; an out-of-range
            ' value throws and is reported by the Catch.
            qd.Parameters("pOyaTableName").Value = gsOyaTableName(giOyaPos)
            qd.Parameters("pKousyuName").Value = gsOyaKousyuName(giOyaPos)
            I_RS = qd.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)

            giKoTableSu = 0
            RECORD = 0

            ' With no children the arrays stay Nothing and giKoTableSu is 0, yet the result is
            ' True, so callers should check the count.
            If I_RS.EOF Then
                I_RS.Close()
                pPrCloseDB()
                GetKoTableName = True
                Exit Function
            End If

            I_RS.MoveLast()

            giKoTableSu = I_RS.RecordCount
            I_RS.MoveFirst()

            ReDim gsKoTableName(giKoTableSu - 1)
            ReDim gsKoSisetuName(giKoTableSu - 1)
            ReDim gsKoKousyuName(giKoTableSu - 1)
            ReDim gsKoKousyu(giKoTableSu - 1)

            Do While Not I_RS.EOF
                gsKoTableName(RECORD) = ConvStr(I_RS.Fields(0).Value)
                gsKoSisetuName(RECORD) = ConvStr(I_RS.Fields(1).Value)
                ' Children copy the parent's 工種 values instead of reading them from the query.
                gsKoKousyuName(RECORD) = gsOyaKousyuName(giOyaPos)
                gsKoKousyu(RECORD) = gsOyaKousyu(giOyaPos)
                I_RS.MoveNext()
                RECORD = RECORD + 1
            Loop

            I_RS.Close()

            pPrCloseDB()

            GetKoTableName = True

        Catch ex As Exception
            MsgBox("子テーブルのテーブル名を取得でエラーが発生しました。(Module1:GetKoTableName()) " & ex.Message)
            GetKoTableName = False
        End Try

    End Function

    ''' <summary>
    ''' ストラクチャ内の孫テーブルのテーブル名を取得する
    ''' </summary>
    Public Function pGetMagoTableName()
        ' Unlike the two functions above it has no Try block, so a query failure propagates to the
        ' caller.
        Dim I_RS As Recordset
        Dim STRSQL As String
        Dim qd As QueryDef

        Dim POS As Integer
        gsMagoTableName = Nothing
        gsMagoSisetuName = Nothing
        gsMagoKousyuName = Nothing
        gsMagoKousyu = Nothing

        '****************************************************************************
        'DBオープン
        '****************************************************************************
        If pPrOpenDB() = False Then
            Exit Function
        End If
        '****************************************************************************
        'KIHONテーブルのレコードセットのオープン
        '****************************************************************************
        STRSQL = "PARAMETERS [pKoTableName] Text, [pKousyuName] Text; " & _
                 "SELECT ＤＢ表名, 表示施設名 FROM hyo " & _
                 "WHERE (((子ＤＢ表名) = [pKoTableName] ) AND ((工種番号) = [pKousyuName] ) " & _
                 "AND ((入力対象有無フラグ)= '1' )) ORDER BY (表示順)"

        qd = gprDB.CreateQueryDef("", STRSQL)
        qd.Parameters("pKoTableName").Value = gsKoTableName(giKoPos)
        qd.Parameters("pKousyuName").Value = gsKoKousyuName(giKoPos)
        I_RS = qd.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)

        giMagoTableSu = 0
        POS = 0
        If Not I_RS.EOF Then
            I_RS.MoveLast()
        End If

        giMagoTableSu = I_RS.RecordCount
        ' With no grandchildren the arrays stay Nothing (GetOyaTable leaves zero-length arrays
        ' instead) and giMagoTableSu is 0.
        If giMagoTableSu = 0 Then '孫がない場合
            I_RS.Close()
            pPrCloseDB()
            Exit Function
        End If

        I_RS.MoveFirst()

        ReDim gsMagoTableName(giMagoTableSu - 1)
        ReDim gsMagoSisetuName(giMagoTableSu - 1)
        ReDim gsMagoKousyuName(giMagoTableSu - 1)
        ReDim gsMagoKousyu(giMagoTableSu - 1)

        Do While Not I_RS.EOF
            gsMagoTableName(POS) = ConvStr(I_RS.Fields(0).Value)
            gsMagoSisetuName(POS) = ConvStr(I_RS.Fields(1).Value)
            ' Grandchildren take the 工種 values of the selected child, which came from the parent.
            gsMagoKousyuName(POS) = gsKoKousyuName(giKoPos)
            gsMagoKousyu(POS) = gsKoKousyu(giKoPos)

            I_RS.MoveNext()
            POS = POS + 1
        Loop

        I_RS.Close()

        pPrCloseDB()
    End Function


    ''' <summary>
    ''' For each visible column it records the width, switches to AllCells sizing, and switches back
    ''' to None if the content-fitted width is narrower. For example, a 100-pixel column whose
    ''' content needs 150 stays in AllCells mode, while one needing 60 returns to None.
    ''' </summary>
    Public Sub setAutoColumnWidth(ByRef dgview1 As DataGridView)
        Dim i, j As Integer
        For i = 0 To dgview1.ColumnCount - 1
            If dgview1.Columns(i).Visible Then
                j = dgview1.Columns(i).Width()
                dgview1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                If j > dgview1.Columns(i).Width Then
                    dgview1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                End If
            End If
        Next
    End Sub
End Module
