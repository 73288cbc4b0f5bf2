' Prepares an index XML file and its attachments for output, and checks the register data before
' the data is written. The radio handler picks gsINDEX_XML and sets fiInfFlg from whether that
' file exists in fsPath. XmlIndexCopy later reads the template of that same file name from
' gsAppFPath, fills in the project values and copies the result into fsPath. XmlIchiSet copies
' location-map PDFs into the OTHRS tree, and XmlFldChk maps numbering fields by work category and
' level. ChkDaichoData opens the databases, runs the check and closes them again, with all state
' shared through module-level globals.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Scripting
Imports VB = Microsoft.VisualBasic


Partial Friend Class frmDataOut
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form is first displayed: a nonzero ImageGet result gives the image input
    ''' button a "set" caption and a light blue face; otherwise it keeps the plain caption on the
    ''' standard gray face.
    ''' </summary>
    Private Sub frmDataOut_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '初期表示処理③
        If ImageGet() <> 0 Then
            pbImage.Text = "道路施設図面・写真情報入力（設定済み）"
            ' RGB builds an OLE (BGR-ordered) color integer, so FromOle is needed to turn it into
            ' a .NET Color.
            pbImage.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(110, 210, 250))
        Else
            pbImage.Text = "道路施設図面・写真情報入力"
            pbImage.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(212, 208, 199))
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three kind buttons, and CheckedChanged fires on the button turning
    ''' off as well as on the one turning on.
    ''' </summary>
    Private Sub _opKojiKind_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _opKojiKind_1.CheckedChanged, _opKojiKind_2.CheckedChanged, _opKojiKind_3.CheckedChanged

        ' Acting only for the newly checked sender stops the body from running twice per click.
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            If _opKojiKind_1.Checked = True Then
                gsINDEX_XML = "INDEX_C.XML"
            ElseIf _opKojiKind_2.Checked = True Then
                gsINDEX_XML = "INDEX_EC.XML"
            ElseIf _opKojiKind_3.Checked = True Then
                gsINDEX_XML = "INDEX_MC.XML"
            End If
            ' fsPath is assumed to lack a trailing backslash here; fiInfFlg records whether the
            ' chosen index file already exists in the output folder, and the tooltip explains what
            ' to select when it does not.
            If System.IO.File.Exists(fsPath & "\" & gsINDEX_XML) Then
                fiInfFlg = 1
                ToolTip1.SetToolTip(pbWrite, "")
            Else
                fiInfFlg = 0
                ToolTip1.SetToolTip(pbWrite, "'" & gsINDEX_XML & "'がある電子納品フォルダを指定して下さい。")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns pAtai unchanged except for the four numbering fields. For a blank or 新設 category,
    ''' and for 改良 with one of the listed pKosh codes, those fields are blanked. Otherwise empty
    ''' values get zero defaults, and pOya decides which levels keep their value. Example: 整理番号３
    ''' with pOya 2 gives "0000" whatever pAtai is, while pOya 3 gives "0012" for "0012" and "0000"
    ''' for "". A pOya outside 1 to 3 for 整理番号２/３ assigns nothing, so the function returns Nothing.
    ''' </summary>
    Function XmlFldChk(ByRef pOya As Short, ByRef pKosh As String, ByRef pKubun As String, ByRef pFldName As String, ByRef pAtai As String) As String
        '************************************************************************************************
        '関数名     : XmlFldChk
        '機能       : フィールドの値を設定にそって変換する
        '               ※文字データの変換（小さい文字、全角文字、＊などの扱い）のみ、
        '               フィールド名、入力年月日などは「pAtai」で設定した値がそのままセットされる
        '               例：入力年月日の形式を変更、写真説明の空文字を＊（空白になる場合があるため）
        '               する場合は新規に条件を追加する
        '
        '引数       ： pOya              - IN  測点が親であれば１を設定
        '           ： pKubun            - IN  工事区分
        '           ： pFldName          - IN  フィールド名（大文字で設定すること）
        '                                        半角スペース は''
        '           ： pAtai             - IN  変換処理前の値
        '
        '戻り値     : 変換された値
        '
        '機能説明   : 
        '
        '備考       : 
        '************************************************************************************************}
        Select Case pKubun
            ' pKosh is consulted only in the 改良 branch; every other category ignores it.
            Case "", "新設"
                Select Case pFldName
                    Case "整理番号１", "整理番号２", "整理番号３", "補助番号"
                        XmlFldChk = ""
                    Case Else
                        XmlFldChk = pAtai
                End Select
            Case "改良"
                Select Case pKosh
                    ' These work-type codes under 改良 are treated exactly like a new installation.
                    Case "D019", "D01A", "D01D", "D029", "D02A", "D032"
                        Select Case pFldName
                            Case "整理番号１", "整理番号２", "整理番号３", "補助番号"
                                XmlFldChk = ""
                            Case Else
                                XmlFldChk = pAtai
                        End Select
                    ' From here the rules are identical to the Case Else branch for all other
                    ' categories.
                    Case Else
                        Select Case pFldName
                            Case "整理番号１"
                                If pAtai = "" Then
                                    XmlFldChk = "00000000"
                                Else
                                    XmlFldChk = pAtai
                                End If
                            Case "整理番号２"
                                ' At level 1 the value is always forced to "0000", even when pAtai
                                ' holds a number.
                                Select Case pOya
                                    Case 1
                                        XmlFldChk = "0000"
                                    Case 2
                                        If pAtai = "" Then
                                            XmlFldChk = "0000"
                                        Else
                                            XmlFldChk = pAtai
                                        End If
                                    Case 3
                                        If pAtai = "" Then
                                            XmlFldChk = "0000"
                                        Else
                                            XmlFldChk = pAtai
                                        End If
                                End Select
                            Case "整理番号３"
                                Select Case pOya
                                    Case 1
                                        XmlFldChk = "0000"
                                    Case 2
                                        XmlFldChk = "0000"
                                    Case 3
                                        If pAtai = "" Then
                                            XmlFldChk = "0000"
                                        Else
                                            XmlFldChk = pAtai
                                        End If
                                End Select
                            Case "補助番号"
                                ' The auxiliary number is always "*" in this branch, whatever was
                                ' passed in.
                                XmlFldChk = "*"
                            Case Else
                                XmlFldChk = pAtai
                        End Select
                End Select
            Case Else
                Select Case pFldName
                    Case "整理番号１"
                        If pAtai = "" Then
                            XmlFldChk = "00000000"
                        Else
                            XmlFldChk = pAtai
                        End If
                    Case "整理番号２"
                        Select Case pOya
                            Case 1
                                XmlFldChk = "0000"
                            Case 2
                                If pAtai = "" Then
                                    XmlFldChk = "0000"
                                Else
                                    XmlFldChk = pAtai
                                End If
                            Case 3
                                If pAtai = "" Then
                                    XmlFldChk = "0000"
                                Else
                                    XmlFldChk = pAtai
                                End If
                        End Select
                    Case "整理番号３"
                        Select Case pOya
                            Case 1
                                XmlFldChk = "0000"
                            Case 2
                                XmlFldChk = "0000"
                            Case 3
                                If pAtai = "" Then
                                    XmlFldChk = "0000"
                                Else
                                    XmlFldChk = pAtai
                                End If
                        End Select
                    Case "補助番号"
                        XmlFldChk = "*"
                    Case Else
                        XmlFldChk = pAtai
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Flags media slots 1 through giMDSum that equal riMediaNo or giMDNo. If every slot is
    ''' flagged, it leaves without a dialog. Otherwise it opens frmSelMedia modally with riMediaNo
    ''' as the media to add. Example: giMDSum 2, riMediaNo 1, giMDNo 2 flags both slots and shows
    ''' nothing; with giMDSum 3, slot 3 stays 0 and the dialog appears. A single medium (giMDSum 1)
    ''' or none does nothing.
    ''' </summary>
    Function XmlMultiSet(ByRef riMediaNo As Integer) As Short

        Dim intDBFlg() As Short
        Dim ret As Short
        Dim j As Integer

        If giMDSum = 1 Then
        ElseIf giMDSum > 1 Then

            ret = 0
            ' Sized to giMDSum so indices 1 through giMDSum are valid; index 0 is left unused.
            ReDim intDBFlg(giMDSum)

            For j = 1 To giMDSum
                intDBFlg(j) = 0
                If j = riMediaNo Or j = giMDNo Then
                    intDBFlg(j) = 1
                End If
            Next j

            For j = 1 To giMDSum
                If intDBFlg(j) = 0 Then ret = 1
            Next j

            If ret = 0 Then Exit Function

            ' Replaces whatever cursor the caller set before the modal dialog appears.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            frmSelMedia.giAddMediaNo = riMediaNo
            frmSelMedia.ShowDialog()

        End If

    End Function

    ''' <summary>
    ''' Writes the index file into fsPath and returns True only when the copy completes. It refuses
    ''' the application folder itself and asks before removing an existing index file or OTHRS
    ''' folder. It then rewrites the template from gsAppFPath through Temp.XML, replacing the
    ''' project values line by line.
    ''' </summary>
    Private Function XmlIndexCopy() As Boolean
        Dim fs As New FileSystemObject
        Dim f As File
        Dim ts As TextStream, ts2 As TextStream
        Dim wkstr As String
        Dim wkPath1 As String
        Dim flg As Boolean

        XmlIndexCopy = False
        ' Both sides are lowercased, so "C:\App" and "c:\app" count as the same folder.
        If StrConv(fsPath, VbStrConv.Lowercase) = StrConv(My.Application.Info.DirectoryPath, VbStrConv.Lowercase) Then
            'UPGRADE_WARNING: MsgBox の 取得 の新しい動作について、その他の新しいヘルプをクリックしてください。
            MsgBox("このフォルダに出力することはできません。" & vbCr & vbCr & "違うフォルダを指定してください。", MsgBoxStyle.Exclamation, "ファイル書き込み")
            Exit Function
        End If

        wkPath1 = fsPath

        ' Ensures later concatenations such as wkPath1 & "OTHRS" form a valid path.
        If VB.Right(wkPath1, 1) <> "\" Then
            wkPath1 = wkPath1 & "\"
        End If

        flg = False

        '出力フォルダ内に情報ファイルが存在するか確認する
        If (fs.FileExists(wkPath1 & gsINDEX_XML)) Then
            'UPGRADE_WARNING: MsgBox の 取得 の新しい動作について、その他の新しいヘルプをクリックしてください。
            If (MsgBox("　　　　　　　　事前審査用出力" & vbCr & vbCr & vbCr & "指定したフォルダには、「" & gsINDEX_XML & "」ファイルが存在します。" & vbCr & vbCr & "削除して実行しますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "ファイル書き込み") <> MsgBoxResult.Yes) Then
                ' Declining returns False before anything has been deleted.
                Exit Function
            Else
                flg = True
            End If
        End If

        '出力フォルダ内にOTHRSフォルダが存在するか確認する
        If (fs.FolderExists(wkPath1 & "OTHRS")) Then
            If (MsgBox("　　　　　　　　事前審査用出力" & vbCr & vbCr & vbCr & "指定したフォルダには、「OTHRS」フォルダが存在します。" & vbCr & vbCr & "削除して実行しますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "ファイル書き込み") <> MsgBoxResult.Yes) Then
                Exit Function
            Else
                flg = True
            End If
        End If

        '出力フォルダ内に工事基本情報DTDファイルが存在するか確認する
        If (fs.FileExists(wkPath1 & gsINDE_DTD)) Then
            ' An existing DTD triggers the cleanup without asking the user.
            flg = True
        End If

        ' Cleanup runs only after every prompt shown was accepted, and it removes all three index
        ' variants and all four DTDs, not only the current one.
        If flg Then
            '出力フォルダ内に情報ファイルが存在するか確認する
            If (fs.FileExists(wkPath1 & "INDEX_C.XML")) Then
                fs.DeleteFile(wkPath1 & "INDEX_C.XML")
            End If
            '出力フォルダ内に情報ファイル(工事累計)が存在するか確認する
            If (fs.FileExists(wkPath1 & "INDEX_EC.XML")) Then
                fs.DeleteFile(wkPath1 & "INDEX_EC.XML")
            End If
            '出力フォルダ内に情報ファイル(工事管理)が存在するか確認する
            If (fs.FileExists(wkPath1 & "INDEX_MC.XML")) Then
                fs.DeleteFile(wkPath1 & "INDEX_MC.XML")
            End If
            '出力フォルダ内に工事基本情報DTDファイル(工事完成図書)が存在するか確認する
            If (fs.FileExists(wkPath1 & "INDE_C03.DTD")) Then
                fs.DeleteFile(wkPath1 & "INDE_C03.DTD")
            End If
            '出力フォルダ内に工事基本情報DTDファイル(工事完成図書)が存在するか確認する
            If (fs.FileExists(wkPath1 & "INDE_C04.DTD")) Then
                fs.DeleteFile(wkPath1 & "INDE_C04.DTD")
            End If
            '出力フォルダ内に工事基本情報DTDファイル(工事累計)が存在するか確認する
            If (fs.FileExists(wkPath1 & "IND_EC03.DTD")) Then
                fs.DeleteFile(wkPath1 & "IND_EC03.DTD")
            End If
            '出力フォルダ内に工事基本情報DTDファイル(工事管理)が存在するか確認する
            If (fs.FileExists(wkPath1 & "IND_MC02.DTD")) Then
                fs.DeleteFile(wkPath1 & "IND_MC02.DTD")
            End If
            '出力フォルダ内にOTHRSフォルダが存在するか確認する
            If (fs.FolderExists(wkPath1 & "OTHRS")) Then
                fs.DeleteFolder(wkPath1 & "OTHRS")
            End If
        End If

        ' True overwrites any Temp.XML left from an earlier run.
        ts2 = fs.CreateTextFile(gsAppFPath & "\Temp.XML", True)

        ' The template is read from the application folder, not from the output folder that was
        ' just cleaned.
        ts = fs.OpenTextFile(gsAppFPath & "\" & gsINDEX_XML)
        While Not (ts.AtEndOfStream)
            wkstr = ts.ReadLine()
            ' Matching is by line: a line containing an opening tag is replaced whole by a single
            ' tab-indented element, and a line containing only the closing tag is dropped, so an
            ' element split over lines becomes one line. When both tags share a line, this first
            ' branch wins.
            If VB.InStr(wkstr, "<発注年度>") <> 0 Then
                wkstr = vbTab & "<発注年度>" + gsKoji_year(0) + "</発注年度>"
                ts2.WriteLine(wkstr)
            ElseIf VB.InStr(wkstr, "</発注年度>") <> 0 Then
            ElseIf VB.InStr(wkstr, "<工事番号>") <> 0 Then
                wkstr = vbTab & "<工事番号>" + gsKoji_no(0) + "</工事番号>"
                ts2.WriteLine(wkstr)
            ElseIf VB.InStr(wkstr, "</工事番号>") <> 0 Then
            ElseIf VB.InStr(wkstr, "<工事名称>") <> 0 Then
                ' SecurityElement.Escape turns &, <, >, " and ' into entities so a project name
                ' containing them stays well-formed; the year and project number are written
                ' unescaped.
                wkstr = vbTab & "<工事名称>" + System.Security.SecurityElement.Escape(gsKojiArray(0)) + "</工事名称>"
                ts2.WriteLine(wkstr)
            ElseIf VB.InStr(wkstr, "</工事名称>") <> 0 Then

            ElseIf VB.InStr(wkstr, "<その他フォルダ名>") <> 0 Then
            ElseIf VB.InStr(wkstr, "</その他フォルダ名>") <> 0 Then
            ElseIf VB.InStr(wkstr, "<その他オリジナルフォルダ情報>") <> 0 Or VB.InStr(wkstr, "<その他オリジナルファイルフォルダ情報>") <> 0 Then
            ElseIf VB.InStr(wkstr, "</その他オリジナルフォルダ情報>") <> 0 Or VB.InStr(wkstr, "</その他オリジナルファイルフォルダ情報>") <> 0 Then
            ElseIf VB.InStr(wkstr, "<その他オリジナルファイルフォルダ名>") <> 0 Then
            ElseIf VB.InStr(wkstr, "</その他オリジナルファイルフォルダ名>") <> 0 Then
            ElseIf VB.InStr(wkstr, "<その他オリジナルファイルフォルダ日本語名>") <> 0 Then
            ElseIf VB.InStr(wkstr, "</その他オリジナルファイルフォルダ日本語名>") <> 0 Then
            ElseIf VB.InStr(wkstr, "<請負者名>") <> 0 Then
                ' Index 4 of gsKojiArray is used as the contractor name, escaped the same way.
                wkstr = vbTab & "<請負者名>" + System.Security.SecurityElement.Escape(gsKojiArray(4)) + "</請負者名>"
                ts2.WriteLine(wkstr)
            ElseIf VB.InStr(wkstr, "</請負者名>") <> 0 Then
            Else
                ts2.WriteLine(wkstr)

            End If
        End While

        ' Closing both streams flushes Temp.XML before it is copied.
        ts.Close()
        ts2.Close()
        ts2 = Nothing
        ts = Nothing
        f = fs.GetFile((gsAppFPath & "\Temp.XML"))
        ' -1 is True for the overwrite flag of FileSystemObject's Copy.
        f.Copy(fsPath & "\" & gsINDEX_XML, -1)
        f = Nothing
        XmlIndexCopy = True

    End Function
    ''' <summary>
    ''' Copies each location-map PDF registered for pKoji (IMAGE rows with 種別 3) from the
    ''' application's TEMP folder into OTHRS\ORGnnn\SYOGEN under sequential names. The counter
    ''' advances for every row, even when the source file is missing. Example: of three rows with
    ''' the second file absent, only I001.PDF and I003.PDF are written. With no rows it warns only
    ''' the first time and then sets fiIchizuErr to 1.
    ''' </summary>
    Private Sub XmlIchiSet(ByRef pKoji As String)
        Dim fs As New FileSystemObject
        Dim f As File
        Dim intSmu As Integer
        Dim strFile As String
        Dim OrgPath As String
        Dim rs4 As DAO.Recordset
        Dim sql As String
        Dim strPDFPath As String
        Dim strSrc As String
        Dim mat As String

        ' fiOrgCnt 1 formats as ORG001.
        OrgPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN\"
        'SQL
        sql = "SELECT * FROM IMAGE"
        ' Doubling single quotes keeps a project number containing ' from breaking the SQL
        ' literal.
        sql = sql & " WHERE 工事番号='" & Replace(pKoji, "'", "''") & "'"
        sql = sql & " AND 種別 = 3 "
        ' Cint sorts numerically, so 整理番号１ "10" comes after "9" rather than after "1".
        sql = sql & " ORDER BY Cint(整理番号１)"
        rs4 = gSisetuDB.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)

        If Not rs4.EOF Then
            intSmu = 0

            strPDFPath = "\TEMP\" & pKoji & "\"

            ' "?" is replaced with "_" before ConvStr, because "?" cannot appear in a Windows
            ' path.
            strPDFPath = ConvStr(Replace(strPDFPath, "?", "_", 1, -1, CompareMethod.Text))

            Do Until rs4.EOF

                intSmu = intSmu + 1
                strSrc = gsAppFPath & strPDFPath & ConvStr(rs4.Fields("ファイル名").Value)
                strFile = OrgPath & "I" & VB6.Format(intSmu, "000") & ".PDF"

                If fs.FileExists(strSrc) Then
                    ' The read-only attribute is cleared first so the overwriting copy on the next
                    ' lines does not fail.
                    If System.IO.File.Exists(strFile) Then
                        System.IO.File.SetAttributes(strFile, System.IO.File.GetAttributes(strFile) And Not System.IO.FileAttributes.ReadOnly)
                    End If
                    f = fs.GetFile(strSrc)
                    f.Copy(strFile, -1)
                End If
                rs4.MoveNext()
            Loop

            f = Nothing
        Else

            ' fiIchizuErr suppresses repeated warnings when this routine runs for several
            ' projects.
            If fiIchizuErr = 0 Then
                mat = "工事［" & pKoji & "］の位置図情報が入力されていません。" & vbCrLf & vbCrLf
                mat = mat & "位置図情報の登録を行って下さい。" & vbCrLf & vbCrLf
                MsgBox(mat, vbCritical, "位置図データなし")
            End If
            fiIchizuErr = 1

        End If

        rs4.Close()

    End Sub
    ''' <summary>
    ''' Runs the facility register check and returns True only if the check did not fail (resultCode
    ''' is not 2), it recorded no result items, and the project has a location map. Any exception is
    ''' reported and gives False. The form is re-enabled in every case.
    ''' </summary>
    Private Function ChkDaichoData() As Boolean
        Dim objFS As Scripting.FileSystemObject
        Dim tIni As IniAccess
        Dim SKubun() As String
        Dim KArray() As String

        ChkDaichoData = False

        ' The form stays disabled for the whole check, and any exit from the Try still reaches the
        ' re-enable at the end.
        Me.Enabled = False

        Try
            Dim [eNum] As Integer

            'チェック結果リストを初期化
            gCheckResult = New List(Of CheckResultItem)
            ' Reset before every run so results from a previous check cannot leak into this one.
            gCheckichiResult = False

            objFS = New FileSystemObjectClass

            tIni = New IniAccess(gsSisetuIni, 255)

            ' pShisetuSet fills the category and name arrays; failure leaves the result False.
            If Not pShisetuSet(SKubun, KArray) Then
                Exit Try
            End If

            Dim daichoCount As Integer
            daichoCount = SKubun.Length

            If daichoCount < 1 Then
                Exit Try
            End If

            'チェック結果出力フォルダを指定しなおす
            Dim resultOutputFolder As String
            '基準の場所はテンポラリフォルダにしておく
            resultOutputFolder = System.IO.Path.GetTempPath() & "CheckResult"

            '一旦空にしてから再度作成する
            Try
                ' Deleting and then recreating empties the folder; a failure of either step is
                ' ignored, because the existence test below decides.
                System.IO.Directory.Delete(resultOutputFolder, True)
            Catch ex As Exception
                'エラー扱いにしない
            Finally
            End Try
            Try
                MkDir(resultOutputFolder)
            Catch e As Exception
                'エラー扱いにしない
            Finally
            End Try

            If RTrim(resultOutputFolder) <> "" Then
                If Not objFS.FolderExists(RTrim(resultOutputFolder)) Then
                    'UPGRADE_WARNING: MsgBox の 取得 の新しい動作について、その他の新しいヘルプをクリックしてください。
                    MsgBox("チェック結果出力先が存在しておりません。再度、出力先をご確認ください。", MsgBoxStyle.Exclamation, "チェック結果出力先指定")
                    Exit Try
                End If

                ' The trailing backslash is stripped because later paths append "\Err_log.txt" and
                ' "\Error.csv".
                If VB.Right(resultOutputFolder, 1) = "\" Then
                    gsErrLogPath = VB.Left(resultOutputFolder, Len(resultOutputFolder) - 1)
                    gstrDaichoFilePath = VB.Left(resultOutputFolder, Len(resultOutputFolder) - 1)
                Else
                    gsErrLogPath = resultOutputFolder
                    gstrDaichoFilePath = resultOutputFolder
                End If
            Else
                'UPGRADE_WARNING: MsgBox の 取得 の新しい動作について、その他の新しいヘルプをクリックしてください。
                MsgBox("チェック結果出力先が指定されておりません。", MsgBoxStyle.Exclamation, "チェック結果出力先指定")
                Exit Try
            End If

            ' Forcing 0 makes both following conditions true, so both log files are always created
            ' or truncated empty.
            gintErrWriteFlg = 0

            If gintErrWriteFlg = 0 Or Not (objFS.FileExists(gsErrLogPath & "\Err_log.txt")) Then
                FileOpen(1, gsErrLogPath & "\Err_log.txt", OpenMode.Output)
                FileClose(1)
            End If

            If gintErrWriteFlg = 0 Or Not (objFS.FileExists(gsErrLogPath & "\Error.csv")) Then
                FileOpen(1, gsErrLogPath & "\Error.csv", OpenMode.Output)
                FileClose(1)
            End If

            gintErrCsvFlg = 0

            ' One entry per register category, with every error flag starting at 0.
            ReDim gtypeDataChk(daichoCount - 1)

            For [eNum] = 0 To daichoCount - 1
                gtypeDataChk([eNum]).HyoNo = SKubun([eNum])
                gtypeDataChk([eNum]).KoshuName = KArray([eNum])
                gtypeDataChk([eNum]).NullFlg = 0
                gtypeDataChk([eNum]).CodeFlg = 0
                gtypeDataChk([eNum]).RecFlg = 0
                gtypeDataChk([eNum]).SizeFlg = 0
                gtypeDataChk([eNum]).TypeFlg = 0

            Next [eNum]

            ' The databases open in a fixed order, and each failure closes only those already
            ' opened.
            If Not pPrOpenDB() Then
                Exit Try
            End If
            If Not pSisetuOpenDB() Then
                pPrCloseDB()
                Exit Try
            End If
            If gblnDaichouFlg Then
                If Not pHistoryOpenDB() Then
                    pPrCloseDB()
                    pSisetuCloseDB()
                    Exit Try
                End If
            End If

            frmPrgsDlg.Text = "データチェック"
            frmPrgsDlg.Show()

            frmMain.Enabled = False

            ' メモの出力は行わない
            Dim resultCode As Integer
            ' gblnDaichouFlg selects between ChkDaicho and ChkDataCheck, and also whether the
            ' history database is opened and closed.
            If gblnDaichouFlg Then
                resultCode = ChkDaicho(True)
            Else
                resultCode = ChkDataCheck(True)
            End If

            '位置図が未登録なのを警告用
            Dim sql As String
            Dim rs4 As DAO.Recordset

            sql = "SELECT * FROM IMAGE"
            ' This is the same location-map query as XmlIchiSet, with gsKojiArray(1) as the
            ' project number.
            sql = sql & " WHERE 工事番号='" & Replace(gsKojiArray(1), "'", "''") & "'"
            sql = sql & " AND 種別 = 3 "
            sql = sql & " ORDER BY Cint(整理番号１)"
            rs4 = gSisetuDB.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)

            ' No location-map row sets gCheckichiResult, which alone prevents a True result.
            If rs4.EOF Then
                gCheckichiResult = True
            End If

            rs4.Close()

            frmPrgsDlg.Close()

            frmMain.Enabled = True

            pPrCloseDB()
            pSisetuCloseDB()

            If gblnDaichouFlg Then
                pHistoryCloseDB()
            End If

            If resultCode = 2 Then
                'UPGRADE_WARNING: MsgBox の 取得 の新しい動作について、その他の新しいヘルプをクリックしてください。
                MsgBox("データチェックに失敗しました。", MsgBoxStyle.Critical, "データチェック")
            Else
                ' For example, resultCode 0 with no result items and a registered location map
                ' gives True; one recorded item gives False without a message here.
                If gCheckResult.Count = 0 And Not gCheckichiResult Then
                    ChkDaichoData = True
                End If
            End If

            pSisetuCloseDB()

            '一時作成したチェック結果をクリア
            Try
                ' The temporary result folder is removed once the check has finished.
                System.IO.Directory.Delete(resultOutputFolder, True)
            Catch ex As Exception
                'エラー扱いにしない
            Finally
            End Try

        Catch ex As Exception
            ' On an exception the main form is re-enabled and the databases are closed before the
            ' error is reported.
            frmPrgsDlg.Close()
            frmMain.Enabled = True
            pPrCloseDB()
            pSisetuCloseDB()
            If gblnDaichouFlg Then
                pHistoryCloseDB()
            End If
            MsgBox("データチェックに失敗しました。" & vbCr & vbCr & ex.Message, MsgBoxStyle.Critical, "データチェック")
        Finally
        End Try

        Me.Enabled = True

    End Function

End Class
