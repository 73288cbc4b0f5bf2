Option Strict Off
Option Explicit On
''' <summary>
''' Chooses the existing delivery data to read: a folder holding one folder of CSV files per
''' 表番号 (gsSelPath), or with [Sisetu] FileSpec = 1 a text file of CF/DM/DT lines
''' (gKsjFilePath), each made from the program's own delivery output where that is chosen.
''' Opened with PFlgKizonData = 1 for all kinds, where frmShubetuSelect reads them; opened with
''' PFlgKizonData = 0 for the kind giOyaPos, which it reads itself.
''' </summary>
Friend Class frmDataIn
    Inherits System.Windows.Forms.Form

    Private Sub frmDataIn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim SP As String

        ' Mono keeps the result of a dialog's last showing: this one starts without a result.
        Me.DialogResult = System.Windows.Forms.DialogResult.None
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

        If giInputFlg = 1 And filRead.SelectedIndex < 0 Then
            MsgBox("読み込むファイルを選択して下さい。", MsgBoxStyle.Exclamation, "既存データ読込")
            Exit Sub
        End If
        Try
            If giInputFlg = 1 Then
                gKsjFilePath = mTextWork(dirRead.Path, filRead.Items(filRead.SelectedIndex))
            Else
                gsSelPath = mFolderWork(dirRead.DirList(dirRead.DirListIndex))
            End If
        Catch ex As Exception
            MsgBox("既存データ読込：既存データの準備でエラーが発生しました。(" & ex.Message & ")", MsgBoxStyle.Critical)
            Exit Sub
        End Try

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

    ''' <summary>
    ''' The delivery output (frmDataOut) keeps each facility in a folder of its own under
    ''' OTHRS\ORGnnn\SYOGEN_O\工種番号\: its tables' CSV files, and its images under S_DRAW and S_PHOTO.
    ''' SYOGEN_O is read, not SYOGEN: it keeps 整理番号１..３ (the keys the facilities are picked by),
    ''' the values as the databases hold them and the images under the names the 図面類 rows give.
    ''' Every SYOGEN_O in the chosen folder (one per medium) is gathered into TEMP\DataIn laid out as
    ''' Save_SisetuXml reads it: 工種番号\*.CSV, the images in 工種番号\IMAGE. A folder holding no
    ''' SYOGEN_O is read as it is.
    ''' </summary>
    Private Function mFolderWork(ByVal sDir As String) As String
        Dim sWork As String = gsAppFPath & "\TEMP\DataIn"
        Dim sKoshu As String
        Dim sSyogen() As String = System.IO.Directory.GetDirectories(sDir, "SYOGEN_O", System.IO.SearchOption.AllDirectories)

        If System.IO.Path.GetFileName(sDir) = "SYOGEN_O" Then sSyogen = {sDir}
        If sSyogen.Length = 0 Then Return sDir
        If System.IO.Directory.Exists(sWork) Then System.IO.Directory.Delete(sWork, True)
        For Each sSyo As String In sSyogen
            For Each sKoshuDir As String In System.IO.Directory.GetDirectories(sSyo)
                sKoshu = sWork & "\" & System.IO.Path.GetFileName(sKoshuDir)
                System.IO.Directory.CreateDirectory(sKoshu & "\IMAGE")
                For Each sSisetu As String In System.IO.Directory.GetDirectories(sKoshuDir)
                    For Each f As String In System.IO.Directory.GetFiles(sSisetu)
                        System.IO.File.Copy(f, sKoshu & "\" & System.IO.Path.GetFileName(f), True)
                    Next
                    For Each sImage As String In System.IO.Directory.GetDirectories(sSisetu)
                        For Each f As String In System.IO.Directory.GetFiles(sImage)
                            System.IO.File.Copy(f, sKoshu & "\IMAGE\" & System.IO.Path.GetFileName(f), True)
                        Next
                    Next
                Next
            Next
        Next
        Return sWork
    End Function

    ''' <summary>
    ''' The text delivery output (frmDataOut.DataOut, *.dsj) begins with a KT line per 工事 and puts a
    ''' DM line before every DT line. Save_SisetuInfo reads a file that begins with a CF line and
    ''' names a table in a DM line once before its DT lines (after each DM line the next DT line of
    ''' the facility clears its rows of that table). The copy in TEMP\DataIn gets a CF line (file
    ''' number 1) and leaves out a DM line that repeats the DM line before it.
    ''' </summary>
    Private Function mTextWork(ByVal sDir As String, ByVal sName As String) As String
        Dim sWork As String = gsAppFPath & "\TEMP\DataIn"
        Dim sLine As String
        Dim sDM As String = ""
        Dim fIn As Integer
        Dim fOut As Integer

        System.IO.Directory.CreateDirectory(sWork)
        sWork = sWork & "\" & sName
        fIn = FreeFile()
        FileOpen(fIn, sDir & "\" & sName, OpenMode.Input)
        fOut = FreeFile()
        FileOpen(fOut, sWork, OpenMode.Output)
        PrintLine(fOut, "CF,"""",""1""")
        Do While Not EOF(fIn)
            sLine = LineInput(fIn)
            If sLine <> sDM Then PrintLine(fOut, sLine)
            If Microsoft.VisualBasic.Left(sLine, 3) = "DM," Then sDM = sLine
        Loop
        FileClose(fIn)
        FileClose(fOut)
        Return sWork
    End Function

    Private Sub pbBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbBack.Click
        Me.Close()
    End Sub

    Private Sub frmDataIn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closed without reading: nothing is read.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then PFlgKizonData = 0
    End Sub
End Class
