' Lets the user tick up to three report kinds and builds the chosen ones into an Excel workbook
' for print preview. The checkbox handler enables the print button only while at least one box is
' ticked. On click, the code confirms with the user, opens three databases and opens f1.xls from
' the application folder in a hidden Excel instance. It then calls Makesheet_Soukatu,
' Makesheet_Itiran and Makesheet_Kihon1 for the ticked boxes, passing the workbook and a shared
' counter. Finally it closes the databases, shows the preview and releases every COM object, with
' a Finally block that closes whatever is still open on any exit path.
Imports Microsoft.office.Interop
Friend Class frmTyouyou2
	Inherits System.Windows.Forms.Form


    Private Sub cbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbBack.Click

        '戻るボタン
        Me.Close()

    End Sub


    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged, Check1.CheckStateChanged, Check3.CheckStateChanged
        '帳票種類のチェックボックスにチェックが入られたら印刷実行ボタン押下可
        If Check1.Checked = True OrElse Check2.Checked = True OrElse Check3.Checked = True Then
            Command1.Enabled = True
        Else
            Command1.Enabled = False
        End If

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        '印刷実行ボタン
        Dim objApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim objBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim objBook2 As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim Sheet As Microsoft.Office.Interop.Excel.Sheets = Nothing
        Dim Sheet2 As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim objBooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim strFoleder As String
        Dim p As Integer
        Dim blnSisetuOpen As Boolean = False
        Dim blnPrOpen As Boolean = False
        Dim blnHistoryOpen As Boolean = False

        ' The same counter p starts at 1 and is handed to each sheet builder in the order Soukatu,
        ' Itiran, Kihon1.
        p = 1

        If (MsgBox("印刷プレビューを表示します。よろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, gstrSystemTitle) = MsgBoxResult.Cancel) Then
            Return
        End If

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Each flag is set only after its open succeeds, so the Finally block closes just the
            ' databases that were opened. A Return here still runs Finally.
            If pSisetuOpenDB() = False Then Return
            blnSisetuOpen = True
            If pPrOpenDB() = False Then Return
            blnPrOpen = True
            If pHistoryOpenDB() = False Then Return
            blnHistoryOpen = True

            strFoleder = My.Application.Info.DirectoryPath

            strFoleder = strFoleder & "\f1.xls"
            ' Dir returns an empty string when the file does not exist. Exit Sub still passes
            ' through Finally, which resets the cursor and closes the databases.
            If Dir(strFoleder, 0) = "" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Excelファイルを正常に開くことができませんでした。", MsgBoxStyle.Critical, gstrSystemTitle)
                Exit Sub
            End If

            objApp = New Microsoft.Office.Interop.Excel.Application
            objApp.Visible = False '入らない

            ' Turning alerts off keeps Excel from asking for confirmation on the sheet deletions
            ' and on closing the book without saving.
            objApp.DisplayAlerts = False

            objBooks = objApp.Workbooks
            objBook = objBooks.Open(strFoleder)

            If Check1.CheckState = CheckState.Checked Then
                If Makesheet_Soukatu(objBook, p) = False Then Exit Sub
            End If

            ' The sheet at index 1 is deleted after each of the three steps whether or not that
            ' box was ticked, so three deletions always happen on a full run.
            Sheet = objBook.Worksheets
            Sheet2 = Sheet.Item(1)
            Sheet2.Delete()

            'COMオブジェクト解放(ワークシート)
            ReleaseCOMObject(Sheet2)
            'COMオブジェクト解放(シート)
            ReleaseCOMObject(Sheet)

            If Check2.CheckState = CheckState.Checked Then
                If Makesheet_Itiran(objBook, p) = False Then Exit Sub
            End If

            Sheet = objBook.Worksheets
            Sheet2 = Sheet.Item(1)
            Sheet2.Delete()

            'COMオブジェクト解放(ワークシート)
            ReleaseCOMObject(Sheet2)
            'COMオブジェクト解放(シート)
            ReleaseCOMObject(Sheet)

            If Check3.CheckState = CheckState.Checked Then
                If Makesheet_Kihon1(objBook, p) = False Then Exit Sub
            End If

            Sheet = objBook.Worksheets
            Sheet2 = Sheet.Item(1)
            Sheet2.Delete()

            'COMオブジェクト解放(ワークシート)
            ReleaseCOMObject(Sheet2)
            'COMオブジェクト解放(シート)
            ReleaseCOMObject(Sheet)

            ' The flags are cleared right after each close so that Finally does not close the same
            ' database twice.
            pPrCloseDB()
            blnPrOpen = False
            pSisetuCloseDB()
            blnSisetuOpen = False
            pHistoryCloseDB()
            blnHistoryOpen = False

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Excel is made visible before the preview so that the preview window can be seen.
            objApp.Visible = True

            Sheet = objBook.Worksheets

            ' The preview is called on the whole Worksheets collection, so every remaining sheet
            ' appears in one preview.
            Sheet.PrintPreview

            'COMオブジェクト解放(ワークシート)
            ReleaseCOMObject(Sheet2)

            ' Closing with False discards the changes, so f1.xls on disk stays as it was.
            objBook.Close(False)

            'COMオブジェクト解放(シート)
            ReleaseCOMObject(Sheet)
            'COMオブジェクト解放(ワークブック)
            ReleaseCOMObject(objBooks)
            ReleaseCOMObject(objBook)

            objApp.Quit()
            'COMオブジェクト解放(エクセルアプリケーション)
            ReleaseCOMObject(objApp)

            'フォーム終了
            Me.Close()

            Exit Sub

        Catch ex As System.Exception
            ' Err オブジェクトの値に応じたエラー処理
            MsgBox("帳票印刷エラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        Finally
            ' The Finally block runs on every exit, including the Returns and Exit Subs above and
            ' after a caught exception.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            If blnPrOpen Then pPrCloseDB()
            If blnSisetuOpen Then pSisetuCloseDB()
            If blnHistoryOpen Then pHistoryCloseDB()

            'COMオブジェクト解放時にエラーが発生するへの対策として
            'COMオブジェクト解放（エクセルブック）しておく
            If objBook IsNot Nothing Then
                objBook.Close(False)
            End If
            'COMオブジェクト解放(ワークシート)
            ReleaseCOMObject(Sheet2)
            'COMオブジェクト解放(シート)
            ReleaseCOMObject(Sheet)
            'COMオブジェクト解放(ワークブック)
            ReleaseCOMObject(objBooks)
            ReleaseCOMObject(objBook)
            If objApp IsNot Nothing Then
                objApp.Quit()
            End If
            'COMオブジェクト解放(エクセルアプリケーション)
            ReleaseCOMObject(objApp)
            objApp = Nothing

        End Try


    End Sub


    Private Sub frmTyouyou2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        TitleBer(Me, False)

        ' The form starts with no box ticked and the button disabled, which matches the rule kept
        ' by the checkbox handler.
        Check1.Checked = False
        Check2.Checked = False
        Check3.Checked = False
        Command1.Enabled = False


    End Sub

End Class
