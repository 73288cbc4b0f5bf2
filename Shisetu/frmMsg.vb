Option Strict Off
Option Explicit On
''' <summary>
''' Reads the facility gMichiKey(glSisetuCnt) of the kind giOyaPos from the existing data into
''' the facility and history databases, showing the progress, and closes when done.
''' </summary>
Friend Class frmMsg
    Inherits System.Windows.Forms.Form

    ' Shown comes once in a form's life and a closed dialog is only hidden, so the read is posted
    ' each time the dialog shows; it then runs inside the dialog's own loop.
    Private Sub frmMsg_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf mRead))
    End Sub

    Private Sub mRead()
        Dim lRet As Integer
        Dim i As Integer
        Dim sDir As String

        With gMichiKey(glSisetuCnt)
            lblSisetu.Text = gsOyaSisetuName(giOyaPos) & "　" & .Rosen & "　" & .GenkyuC & "　" & .SeiriNo1
        End With
        Me.Refresh()

        ' glRecordMax is the number of data lines of the facility, the divisor of the progress.
        If giInputFlg = 1 Then
            glRecordMax = Get_ChushutuSisetuCount(gsOyaSisetuName(giOyaPos))
            For i = 0 To giKoTableSu - 1
                glRecordMax = glRecordMax + Get_ChushutuSisetuCount(gsKoSisetuName(i))
            Next
            If glRecordMax = 0 Then glRecordMax = 1
            lRet = Save_SisetuInfo()
        Else
            sDir = gsSelPath & "\" & Microsoft.VisualBasic.Left(gsOyaTableName(giOyaPos), 4)
            glRecordMax = 0
            For Each f As String In System.IO.Directory.GetFiles(sDir)
                glRecordMax = glRecordMax + Get_ChushutuSisetuCntXml(f)
            Next
            If glRecordMax = 0 Then glRecordMax = 1
            lRet = Save_SisetuXml(sDir)
        End If

        Call pPrCloseDB()
        Call pSisetuCloseDB()
        Call pHistoryCloseDB()

        ' -1: the read failed, -2: the user cancelled at a duplicate.
        If lRet = -1 Then
            MsgBox("既存データの読み込みでエラーが発生しました。", MsgBoxStyle.Critical, "既存データ読込")
        End If
        ' Not Close: Mono ignores it while the dialog that opened this one is still the active form.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
