' Converts date text between free-form or Japanese-era input and compact digit strings, counts
' parent facility records, sums or deletes directory trees, and turns null-like values into
' strings. S_CHG_DATE rewrites its ByRef string in one of two directions: parsing typed input into
' digits, or formatting stored digits for display. Every text step in that parsing passes through
' ConvStr. GetOyaSisetuCount opens the facility database, adds up a count from each parent table
' for the current construction number, and then closes it. DeleteDirectory clears read-only flags
' down the whole tree before deleting it recursively.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Module Module6

    '日付フィールドを変換(Frm局所の同じソースを変更すること)
    Public Sub S_CHG_DATE(ByVal date_type As Integer, _
                          ByVal disp_format As String, _
                          ByRef StrData As String)
        ' TmpStrData is the working copy. StrData stays untouched until the final assignment, so
        ' any failing branch can restore the caller's original text by copying StrData back.
        Dim TmpStrData As String = ""
        Dim MyArry() As String
        TmpStrData = StrData '現在の値

        ' Case 0 parses input into the stored digit form and case 1 formats stored digits for
        ' display. Any other date_type, or any unmatched disp_format, writes the value back
        ' unchanged.
        Select Case date_type
            Case 0

                Select Case disp_format
                    Case "1999"
                        '年度対応
                        TmpStrData = ConvStr(Replace(TmpStrData, "年", ""))
                        ' Stripping 年 and 度 leaves the bare era and number, so "平成元年度" becomes
                        ' "平成元".
                        TmpStrData = ConvStr(Replace(TmpStrData, "度", ""))

                        ' Without any era marker the stripped text is kept as it is, so "2020年"
                        ' becomes "2020" with no range check.
                        If InStr(TmpStrData, "明治") > 0 Or InStr(TmpStrData, "大正") > 0 Or _
                            InStr(TmpStrData, "昭和") > 0 Or InStr(TmpStrData, "平成") > 0 Or _
                            InStr(TmpStrData, "令和") > 0 Or InStr(TmpStrData, "明") > 0 Or _
                            InStr(TmpStrData, "大") > 0 Or InStr(TmpStrData, "昭") > 0 Or _
                            InStr(TmpStrData, "平") > 0 Or InStr(TmpStrData, "令") > 0 Or _
                            InStr(TmpStrData, "M") > 0 Or InStr(TmpStrData, "T") > 0 Or _
                            InStr(TmpStrData, "S") > 0 Or InStr(TmpStrData, "H") > 0 Or _
                            InStr(TmpStrData, "R") > 0 Or InStr(TmpStrData, "Ｍ") > 0 Or _
                            InStr(TmpStrData, "Ｔ") > 0 Or InStr(TmpStrData, "Ｓ") > 0 Or _
                            InStr(TmpStrData, "Ｈ") > 0 Or InStr(TmpStrData, "Ｒ") > 0 Then

                            ' Eras are tested in this order and the first match wins. Each one
                            ' accepts the full name, its first kanji, or a Latin letter in half-
                            ' or full-width form.
                            If InStr(TmpStrData, "明治") > 0 Or InStr(TmpStrData, "明") > 0 Or _
                                InStr(TmpStrData, "M") > 0 Or InStr(TmpStrData, "Ｍ") > 0 Then
                                TmpStrData = ConvStr(Replace(TmpStrData, "明治", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "明", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "M", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "Ｍ", ""))
                                ' 元 marks the first year of an era, so it becomes 1 before the
                                ' numeric check; "明治元" therefore yields 1868.
                                TmpStrData = ConvStr(Replace(TmpStrData, "元", "1"))
                                ' Narrowing turns full-width digits into half-width ones so that
                                ' IsNumeric and CInt accept them.
                                TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)
                                If IsNumeric(TmpStrData) = False Then
                                    TmpStrData = StrData
                                ElseIf CInt(TmpStrData) < 1 Or CInt(TmpStrData) > 45 Then
                                    TmpStrData = StrData
                                Else
                                    ' The offset is one less than the first year, so 明治45 maps to
                                    ' 1912.
                                    TmpStrData = CStr(CInt(TmpStrData) + 1867)
                                End If

                            ElseIf InStr(TmpStrData, "大正") > 0 Or InStr(TmpStrData, "大") > 0 Or _
                                InStr(TmpStrData, "T") > 0 Or InStr(TmpStrData, "Ｔ") > 0 Then
                                TmpStrData = ConvStr(Replace(TmpStrData, "大正", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "大", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "T", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "Ｔ", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "元", "1"))
                                TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)
                                If IsNumeric(TmpStrData) = False Then
                                    TmpStrData = StrData
                                ElseIf CInt(TmpStrData) < 1 Or CInt(TmpStrData) > 15 Then
                                    TmpStrData = StrData
                                Else
                                    ' 大正15 maps to 1926.
                                    TmpStrData = CStr(CInt(TmpStrData) + 1911)
                                End If

                            ElseIf InStr(TmpStrData, "昭和") > 0 Or InStr(TmpStrData, "昭") > 0 Or _
                                    InStr(TmpStrData, "S") > 0 Or InStr(TmpStrData, "Ｓ") > 0 Then
                                TmpStrData = ConvStr(Replace(TmpStrData, "昭和", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "昭", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "S", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "Ｓ", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "元", "1"))
                                TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)
                                If IsNumeric(TmpStrData) = False Then
                                    TmpStrData = StrData
                                ElseIf CInt(TmpStrData) < 1 Or CInt(TmpStrData) > 64 Then
                                    TmpStrData = StrData
                                Else
                                    ' 昭和64 maps to 1989.
                                    TmpStrData = CStr(CInt(TmpStrData) + 1925)
                                End If

                            ElseIf InStr(TmpStrData, "平成") > 0 Or InStr(TmpStrData, "平") > 0 Or _
                                InStr(TmpStrData, "H") > 0 Or InStr(TmpStrData, "Ｈ") > 0 Then
                                TmpStrData = ConvStr(Replace(TmpStrData, "平成", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "平", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "H", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "Ｈ", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "元", "1"))
                                TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)
                                If IsNumeric(TmpStrData) = False Then
                                    TmpStrData = StrData
                                ElseIf CInt(TmpStrData) < 1 Or CInt(TmpStrData) > 99 Then
                                    TmpStrData = StrData
                                Else
                                    TmpStrData = CStr(CInt(TmpStrData) + 1988)
                                End If
                                '令和対応
                            ElseIf InStr(TmpStrData, "令和") > 0 Or InStr(TmpStrData, "令") > 0 Or _
                                InStr(TmpStrData, "R") > 0 Or InStr(TmpStrData, "Ｒ") > 0 Then
                                TmpStrData = ConvStr(Replace(TmpStrData, "令和", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "令", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "R", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "Ｒ", ""))
                                TmpStrData = ConvStr(Replace(TmpStrData, "元", "1"))
                                TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)

                                If IsNumeric(TmpStrData) = False Then
                                    TmpStrData = StrData
                                ElseIf CInt(TmpStrData) < 1 Or CInt(TmpStrData) > 99 Then
                                    TmpStrData = StrData
                                Else
                                    ' 令和5 maps to 2023.
                                    TmpStrData = CStr(CInt(TmpStrData) + 2018)
                                End If
                            End If
                        End If


                    Case "199901"
                        ' Every year separator becomes "/" and 月 is dropped, so "2023年4月" and
                        ' "2023.4" both become "2023/4".
                        TmpStrData = ConvStr(Replace(TmpStrData, "年", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, ".", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, "．", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, "／", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, "月", ""))
                        TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)

                        ' A purely numeric string such as "202304" has no separator to split on,
                        ' so the original text is kept.
                        If IsNumeric(TmpStrData) = False Then
                            MyArry = Split(TmpStrData, "/")
                            ' Exactly one "/" is required. Day 01 is appended so that IsDate can
                            ' check the year and month, and this rejects "2023/13".
                            If UBound(MyArry) = 1 Then
                                If IsDate(TmpStrData & "/01") = False Then
                                    TmpStrData = StrData
                                Else
                                    ' "2023/4/01" is formatted as "202304", giving a zero-padded
                                    ' six-digit year and month.
                                    TmpStrData = VB6.Format(TmpStrData & "/01", "YYYYMM")
                                End If
                            Else
                                TmpStrData = StrData
                            End If
                        Else
                            TmpStrData = StrData
                        End If


                    Case "19990101"
                        TmpStrData = ConvStr(Replace(TmpStrData, "年", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, ".", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, "．", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, "／", "/"))
                        ' 月 becomes a separator here and 日 is dropped, so "2023年4月5日" becomes
                        ' "2023/4/5".
                        TmpStrData = ConvStr(Replace(TmpStrData, "月", "/"))
                        TmpStrData = ConvStr(Replace(TmpStrData, "日", ""))

                        TmpStrData = StrConv(TmpStrData, VbStrConv.Narrow)

                        If IsNumeric(TmpStrData) = False Then
                            MyArry = Split(TmpStrData, "/")
                            ' Exactly two "/" separators are required before IsDate checks the
                            ' whole date.
                            If UBound(MyArry) = 2 Then
                                If IsDate(TmpStrData) = False Then
                                    TmpStrData = StrData
                                Else
                                    ' "2023/4/5" is stored as "20230405".
                                    TmpStrData = VB6.Format(TmpStrData, "YYYYMMDD")
                                End If
                            Else
                                TmpStrData = StrData
                            End If
                        Else
                            TmpStrData = StrData
                        End If

                End Select

            Case 1
                Select Case disp_format
                    Case "1999"
                        ' The stored value must be a numeric Western year; anything else is
                        ' returned as it was given.
                        If IsNumeric(TmpStrData) = False Then
                            TmpStrData = StrData
                            '令和対応
                        ElseIf CInt(TmpStrData) < 2099 And CInt(TmpStrData) > 2019 Then
                            ' Subtraction binds tighter than &, so the year number is computed
                            ' before it is joined to the text.
                            TmpStrData = "令和" & CInt(TmpStrData) - 2018 & "年"
                        ElseIf CInt(TmpStrData) = 2019 Then
                            TmpStrData = "令和元年"
                        ElseIf CInt(TmpStrData) < 2019 And CInt(TmpStrData) > 1989 Then
                            TmpStrData = "平成" & CInt(TmpStrData) - 1988 & "年"
                        ElseIf CInt(TmpStrData) = 1989 Then
                            TmpStrData = "平成元年"
                        ElseIf CInt(TmpStrData) < 1989 And CInt(TmpStrData) > 1926 Then
                            TmpStrData = "昭和" & CInt(TmpStrData) - 1925 & "年"
                        ElseIf CInt(TmpStrData) = 1926 Then
                            TmpStrData = "昭和元年"
                        ElseIf CInt(TmpStrData) < 1926 And CInt(TmpStrData) > 1912 Then
                            TmpStrData = "大正" & CInt(TmpStrData) - 1911 & "年"
                        ElseIf CInt(TmpStrData) = 1912 Then
                            TmpStrData = "大正元年"
                        ElseIf CInt(TmpStrData) < 1912 And CInt(TmpStrData) > 1868 Then
                            TmpStrData = "明治" & CInt(TmpStrData) - 1867 & "年"
                        ElseIf CInt(TmpStrData) = 1868 Then
                            TmpStrData = "明治元年"
                        Else
                            ' Years before 1868, or from 2099 on, keep the original text.
                            TmpStrData = StrData
                        End If

                    Case "199901"
                        If IsNumeric(TmpStrData) = False Then
                            TmpStrData = StrData
                        ElseIf IsDate(Left(TmpStrData, 4) & "/" & Mid(TmpStrData, 5, 2) & "/01") = False Then
                            TmpStrData = StrData
                        Else
                            ' The "YYYY.M" pattern drops the month's leading zero, so "202304" is
                            ' displayed as "2023.4".
                            TmpStrData = VB6.Format(Left(TmpStrData, 4) & "/" & Mid(TmpStrData, 5, 2) & "/01", "YYYY.M")
                        End If

                    Case "19990101"
                        If IsNumeric(TmpStrData) = False Then
                            TmpStrData = StrData
                        Else
                            ' The value is read as YYYYMMDD, so "20230405" is checked as
                            ' "2023/04/05" and then shown as "2023.4.5".
                            If IsDate(Left(TmpStrData, 4) & "/" & _
                                      Mid(TmpStrData, 5, 2) & "/" & _
                                      Mid(TmpStrData, 7, 2)) = False Then
                                TmpStrData = StrData
                            Else
                                TmpStrData = VB6.Format(Left(TmpStrData, 4) & "/" & _
                                                Mid(TmpStrData, 5, 2) & "/" & _
                                                Mid(TmpStrData, 7, 2), "YYYY.M.D")
                            End If
                        End If

                End Select
        End Select

        ' Results reach the caller only here, as either the converted text or whatever a failing
        ' branch restored.
        StrData = TmpStrData

    End Sub

    ''' <summary>
    ''' Adds up the rows matching the current construction number in every parent table listed in
    ''' gsOyaTableName, up to giOyaTableSu. It returns 0 when the database cannot be opened.
    ''' </summary>
    Public Function GetOyaSisetuCount() As Integer

        '施設DBから親施設総数を返す
        '              17/02/28　　　　　　
        Dim i As Integer
        Dim strSQL As String
        Dim WsTotal As Integer
        Dim wRecordset As DAO.Recordset

        WsTotal = 0
        ' The return value is set to 0 before the open attempt, so the early exit below returns 0.
        GetOyaSisetuCount = WsTotal

        ' gSisetuDB is usable only after pSisetuOpenDB succeeds. The matching pSisetuCloseDB runs
        ' only on this success path.
        If Not pSisetuOpenDB() Then
            Exit Function
        End If

        For i = 0 To giOyaTableSu - 1

            strSQL = "SELECT COUNT(*) AS REC_CNT FROM [" & gsOyaTableName(i) & "] "
            ' Single quotes in the construction number are doubled so the value stays inside the
            ' SQL string literal.
            strSQL = strSQL & " WHERE [工事番号] = '" & Replace(gsKojiArray(1), "'", "''") & "'"

            wRecordset = gSisetuDB.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)

            ' Each table's count is added to the total, so tables with 3 and 5 matching rows
            ' return 8.
            If wRecordset.EOF = False Then
                WsTotal = WsTotal + CInt(wRecordset.Fields(0).Value)
            End If

            wRecordset.Close()
        Next i
        GetOyaSisetuCount = WsTotal

        Call pSisetuCloseDB()


    End Function

    '指定したディレクトリ以下のファイルの合計サイズを取得する
    Public Function GetDirectoryFileSize(ByVal stDirPath As String) As Long
        ' Wraps the path in a DirectoryInfo and hands it to the recursive overload.
        Return GetDirectoryFileSize(New System.IO.DirectoryInfo(stDirPath))
    End Function

    'ディレクトリ以下のファイルの合計サイズを取得する
    '※ディレクトリが多いと時間がかかる
    Public Function GetDirectoryFileSize(ByVal hDirectoryInfo As System.IO.DirectoryInfo) As Long

        Dim lngTotalSize As Long = 0 '合計サイズ
        Dim hFileInfo As System.IO.FileInfo '処理対象ファイル
        Dim hSubDirectoryInfo As System.IO.DirectoryInfo 'サブディレクトリ
        Dim lngReturnFileSize As Long 'サブディレクトリから取得した合計サイズ
        'カレントのディレクトリ内のファイル分の合計
        For Each hFileInfo In hDirectoryInfo.GetFiles
            ' Only files directly in this directory are counted here, using Length in bytes.
            lngTotalSize = lngTotalSize + hFileInfo.Length
        Next
        'サブディレクトリ分の合計
        For Each hSubDirectoryInfo In hDirectoryInfo.GetDirectories

            ' Each subdirectory is summed recursively, so the result is this directory's own files
            ' plus the total of every subtree.
            lngReturnFileSize = GetDirectoryFileSize(hSubDirectoryInfo)
            lngTotalSize = lngTotalSize + lngReturnFileSize
        Next

        GetDirectoryFileSize = lngTotalSize

    End Function

    'ディレクトリごと削除
    Public Sub DeleteDirectory(ByVal dir As String)
        ' The read-only flags are cleared first so that read-only entries do not stop the
        ' recursive Delete(True).
        Dim dirInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(dir)

        '読み取り専用属性を外す
        RemoveReadonlyAttribute(dirInfo)

        ' 再帰的に削除
        dirInfo.Delete(True)
    End Sub

    '指定されたディレクトリ以下にある読み取り専用属性を解除
    Public Sub RemoveReadonlyAttribute(ByVal dirInfo As System.IO.DirectoryInfo)
        '自分自身が読み取り専用属性の場合は解除
        If (dirInfo.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
            ' Setting Normal replaces every attribute flag, not only ReadOnly, so hidden or system
            ' flags are cleared as well.
            dirInfo.Attributes = System.IO.FileAttributes.Normal
        End If

        'ディレクトリにあるファイルの読み取り専用属性を解除
        For Each f As System.IO.FileInfo In dirInfo.GetFiles()
            ' Only files that carry the ReadOnly bit are rewritten; the others keep their
            ' attributes.
            If (f.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                f.Attributes = System.IO.FileAttributes.Normal
            End If
        Next

        'サブディレクトリにも読み取り専用属性を解除
        For Each d As System.IO.DirectoryInfo In dirInfo.GetDirectories()
            ' The walk goes depth-first through every subdirectory, so nested read-only files are
            ' cleared before the caller deletes the tree.
            RemoveReadonlyAttribute(d)
        Next
    End Sub

    '文字の変換（ヌルを空白長で返す）
    Public Function ConvStr(Expression) As String
        ' Nothing, DBNull and the empty string all give "". Anything else goes through CStr, and
        ' if that conversion throws, the exception is swallowed and "" is returned.
        Dim Ws As String = ""

        Try
            If IsNothing(Expression) = True Then
                Ws = ""
            ElseIf IsDBNull(Expression) = True Then
                Ws = ""
            ElseIf "".Equals(Expression) = True Then
                Ws = ""
            Else
                Ws = CStr(Expression)
            End If
        Catch ex As Exception

        End Try

        ConvStr = Ws

    End Function

    Friend Structure CheckResultItem
        Friend BookName As String
        Friend SheetName As String
        ''' <summary>
        ''' As a structure field, this list starts as Nothing, so it has to be created with New
        ''' before messages can be added.
        ''' </summary>
        Friend CheckMsg As List(Of String)
    End Structure

    Public Structure typeDaichoKey
        Public Rosen As String
        Public GenkyuC As String
        Public SeiriNo1 As String
        Public DataKbnC As String
        Public FuzuNo As String
    End Structure

    Public Structure typeKoshuChk
        Public HyoNo As String
        Public KoshuName As String
        Public NullFlg As Integer
        Public CodeFlg As Integer
        Public RecFlg As Short
        Public TypeFlg As Integer
        Public SizeFlg As Integer
    End Structure

    Public Structure udt親
        Public Var地建C As Object
        Public Var地建 As Object
        Public Var事務所C As Object
        Public Var事務所 As Object
        Public Var出張所C As Object
        Public Var出張所 As Object
        Public Var補助番号 As Object
    End Structure


End Module
