' Builds a plain-text summary of the data check results from the global results and the project
' info array, and shows it in the text box when the form opens. It can also export that same text
' to PDF through Excel. The output button splits the text box contents back into lines and writes
' each line into column A of a template workbook stored beside the executable. It sets fonts by
' line kind and then exports the workbook as PDF. Both the display and the PDF come from the text
' box, so the line-matching font rules depend on the exact wording built at load time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class frmDataOutCheck
	
    Private Sub frmDataOutCheck_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim strkekka As String

        ' チェック結果文字列作成
        strkekka = ""

        strkekka = strkekka & "チェック結果総括" & vbCrLf
        strkekka = strkekka & "発注年度：" & gsKojiArray(2) & "年" & vbCrLf
        strkekka = strkekka & "工事番号：" & gsKojiArray(1) & vbCrLf
        strkekka = strkekka & "工事名称：" & gsKojiArray(0) & vbCrLf
        strkekka = strkekka & "発注者　：" & gsKojiArray(3) & vbCrLf
        strkekka = strkekka & "受注者　：" & gsKojiArray(4) & vbCrLf
        strkekka = strkekka & "チェックプログラム：道路施設基本データ作成システム Ver." & gAppVer & vbCrLf

        ' The error total is the sum of every message across all sheet results, plus one when the
        ' location-map flag is set. For example, two sheets with 3 and 1 messages and the flag set
        ' give 5.
        Dim lngErrCnt As Integer = 0
        For i As Integer = 0 To gCheckResult.Count - 1
            lngErrCnt += gCheckResult(i).CheckMsg.Count
        Next
        If gCheckichiResult Then
            lngErrCnt += 1
        End If

        strkekka = strkekka & "'---------------------------------------------------------------------------------" & vbCrLf
        strkekka = strkekka & "道路施設基本データのチェック結果　：" & vbCrLf
        strkekka = strkekka & "　【エラー】　" & CStr(lngErrCnt) & "件" & vbCrLf
        strkekka = strkekka & "'---------------------------------------------------------------------------------" & vbCrLf

        ' The detail section appears only when the total is above zero. Once it appears, every
        ' sheet gets a header block, even a sheet with no messages.
        If lngErrCnt > 0 Then

            strkekka = strkekka & vbCrLf
            strkekka = strkekka & vbCrLf
            strkekka = strkekka & vbCrLf
            strkekka = strkekka & "道路施設基本データ チェック結果詳細" & vbCrLf

            For i As Integer = 0 To gCheckResult.Count - 1
                ' A blank line separates consecutive sheet blocks but is not added before the
                ' first one.
                If i > 0 Then
                    strkekka = strkekka & vbCrLf
                End If
                strkekka = strkekka & "'---------------------------------------------------------------------------------" & vbCrLf
                strkekka = strkekka & "道路施設台帳ファイル：" & gCheckResult(i).BookName & vbCrLf
                strkekka = strkekka & "シート：" & gCheckResult(i).SheetName & vbCrLf
                strkekka = strkekka & "'---------------------------------------------------------------------------------" & vbCrLf
                For j As Integer = 0 To gCheckResult(i).CheckMsg.Count - 1
                    strkekka = strkekka & gCheckResult(i).CheckMsg.Item(j) & vbCrLf
                Next
            Next

            If gCheckichiResult Then
                ' The blank separator is added only when sheet blocks come before the location-map
                ' block.
                If gCheckResult.Count > 0 Then
                    strkekka = strkekka & vbCrLf
                End If
                strkekka = strkekka & "'---------------------------------------------------------------------------------" & vbCrLf
                strkekka = strkekka & "位置図ファイル：I001.PDF" & vbCrLf
                strkekka = strkekka & "'---------------------------------------------------------------------------------" & vbCrLf
                strkekka = strkekka & "位置図ファイルが未登録です。" & vbCrLf
            End If
        End If

        ' The PDF export reads this text back, so it is the only copy of the report.
        tbkekka.Text = strkekka

    End Sub

    Private Sub pbOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbOutput.Click

        ' PDFファイルの保存
        Dim SaveFileDialog1 As New SaveFileDialog

        With SaveFileDialog1
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            .Filter = "PDFファイル (*.pdf)|*.pdf"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim fname As String = SaveFileDialog1.FileName

            ' If the dialog is cancelled, nothing is written.
            SavePDFFile(fname)

        End If

        SaveFileDialog1 = Nothing

    End Sub

    Private Sub SavePDFFile(ByVal FileName As String)

        ' PDFファイルを保存する
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        ' Each COM object is held in its own variable so that it can be released explicitly, both
        ' on success and in Finally if a step fails partway.
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim rng As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim fnt As Microsoft.Office.Interop.Excel.Font = Nothing
        Dim xlBooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlBook1 As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlSheets As Microsoft.Office.Interop.Excel.Sheets = Nothing

        Dim strKekkaArray() As String

        Try

            Dim strFileName As String
            strFileName = My.Application.Info.DirectoryPath & "\チェック結果総括.xlsx"

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Dir returns an empty string when the template is missing, so the routine stops
            ' before any Excel instance is started.
            If Dir(strFileName) = "" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Excelファイルを正常に開くことができませんでした。", MsgBoxStyle.Critical, gstrSystemTitle)
                Exit Sub
            End If

            xlApp = New Excel.Application
            xlApp.Visible = False
            ' The hidden instance is kept from raising its own prompts during opening and export.
            xlApp.DisplayAlerts = False

            xlBooks = xlApp.Workbooks
            xlBook1 = xlBooks.Open(strFileName)
            xlSheets = xlBook1.Worksheets
            ws = DirectCast(xlSheets.Item("チェック結果総括"), Microsoft.Office.Interop.Excel.Worksheet)

            ' The text ends with CrLf, so the last element is empty and lands in one extra blank
            ' cell. Line i goes to cell A(i+1).
            strKekkaArray = Split(Me.tbkekka.Text, vbCrLf)

            For i As Integer = 0 To strKekkaArray.Length - 1

                rng = ws.Range("A" & i + 1)
                rng.Value = strKekkaArray(i)
                fnt = rng.Font
                ' Only these two exact title strings get 16pt, so they must match the strings
                ' built at load. Divider lines get 9.5pt and every other line gets 10.5pt.
                If strKekkaArray(i) = "チェック結果総括" Or strKekkaArray(i) = "道路施設基本データ チェック結果詳細" Then
                    fnt.Name = "ＭＳ ゴシック"
                    fnt.Size = 16
                ElseIf InStr(strKekkaArray(i), "-----------------") > 0 Then
                    fnt.Name = "ＭＳ ゴシック"
                    fnt.Size = 9.5
                Else
                    fnt.Name = "ＭＳ ゴシック"
                    fnt.Size = 10.5
                End If

                ' The font and range are released on each iteration so that per-cell references do
                ' not pile up over long reports.
                ReleaseCOMObject(fnt)
                ReleaseCOMObject(rng)

            Next

            ' The whole workbook is exported. With print areas not ignored, the template's page
            ' setup decides what appears on each page.
            xlBook1.ExportAsFixedFormat(Excel.XlFixedFormatType.xlTypePDF, filename:=FileName, Quality:=Excel.XlFixedFormatQuality.xlQualityStandard, IncludeDocProperties:=True, IgnorePrintAreas:=False, From:=Type.Missing, [To]:=Type.Missing, OpenAfterPublish:=False)

            ReleaseCOMObject(ws)
            ReleaseCOMObject(xlSheets)
            ReleaseCOMObject(xlBook1)
            ReleaseCOMObject(xlBooks)

            xlApp.Quit()
            ReleaseCOMObject(xlApp)

            ' The form closes only after a successful export. On an exception it stays open behind
            ' the error message.
            Me.Close()

        Catch ex As Exception
            MsgBox("帳票印刷エラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical, Nothing)
        Finally

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            If Not xlBook1 Is Nothing Then
                ' The template is closed without saving, so the written lines never persist into
                ' the template file.
                xlBook1.Close(SaveChanges:=False)
            End If

            ReleaseCOMObject(rng)

            ReleaseCOMObject(ws)
            ReleaseCOMObject(xlSheets)
            ReleaseCOMObject(xlBook1)
            ReleaseCOMObject(xlBooks)

            If Not xlApp Is Nothing Then
                ' Quit is also reached when an error occurred before the export, so that the
                ' hidden Excel process ends.
                xlApp.Quit()
            End If

            ReleaseCOMObject(xlApp)
            xlApp = Nothing

        End Try

    End Sub

    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click

        Me.Close()

    End Sub

End Class
