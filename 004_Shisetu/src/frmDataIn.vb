Option Strict Off
Option Explicit On
''' <summary>
''' Chooses the existing delivery data to read: a folder holding one folder of CSV files per
''' 表番号 (gsSelPath), or with [Sisetu] FileSpec = 1 a text file of CF/DM/DT lines
''' (gKsjFilePath). Opened with PFlgKizonData = 1 for all kinds, where frmShubetuSelect reads
''' them; opened with PFlgKizonData = 0 for the kind giOyaPos, which it reads itself.
''' </summary>
Friend Class frmDataIn
    Inherits System.Windows.Forms.Form

    Private Sub frmDataIn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim SP As String

        SP = ConvStr(gsSelPath)
        If RTrim(SP) = "" Or System.IO.Directory.Exists(SP) = False Then
            SP = CurDir()
        End If
        drvRead.Drive = SP
        dirRead.Path = SP

        If giInputFlg = 1 Then
            Label1.Text = "既存データのファイルを指定して下さい。"
        Else
            Label1.Text = "既存データのフォルダを指定して下さい。"
            filRead.Visible = False
        End If
        Call TitleBer(Me, False)
    End Sub

    Private Sub drvRead_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles drvRead.SelectedIndexChanged
        Try
            dirRead.Path = drvRead.Drive
        Catch ex As Exception
            drvRead.Drive = dirRead.Path
        End Try
    End Sub

    Private Sub dirRead_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirRead.Change
        filRead.Path = dirRead.Path
    End Sub

    Private Sub pbRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbRun.Click
        Dim lCnt As Integer

        If giInputFlg = 1 Then
            If filRead.SelectedIndex < 0 Then
                MsgBox("読み込むファイルを選択して下さい。", MsgBoxStyle.Exclamation, "既存データ読込")
                Exit Sub
            End If
            gKsjFilePath = dirRead.Path & "\" & filRead.Items(filRead.SelectedIndex)
        Else
            gsSelPath = dirRead.DirList(dirRead.DirListIndex)
        End If

        If PFlgKizonData = 0 Then
            ' One kind: pick its facilities and read them here.
            ReDim gMichiKey(0)
            glSisetuCnt = 0
            Me.Hide()
            If frm2002_1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Me.Show()
                Exit Sub
            End If
            For lCnt = 0 To UBound(gMichiKey, 1)
                glSisetuCnt = lCnt
                frmMsg.ShowDialog()
            Next
            MsgBox("読み込み処理が完了しました。", MsgBoxStyle.Information)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
        Me.Close()
    End Sub

    Private Sub frmDataIn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closed without reading: nothing is read.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then PFlgKizonData = 0
    End Sub
End Class
