Option Strict Off
Option Explicit On
''' <summary>
''' 既存データ読込 (【2002】): lists the facilities of the kind giOyaPos found in the chosen
''' existing data and lets the user pick those to read. The picked keys go to gMichiKey, and the
''' columns of 路線, 現旧区分Ｃ and 整理番号１ in the data lines to giKeyPos1..3.
''' </summary>
Friend Class frm2002_1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three key column names, in the order used by giKeyPos1..3 and by grid columns 1 to 3.
    ''' mReadFolder matches them against the CSV header directly, while mReadFile first maps them to
    ''' their 入力時項目名.
    ''' </summary>
    Private ReadOnly msKey() As String = {"路線", "現旧区分Ｃ", "整理番号１"}

    Private Sub frm2002_1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Mono keeps the result of a dialog's last showing: this one starts without a result.
        Me.DialogResult = System.Windows.Forms.DialogResult.None
        '----- 前回のウィンドウ位置を復元する -----
        If Not (frm2002_1W_1 = 0) And Not (frm2002_1H_1 = 0) Then
            Me.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(frm2002_1W_1)
            Me.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(frm2002_1H_1)
        End If
        tbSisetu.Text = gsOyaSisetuName(giOyaPos)
        DataGridView1.RowCount = 0
        Try
            ' giInputFlg 1 reads the single text file at gKsjFilePath. Any other value scans the
            ' folder under gsSelPath.
            If giInputFlg = 1 Then
                Call mReadFile()
            Else
                Call mReadFolder()
            End If
        Catch ex As Exception
            MsgBox("既存データ読込：施設一覧作成でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical)
        End Try
        Call setAutoColumnWidth(DataGridView1)
        Call TitleBer(Me, False)
    End Sub

    ''' <summary>
    ''' Folder form: gsSelPath\表番号 holds a CSV per table; the first line names the ＤＢ項目名.
    ''' </summary>
    Private Sub mReadFolder()
        Dim fso As New Scripting.FileSystemObject
        Dim ts As Scripting.TextStream
        ' The first four characters of the table name are the 表番号. They name the subfolder and the
        ' file-name prefix, which is matched without regard to case.
        Dim sHyoNo As String = Microsoft.VisualBasic.Left(gsOyaTableName(giOyaPos), 4)
        Dim sDir As String = gsSelPath & "\" & sHyoNo
        Dim Ary() As String

        If Not fso.FolderExists(sDir) Then Exit Sub
        For Each f As Scripting.File In fso.GetFolder(sDir).Files
            If UCase(Microsoft.VisualBasic.Left(f.Name, 4)) = UCase(sHyoNo) Then
                ' TristateFalse opens the file as ASCII text rather than Unicode.
                ts = fso.OpenTextFile(f.Path, Scripting.IOMode.ForReading, False, Scripting.Tristate.TristateFalse)
                If Not ts.AtEndOfStream Then
                    ' Quotes are removed before splitting, so every comma separates fields,
                    ' including one inside a quoted value.
                    Ary = Split(ConvStr(Replace(ts.ReadLine(), """", "")), ",")
                    ' Array.IndexOf gives -1 for a header that is absent. The global key positions
                    ' are reset for each file, and with any -1 mAddKey ignores every line of that
                    ' file.
                    giKeyPos1 = Array.IndexOf(Ary, msKey(0))
                    giKeyPos2 = Array.IndexOf(Ary, msKey(1))
                    giKeyPos3 = Array.IndexOf(Ary, msKey(2))
                    Do Until ts.AtEndOfStream
                        Ary = Split(ConvStr(Replace(ts.ReadLine(), """", "")), ",")
                        Call mAddKey(Ary)
                    Loop
                End If
                ts.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Text form: a DM line names the table's 表示施設名 and its 入力時項目名, the DT lines after it
    ''' hold the values.
    ''' </summary>
    Private Sub mReadFile()
        Dim f As Integer
        Dim sLines() As String
        ' sName(i) stays Nothing when komoku has no row for a key. IndexOf then finds no match and
        ' returns -1, so mAddKey skips every DT line.
        Dim sName(2) As String
        Dim i As Integer
        Dim qd As DAO.QueryDef
        Dim rs As DAO.Recordset

        ' The key columns are found by their 入力時項目名.
        If Not pPrOpenDB() Then Exit Sub
        qd = gprDB.CreateQueryDef("", "PARAMETERS [pTable] Text, [pKomoku] Text; " & _
            "SELECT 入力時項目名 FROM komoku WHERE ＤＢ表名 = [pTable] AND ＤＢ項目名 = [pKomoku]")
        For i = 0 To 2
            qd.Parameters("pTable").Value = gsOyaTableName(giOyaPos)
            qd.Parameters("pKomoku").Value = msKey(i)
            rs = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
            If Not rs.EOF Then sName(i) = ConvStr(rs.Fields(0).Value)
            rs.Close()
        Next
        Call pPrCloseDB()

        f = FreeFile()
        FileOpen(f, gKsjFilePath, OpenMode.Input)
        Do While Not EOF(f)
            sLines = Split(ConvStr(Replace(LineInput(f), """", "")), ",")
            ' Only lines whose second field is this facility's display name count. A DM line
            ' resets the key positions used by the DT lines that follow it.
            If UBound(sLines) >= 1 AndAlso sLines(1) = gsOyaSisetuName(giOyaPos) Then
                If sLines(0) = "DM" Then
                    giKeyPos1 = Array.IndexOf(sLines, sName(0))
                    giKeyPos2 = Array.IndexOf(sLines, sName(1))
                    giKeyPos3 = Array.IndexOf(sLines, sName(2))
                ElseIf sLines(0) = "DT" Then
                    Call mAddKey(sLines)
                End If
            End If
        Loop
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Lists a facility key once, however many lines carry it.
    ''' </summary>
    Private Sub mAddKey(ByVal Ary() As String)
        Dim row As Integer
        If giKeyPos1 < 0 Or giKeyPos2 < 0 Or giKeyPos3 < 0 Then Exit Sub
        ' A line shorter than the highest key position is skipped, so Ary is never indexed past
        ' its end.
        If UBound(Ary) < Math.Max(giKeyPos1, Math.Max(giKeyPos2, giKeyPos3)) Then Exit Sub
        ' Each new key is compared with every existing row, so n distinct keys cost about n²/2
        ' comparisons. Column 0 is the check box.
        For row = 0 To DataGridView1.RowCount - 1
            If ConvStr(DataGridView1.Item(1, row).Value) = Ary(giKeyPos1) And ConvStr(DataGridView1.Item(2, row).Value) = Ary(giKeyPos2) And ConvStr(DataGridView1.Item(3, row).Value) = Ary(giKeyPos3) Then Exit Sub
        Next
        ' A new row starts unchecked.
        DataGridView1.Rows.Add(False, Ary(giKeyPos1), Ary(giKeyPos2), Ary(giKeyPos3))
    End Sub

    Private Sub cbAllSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbAllSelect.Click
        Dim row As Integer
        For row = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(0, row).Value = True
        Next
    End Sub

    Private Sub cbOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbOK.Click
        Dim row As Integer
        Dim n As Integer = 0

        ' EndEdit commits a check box that is still being edited, so its value is seen by the loop
        ' below.
        DataGridView1.EndEdit()
        For row = 0 To DataGridView1.RowCount - 1
            ' A check-box cell can be Nothing until it is edited, so it is tested before CBool.
            ' gMichiKey grows by one element per checked row, in grid order.
            If DataGridView1.Item(0, row).Value IsNot Nothing AndAlso CBool(DataGridView1.Item(0, row).Value) Then
                ReDim Preserve gMichiKey(n)
                gMichiKey(n).Rosen = ConvStr(DataGridView1.Item(1, row).Value)
                gMichiKey(n).GenkyuC = ConvStr(DataGridView1.Item(2, row).Value)
                gMichiKey(n).SeiriNo1 = ConvStr(DataGridView1.Item(3, row).Value)
                n = n + 1
            End If
        Next
        ' When no row is checked, gMichiKey is left as it was and the dialog stays open.
        If n = 0 Then
            MsgBox("読み込む施設を選択して下さい。", MsgBoxStyle.Exclamation, "既存データ読込")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click
        Me.Close()
    End Sub

    Private Sub frm2002_1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closed without a choice: this kind is skipped.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then PFlgKizonData = 0
        '----- 現在のウィンドウ位置を保存する -----
        frm2002_1W_1 = Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(Me.Width)
        ' The size is saved in twips, the unit that Load converts back to pixels.
        frm2002_1H_1 = Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(Me.Height)
    End Sub

    Private Sub frm2002_1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Integer division keeps moveF3 horizontally centred in whole pixels after each resize.
        moveF3.Left = (Me.ClientSize.Width - moveF3.Width) \ 2
    End Sub
End Class
