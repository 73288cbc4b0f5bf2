' Lets the user manage the image files for one work selection, shown in two thumbnail viewers
' indexed 1 and 2, one per image kind. Load runs InitThumb and then SetThumb for each kind.
' SetThumb lists the IMAGE rows for gsKoji_no(0) and the gtImgSel fields and shows whichever of
' their files exist in the working folder that MakeFolder builds. Dropped files are checked for
' name, extension and duplicates, and deletions queue files in mstrDelPath. pbSet then deletes the
' queued files and calls EntryImage for each kind whose iUpFlg shows changes, which rewrites that
' kind's rows and copies files into the folder.
Option Strict Off
Option Explicit On
Imports DAO
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Friend Class frmImageThumb
	Inherits System.Windows.Forms.Form
	
	'フォーム上で追加削除した画像のアップフラグ
	Dim iUpFlg(2) As Short
	
	'位置情報のカウント
	Dim iiErr As Short
	
	'表示中サムネールイメージ番号
	Dim mintDispImgNum As Short

    '表示中サムネールイメージ縮小イメージ最大ページ番号
    Dim mintMaxImg(2) As Short
	'選択画像ファイルパス
	Dim mstrFilePath As String
	'選択画像ファイル名
	Dim mstrFileName As String
	'選択画像サムネールイメージ表示番号
	Dim mintImgNumber As Short
	'ビューワOPEN中のサムネールIDX
	Dim mintIdx As Short
	'削除された画像ファイル名格納配列
	Dim mstrDelPath() As String
	''' <summary>
	''' Next free slot in mstrDelPath. Load starts it at 1, so slot 0 is never filled and pbSet
	''' reads slots 1 to mintDelIdx - 1.
	''' </summary>
	Dim mintDelIdx As Short
	
	'SQL文字列リテラル用に単一引用符をエスケープする
	Private Function SqlText(ByVal sValue As String) As String
		' Doubles each single quote so a value can sit inside a quoted Jet SQL literal, e.g. A'B
		' becomes A''B.
		SqlText = Replace(sValue, "'", "''")
	End Function
	
	'機能 :指定されたサムネールイメージのイメージを削除する
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
	Private Function DelImage(ByRef intImgKbn As Short) As Object


		' Only a file in the working folder is queued; a dropped file not yet registered is the
		' user's own and stays. It is removed from disk in pbSet_Click, so going back without
		' registering leaves it in place.
		If mstrFilePath = MakeFolder(CStr(intImgKbn)) Then
			' With mintDelIdx at 1 the first queued path goes to slot 1; ReDim Preserve grows the
			' array one slot per deletion.
			ReDim Preserve mstrDelPath(mintDelIdx)
			mstrDelPath(mintDelIdx) = mstrFilePath & "\" & mstrFileName
			mintDelIdx = mintDelIdx + 1
		End If
		
        ' The item leaves the viewer at once, while the database rows change only when EntryImage
        ' runs.
        ImageKitThumb1(intImgKbn).Delete(mintImgNumber)

        ' Clears the selection so the key and menu handlers act on nothing until SelectFile fires
        ' again.
        mintImgNumber = -1
        iUpFlg(intImgKbn) = iUpFlg(intImgKbn) + 1
        mintMaxImg(intImgKbn) = mintMaxImg(intImgKbn) - 1

        mstrFilePath = ""
        mstrFileName = ""
	End Function
	
	'機能 :登録する
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
	Private Function EntryImage(ByRef pSisetuDB As Database, ByRef intImgKbn As Short) As Object
		Dim ss As Object

        Dim fs As New Scripting.FileSystemObject

        Dim f As Scripting.File

        Dim lCnt As Short

        Dim rs As Recordset

        Dim Sql As String

        Dim strFName As String

        Dim strDPath As String

		'IMGデータを一旦削除
		Sql = "DELETE FROM [IMAGE]"
		' Rows of this kind are deleted and then written back from what the viewer now holds, so
		' removed items lose their rows and the order matches the viewer.
		Sql = Sql & " WHERE [工事番号]='" & SqlText(gsKoji_no(0)) & "'"
		Sql = Sql & " AND [工種番号]='" & SqlText(gtImgSel.tKosh) & "'"
		Sql = Sql & " AND [附図対応番号]='" & SqlText(gtImgSel.tFuzu) & "'"
		Sql = Sql & " AND [整理番号１]='" & SqlText(gtImgSel.tSei1) & "'"
		Sql = Sql & " AND [種別]=" & CStr(intImgKbn)
		
		pSisetuDB.Execute(Sql)

		'保存先フォルダを作成

        strDPath = MakeFolder(CStr(intImgKbn))

		'Imageテーブルをオープン

        Sql = "SELECT * FROM IMAGE"

        ' The whole table is opened only to AddNew the replacement rows; the WHERE filter is
        ' needed only in the DELETE above.
        rs = pSisetuDB.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset)

        ' Runs from 1 to the item count, so an empty viewer adds no rows and leaves strFName
        ' empty.
        For lCnt = 1 To mintMaxImg(intImgKbn)

			' The ThumbArray properties read on the next lines describe the item that
			' ThumbArrayNum points at.
			ImageKitThumb1(intImgKbn).ThumbArrayNum = lCnt
			
			'IMGテーブルに書き込み

            rs.AddNew()
			rs.Fields("工事番号").Value = gsKoji_no(0)
			rs.Fields("工種番号").Value = gtImgSel.tKosh
			rs.Fields("附図対応番号").Value = gtImgSel.tFuzu
			rs.Fields("整理番号１").Value = gtImgSel.tSei1
            rs.Fields("種別").Value = intImgKbn
            rs.Fields("ファイル名").Value = ImageKitThumb1(intImgKbn).ThumbArrayFileName
            rs.Update()

            ' The source is wherever the item was loaded from: the working folder for listed
            ' files, the original folder for dropped ones.
            f = fs.GetFile(ImageKitThumb1(intImgKbn).ThumbArrayPathName & "\" & ImageKitThumb1(intImgKbn).ThumbArrayFileName)

            ' A dropped file is copied into the working folder; one listed from that folder is in
            ' place already, and a copy onto itself fails.
            If ImageKitThumb1(intImgKbn).ThumbArrayPathName <> strDPath Then
                f.Copy(strDPath & "\" & ImageKitThumb1(intImgKbn).ThumbArrayFileName, True)
            End If

            f = Nothing

            strFName = strFName & ",'" & SqlText(ImageKitThumb1(intImgKbn).ThumbArrayFileName) & "' "
		Next lCnt
		
		rs.Close()
        rs = Nothing

        If gblnDaichouFlg = True Then
			'図面一覧テーブルからデータを削除
            Sql = "DELETE FROM [" & gstrZumenTbl & "]"
			Sql = Sql & " WHERE [工事番号]='" & SqlText(gsKoji_no(0)) & "'"
			Sql = Sql & " AND [工種番号]='" & SqlText(gtImgSel.tKosh) & "'"
			Sql = Sql & " AND [附図対応番号]='" & SqlText(gtImgSel.tFuzu) & "'"
			Sql = Sql & " AND [整理番号１]='" & SqlText(gtImgSel.tSei1) & "'"
			
			' The drawing-list rows are split by kind: kind 2 owns rows with drawing code '435'
			' and kind 1 owns every other code.
			If intImgKbn = 2 Then
                Sql = Sql & " AND [図面種別Ｃ]='435'"
            Else
                Sql = Sql & " AND [図面種別Ｃ]<>'435'"
            End If

            ' Mid drops the leading comma, e.g. "'A.JPG' ,'B.JPG' ". Rows whose file is still in
            ' the viewer are kept; with the viewer empty every row of the kind goes.
            If strFName <> "" Then
                Sql = Sql & " AND [ファイル名] NOT IN (" & Mid(strFName, 2) & ")"
            End If

			pSisetuDB.Execute(Sql)
		End If
	End Function
	
	'機能 :データの存在チェックを行う
	'
	'戻り値 :True  データあり
	'       :Flase データなし
	'
	'機能説明 :
	'
	'備考 :
    Public Function ExistCheck() As Boolean
        ' Callers get True in every case.
        ExistCheck = True
    End Function
	
	'機能 :サンブネールの初期設定
	'
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
	Private Sub InitThumb(ByRef ImgKbn As Short)
		' Called once per viewer from Load, before SetThumb fills it; colors are OLE values
		' converted for the control.
		With ImageKitThumb1(ImgKbn)
			.TextColor = ColorTranslator.FromOle(&HFF)
			.TextBackColor = ColorTranslator.FromOle(&HC0C0FF)
			.TextTransparent = False
			.SelectTextColor = ColorTranslator.FromOle(&HFF0000)
			.SelectTextBackColor = ColorTranslator.FromOle(&HFF8080)
			.SelectTextTransparent = False
			.ClearOnLoad = False
			.EnableOLEDrag = False
			.EnableArrowKeys = True
            .ImageSize = 150
        End With
	End Sub

    ''' <summary>
    ''' Builds and creates the working folder gsAppFPath\TEMP\&lt;work
    ''' no&gt;\&lt;kosh&gt;\&lt;fuzu&gt;&lt;sei1&gt;&lt;kind&gt;. With tFuzu "F", tSei1 "3" and kind
    ''' "1", the last level is F31, since the parts join with no separator.
    ''' </summary>
    Function MakeFolder(ByRef sKind As String) As String
        Dim fs As Scripting.FileSystemObject

        Dim sPath, RtnCd As String

        fs = New Scripting.FileSystemObject
        RtnCd = ""

        'Tempディレクトリが存在しない場合作成

        sPath = gsAppFPath & "\TEMP"
        ' FileSystemObject.CreateFolder makes one level only, so each parent is checked and
        ' created in turn from the top down.
        If Not fs.FolderExists(sPath) Then
            fs.CreateFolder(sPath)
        End If
        '工事情報ディレクトリが存在しない場合作成
        sPath = sPath & "\" & gsKoji_no(0)
        If Not fs.FolderExists(sPath) Then
            fs.CreateFolder(sPath)
        End If

        '工種情報ディレクトリが存在しない場合作成
        sPath = sPath & "\" & gtImgSel.tKosh
        If Not fs.FolderExists(sPath) Then
            fs.CreateFolder(sPath)
        End If

        '図面情報ディレクトリが存在しない場合作成
        sPath = sPath & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & sKind

        ' Question marks in the assembled path become underscores before ConvStr; SetThumb and the
        ' drop handler build the same path in the same way, so all three agree.
        sPath = ConvStr(Replace(sPath, "?", "_", 1, -1, CompareMethod.Text))
        If Not fs.FolderExists(sPath) Then
            fs.CreateFolder(sPath)
        End If

        RtnCd = sPath

        MakeFolder = RtnCd
    End Function
	'機能 :サンブネールの表示処理
	'
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
	Private Sub SetThumb(ByRef intImgKbn As Short)

        Dim fs As New Scripting.FileSystemObject

        Dim rsk As Recordset

        Dim FName, FPath As String

        Dim Sql As String

        Dim RecordCount As Short

        Dim Result As Short

        Dim ldum As String

        ' The count and the name list start empty on every refresh.
        iiErr = 0

        ldum = ""

        mintMaxImg(intImgKbn) = 0
        ' A result of 1 from pSisetuOpenDB ends the refresh with the viewer left untouched.
        Result = pSisetuOpenDB()

        If Result = 1 Then
            Exit Sub
        End If

        '工事台帳データから図面情報を取得する
        Sql = "SELECT * FROM [IMAGE]"
        Sql = Sql & " WHERE [工事番号]='" & SqlText(gsKoji_no(0)) & "'"
        Sql = Sql & " AND [工種番号]='" & SqlText(gtImgSel.tKosh) & "'"
        Sql = Sql & " AND [附図対応番号]='" & SqlText(gtImgSel.tFuzu) & "'"
        Sql = Sql & " AND [整理番号１]='" & SqlText(gtImgSel.tSei1) & "'"
        Sql = Sql & " AND [種別]=" & CStr(intImgKbn)
        rsk = gSisetuDB.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset)

        If Not rsk.EOF Then
            ' A DAO dynaset reports its full RecordCount only after moving to the last record;
            ' MoveFirst then returns for the scan.
            rsk.MoveLast()

            RecordCount = rsk.RecordCount

            RecordCount = (Math.Round(RecordCount / 10) + 1) * 10

            rsk.MoveFirst()


            FPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & CStr(intImgKbn) & "\"

            FPath = ConvStr(Replace(FPath, "?", "_", 1, -1, CompareMethod.Text))

            Do Until rsk.EOF

                FName = rsk.Fields("ファイル名").Value

                ' Rows whose file is missing are only counted and left out of the list, so the
                ' viewer shows fewer items than there are rows.
                If Not fs.FileExists(gsAppFPath & FPath & FName) Then
                    iiErr = iiErr + 1
                Else
                    ldum = ldum & ";" & FName
                End If

                rsk.MoveNext()

            Loop

        End If

        rsk.Close()
        rsk = Nothing

        With ImageKitThumb1(intImgKbn)


            .FilePath = gsAppFPath & FPath
            ' FileExt is set to the found names (Mid drops the leading ";"), e.g. ";A.JPG;B.JPG"
            ' gives "A.JPG;B.JPG", before GetFiles loads the folder.
            .FileExt = Mid(ldum, 2)
            .GetFiles()
            .Display()

            ' After display FileExt is reset to the extensions that this kind accepts.
            If intImgKbn = 1 Then
                .FileExt = "JPG;JPEG;P21;TIFF;TIF"

            Else

                .FileExt = "JPG;JPEG"
            End If

        End With

		Result = pSisetuCloseDB()
	End Sub
	
	
	Private Sub cbHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHelp.Click
		SendKeys.Send("{F1}")
	End Sub
	
	'機能 :サムネール表示イメージのイメージ番号を取得する
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub frmImageThumb_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ilRet As Integer

		'施設名 , 工事名 , 工種 , 附図対応番号 , 番号 をセットする

		tbKojiName.Text = gsOrgArray(0)

		tbShisetuName.Text = gtImgSel.tName

        For ilRet = 1 To 2
            iUpFlg(ilRet) = 0
            InitThumb(CShort(ilRet))
            SetThumb(CShort(ilRet))
        Next ilRet
        mintIdx = 1
        mintImgNumber = -1
        mintDelIdx = 1


        TitleBer(Me, False)

        With New IniAccess(gsSisetuIni, 255)

            If VB.StrConv(.GetProfile("Mode", "イメージ作成機能").ToString(), VbStrConv.Uppercase) = "ON" Then
                gblnImageFlg = True
            Else
                gblnImageFlg = False
                pdMount.Visible = False
            End If
        End With

        optChoice(giGazouMode).Checked = True
    End Sub

	
	'機能 :サブネールをクリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImageKitThumb1.DblClick
        ' Opens the file chosen by SelectFile, not one looked up from the clicked viewer.
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)

        Dim fs As Scripting.FileSystemObject

        Dim cnt As Integer

        fs = New Scripting.FileSystemObject

        If fs.FileExists(mstrFilePath & "\" & mstrFileName) = True Then

            ' ShellExecute with the Open verb starts the program the shell has for the file type,
            ' shown normally (1); the result code is not checked.
            cnt = WinApi.ShellExecuteA(Me.Handle.ToInt32, "Open", mstrFilePath & "\" & mstrFileName, "", "", 1)

        End If
    End Sub
	
	'機能 :サブネールにファイルがドロップされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_DropFileInThumb(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_DropFileInThumbEvent) Handles ImageKitThumb1.DropFileInThumb
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)

        Dim ImgCnt As Short

        Dim DeleteFlg As Boolean

        Dim Result As Short

        Dim cnt, Count As Short

        Dim rs As Recordset

        Dim Sql As String

        Dim Msg As String

        Dim sDPath As String

        ImgCnt = 0

        ' Upper-casing lets the extension and character checks, and the name comparisons below,
        ' ignore case.
        eventArgs.fileName = VB.UCase((eventArgs.fileName))

        'ファイル名の桁数チェック

        If Len(eventArgs.fileName) > 12 Then
            ImgCnt = -1
            '拡張子チェック

        ElseIf (optChoice.Item(1).Checked And VB.Right(eventArgs.fileName, 4) <> ".JPG" And VB.Right(eventArgs.fileName, 4) <> ".P21" And VB.Right(eventArgs.fileName, 4) <> ".TIF") Or (optChoice.Item(2).Checked And VB.Right(eventArgs.fileName, 4) <> ".JPG") Then
            ImgCnt = -1
        Else
            ' Checks every character before the four-character extension, e.g. "AB-C.JPG" checks
            ' positions 1 to 4 and fails on "-".
            For cnt = 1 To Len(eventArgs.fileName) - 4

                If InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_", Mid(eventArgs.fileName, cnt, 1)) = 0 Then
                    ImgCnt = -1

                    Exit For

                End If

            Next cnt
        End If

        If ImgCnt <> 0 Then

            ' The code treats the dropped file as already added at mintDispImgNum, so a rejected
            ' drop lowers the count and removes that item.
            mintMaxImg(Index) = mintMaxImg(Index) - 1
            ImageKitThumb1(Index).Delete(mintDispImgNum)

			MsgBox("指定したファイルのファイル名が半角英数字で８文字以内＋拡張子３文字以内の形式となっていません。" & vbCrLf & "ファイル名を修正し再度、行ってください。", MsgBoxStyle.Exclamation, "ファイル名エラー")

            Exit Sub

        End If
		
        ' The drop is counted as a change before the duplicate checks, which take the count back
        ' if they reject it.
        iUpFlg(Index) = iUpFlg(Index) + 1

        sDPath = "\TEMP\" & gsKoji_no(0) & "\" & gtImgSel.tKosh & "\" & gtImgSel.tFuzu & gtImgSel.tSei1 & mintIdx & "\"

        sDPath = ConvStr(Replace(sDPath, "?", "_", 1, -1, CompareMethod.Text))


        Msg = "既に登録されているファイルです。" & vbCr & vbCr & "ファイルを確認して、" & vbCr & vbCr & "再度、登録し直して下さい。"

        Result = pSisetuOpenDB()

        If Result = 1 Then
            Exit Sub
        End If

        Sql = "SELECT [ファイル名] FROM [IMAGE]"
        Sql = Sql & " WHERE [工事番号]='" & SqlText(gsKoji_no(0)) & "'"
        Sql = Sql & " AND [工種番号]='" & SqlText(gtImgSel.tKosh) & "'"
        Sql = Sql & " AND [附図対応番号]='" & SqlText(gtImgSel.tFuzu) & "'"
        Sql = Sql & " AND [整理番号１]='" & SqlText(gtImgSel.tSei1) & "'"
        ' A file of the same name under kind 1 or kind 2 of this selection blocks the drop; kind 3
        ' rows are not considered.
        Sql = Sql & " AND [種別]<>3"
        Sql = Sql & " AND [ファイル名]='" & SqlText(eventArgs.fileName) & "'"

        rs = gSisetuDB.OpenRecordset(Sql, RecordsetTypeEnum.dbOpenDynaset)

        If rs.EOF Then
            DeleteFlg = False
        Else
            DeleteFlg = True
        End If

        ' The rejection undoes the change count, the item count and the added item, in the same
        ' way as a bad file name.
        If DeleteFlg = True Then

            MsgBox(Msg, MsgBoxStyle.Exclamation, "画像ファイル再登録")
            iUpFlg(Index) = iUpFlg(Index) - 1
            mintMaxImg(Index) = mintMaxImg(Index) - 1
            '再ドロップ時は科省番号の前を削除（Page指定の場合）
            ImageKitThumb1(Index).Delete(mintDispImgNum)
            Exit Sub

        End If
        '同一サムネール内の重複登録のチェック

        For Count = 1 To mintMaxImg(Index)
            ' The new item is skipped so that it does not match itself; the loop stops at the
            ' first match found.
            If Count <> mintDispImgNum Then
                ImageKitThumb1(Index).ThumbArrayNum = Count

                If eventArgs.fileName = ImageKitThumb1(Index).ThumbArrayFileName Then
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "画像ファイル再登録")
                    iUpFlg(Index) = iUpFlg(Index) - 1
                    mintMaxImg(Index) = mintMaxImg(Index) - 1
                    '再ドロップ時は科省番号の前を削除（Page指定の場合）
                    ImageKitThumb1(Index).Delete(mintDispImgNum)
                    Exit For
                End If
            End If
        Next Count
    End Sub
	
	'機能 :サブネールを表示する前に、プログレスバーを表示し、パーセントを０から表示する
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_StartLoadFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_StartLoadFileEvent) Handles ImageKitThumb1.StartLoadFile
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)

        ' Loading shows the bar at a fixed halfway mark, since no progress figure is taken from
        ' the event.
        ProgBar.Value = 50

		ProgBar.Visible = True

		' DoEvents lets the bar repaint while the load continues.
		Application.DoEvents()
	End Sub
	
	'機能 :フォルダからファイルを読み込んでサブネールで表示した後にプログレスバーを消す
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_EndLoadFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_EndLoadFileEvent) Handles ImageKitThumb1.EndLoadFile
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)

        ProgBar.Value = 100

        Application.DoEvents()

        ProgBar.Visible = False

        ' These values are what the drop handler and EntryImage rely on, so this handler must run
        ' before them.
        mintDispImgNum = eventArgs.imageNumber

        mintMaxImg(Index) = eventArgs.maxImage

    End Sub
	
	'機能 :キーが押されていた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventargs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_KeyDownEvent) Handles ImageKitThumb1.KeyDownEvent
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)

        ' Acts only while an item is selected. Delete (46) removes it, and Up and Down (38, 40)
        ' move the number by two, e.g. 5 to 3 on Up.
        If mintImgNumber >= 0 Then
			Select Case eventargs.keyCode
				Case 46
                    DelImage(Index)
                    Exit Sub
				Case 38
					' Left and Right (37, 39) move it by one; no limits are applied before
					' SelectImage.
					mintImgNumber = mintImgNumber - 2
				Case 40
					mintImgNumber = mintImgNumber + 2
				Case 37
					mintImgNumber = mintImgNumber - 1
				Case 39
					mintImgNumber = mintImgNumber + 1
			End Select
            ImageKitThumb1(Index).SelectImage(mintImgNumber)
        End If

    End Sub
	
	'機能 :マウスダウン時の処理（メニュー表示用）
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventargs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_MouseDownEvent) Handles ImageKitThumb1.MouseDownEvent
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)


        ' Delete and Open in the popup are enabled only while an item number above zero is
        ' selected.
        If mintImgNumber > 0 Then
			mnuPopup_Del.Enabled = True
			mnuPopup_Disp.Enabled = True
		Else
			mnuPopup_Del.Enabled = False
			mnuPopup_Disp.Enabled = False
		End If
	End Sub
	
	'機能 :サムネールを選択された時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub ImageKitThumb1_SelectFile(ByVal eventSender As System.Object, ByVal eventArgs As AxIMAGEKIT7THUMBLib._IImageKitThumbEvents_SelectFileEvent) Handles ImageKitThumb1.SelectFile
        Dim Index As Short = ImageKitThumb1.GetIndex(eventSender)


        ' A number of 0 or less clears the previous selection in the viewer, and that number is
        ' still stored as the current one below.
        If eventArgs.imageNumber <= 0 Then
			Call ImageKitThumb1(Index).DeSelectImage(mintImgNumber)
		End If
		mstrFilePath = eventArgs.pathName
		mstrFileName = eventArgs.fileName
		mintImgNumber = eventArgs.imageNumber
	End Sub


    '機能 :ポップアップメニューの削除がクリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Public Sub mnuPopup_Del_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPopup_Del.Click
        ' Deletes from the visible viewer given by mintIdx, using the selection held in the shared
        ' fields.
        DelImage(mintIdx)
    End Sub
	
	'機能 :ポップアップメニューの表示がクリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Public Sub mnuPopup_Disp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPopup_Disp.Click
        Dim cnt As Integer

        Dim fs As Scripting.FileSystemObject

        fs = New Scripting.FileSystemObject

        If fs.FileExists(mstrFilePath & "\" & mstrFileName) = True Then

            ' Same shell open as the double click, for the selection stored by SelectFile.
            cnt = WinApi.ShellExecuteA(Me.Handle.ToInt32, "Open", mstrFilePath & "\" & mstrFileName, "", "", 1)

        End If

    End Sub
	
    '機能 :オプションボタンをークリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub optChoice_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optChoice.CheckedChanged
		' CheckedChanged fires for the button losing its check as well, so only the newly checked
		' one runs this.
		If eventSender.Checked Then
            Dim Index As Short = optChoice.GetIndex(eventSender)

            Dim Boolean_Renamed As Boolean

            Dim ibool As Boolean

            Dim ic As Short

			' The selection is cleared in the viewer that is being hidden before mintIdx moves to
			' the new one.
			ibool = ImageKitThumb1(mintIdx).DeSelectImage(mintImgNumber)

            ' Only the viewer whose option is checked stays visible and enabled.
            For ic = 1 To 2

                Boolean_Renamed = optChoice(ic).Checked
                ImageKitThumb1(ic).Enabled = Boolean_Renamed
                ImageKitThumb1(ic).Visible = Boolean_Renamed

            Next ic
            mintIdx = Index
            mintImgNumber = -1
            mstrFilePath = ""
            mstrFileName = ""
        End If
    End Sub
	
	'機能 :戻るボタンをクリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
        Dim ret As Short

        ' Asks only when a kind has unregistered changes; a reply other than Yes (6) keeps the
        ' dialog open.
        If iUpFlg(1) >= 1 Or iUpFlg(2) >= 1 Then
            ret = CType(MsgBox("設定された画像情報があります。" & vbCr & vbCr & "登録せずに戻りますか。", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "未登録確認"), Short)

            If ret <> 6 Then
                Exit Sub
            End If

        End If
		' frmImageSet, hidden while this dialog is open, shows itself again.
		Me.Close()
	End Sub
	
	'機能 :登録ボタンをクリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub pbSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbSet.Click
        Dim fs As New Scripting.FileSystemObject

        Dim f As Scripting.File

        Dim cnt, Result As Short

        Dim ws As DAO.Workspace

        Result = pSisetuOpenDB()

        If Result = 1 Then
            Exit Sub
        End If

        ' The IMAGE and drawing-list statements from EntryImage run within this transaction on the
        ' default workspace.
        ws = DAODBEngine_definst.Workspaces(0)

        ws.BeginTrans()


        ' Queued files are deleted from disk first, so a file that was removed and then dropped
        ' again is copied back in by EntryImage.
        For cnt = 1 To mintDelIdx - 1

            If fs.FileExists(mstrDelPath(cnt)) = True Then

                f = fs.GetFile(mstrDelPath(cnt))
                f.Delete(False)
                f = Nothing
            End If

        Next cnt


        ' Only kinds with changes are rewritten, so the rows and folder of an untouched kind stay
        ' as they are.
        For cnt = 1 To 2

            If iUpFlg(cnt) >= 1 Then
                EntryImage(gSisetuDB, cnt)
            End If

        Next cnt


        ws.CommitTrans()

        ws = Nothing

        Result = pSisetuCloseDB()

        Me.Close()

    End Sub
	
	'機能 :写真登録ボタンをクリックされた時の処理
	'
	'戻り値 :なし
	'
	'機能説明 :
	'
	'備考 :
    Private Sub pdMount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pdMount.Click
        Dim ret As Short

        If iUpFlg(1) >= 1 Or iUpFlg(2) >= 1 Then
            ret = CType(MsgBox("設定された画像情報があります。" & vbCr & vbCr & "登録せずに次の画面に移動しますか。", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "未登録確認"), Short)

            If ret <> 6 Then
                Exit Sub
            End If

        End If
		Me.Close()
		
        ' The visible kind is stored so that the next screen, and this form's next Load, start
        ' with the same option checked.
        giGazouMode = mintIdx
		frmImageMount.ShowDialog()

    End Sub
End Class
