' Prepares an electronic delivery folder (fsPath) to hold road facility basic data as an
' original-file folder under OTHRS. XmlMultiChk and XmlExistCheck read INDEX_C.XML line by line.
' They check the construction number and the media numbering, and they find or remove an earlier
' data folder. XmlOut then puts the folder sequence number into fiOrgCnt/giOrgCnt and creates
' OTHRS\ORG999. It calls XmlIndexSet and XmlOthrsSet, which splice new entries into INDEX_C.XML
' and OTHRS.XML through gsAppFPath\Temp.XML and key off fiOrgCnt, so fiOrgCnt must be set before
' they run. XmlOut resets it to 999 afterwards and goes on to data output and a media-size check.
Option Strict Off
Option Explicit On

Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmDataOut
    Inherits System.Windows.Forms.Form

#Region "フィールド"
#End Region


#Region "メソッド"
    ''' <summary>
    ''' 複数メディア時のINDEX_C.XMLの工事番号チェック
    ''' 
    ''' </summary>
    ''' <returns>0:工事番号・メディア総数・メディア番号OK　1:複数メディアの１枚目の可能性あり　2:NG（工事番号等が異なる）</returns>
    ''' 
    Public Function XmlMultiChk() As Short
        'INDEX_C.XMLを解析してメディア番号、複数枚、工事番号をチェック
        Dim fso As New Scripting.FileSystemObject
        Dim ts As Scripting.TextStream
        Dim lngP, lngQ As Integer
        Dim strL, strI As String

        Dim iMode As Short
        ' Stays 0 when the construction number matches and the folder is not medium 1 of a
        ' multi-media set.
        iMode = 0

        ts = fso.OpenTextFile(fsPath & "\" & gsINDEX_XML, Scripting.IOMode.ForReading)

        ' The value is taken from just after the first '>' on the line up to the closing tag, so
        ' the opening tag must be the first tag on that line. Example: "<メディア番号>2</メディア番号>" gives
        ' Mid the text "2". If a tag occurs twice, the last occurrence wins.
        Do Until ts.AtEndOfStream = True
            strL = ts.ReadLine
            lngQ = InStr(strL, "</メディア番号>")
            If lngQ <> 0 Then
                lngP = InStr(strL, ">")
                ' giMDNo and giMDSum are shared globals and keep the values read here after the
                ' function returns.
                giMDNo = CShort(Mid(strL, lngP + 1, lngQ - lngP - 1))
            End If
            lngQ = InStr(strL, "</メディア総枚数>")
            If lngQ <> 0 Then
                lngP = InStr(strL, ">")
                giMDSum = CShort(Mid(strL, lngP + 1, lngQ - lngP - 1))
            End If
            lngQ = InStr(strL, "</工事番号>")
            If lngQ <> 0 Then
                lngP = InStr(strL, ">")
                strI = Mid(strL, lngP + 1, lngQ - lngP - 1)
            End If
        Loop

        ' Only the first entry of gsKoji_no is compared, and a mismatch returns 2 without looking
        ' at the media numbers.
        If strI <> gsKoji_no(0) Then
            MsgBox("指定した電子納品フォルダは、" & vbCr & vbCr & _
                    "選択した工事（工事番号）の電子納品フォルダ" & vbCr & vbCr & _
                    "ではありません。", MsgBoxStyle.Exclamation, "電子納品（工事番号）")
            iMode = 2
            ts.Close()
            ts = Nothing
        Else
            ' Medium 1 of a set (e.g. total 3, number 1) needs the user's consent: Yes gives 1, No
            ' gives 2. A single medium, or a later one such as 2 of 3, returns 0.
            If giMDSum > 1 AndAlso giMDNo = 1 Then
                'ユーザに聞く
                If MsgBox("""" & fsPath & """" & vbCr & vbCr & "は複数メディアの１枚目の電子納品フォルダです。" & vbCr & vbCr & "ここに道路施設基本データを作成してもよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "電子納品フォルダ") = MsgBoxResult.Yes Then
                    iMode = 1
                Else
                    iMode = 2
                End If
                ts.Close()
                ts = Nothing
            Else
                ts.Close()
                ts = Nothing
            End If
        End If
        Return iMode
    End Function

    ''' <summary>
    ''' 追加でき得る道路施設基本データのオリジナルフォルダ以降の連番を返す
    ''' </summary>
    ''' <param name="riOrgNo">オリジナルフォルダ以降の連番</param>
    ''' <returns>0:登録処理続行　1:上書き　2:ユーザーキャンセル</returns>
    Public Function XmlExistCheck(ByRef riOrgNo As Short) As Short
        'INDEX_C.XMLを解析して存在する道路施設基本データフォルダにはないオリジナルフォルダを返す
        Dim fso As New Scripting.FileSystemObject
        Dim fdr As Scripting.Folder
        Dim ts As Scripting.TextStream
        ' Set to 1 once INDEX_C.XML names a road facility basic data folder; it decides the
        ' "registered data not found" message further down.
        Dim ret As Short
        Dim iCntOrg As Short
        Dim lngP As Integer
        Dim strL, strI As String, strP As String '文字列

        ' Declared as Object because the SubFolders collection yields Object items, which are cast
        ' to Folder where used.
        Dim objSub As Object

        Dim iMode As Short
        iMode = 0
        ' Remains 0 when no such entry is listed, so riOrgNo comes back as 0 in that case.
        Dim iOrgNo As Short

        Try
            ts = fso.OpenTextFile(fsPath & "\" & gsINDEX_XML, Scripting.IOMode.ForReading)
            ret = 0
            iOrgNo = 0

            Do Until ts.AtEndOfStream = True
                strL = ts.ReadLine
                ' Within one block the folder-name line comes before its Japanese-name line, so
                ' strI holds the name that belongs to the Japanese name matched next.
                If InStr(strL, "<その他オリジナルファイルフォルダ名>") <> 0 Then
                    strI = strL
                End If

                ' This is a prefix match, so the version-suffixed Japanese name that XmlIndexSet
                ' can write also counts. Only the first match is used.
                If InStr(strL, "<その他オリジナルファイルフォルダ日本語名>道路施設基本データフォルダ") <> 0 Then
                    ret = 1
                    ' Offset 28 is the 19-character opening tag plus the 9 characters "OTHRS/ORG",
                    ' so Mid takes the three digits after ORG. For example, "OTHRS/ORG002" gives
                    ' 2.
                    lngP = InStr(strI, "<その他オリジナルファイルフォルダ名>OTHRS/ORG")
                    strI = Mid(strI, lngP + 28, 3)
                    iOrgNo = CShort(strI)
                    Exit Do
                End If
            Loop
            ts.Close()
            ts = Nothing

            riOrgNo = iOrgNo
            iCntOrg = 0

            ' Subfolders of OTHRS whose names contain ORG are compared with the registered number
            ' by reading their last three characters as a number.
            If fso.FolderExists(fsPath & "\OTHRS") Then
                fdr = fso.GetFolder((fsPath & "\OTHRS"))

                With fdr
                    If .SubFolders.Count > 0 Then
                        For Each objSub In .SubFolders
                            If InStr(CType(objSub, Scripting.Folder).Name, "ORG") <> 0 Then
                                'ORGn の n を取得
                                iCntOrg = CShort(Microsoft.VisualBasic.Right(CType(objSub, Scripting.Folder).Name, 3))
                                If iCntOrg = iOrgNo Then
                                    'ユーザに聞く
                                    If MsgBox("""" & fsPath & """" & vbCr & vbCr & "には既に道路施設基本データがあります。" & vbCr & vbCr & "上書きしてもよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "電子納品重複") = MsgBoxResult.Yes Then
                                        iMode = 1
                                        'ディレクトリ削除
                                        strP = fsPath & "\OTHRS\ORG" & VB6.Format(iCntOrg, "000")
                                        ' On Yes, the matching ORGnnn folder is deleted
                                        ' permanently rather than sent to the recycle bin, and 1
                                        ' is returned. riOrgNo already carries its number for the
                                        ' caller.
                                        My.Computer.FileSystem.DeleteDirectory(strP, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                                    Else
                                        iMode = 2
                                    End If
                                    fdr = Nothing
                                    ' Returns at the first matching folder, which skips the
                                    ' not-found check below.
                                    Return iMode
                                End If
                            End If
                        Next
                    End If
                End With
                fdr = Nothing
            End If

            ' Reached only when no subfolder matched. If INDEX_C.XML lists the data but its folder
            ' is absent, the user is warned and 2 is returned; if nothing was listed, 0 lets
            ' registration continue.
            If ret = 1 Then
                MsgBox("登録済みの道路施設基本データがみつかりませんでした。" & vbCr & "登録済みの道路施設基本データが保存されている電子納品データフォルダを指定してください。", MsgBoxStyle.Exclamation, "電子納品重複")
                iMode = 2
            End If


        Catch ex As Exception
            ' Any exception ends in 2. This includes a missing INDEX_C.XML and a folder suffix
            ' that CShort cannot convert.
            MsgBox("指定電子納品フォルダ中の道路施設基本データ存在チェックでエラーが発生しました。" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "道路台帳読込")
            iMode = 2
        Finally
            fso = Nothing
        End Try
        Return iMode
    End Function

    ''' <summary>
    ''' riOrgNo is 0 for a new data folder, or the number from XmlExistCheck when overwriting. A
    ''' failure in XmlIndexSet or XmlOthrsSet ends the output before data files are written.
    ''' </summary>
    Private Sub XmlOut(Optional ByRef riOrgNo As Short = 0)
        'XMLの出力
        'INDEX_C.XML生成
        'OTHRS.XML生成

        Dim fso As New Scripting.FileSystemObject
        Dim ts As Scripting.TextStream
        Dim i As Integer = 0
        Dim ret As Short  '関数の戻り値（ファイル書き込み結果）
        Dim wFSize As Integer
        Dim wMax As Integer 'ディスク容量(MB単位)
        Dim strL As String

        ' Lets the form repaint before the long file work starts under the wait cursor.
        System.Windows.Forms.Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        'フォルダ番号を調べる
        If riOrgNo = 0 Then
            i = 0
            ts = fso.OpenTextFile(fsPath & "\" & gsINDEX_XML, Scripting.IOMode.ForReading)
            Dim iOrg As Short = 0, iDef As Short = 0
            Dim lngP As Integer

            ' Keeps the largest three-digit number found after OTHRS/ORG among the listed folder
            ' names. Text shorter than three characters after the offset is skipped by the length
            ' check. Example: ORG001 and ORG002 give iDef 2 and so fiOrgCnt 3.
            Do Until ts.AtEndOfStream = True
                strL = ts.ReadLine
                If InStr(strL, "<その他オリジナルファイルフォルダ名>") <> 0 Then
                    lngP = InStr(strL, "<その他オリジナルファイルフォルダ名>OTHRS/ORG")
                    '文字列を変数に代入する
                    strL = Mid(strL, lngP + 28, 3)
                    '文字列の長さをチェックする
                    If Len(strL) >= 3 Then
                        strL = Mid(strL, 1, 3)
                        iOrg = CShort(strL)
                        '最大の番号を調べる
                        If iOrg > iDef Then
                            iDef = iOrg
                        End If
                    End If
                End If
            Loop
            ts.Close()
            ts = Nothing

            ' With no numbered entry the count is 999, which the splice functions treat as the
            ' first original folder. giOrgCnt mirrors fiOrgCnt for code elsewhere.
            If iDef = 0 Then
                fiOrgCnt = 999
                giOrgCnt = fiOrgCnt
            Else
                fiOrgCnt = iDef + 1
                giOrgCnt = fiOrgCnt
            End If
        Else
            ' The overwrite path reuses the number XmlExistCheck found.
            fiOrgCnt = riOrgNo
            giOrgCnt = fiOrgCnt
        End If
        ' The folder is named ORG999 whatever fiOrgCnt holds, matching the ORG999 name written
        ' into INDEX_C.XML. FileSystemObject.CreateFolder raises an error for a folder that
        ' already exists, so these folders must not be present yet.
        strL = "999"
        'オリジナルフォルダ作成
        If fso.FolderExists(fsPath & "\OTHRS") Then
            fso.CreateFolder((fsPath & "\OTHRS\ORG" & strL))
            fso.CreateFolder((fsPath & "\OTHRS\ORG" & strL & "\SYOGEN"))
            fso.CreateFolder((fsPath & "\OTHRS\ORG" & strL & "\SYOGEN_O"))
        Else
            ' OTHRS is created first because CreateFolder does not create missing parent folders.
            fso.CreateFolder((fsPath & "\OTHRS"))
            fso.CreateFolder((fsPath & "\OTHRS\ORG" & strL))
            fso.CreateFolder((fsPath & "\OTHRS\ORG" & strL & "\SYOGEN"))
            fso.CreateFolder((fsPath & "\OTHRS\ORG" & strL & "\SYOGEN_O"))
        End If

        'Index_cの生成
        '：フォルダ構成情報にオリジナルフォルダを追加
        '：オリジナルフォルダ情報を追加
        'オリジナルフォルダ中に：
        '：他フォルダからの参照、又、オリジナルファイルへの参照図面リスト　を追加
        If XmlIndexSet(riOrgNo) = False Then
            Exit Sub
        End If

        'OTHRS.XMLの追加
        If XmlOthrsSet(riOrgNo) = False Then Exit Sub

        'オリジナルフォルダのレコードは 999 に戻す
        fiOrgCnt = 999
        ' The sequence number is only needed by the two splice functions, so the shared count
        ' returns to 999 before the data output calls.
        giOrgCnt = fiOrgCnt

        'オリジナル図面添付台帳の生成
        fiIchizuErr = 0
        XmlDatOut(1)
        XmlDatOut(2)

        XmlOrgSet(1)
        XmlOrgSet(2)

        '出力対象ファイル容量計算
        wFSize = GetDirectoryFileSize(fsPath) / 1000000
        If _optMedia_0.Checked = True Then
            wMax = 700
        Else
            wMax = 4700
        End If

        'ディスクの容量をチェックしてドライブを設定
        If wFSize > wMax Then
            'メディア情報画面表示
            frmMedia.ShowDialog()
            ' giMDSum, as it stands after the modal frmMedia closes, becomes the media count. When
            ' the data fits, i is still 0 and is passed as such to XmlMultiSet.
            i = giMDSum
        End If

        'INDEX_CXML 複数メディアの生成
        ret = XmlMultiSet(i)

        MsgBox("データ出力が完了しました。", MsgBoxStyle.Information, "データ出力")

        Call Show_frmDataOutCheck()
    End Sub

    ''' <summary>
    ''' Returns False after showing a message if any step throws, so XmlOut stops.
    ''' </summary>
    Private Function XmlIndexSet(Optional ByRef riOrgNo As Short = 0) As Boolean
        'Index_cXML生成
        Dim fso As New Scripting.FileSystemObject
        Dim f As Scripting.File
        Dim ts, tsW As Scripting.TextStream
        Dim iTmpNo As Integer  'オリジナルフォルダ連番
        Dim ret As Short  'その他オリジナルフォルダ情報の行挿入
        Dim strL, strO As String  'ファイルデータ（1行）

        Try
            'INDEX_C.XML のリードオンリー属性を解除
            f = fso.GetFile(fsPath & "\" & gsINDEX_XML)
            ' The ReadOnly bit is subtracted only when it is set; subtracting it from a clear
            ' attribute would change other bits.
            If (f.Attributes And Scripting.FileAttribute.ReadOnly) = Scripting.FileAttribute.ReadOnly Then
                f.Attributes = f.Attributes - Scripting.FileAttribute.ReadOnly
            End If
            f = Nothing

            ' On the overwrite path (riOrgNo nonzero) the existing entries are kept, and only the
            ' backup copy and DTD steps below run.
            If riOrgNo = 0 Then
                ' The new content is written to Temp.XML as ANSI text and replaces INDEX_C.XML
                ' only after both streams are closed.
                tsW = fso.CreateTextFile(gsAppFPath & "\Temp.XML", True, False)
                ts = fso.OpenTextFile(fsPath & "\" & gsINDEX_XML, Scripting.IOMode.ForReading)
                ' iTmpNo starts at 1 and is raised by an その他フォルダ名 line and by an opening
                ' original-folder block. At </基礎情報>, 1 means neither exists, 2 means one of them,
                ' and 3 means both.
                iTmpNo = 1
                ret = 0

                Do Until ts.AtEndOfStream = True
                    strL = ts.ReadLine

                    If fiOrgCnt = 999 Then
                        If InStr(strL, "<その他フォルダ名>") <> 0 Then
                            iTmpNo += 1
                            tsW.WriteLine(strL)
                        ElseIf (InStr(strL, "<その他オリジナルフォルダ情報>") <> 0 Or _
                                InStr(strL, "<その他オリジナルファイルフォルダ情報>") <> 0) Then
                            ' An existing block keeps its opening tag, but its contents are
                            ' replaced by the ORG999 entry. ret=1 suppresses the old lines until
                            ' the closing tag sets it back to 0.
                            ret = 1
                            iTmpNo += 1
                            tsW.WriteLine(strL)
                            strL = vbTab & vbTab & "<その他オリジナルファイルフォルダ名>OTHRS/ORG999</その他オリジナルファイルフォルダ名>"
                            tsW.WriteLine(strL)
                            strL = vbTab & vbTab & "<その他オリジナルファイルフォルダ日本語名>道路施設基本データフォルダ</その他オリジナルファイルフォルダ日本語名>"
                            tsW.WriteLine(strL)
                        ElseIf (InStr(strL, "</その他オリジナルフォルダ情報>") <> 0 Or _
                                InStr(strL, "</その他オリジナルファイルフォルダ情報>") <> 0) Then
                            tsW.WriteLine(strL)
                            ret = 0
                        ElseIf InStr(strL, "</基礎情報>") <> 0 Then
                            'その他フォルダを挿入
                            Select Case iTmpNo
                                Case 1
                                    strO = vbTab & "<その他フォルダ名>OTHRS</その他フォルダ名>"
                                    tsW.WriteLine(strO)
                                    ' _opDtd_0 chooses between the two tag spellings,
                                    ' その他オリジナルフォルダ情報 and その他オリジナルファイルフォルダ情報, for the inserted
                                    ' blocks.
                                    If _opDtd_0.Checked = True Then
                                        strO = vbTab & "<その他オリジナルフォルダ情報>"
                                    Else
                                        strO = vbTab & "<その他オリジナルファイルフォルダ情報>"
                                    End If
                                    tsW.WriteLine(strO)
                                    strO = vbTab & vbTab & "<その他オリジナルファイルフォルダ名>OTHRS/ORG999</その他オリジナルファイルフォルダ名>"
                                    tsW.WriteLine(strO)
                                    strO = vbTab & vbTab & "<その他オリジナルファイルフォルダ日本語名>道路施設基本データフォルダ " & _
                                                My.Application.Info.Version.Major & "." & _
                                                My.Application.Info.Version.Minor & "." & _
                                                My.Application.Info.Version.Revision & _
                                           "</その他オリジナルファイルフォルダ日本語名>"
                                    tsW.WriteLine(strO)
                                    If _opDtd_0.Checked = True Then
                                        strO = vbTab & "</その他オリジナルフォルダ情報>"
                                    Else
                                        strO = vbTab & "</その他オリジナルファイルフォルダ情報>"
                                    End If
                                    tsW.WriteLine(strO)
                                Case 2
                                    If _opDtd_0.Checked = True Then
                                        strO = vbTab & "<その他オリジナルフォルダ情報>"
                                    Else
                                        strO = vbTab & "<その他オリジナルファイルフォルダ情報>"
                                    End If
                                    tsW.WriteLine(strO)
                                    strO = vbTab & vbTab & "<その他オリジナルファイルフォルダ名>OTHRS/ORG999</その他オリジナルファイルフォルダ名>"
                                    tsW.WriteLine(strO)
                                    strO = vbTab & vbTab & "<その他オリジナルファイルフォルダ日本語名>道路施設基本データフォルダ</その他オリジナルファイルフォルダ日本語名>"
                                    tsW.WriteLine(strO)
                                    If _opDtd_0.Checked = True Then
                                        strO = vbTab & "</その他オリジナルフォルダ情報>"
                                    Else
                                        strO = vbTab & "</その他オリジナルファイルフォルダ情報>"
                                    End If
                                    tsW.WriteLine(strO)
                                Case 3
                                    If ret = 1 Then
                                        If _opDtd_0.Checked = True Then
                                            strO = vbTab & "</その他オリジナルフォルダ情報>"
                                        Else
                                            strO = vbTab & "</その他オリジナルファイルフォルダ情報>"
                                        End If
                                        tsW.WriteLine(strO)
                                    End If
                            End Select
                            ' </基礎情報> is written after the inserted lines so that the new entries
                            ' stay inside that element.
                            tsW.WriteLine(strL)
                        ElseIf ret = 0 Then
                            tsW.WriteLine(strL)
                        End If
                    Else
                        ' Every line is copied, and closing block tags are counted on from 1. Once
                        ' the count equals fiOrgCnt, an ORG999 block follows that closing tag.
                        ' Example: with ORG001 and ORG002 listed, fiOrgCnt is 3, and the second
                        ' closing tag raises iTmpNo to 3.
                        tsW.WriteLine(strL)
                        If (InStr(strL, "</その他オリジナルフォルダ情報>") <> 0 Or _
                            InStr(strL, "</その他オリジナルファイルフォルダ情報>") <> 0) Then
                            iTmpNo += 1
                        End If
                        If fiOrgCnt = iTmpNo Then
                            ' Zeroing iTmpNo keeps later closing tags from inserting a second
                            ' block.
                            iTmpNo = 0
                            If _opDtd_0.Checked = True Then
                                strO = vbTab & "<その他オリジナルフォルダ情報>"
                            Else
                                strO = vbTab & "<その他オリジナルファイルフォルダ情報>"
                            End If
                            tsW.WriteLine(strO)
                            strO = vbTab & vbTab & "<その他オリジナルファイルフォルダ名>OTHRS/ORG999</その他オリジナルファイルフォルダ名>"
                            tsW.WriteLine(strO)
                            strO = vbTab & vbTab & "<その他オリジナルファイルフォルダ日本語名>道路施設基本データフォルダ</その他オリジナルファイルフォルダ日本語名>"
                            tsW.WriteLine(strO)
                            If _opDtd_0.Checked = True Then
                                strO = vbTab & "</その他オリジナルフォルダ情報>"
                            Else
                                strO = vbTab & "</その他オリジナルファイルフォルダ情報>"
                            End If
                            tsW.WriteLine(strO)
                        End If
                    End If
                Loop
                ts.Close()
                tsW.Close()
                tsW = Nothing
                ts = Nothing

                f = fso.GetFile(gsAppFPath & "\Temp.XML")
                ' Copy with -1 (True) overwrites the delivery folder's INDEX_C.XML with Temp.XML.
                f.Copy(fsPath & "\" & gsINDEX_XML, -1)
            End If

            ' The backup name puts _ORG before the dot; for example, INDEX_C.XML becomes
            ' INDEX_C_ORG.XML before ConvStr. Its ReadOnly bit is cleared so the overwriting copy
            ' below can replace it.
            If fso.FileExists(gsAppFPath & "\" & ConvStr(Replace(gsINDEX_XML, ".", "_ORG."))) Then
                f = fso.GetFile(gsAppFPath & "\" & ConvStr(Replace(gsINDEX_XML, ".", "_ORG.")))
                If (f.Attributes And Scripting.FileAttribute.ReadOnly) = Scripting.FileAttribute.ReadOnly Then
                    f.Attributes = f.Attributes - Scripting.FileAttribute.ReadOnly
                End If
                f = Nothing
            End If

            ' The copy in gsAppFPath is refreshed on both the rewrite and overwrite paths.
            f = fso.GetFile(fsPath & "\" & gsINDEX_XML)
            f.Copy(gsAppFPath & "\" & ConvStr(Replace(gsINDEX_XML, ".", "_ORG.")), -1)

            'DTDファイルのコピー
            If fso.FileExists(fsPath & "\" & gsINDE_DTD) = False Then
                f = fso.GetFile(gsAppFPath & "\" & gsINDE_DTD)
                f.Copy(fsPath & "\" & gsINDE_DTD, -1)
            End If
            f = Nothing

            Return True
        Catch ex As Exception
            MsgBox("INDEX_C.XMLの作成でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has no exception handler, so failures here propagate to XmlOut.
    ''' </summary>
    Private Function XmlOthrsSet(Optional ByRef riOrgNo As Short = 0) As Boolean
        'OTHRSXML生成　OTHRS.XMLにオリジナルフォルダにファイルする事を記録
        Dim fso As New Scripting.FileSystemObject
        Dim ts, tsW, tsO As Scripting.TextStream
        Dim fD As Scripting.File
        Dim iTmpNo1, iTmpNo2 As Integer
        Dim strL As String
        Dim sDtdNam As String, bRet As Boolean

        'OTHRS.XML のリードオンリー属性を解除
        If fso.FileExists(fsPath & "\OTHRS\OTHRS.XML") Then
            fD = fso.GetFile(fsPath & "\OTHRS\OTHRS.XML")
            If (fD.Attributes And Scripting.FileAttribute.ReadOnly) = Scripting.FileAttribute.ReadOnly Then
                fD.Attributes = fD.Attributes - Scripting.FileAttribute.ReadOnly
            End If
            fD = Nothing
        End If

        ' Only a new folder (riOrgNo 0) changes OTHRS.XML. A count below 999 means earlier
        ' original folders exist, so the template's sub-folder block is appended; 999 means the
        ' template replaces the file.
        If riOrgNo = 0 Then
            ' サブフォルダが 999 以上なら '999を割り当てる
            If fiOrgCnt < 999 Then
                tsW = fso.CreateTextFile(gsAppFPath & "\Temp.XML", True, False)
                ts = fso.OpenTextFile((fsPath & "\OTHRS\OTHRS.XML"), Scripting.IOMode.ForReading)
                tsO = fso.OpenTextFile((gsAppFPath & "\OTHRS.XML"), Scripting.IOMode.ForReading)

                ' The first pass counts closing サブフォルダ情報 tags so the second pass can recognise the
                ' last one. With no such tag nothing is inserted and the file is copied unchanged.
                iTmpNo1 = 0
                Do Until ts.AtEndOfStream = True
                    strL = ts.ReadLine
                    If (InStr(strL, "</サブフォルダ情報>")) > 0 Then
                        iTmpNo1 += 1
                    End If
                Loop
                ts.Close()
                ts = Nothing

                bRet = False
                ts = fso.OpenTextFile((fsPath & "\OTHRS\OTHRS.XML"), Scripting.IOMode.ForReading)
                iTmpNo2 = 0
                Do Until ts.AtEndOfStream = True
                    strL = ts.ReadLine
                    If (InStr(strL, "</サブフォルダ情報>")) > 0 Then
                        iTmpNo2 += 1
                        '別処理
                        If iTmpNo2 = iTmpNo1 Then
                            Dim lngP As Short, lngQ As Short
                            Dim strP As String
                            lngP = 0
                            lngQ = 0
                            tsW.WriteLine(strL)
                            Do Until tsO.AtEndOfStream = True
                                If lngP = 0 Then
                                    strP = tsO.ReadLine
                                    If InStr(strP, "<サブフォルダ情報>") > 0 Then
                                        lngP = 1
                                    Else
                                        If bRet = False Then
                                            'ターゲットファイルに<サブフォルダ情報>タグを打つ
                                            tsW.WriteLine("    <サブフォルダ情報>")
                                            bRet = True
                                        End If
                                    End If
                                Else
                                    strP = tsO.ReadLine
                                    If InStr(strP, "</サブフォルダ情報>") <> 0 Then
                                        tsW.WriteLine(strP)
                                        Exit Do
                                    Else
                                        tsW.WriteLine(strP)
                                    End If
                                End If
                            Loop
                        Else
                            tsW.WriteLine(strL)
                        End If
                    Else
                        tsW.WriteLine(strL)
                    End If
                Loop
                ts.Close()
                tsO.Close()
                tsW.Close()
                tsW = Nothing
                tsO = Nothing
                ts = Nothing

                ' 生成したOTHRS.XMLをOTHRSフォルダにコピー
                fD = fso.GetFile(gsAppFPath & "\Temp.XML")
                ' Temp.XML then overwrites the delivery folder's OTHRS.XML.
                fD.Copy((fsPath & "\OTHRS\OTHRS.XML"), -1)
            Else
                ' With no earlier original folder, the template is copied over whole, which also
                ' creates OTHRS.XML when it was absent.
                fD = fso.GetFile(gsAppFPath & "\OTHRS.XML")
                fD.Copy((fsPath & "\OTHRS\OTHRS.XML"), -1)
            End If
        End If

        '前のオリジナル図面添付台帳 OTHRS_ORG.XMLのリードオンリー属性を解除
        If fso.FileExists((gsAppFPath & "\OTHRS_ORG.XML")) Then
            fD = fso.GetFile((gsAppFPath & "\OTHRS_ORG.XML"))
            If (fD.Attributes And Scripting.FileAttribute.ReadOnly) = Scripting.FileAttribute.ReadOnly Then
                fD.Attributes = fD.Attributes - Scripting.FileAttribute.ReadOnly
            End If
            fD = Nothing
        End If

        'OTHRS.XML を再度読み込んで OTHRS_ORG.XMLの更新
        If System.IO.File.Exists(fsPath & "\OTHRS\OTHRS.XML") = False Then
            MsgBox(fsPath & "\OTHRS\OTHRS.XML が存在しません。", MsgBoxStyle.Exclamation, "OTHRS.XML作成")
            Return False
        End If
        fD = fso.GetFile((fsPath & "\OTHRS\OTHRS.XML"))
        ' Kept in gsAppFPath as OTHRS_ORG.XML; its ReadOnly bit was cleared above so this
        ' overwrite can succeed.
        fD.Copy((gsAppFPath & "\OTHRS_ORG.XML"), -1)

        'DTD 読込
        sDtdNam = XMLFunc.DTDFile2("OTHRS.XML", (fsPath & "\OTHRS\"))
        If fso.FileExists(fsPath & "\OTHRS\" & sDtdNam) = False Then
            fD = fso.GetFile(gsAppFPath & "\" & sDtdNam)
            fD.Copy((fsPath & "\OTHRS\" & sDtdNam), -1)
        End If
        fD = Nothing

        Return True
    End Function
#End Region
End Class
