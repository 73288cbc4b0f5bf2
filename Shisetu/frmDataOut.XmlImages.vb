' Copies one work's drawing or photo images from the application's TEMP tree into the numbered ORG
' output folder, then writes an XML index of that folder. XmlImgSet and XmlImgSet_O query the
' IMAGE table by 工事番号, 工種番号, 附図対応番号, 整理番号１ and 種別. They copy each listed file into SYOGEN or
' SYOGEN_O under the work type and pSubDir, in an S_DRAW or S_PHOTO folder chosen by pKind.
' XmlOrgSet walks the same SYOGEN or SYOGEN_O tree, so it lists only what is already there when it
' runs. All three take the output root from fsPath and fiOrgCnt, and they take the source side
' from gsAppFPath.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmDataOut
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    'ORG作成(工事ごと)
    '引数｜工事番号,工種番号、附図対応番号、種別
    '備考｜写真または図面種別により、ORGフォルダへコピー後、Orgのｔｅｍｐイメージをコピー
    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub XmlImgSet(ByRef pKoji As String, ByRef pKosh As String, ByRef pFuzu As String, ByRef pSeiri As String, ByRef pSubDir As String, ByRef pKind As Short)
        Dim ofs As Scripting.FileSystemObject
        ofs = New Scripting.FileSystemObject
        Dim fFrom As Scripting.File

        Dim vRS As DAO.Recordset
        Dim lCnt As Integer
        Dim sStr As String
        Dim sToPath As String
        Dim sFrPath As String
        Dim sSavePath As String
        Dim sFileName As String

        'コピー先パス
        sToPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN\" & pKosh & "\" & pSubDir
        ' Kind 1 goes to S_DRAW and every other kind goes to S_PHOTO. For example, fiOrgCnt 3,
        ' pKosh "K", pSubDir "A" and pKind 2 give fsPath\OTHRS\ORG003\SYOGEN\K\A\S_PHOTO.
        If pKind = 1 Then
            sToPath = sToPath & "\S_DRAW"
        Else
            sToPath = sToPath & "\S_PHOTO"
        End If

        ' Each text key has its single quotes doubled so it can sit inside a quoted SQL literal,
        ' while 種別 is numeric and is appended bare. Ordering by ファイル名 fixes the running numbers
        ' given to the copies.
        sStr = "SELECT * FROM IMAGE"
        sStr = sStr & " WHERE 工事番号='" & Replace(pKoji, "'", "''") & "'"
        sStr = sStr & " AND 工種番号='" & Replace(pKosh, "'", "''") & "'"
        sStr = sStr & " AND 附図対応番号='" & Replace(pFuzu, "'", "''") & "'"
        sStr = sStr & " AND 整理番号１='" & Replace(pSeiri, "'", "''") & "'"
        sStr = sStr & " AND 種別=" & CStr(pKind)
        sStr = sStr & " ORDER BY ファイル名"
        vRS = gSisetuDB.OpenRecordset(sStr, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' Nothing is created or copied when no row matches, so an empty selection leaves no S_DRAW
        ' or S_PHOTO folder behind.
        If vRS.EOF = False Then
            lCnt = 0
            'コピー元
            sSavePath = "\TEMP\" & pKoji & "\" & pKosh & "\" & pFuzu & pSeiri & pKind & "\"
            ' The source folder runs pFuzu, pSeiri and pKind together. For example, work "W", type
            ' "K", pFuzu "F", pSeiri "1" and kind 2 give \TEMP\W\K\F12\. Each '?' becomes '_'
            ' before the result passes through ConvStr.
            sSavePath = ConvStr(Replace(sSavePath, "?", "_", 1, -1, CompareMethod.Text))
            Do While vRS.EOF = False
                lCnt = lCnt + 1
                ' The folder is created once, on the first row. FileSystemObject.CreateFolder
                ' makes only the last level and raises an error if the folder already exists, so
                ' the parent folders must exist and the target must not.
                If lCnt = 1 Then
                    ofs.CreateFolder(sToPath)
                End If
                ' The source file name comes from the current row and passes through ConvStr like
                ' the folder part.
                sFrPath = gsAppFPath & sSavePath & ConvStr(vRS.Fields("ファイル名").Value)
                ' Copies are renamed to pSubDir, a two-digit running count and the upper-cased
                ' last four characters of the source path. For example, the second row with
                ' pSubDir "A" and "pic.jpg" gives A02.JPG.
                sFileName = sToPath & "\" & pSubDir & VB6.Format(lCnt, "00") & UCase(Strings.Right(sFrPath, 4))

                ' A row whose source file is missing is skipped, but its number is still used, so
                ' the copies can have gaps such as A01 then A03.
                If ofs.FileExists(sFrPath) = True Then
                    fFrom = ofs.GetFile(sFrPath)
                    fFrom.Copy(sFileName, True)       '上書きコピー
                End If
                vRS.MoveNext()
            Loop
            fFrom = Nothing
        End If
        vRS.Close()

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    'ORG作成(工事ごと)
    '引数｜工事番号,工種番号、附図対応番号、種別
    '備考｜写真または図面種別により、ORGフォルダへコピー後、Orgのｔｅｍｐイメージをコピー
    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub XmlImgSet_O(ByRef pKoji As String, ByRef pKosh As String, ByRef pFuzu As String, ByRef pSeiri As String, ByRef pSubDir As String, ByRef pKind As Short)
        Dim ofs As Scripting.FileSystemObject
        ofs = New Scripting.FileSystemObject
        Dim fFrom As Scripting.File

        Dim oRec As Scripting.TextStream

        Dim vRS As DAO.Recordset
        Dim lCnt As Integer
        Dim sStr As String
        Dim sToPath As String
        Dim sFrPath As String
        Dim sSavePath As String

        Dim sFileName As String
        Dim sLine As String

        'コピー先パス
        sToPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN_O\" & pKosh & "\" & pSubDir
        ' Same folder layout as XmlImgSet, but under SYOGEN_O instead of SYOGEN.
        If pKind = 1 Then
            sToPath = sToPath & "\S_DRAW"
        Else
            sToPath = sToPath & "\S_PHOTO"
        End If

        '工事をキーとしたレコードがある場合のみ
        sStr = "SELECT * FROM IMAGE"
        sStr = sStr & " WHERE 工事番号='" & Replace(pKoji, "'", "''") & "'"
        sStr = sStr & " AND 工種番号='" & Replace(pKosh, "'", "''") & "'"
        sStr = sStr & " AND 附図対応番号='" & Replace(pFuzu, "'", "''") & "'"
        sStr = sStr & " AND 整理番号１='" & Replace(pSeiri, "'", "''") & "'"
        sStr = sStr & " AND 種別=" & CStr(pKind)
        sStr = sStr & " ORDER BY ファイル名"
        vRS = gSisetuDB.OpenRecordset(sStr, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If vRS.EOF = False Then
            lCnt = 0
            'コピー元
            sSavePath = "\TEMP\" & pKoji & "\" & pKosh & "\" & pFuzu & pSeiri & pKind & "\"
            sSavePath = ConvStr(Replace(sSavePath, "?", "_", 1, -1, CompareMethod.Text))
            Do While vRS.EOF = False
                lCnt = lCnt + 1
                If lCnt = 1 Then
                    ofs.CreateFolder(sToPath)
                    ' FILENAME.TXT is created with overwrite on the first row, beside the copies,
                    ' and stays open until the loop ends.
                    oRec = ofs.CreateTextFile(sToPath & "\" & "FILENAME.TXT", True)
                End If
                sFrPath = gsAppFPath & sSavePath & ConvStr(vRS.Fields("ファイル名").Value)
                ' Unlike XmlImgSet, the copy keeps the file name from the row; the running name is
                ' only recorded in FILENAME.TXT.
                sFileName = sToPath & "\" & ConvStr(vRS.Fields("ファイル名").Value)
                If ofs.FileExists(sFrPath) = True Then
                    fFrom = ofs.GetFile(sFrPath)
                    fFrom.Copy(sFileName, True)       '上書きコピー
                    fFrom = Nothing
                End If
                ' Each line pairs the kept name with the name XmlImgSet would give the same row,
                ' for example "pic.jpg A02.JPG". It is written even when the source file is
                ' missing, so the list follows the rows rather than the copies.
                sLine = ConvStr(vRS.Fields("ファイル名").Value) & " " & pSubDir & VB6.Format(lCnt, "00") & UCase(Strings.Right(sFrPath, 4))
                oRec.WriteLine(sLine)
                vRS.MoveNext()
            Loop
            ' oRec is opened only inside the loop, so it is closed here only when at least one row
            ' was read.
            oRec.Close()
            oRec = Nothing
        End If
        vRS.Close()

    End Sub

    '== 20090316 ORIGINALのXML追加 ==S
    Private Sub XmlOrgSet(ByRef pOpt As Short)
        ' Builds the XML index in Temp.XML in the application folder and then copies it into
        ' place. pOpt 1 selects the SYOGEN tree, ORGnnn.XML and ORGnnn01.DTD. Any other value
        ' selects SYOGEN_O, S_Onnn.XML and S_Onnn01.DTD, where nnn is fiOrgCnt in three digits.
        Dim ofs As Scripting.FileSystemObject
        ofs = New Scripting.FileSystemObject
        Dim fFrom As Scripting.File
        Dim fFroms As Scripting.File

        Dim oRec As Scripting.TextStream
        Dim dFrom As Scripting.Folder
        Dim dFiles As Scripting.Folder
        Dim dTo As Scripting.Folder
        '== 20100205 FileCollection
        Dim foFiles As Scripting.Files
        Dim lCntA As Integer
        Dim sPath As String
        Dim sDir As String

        Dim I As Integer
        Dim J As Integer

        Dim sOrgPath As String

        Dim sSyogen As String

        If pOpt = 1 Then
            sSyogen = "SYOGEN"
        Else
            sSyogen = "SYOGEN_O"
        End If

        ' Temp.XML is rebuilt from scratch on every call because CreateTextFile is told to
        ' overwrite.
        oRec = ofs.CreateTextFile(gsAppFPath & "\Temp.XML", True)
        oRec.WriteLine("<?xml version=""1.0"" encoding=""Shift_JIS""?>")

        '== 20090411 DTDファイル名出力追加 ==S
        If pOpt = 1 Then
            ' The DOCTYPE names the DTD that is placed beside the XML at the end of this method;
            ' for example, fiOrgCnt 3 gives ORG00301.DTD or S_O00301.DTD.
            oRec.WriteLine("<!DOCTYPE orgdata SYSTEM ""ORG" & VB6.Format(fiOrgCnt, "000") & "01.DTD"">")
        Else
            oRec.WriteLine("<!DOCTYPE orgdata SYSTEM ""S_O" & VB6.Format(fiOrgCnt, "000") & "01.DTD"">")
        End If

        oRec.WriteLine("<orgdata DTD_version=""01"">")
        '== 20090411 DTDファイル名出力追加 ==E

        oRec.WriteLine("<道路施設諸元データフォルダ情報>")
        oRec.WriteLine("	<道路施設諸元データフォルダ名>" & sSyogen & "</道路施設諸元データフォルダ名>")
        oRec.WriteLine("	<道路施設諸元データフォルダ日本語名>道路施設諸元データフォルダ名</道路施設諸元データフォルダ日本語名>")
        oRec.WriteLine("</道路施設諸元データフォルダ情報>")

        oRec.WriteLine("<工事の概要>")
        ' gsAppFPath is not involved here; gsOrgArray is read by fixed position. Indexes 0 to 3
        ' fill the summary and service fields, and 4 to 12 fill the contractor and supervisor
        ' fields below.
        oRec.WriteLine("	<概要>" & gsOrgArray(0) & "</概要>")
        '== 20100205 供用／未供用を追加 Start
        oRec.WriteLine("	<供用未供用の別>" & gsOrgArray(1) & "</供用未供用の別>")
        oRec.WriteLine("	<供用予定>")
        oRec.WriteLine("		<供用年>" & gsOrgArray(2) & "</供用年>")
        oRec.WriteLine("		<供用月>" & gsOrgArray(3) & "</供用月>")
        oRec.WriteLine("	</供用予定>")
        '== 20100205 供用／未供用を追加 End
        oRec.WriteLine("</工事の概要>")

        '== 20090813 START------------------------------------------------------------------------------------------------------------------------------------------------
        oRec.WriteLine("<データ作成基礎情報>")

        oRec.WriteLine("	<データ作成者>")
        oRec.WriteLine("		<請負会社>")
        oRec.WriteLine(New String(Chr(9), 3) & "<現場代理人>" & gsOrgArray(4) & "</現場代理人>")
        oRec.WriteLine(New String(Chr(9), 3) & "<主任技術者>" & gsOrgArray(5) & "</主任技術者>")
        oRec.WriteLine(New String(Chr(9), 3) & "<連絡先>")
        oRec.WriteLine(New String(Chr(9), 4) & "<TEL>" & gsOrgArray(6) & "</TEL>")
        oRec.WriteLine(New String(Chr(9), 4) & "<FAX>" & gsOrgArray(7) & "</FAX>")
        oRec.WriteLine(New String(Chr(9), 4) & "<E-Mail>" & gsOrgArray(8) & "</E-Mail>")
        oRec.WriteLine(New String(Chr(9), 3) & "</連絡先>")
        oRec.WriteLine("		</請負会社>")
        oRec.WriteLine("		<監督職員>")
        oRec.WriteLine(New String(Chr(9), 3) & "<監督部署>" & gsOrgArray(9) & "</監督部署>")
        oRec.WriteLine(New String(Chr(9), 3) & "<主任監督員>" & gsOrgArray(10) & "</主任監督員>")
        oRec.WriteLine(New String(Chr(9), 3) & "<監督員>" & gsOrgArray(11) & "</監督員>")
        oRec.WriteLine("		</監督職員>")
        oRec.WriteLine("		<発注担当課長>" & gsOrgArray(12) & "</発注担当課長>")
        oRec.WriteLine("	</データ作成者>")

        lCntA = 0
        Dim sSiteSyub() As String

        '== 20100130 起動パスは一つ --->START
        sDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\" & sSyogen
        ' GetFolder needs the SYOGEN or SYOGEN_O folder to exist. Each of its direct subfolders is
        ' taken as one 道路施設種別, and ReDim Preserve grows sSiteSyub by one per folder. After three
        ' folders, it holds indexes 0 to 2 and lCntA is 3.
        dFrom = ofs.GetFolder(sDir)
        For Each dTo In dFrom.SubFolders
            ReDim Preserve sSiteSyub(lCntA)
            sSiteSyub(lCntA) = dTo.Name
            lCntA = lCntA + 1
        Next

        oRec.WriteLine("	<データ作成対象施設>")

        Dim boFlag As Boolean

        ' sSiteSyub is never dimensioned when no subfolder exists, so boFlag guards every later
        ' use of it. With no kinds, a single empty 道路施設種別 element is written instead.
        If lCntA = 0 Then
            boFlag = False
        Else
            boFlag = True
        End If

        If boFlag = True Then
            For lCntA = 0 To sSiteSyub.Length - 1
                oRec.WriteLine("		<道路施設種別>" & sSiteSyub(lCntA) & "</道路施設種別>")
            Next
        Else
            oRec.WriteLine("		<道路施設種別></道路施設種別>")
        End If
        oRec.WriteLine("	</データ作成対象施設>")
        oRec.WriteLine("</データ作成基礎情報>")

        '<<表記 20090813 ------------------------------------------------------------------------------------------------------------------------------------------------
        If boFlag = True Then
            ' One サブフォルダ情報 block is written per kind, in the order SubFolders returned them, and
            ' the folder name serves as both the name and the Japanese name.
            For lCntA = 0 To UBound(sSiteSyub)

                oRec.WriteLine("<道路施設諸元サブフォルダ情報>")

                oRec.WriteLine("	<道路施設諸元サブフォルダ名>" & sSiteSyub(lCntA) & "</道路施設諸元サブフォルダ名>")
                oRec.WriteLine("	<道路施設諸元サブフォルダ日本語名>" & sSiteSyub(lCntA) & "</道路施設諸元サブフォルダ日本語名>")

                '== 20091002 --->START
                sDir = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\" & sSyogen & "\" & sSiteSyub(lCntA)
                dFrom = ofs.GetFolder(sDir)
                For Each dTo In dFrom.SubFolders
                    ' Each individual facility folder inside a kind is looked up by name in fsSNo.
                    ' The index J found there also picks the entries of fsName and fsKubun written
                    ' just below.
                    For I = 0 To fsSNo.Length - 1
                        If dTo.Name = fsSNo(I) Then
                            J = I
                            Exit For
                        End If
                    Next

                    oRec.WriteLine("	<個別道路施設諸元サブフォルダ>")
                    oRec.WriteLine("		<個別道路施設諸元サブフォルダ名>" & fsSNo(J) & "</個別道路施設諸元サブフォルダ名>")
                    oRec.WriteLine("		<個別道路施設諸元サブフォルダ日本語名>" & fsSNo(J) & "</個別道路施設諸元サブフォルダ日本語名>")

                    oRec.WriteLine("		<道路施設情報>")
                    oRec.WriteLine(New String(Chr(9), 3) & "<道路施設名称>" & fsName(J) & "</道路施設名称>")
                    oRec.WriteLine(New String(Chr(9), 3) & "<工事区分>" & fsKubun(J) & "</工事区分>")
                    oRec.WriteLine("		</道路施設情報>")

                    sOrgPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\" & sSyogen & "\" & sSiteSyub(lCntA) & "\" & fsSNo(J)
                    oRec.WriteLine("		<道路施設基本データ詳細情報>")
                    ' Only files directly in the facility folder are listed as basic data files;
                    ' files inside its S_DRAW and S_PHOTO subfolders are listed separately below.
                    dFiles = ofs.GetFolder(sOrgPath)
                    foFiles = dFiles.Files

                    If foFiles.Count > 0 Then
                        For Each fFroms In foFiles
                            oRec.WriteLine(New String(Chr(9), 3) & "<道路施設基本データファイル名>" & fFroms.Name & "</道路施設基本データファイル名>")
                        Next
                    End If
                    oRec.WriteLine("		</道路施設基本データ詳細情報>")

                    sOrgPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\" & sSyogen & "\" & sSiteSyub(lCntA) & "\" & fsSNo(J) & "\S_DRAW"

                    '== 20090925 S_DRAW / S_PHOTO
                    If ofs.FolderExists(sOrgPath) = True Then
                        dFiles = ofs.GetFolder(sOrgPath)
                        foFiles = dFiles.Files

                        If foFiles.Count > 0 Then
                            oRec.WriteLine("		<図面フォルダ>")
                            oRec.WriteLine(New String(Chr(9), 3) & "<図面フォルダ名>S_DRAW</図面フォルダ名>")
                            oRec.WriteLine(New String(Chr(9), 3) & "<図面フォルダ日本語名>図面フォルダ</図面フォルダ日本語名>")
                            For Each fFroms In foFiles
                                oRec.WriteLine(New String(Chr(9), 3) & "<図面ファイル名>" & fFroms.Name & "</図面ファイル名>")
                            Next
                            oRec.WriteLine("		</図面フォルダ>")
                        End If
                    End If

                    sOrgPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\" & sSyogen & "\" & sSiteSyub(lCntA) & "\" & fsSNo(J) & "\S_PHOTO"
                    ' Same rule as for S_DRAW, applied to S_PHOTO with the photo tags.
                    If ofs.FolderExists(sOrgPath) = True Then
                        dFiles = ofs.GetFolder(sOrgPath)
                        foFiles = dFiles.Files

                        If foFiles.Count > 0 Then
                            oRec.WriteLine("		<写真フォルダ>")
                            oRec.WriteLine(New String(Chr(9), 3) & "<写真フォルダ名>S_PHOTO</写真フォルダ名>")
                            oRec.WriteLine(New String(Chr(9), 3) & "<写真フォルダ日本語名>写真フォルダ</写真フォルダ日本語名>")
                            For Each fFroms In foFiles
                                oRec.WriteLine(New String(Chr(9), 3) & "<写真ファイル名>" & fFroms.Name & "</写真ファイル名>")
                            Next
                            oRec.WriteLine("		</写真フォルダ>")
                        End If
                    End If
                    oRec.WriteLine("	</個別道路施設諸元サブフォルダ>")
                Next
                dFrom = Nothing

                '== 20091002 --->END

                oRec.WriteLine("</道路施設諸元サブフォルダ情報>")
            Next
        Else
            ' With no kinds, the block is still written with an empty individual-folder element,
            ' so the document keeps the same outline.
            oRec.WriteLine("<道路施設諸元サブフォルダ情報>")
            oRec.WriteLine("	<個別道路施設諸元サブフォルダ></個別道路施設諸元サブフォルダ>")
            oRec.WriteLine("</道路施設諸元サブフォルダ情報>")
        End If
        '<<表記 20090813 ------------------------------------------------------------------------------------------------------------------------------------------------

        oRec.WriteLine("<備考/>")

        oRec.WriteLine("</orgdata>")

        ' The stream is closed before Temp.XML is fetched and copied below, so the copy gets the
        ' finished file.
        oRec.Close()
        oRec = Nothing
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        'ORG工事コピー
        '備考｜起動PATHのTemp.XMLファイルを目的のPATHにコピー
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        fFrom = ofs.GetFile(gsAppFPath & "\Temp.XML")
        ' pOpt 1 puts the XML at the ORG folder's root as ORGnnn.XML; otherwise it goes inside
        ' SYOGEN_O as S_Onnn.XML. For example, fiOrgCnt 3 gives ORG003.XML or SYOGEN_O\S_O003.XML.
        If pOpt = 1 Then
            sPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\ORG" & VB6.Format(fiOrgCnt, "000") & ".XML"
        Else
            sPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN_O\S_O" & VB6.Format(fiOrgCnt, "000") & ".XML"
        End If
        fFrom.Copy(sPath, True)       '上書きコピー

        If pOpt = 1 Then
            sPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\ORG" & VB6.Format(fiOrgCnt, "000") & "01.DTD"
        Else
            sPath = fsPath & "\OTHRS\ORG" & VB6.Format(fiOrgCnt, "000") & "\SYOGEN_O\S_O" & VB6.Format(fiOrgCnt, "000") & "01.DTD"
        End If
        ' The DTD is copied from ORG99901.DTD in the application folder only when the target is
        ' absent, so an existing DTD is kept. Both pOpt cases use that same source file.
        If ofs.FileExists(sPath) = False Then
            fFrom = ofs.GetFile(gsAppFPath & "\ORG99901.DTD")
            fFrom.Copy(sPath, True)       '上書きコピー
        End If
        dFrom = Nothing
        foFiles = Nothing
        fFrom = Nothing
    End Sub

    '== 20090316 ORIGINALのXML追加 ==E
End Class
