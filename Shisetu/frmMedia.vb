' Splits an electronic delivery output folder by creating a sibling folder when the disk limit is
' exceeded. Load derives the root and old folder name from gsSelPath, and the write button checks
' the typed name before calling MakeContent. MakeContent moves the ORG folder into the new OTHRS,
' then MakeIndex writes index files for both folders and advances giMDSum. The three form-level
' paths must be set before MakeContent runs.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmMedia
	Inherits System.Windows.Forms.Form

	Dim isInfRoot As String
	Dim isOldDir As String
	Dim isNewDir As String
	
	Private Sub frmMedia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' For "C:\data\WORK01" the default name is "WORK01" and the root is "C:\data".
		tbDir.Text = System.IO.Path.GetFileName(gsSelPath)
		
		isOldDir = tbDir.Text
		
		isInfRoot = System.IO.Path.GetDirectoryName(gsSelPath)
		
		Call TitleBer(Me, False)
		
		' The first media option shows the 700 MB message; any other option shows the 4.7 GB one.
		If frmDataOut._optMedia_0.Checked = True Then
			Label1.Text = "電子納品出力先フォルダのディスク容量が７００ＭＢを超えますので、出力先を分割します。"
		Else
			Label1.Text = "電子納品出力先フォルダのディスク容量が４.７ＧＢを超えますので、出力先を分割します。"
		End If
	End Sub
	
	Private Sub pbWrite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbWrite.Click
        Dim fs As New Scripting.FileSystemObject
		
		isNewDir = tbDir.Text
		
		' If a folder with this name already exists under the same root, a warning is shown and
		' nothing is created.
		If fs.FolderExists(isInfRoot & "\" & isNewDir) = True Then
			Call MsgBox("""" & tbDir.Text & """" & vbCr & vbCr & "は既にあります。" & vbCr & vbCr & "他のフォルダ名を指定して下さい。", MsgBoxStyle.Exclamation, "フォルダ重複")
			Exit Sub
		End If
		
		If MsgBox("現在選択されている工事を" & vbCr & vbCr & """" & isInfRoot & "\" & isNewDir & """" & vbCr & vbCr & "に作成します。", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "電子納品作成") = MsgBoxResult.Yes Then
			Call MakeContent()
		Else
			Exit Sub
		End If
		
	End Sub
	
	
	Private Sub MakeContent()
		Dim fs As New Scripting.FileSystemObject
		Dim fFile As Scripting.File
		
		Dim OldDirPath As String
		Dim NewDirPath As String
		
		Dim opFileName As String
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		Call fs.CreateFolder(isInfRoot & "\" & isNewDir)
		
		NewDirPath = isInfRoot & "\" & isNewDir & "\"
		
		Call fs.CreateFolder(isInfRoot & "\" & isNewDir & "\OTHRS")
		NewDirPath = isInfRoot & "\" & isNewDir & "\OTHRS\"
		
		' giOrgCnt is zero-padded to three digits, so 7 gives "ORG007" under the old folder's
		' OTHRS.
		OldDirPath = isInfRoot & "\" & isOldDir & "\OTHRS\ORG" & VB6.Format(giOrgCnt, "000")
		
		' The destination ends in "\", so ORGnnn is copied inside the new OTHRS; deleting the
		' source afterwards makes this a move.
		Call fs.CopyFolder(OldDirPath, NewDirPath, True)
		
		'原始図フォルダの削除
		Call DeleteDirectory(OldDirPath)
		
		'INDEX.XML
		Call MakeIndex()
		
		'OTHRS.XML
		fFile = fs.GetFile(gsAppFPath & "\OTHRS_ORG.XML")
		Call fFile.Copy(isInfRoot & "\" & isNewDir & "\OTHRS\OTHRS.XML", True)
		
		'OTHRS.DTD
		opFileName = XMLFunc.DTDFile2("OTHRS.XML", isInfRoot & "\" & isNewDir & "\OTHRS\")
		' The name DTDFile2 returns is used both for the source in gsAppFPath and for the copy's
		' name.
		fFile = fs.GetFile(gsAppFPath & "\" & opFileName)
		Call fFile.Copy(isInfRoot & "\" & isNewDir & "\OTHRS\" & opFileName, True)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Call Me.Close()
		
		
	End Sub
	
	Private Sub MakeIndex()
        Dim tfso As New Scripting.FileSystemObject
		Dim fFile As Scripting.File
		Dim tTs As Scripting.TextStream
        Dim tTs2 As Scripting.TextStream
		Dim sLine As String
		
		Dim iIx As Short
		Dim iIy As Short
		
		' Temp.XML is a scratch file that both passes overwrite before each copy.
		tTs2 = tfso.CreateTextFile(gsAppFPath & "\Temp.XML", True, False)
		
        ' The template name is gsINDEX_XML with "." replaced by "_ORG.", so INDEX.XML becomes
        ' INDEX_ORG.XML.
        tTs = tfso.OpenTextFile(gsAppFPath & "\" & ConvStr(Replace(gsINDEX_XML, ".", "_ORG.")), Scripting.IOMode.ForReading, False, Scripting.Tristate.TristateFalse)
		
		iIx = 0
		iIy = 0
		
		Do While tTs.AtEndOfStream = False
			
			sLine = tTs.ReadLine
			
			' Both the media number and the total become giMDSum + 1, so with giMDSum = 1 the new
			' folder is media 2 of 2.
			If InStr(sLine, "<メディア番号>") <> 0 Then
				sLine = vbTab & "<メディア番号>" & giMDSum + 1 & "</メディア番号>"
				Call tTs2.WriteLine(sLine)
			ElseIf InStr(sLine, "<メディア総枚数>") <> 0 Then
				sLine = vbTab & "<メディア総枚数>" & giMDSum + 1 & "</メディア総枚数>"
				Call tTs2.WriteLine(sLine)
			Else
				Call tTs2.WriteLine(sLine)
			End If
			
		Loop 
		
		Call tTs.Close()
		
		Call tTs2.Close()
		tTs = Nothing
		
		tTs2 = Nothing
		
		fFile = tfso.GetFile(gsAppFPath & "\Temp.XML")
		Call fFile.Copy(isInfRoot & "\" & isNewDir & "\" & gsINDEX_XML, True)
		
		
		fFile = tfso.GetFile(gsAppFPath & "\" & gsINDE_DTD)
		Call fFile.Copy(isInfRoot & "\" & isNewDir & "\" & gsINDE_DTD, True)
		
		tTs2 = tfso.CreateTextFile(gsAppFPath & "\Temp.XML", True, False)
		' The old index only gets its total updated and keeps its own media number.
		tTs = tfso.OpenTextFile(isInfRoot & "\" & isOldDir & "\" & gsINDEX_XML, Scripting.IOMode.ForReading, False, Scripting.Tristate.TristateFalse)
		
		Do While tTs.AtEndOfStream = False
			
			sLine = tTs.ReadLine
			
			If InStr(sLine, "<メディア総枚数>") <> 0 Then
				sLine = vbTab & "<メディア総枚数>" & giMDSum + 1 & "</メディア総枚数>"
				Call tTs2.WriteLine(sLine)
			Else
				Call tTs2.WriteLine(sLine)
			End If
			
		Loop 
		
		Call tTs.Close()
		Call tTs2.Close()
		
		tTs = Nothing
		tTs2 = Nothing
		
		
		fFile = tfso.GetFile(gsAppFPath & "\Temp.XML")
		Call fFile.Copy(isInfRoot & "\" & isOldDir & "\" & gsINDEX_XML, True)
		
		fFile = Nothing
		
		' The count is raised only after both files have used giMDSum + 1.
		giMDSum = giMDSum + 1
	End Sub
End Class
