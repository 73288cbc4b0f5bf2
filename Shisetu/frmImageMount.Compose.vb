' Builds one JPG from up to four loaded source images. It starts with a white 1864×1164 canvas in
' ImgWork at 180 dpi. Each ImgGazou image is scaled to fit a cell picked by mintGazouFlg and the
' cmbPattern index, then layered onto the canvas. In the two-sheet mode, characters from
' txtComment are drawn around the images. After saving into the folder that MakeFolder returns,
' every image and caption is cleared and the thumbnail browsers are reset. Separate helpers fill
' the source browser from a folder dialog, keep captions within 18 full-width characters, and work
' out the next two-character serial from the database.
Option Strict Off
Option Explicit On

Partial Friend Class frmImageMount
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナ生成コード "
#End Region

	''' <summary>
	''' Runs only after ChkInputKomoku passes. The source images must already be loaded into
	''' ImgGazou. If a layering call fails, only the canvas is freed and the handler returns before
	''' the save and the cleanup at its end.
	''' </summary>
	Private Sub pbRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pbRun.Click
		
		Dim i As Short
        Dim wFileName As String
        Dim wMaxInspection As Short
        Dim wC As Integer
        Dim wPrevWidth, wPrevHeight, wWidth, wHeight As Integer
        Dim lngX As Integer
        ' mX and mY hold each image's paste position on the canvas. Index i matches ImgGazou(i)
        ' and txtComment(i), and ReDim(3) gives slots 0 to 3.
        Dim mX(), mY() As Integer

        ReDim mX(3)
        ReDim mY(3)

        Dim Bairitu As Double
        Dim wPitch As Integer
        Dim ret As Boolean
        Dim strFolder As String
        Dim dblWidth() As Integer
        Dim dblHeight() As Integer

        ' Despite their names these are Integer arrays. They hold each image's width and height
        ' after scaling, and the caption placement below reads them again.
        ReDim dblWidth(3)
        ReDim dblHeight(3)

        '入力チェック
        If ChkInputKomoku() = False Then
            Exit Sub
        End If

        ' The current folder is restored after saving; ChDir with the full path takes the drive
        ' with it.
        wFileName = CurDir()

        '合成画像用に白の画像を作成
        With ImgWork
            ' All of the layout arithmetic depends on this size. In two-sheet mode a cell is
            ' 1864/2-45 = 887 wide and 1164/2-75 = 507 high.
            .ImageHandle = .CreateImage(1864, 1164, 1, 255, 255, 255)
            .Xdpi = 180
            .Ydpi = 180
            ' GetImageType is called here and before each read of ImageWidth or ImageHeight in
            ' this handler.
            .SetDpi()
            .GetImageType()
        End With

        '出力先フォルダの作成
        If mintGazouFlg = 2 Then
            strFolder = MakeFolder("2")

            ' wMaxInspection is the index of the last image used. Patterns 1 and 6 use one image,
            ' 2 uses two, 3 and 4 use three, and 5 uses four. Any other index leaves it at 0.
            Select Case cmbPattern.SelectedIndex
                Case 1, 6
                    wMaxInspection = 0
                Case 2
                    wMaxInspection = 1
                Case 3, 4
                    wMaxInspection = 2
                Case 5
                    wMaxInspection = 3
            End Select

            wWidth = CInt(ImgWork.ImageWidth / 2 - 45)
            wHeight = CInt(ImgWork.ImageHeight / 2 - 75)

            For i = 0 To wMaxInspection
                With ImgGazou(i)
                    .GetImageType()
                    dblWidth(i) = .ImageWidth
                    dblHeight(i) = .ImageHeight
                End With

                ' Choosing the smaller of the two ratios makes the image fit the cell both ways
                ' and keeps its aspect. A 1600×1200 image gives 507/1200 = 0.4225 against 887/1600
                ' = 0.554, so it becomes 676×507.
                If wHeight / dblHeight(i) > wWidth / dblWidth(i) Then
                    Bairitu = wWidth / dblWidth(i)
                Else
                    Bairitu = wHeight / dblHeight(i)
                End If

                ' In this mode any ratio other than 1 resizes the image, so small images are
                ' enlarged as well. The one-sheet branch only ever shrinks.
                If Bairitu <> 1 Then
                    dblWidth(i) = CInt(dblWidth(i) * Bairitu)
                    dblHeight(i) = CInt(dblHeight(i) * Bairitu)
                    With ImgGazou(i)
                        ret = .Effect.Resize(dblWidth(i), dblHeight(i), True)
                    End With
                End If
            Next

            ' wWidth*2+90 equals 1864 and wHeight*2+150 equals 1164, so these formulas centre on
            ' the whole canvas. A 676-wide image gets X = (1864-676)/2 = 594. Pattern 6 has no
            ' case, so its image stays at (0, 0).
            Select Case cmbPattern.SelectedIndex
                Case 1
                    '貼付開始位置 X =（(書込み幅×２＋Ｘ方向の空白)－(写真の幅)）／ ２
                    '            Y =（(書込み高さ×２＋Ｙ方向の空白)－(写真の高さ)）／２
                    mX(0) = CInt(((wWidth * 2 + 90) - dblWidth(0)) / 2)
                    mY(0) = CInt(((wHeight * 2 + 150) - dblHeight(0)) / 2)

                ' Image 0 is right-aligned to x = 917 and image 1 starts at x = 947, leaving a
                ' 30-pixel gutter around the centre. Both are centred vertically.
                Case 2
                    mX(0) = wWidth + 30 - dblWidth(0)
                    mY(0) = CInt(((wHeight * 2 + 150) - dblHeight(0)) / 2)
                    mX(1) = wWidth + 60
                    mY(1) = CInt(((wHeight * 2 + 150) - dblHeight(1)) / 2)

                ' One image is centred horizontally on top, with its bottom at y = wHeight+60 =
                ' 567. The other two sit below from y = 597, on either side of the same vertical
                ' gutter.
                Case 3
                    mX(0) = CInt(((wWidth * 2 + 90) - dblWidth(0)) / 2)
                    mY(0) = wHeight + 60 - dblHeight(0)
                    mX(1) = wWidth + 30 - dblWidth(1)
                    mY(1) = wHeight + 90
                    mX(2) = wWidth + 60
                    mY(2) = wHeight + 90

                ' Two images sit above the horizontal gutter, bottom-aligned at 567. The third is
                ' centred below, from y = 597.
                Case 4
                    mX(0) = wWidth + 30 - dblWidth(0)
                    mY(0) = wHeight + 60 - dblHeight(0)
                    mX(1) = wWidth + 60
                    mY(1) = wHeight + 60 - dblHeight(1)
                    mX(2) = CInt(((wWidth * 2 + 90) - dblWidth(2)) / 2)
                    mY(2) = wHeight + 90

                ' A 2×2 grid. The top pair is bottom-aligned at 567, the bottom pair starts at
                ' 597, and each row is split at the same 30-pixel gutter.
                Case 5
                    mX(0) = wWidth + 30 - dblWidth(0)
                    mY(0) = wHeight + 60 - dblHeight(0)
                    mX(1) = wWidth + 60
                    mY(1) = wHeight + 60 - dblHeight(1)
                    mX(2) = wWidth + 30 - dblWidth(2)
                    mY(2) = wHeight + 90
                    mX(3) = wWidth + 60
                    mY(3) = wHeight + 90
            End Select

        Else
            ' Any pattern index other than 1 to 3 here leaves wMaxInspection and the write area at
            ' 0.
            strFolder = MakeFolder("1")

            ' Pattern 1 uses the canvas minus a 30-pixel border, 1804×1104. Pattern 2 stacks two
            ' cells of 1804×537. Pattern 3 puts two cells of 887×1104 side by side.
            Select Case cmbPattern.SelectedIndex
                Case 1
                    wMaxInspection = 0
                    '１枚物の場合の書込み場所
                    wWidth = ImgWork.ImageWidth - 60
                    wHeight = ImgWork.ImageHeight - 60

                Case 2
                    wMaxInspection = 1

                    wWidth = ImgWork.ImageWidth - 60
                    wHeight = CInt(ImgWork.ImageHeight / 2 - 45)

                Case 3
                    wMaxInspection = 1

                    wWidth = CInt(ImgWork.ImageWidth / 2 - 45)
                    wHeight = ImgWork.ImageHeight - 60

            End Select

            For i = 0 To wMaxInspection
                With ImgGazou(i)
                    .GetImageType()
                    dblWidth(i) = .ImageWidth     '現在ＬＯＡＤされている画像の幅を取得
                    dblHeight(i) = .ImageHeight
                    .GetImageType()
                    ' One-bit images are converted to 24-bit, or to 8-bit if that call fails,
                    ' before they are scaled and layered.
                    If .BitCount = 1 Then
                        ProgBar.Visible = True
                        ret = .Effect.ConvertColor(24, False, False, 0)  '０は反転指定等
                        If ret = False Then
                            ret = .Effect.ConvertColor(8, False, False, 0)  '０は反転指定等
                        End If
                        ProgBar.Visible = False
                    End If

                    If wHeight / dblHeight(i) > wWidth / dblWidth(i) Then
                        Bairitu = wWidth / dblWidth(i)
                    Else
                        Bairitu = wHeight / dblHeight(i)
                    End If

                End With

                ' Only images larger than their cell are shrunk. Smaller ones are pasted at their
                ' own size.
                If Bairitu < 1 Then
                    dblWidth(i) = CInt(dblWidth(i) * Bairitu)
                    dblHeight(i) = CInt(dblHeight(i) * Bairitu)
                    With ImgGazou(i)
                        ret = .Effect.Resize(dblWidth(i), dblHeight(i), True)
                    End With

                End If
            Next

            Select Case cmbPattern.SelectedIndex
                ' Image 0 is centred in the bordered area. For example, a 1000-wide image gets X =
                ' 30 + (1804-1000)/2 = 432.
                Case 1
                    '30度曲線
                    mX(0) = CInt(30 + (wWidth - dblWidth(0)) / 2)
                    mY(0) = CInt(30 + (wHeight - dblHeight(0)) / 2)
                ' The top image is centred horizontally and bottom-aligned to y = 30+537 = 567.
                ' The second starts at y = 597.
                Case 2
                    '60 度曲線
                    mX(0) = CInt(30 + (wWidth - dblWidth(0)) / 2)
                    mY(0) = 30 + (wHeight - dblHeight(0))
                    mX(1) = CInt(30 + (wWidth - dblWidth(1)) / 2)
                    mY(1) = wHeight + 60

                ' The left image is right-aligned to x = 30+887 = 917 and the right one starts at
                ' x = 947. Both are centred vertically.
                Case 3
                    '0度曲線エラスチック
                    mX(0) = 30 + (wWidth - dblWidth(0))
                    mY(0) = CInt(30 + (wHeight - dblHeight(0)) / 2)
                    mX(1) = wWidth + 60
                    mY(1) = CInt(30 + (wHeight - dblHeight(1)) / 2)

            End Select
        End If

        Dim wBGR1, wBGR2, wBGR3, wBGR4 As Short
        '--------------------------------------------------------------------------------------------

        wBGR1 = 255
        wBGR2 = 0
        wBGR3 = 0
        wBGR4 = 0

        '--------------------------------------------------------------------------------------------

        Dim wBGR11, wBGR22, wBGR33 As Short
        wBGR11 = 255
        wBGR22 = 255
        wBGR33 = 255
        '--------------------------------------------------------------------------------------------

        '画像の合成
        For i = 0 To wMaxInspection
            ' The paste position for image i comes from slot i of mX and mY.
            wPrevWidth = mX(i)
            wPrevHeight = mY(i)
            ret = ImgWork.Effect.LayerImage(ImgWork.ImageHandle, ImgGazou(i).ImageHandle, wBGR1, True, wBGR2, wBGR3, wBGR4, wBGR11, wBGR22, wBGR33, wPrevWidth, wPrevHeight, False)

            ' Freeing the canvas and zeroing its handle here also means the save block below would
            ' be skipped.
            If ret = False Then
                ImgWork.FreeMemory(ImgWork.ImageHandle)
                ImgWork.ImageHandle = 0
                Exit Sub
            End If
        Next

        ' Captions are drawn only in two-sheet mode and only for patterns 1 to 5. Pattern 6 and
        ' the one-sheet layouts carry no text.
        If mintGazouFlg = 2 Then
            '２枚物の場合の書込み場所

            With ImgWork.PrintDraw
                .ClearProperty()    '座標やフォント等印刷
                .FontName = "ＭＳ ゴシック" 'フォント種類
                .FontSize = 9      'フォントサイズ
                .CharAngle = 180     '文字の角度
                .CharExtra = 0     '字間
                .Direction = 2     '横書き   0:なし　2:横書き 3:縦書き
                .FontBold = False   '太字
                .FontItalic = False   '斜体
                .HCentering = 0     '水平中心合わせ
                .VCentering = 1     '垂直中心合わせ
                .Transparent = True  'True：通常画像表示 ，False：画像を白にする場合
            End With

            Select Case cmbPattern.SelectedIndex
                Case 1

                    ' Each character is drawn on its own, one pitch apart. The pitch is the image
                    ' width divided by 18, so the 18 characters that txtComment_Leave allows span
                    ' the picture: 676/18 gives 38. Each glyph box is 15 wide and sits from 15 to
                    ' 3 pixels above the image's top edge.
                    wPitch = CInt(dblWidth(0) / 18)

                    For wC = 1 To Len(txtComment(0).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(0).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) - 15, lngX + 15, mY(0) - 3, False, False, 2)
                    Next
                    For wC = 1 To Len(txtComment(1).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(1).Text, wC, 1)
                        ' Text below an image uses a box from 3 to 15 pixels under its bottom
                        ' edge.
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) + dblHeight(0) + 3, lngX + 15, mY(0) + dblHeight(0) + 15, False, False, 2)
                    Next

                ' Comments 0 and 2 go above and below image 0. Comments 1 and 3 go above and below
                ' image 1, each spaced by its own image's pitch.
                Case 2

                    wPitch = CInt(dblWidth(0) / 18)

                    '１個目の文字列
                    For wC = 1 To Len(txtComment(0).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(0).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) - 15, lngX + 15, mY(0) - 3, False, False, 2)
                    Next

                    For wC = 1 To Len(txtComment(2).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(2).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) + dblHeight(0) + 3, lngX + 15, mY(0) + dblHeight(0) + 15, False, False, 2)
                    Next

                    '２個目の文字列

                    wPitch = CInt(dblWidth(1) / 18)
                    For wC = 1 To Len(txtComment(1).Text)
                        lngX = mX(1) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(1).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(1) - 15, lngX + 15, mY(1) - 3, False, False, 2)
                    Next

                    For wC = 1 To Len(txtComment(3).Text)
                        lngX = mX(1) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(3).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(1) + dblHeight(1) + 3, lngX + 15, mY(1) + dblHeight(1) + 15, False, False, 2)
                    Next

                ' Comment 0 goes above the top image. Comments 1 and 2 go under the two lower
                ' images, so all text stays outside the central gutters.
                Case 3
                    '１個目の文字列
                    wPitch = CInt(dblWidth(0) / 18)
                    For wC = 1 To Len(txtComment(0).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(0).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) - 15, lngX + 15, mY(0) - 3, False, False, 2)
                    Next

                    '２個目の文字列
                    wPitch = CInt(dblWidth(1) / 18)
                    For wC = 1 To Len(txtComment(1).Text)
                        lngX = mX(1) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(1).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(1) + dblHeight(1) + 3, lngX + 15, mY(1) + dblHeight(1) + 15, False, False, 2)
                    Next

                    '３個目の文字列
                    wPitch = CInt(dblWidth(2) / 18)


                    For wC = 1 To Len(txtComment(2).Text)
                        lngX = mX(2) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(2).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(2) + dblHeight(2) + 3, lngX + 15, mY(2) + dblHeight(2) + 15, False, False, 2)
                    Next

                ' Comments 0 and 1 go above the two upper images, and comment 2 goes below the
                ' lower centred image.
                Case 4
                    '１個目の文字列
                    wPitch = CInt(dblWidth(0) / 18)
                    For wC = 1 To Len(txtComment(0).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(0).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) - 15, lngX + 15, mY(0) - 3, False, False, 2)
                    Next

                    '2個目の文字列
                    wPitch = CInt(dblWidth(1) / 18)
                    For wC = 1 To Len(txtComment(1).Text)
                        lngX = mX(1) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(1).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(1) - 15, lngX + 15, mY(1) - 3, False, False, 2)
                    Next

                    '３個目の文字列
                    wPitch = CInt(dblWidth(2) / 18)
                    For wC = 1 To Len(txtComment(2).Text)
                        lngX = mX(2) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(2).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(2) + dblHeight(2) + 3, lngX + 15, mY(2) + dblHeight(2) + 15, False, False, 2)
                    Next

                ' Captions go above the top pair and below the bottom pair, matching comment index
                ' to image index.
                Case 5
                    '１個目の文字列
                    wPitch = CInt(dblWidth(0) / 18)
                    For wC = 1 To Len(txtComment(0).Text)
                        lngX = mX(0) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(0).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(0) - 15, lngX + 15, mY(0) - 3, False, False, 2)
                    Next

                    '２個目の文字列
                    wPitch = CInt(dblWidth(1) / 18)
                    For wC = 1 To Len(txtComment(1).Text)
                        lngX = mX(1) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(1).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(1) - 15, lngX + 15, mY(1) - 3, False, False, 2)
                    Next

                    '３個目の文字列
                    wPitch = CInt(dblWidth(2) / 18)
                    For wC = 1 To Len(txtComment(2).Text)
                        lngX = mX(2) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(2).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(2) + dblHeight(2) + 3, lngX + 15, mY(2) + dblHeight(2) + 15, False, False, 2)
                    Next

                    '4個目の文字列
                    wPitch = CInt(dblWidth(3) / 18)
                    For wC = 1 To Len(txtComment(3).Text)
                        lngX = mX(3) + wPitch * (wC - 1)
                        ImgWork.PrintDraw.Text = Mid(txtComment(3).Text, wC, 1)
                        ret = ImgWork.PrintDraw.DrawText(ImgWork.ImageHandle, lngX, mY(3) + dblHeight(3) + 3, lngX + 15, mY(3) + dblHeight(3) + 15, False, False, 2)
                    Next
            End Select
        End If

        ' A zero handle means the canvas was freed, so nothing is saved.
        If ImgWork.ImageHandle <> 0 Then
            ' In VB, And binds tighter than Or, so this reads as (flag 1 and pattern 1) or (flag 2
            ' and pattern 6). In those cases the composed canvas is not saved; ImgWork2 is loaded,
            ' converted like the sources if it is 1-bit, and saved under the output name.
            If mintGazouFlg = 1 And cmbPattern.SelectedIndex = 1 Or mintGazouFlg = 2 And cmbPattern.SelectedIndex = 6 Then
                'イメージキットの場合
                ProgBar.Visible = True
                ImgWork2.File.LoadFile(0)
                ProgBar.Visible = False
                ImgWork2.File.GetImageFileType()
                ImgWork2.GetImageType()
                '２値の場合は２４ｂｉｔ化
                If ImgWork2.BitCount = 1 Then
                    ProgBar.Visible = True
                    ret = ImgWork2.Effect.ConvertColor(24, False, False, 0)  '０は反転指定等
                    If ret = False Then
                        ret = ImgWork2.Effect.ConvertColor(8, False, False, 0)  '０は反転指定等
                    End If
                    ProgBar.Visible = False
                End If
                ' 新しいデータの作成
                ProgBar.Visible = True
                ' The output path is the MakeFolder result, a backslash, and the trimmed file name
                ' with a .JPG extension.
                ImgWork2.File.FileName = strFolder & "\" & Trim(txtFileName.Text) & ".JPG"

                ret = ImgWork2.File.SaveFile(2, 0)
                ProgBar.Visible = False
            Else
                ImgWork.File.FileName = strFolder & "\" & Trim(txtFileName.Text) & ".JPG"
                ProgBar.Visible = True
                ret = ImgWork.File.SaveFile(2, 0)
                ProgBar.Visible = False
            End If

            ' ret holds the result of the last SaveFile call, so UpdImage runs only after a
            ' successful save.
            If ret Then UpdImage()
        End If
        ' This cleanup runs whether or not the save succeeded. It frees all four source slots no
        ' matter how many were used, shows the lblNotes placeholders again and empties every
        ' caption box.
        ImgWork.FreeMemory(ImgWork.ImageHandle)
        ImgWork.ImageHandle = 0

        ImgWork2.FreeMemory(ImgWork2.ImageHandle)
        ImgWork2.ImageHandle = 0

        For i = 0 To 3
            ImgGazou(i).FreeMemory(ImgGazou(i).ImageHandle)
            ImgGazou(i).ImageHandle = 0
            ImgGazou(i).Refresh()
            lblNotes(i).Visible = True
            txtComment(i).Text = ""
        Next

        '' 今までのディレクトリに戻る
        ChDir(wFileName)


        '画質がよくならないから０からの設定にする
        For i = 1 To ImgOrgThumb.ColCount * ImgOrgThumb.RowCount
            ' Thumbnail slots are numbered from 1 to ColCount*RowCount. Every slot in both
            ' browsers is deselected before SetThumb rebuilds the view.
            ImgOrgThumb.DeSelectImage(i)
        Next
        For i = 1 To ImgImgThumb.ColCount * ImgImgThumb.RowCount
            ImgImgThumb.DeSelectImage(i)
        Next

        SetThumb("")

    End Sub
    ''' <summary>
    ''' mFolderDlg returns the literal "Cancel" when no folder is chosen. Otherwise the path goes
    ''' through pStrCorrect, the extension mask is set, and GetFiles must run before Display so the
    ''' browser shows the new listing.
    ''' </summary>
    Private Sub pdDlgDisp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pdDlgDisp.Click

        Dim w_cls As New clsDisk
        Dim buff As String


        buff = w_cls.mFolderDlg(Me.Handle.ToInt32, "")
        If buff = "Cancel" Then Exit Sub

        With ImgOrgThumb
            ' 初期ディレクトリとマスクをセット
            .FilePath = pStrCorrect(buff)
            .FileExt = "JPG;JPEG;P21;TIF;TIFF"
            .GetFiles()
            .Display()
        End With
    End Sub
    ''' <summary>
    ''' The text is converted to full-width characters first and then cut to 18, matching the
    ''' 18-slot pitch used when captions are drawn. Shorter or empty text passes through unchanged
    ''' apart from the widening.
    ''' </summary>
    Private Sub txtComment_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtComment.Leave
        Dim Index As Short = txtComment.GetIndex(eventSender)
        Dim wStr As String

        wStr = txtComment(Index).Text
        wStr = StrConv(wStr, VbStrConv.Wide, 0)
        '--------------------------------------------------------------------------------------------
        txtComment(Index).Text = Mid(wStr, 1, 18)

    End Sub

    ''' <summary>
    ''' Turns 0 to 35 into one base-36 digit: 0 to 9 via CStr, and 10 to 35 via Chr(Index+55), so 10
    ''' gives "A" (65) and 35 gives "Z" (90). Above 35 it returns an empty string, and a negative
    ''' value falls to CStr, so -1 gives "-1".
    ''' </summary>
    Private Function sStr36(ByVal Index As Integer) As String
        If Index > 35 Then
            sStr36 = ""
        ElseIf Index > 9 Then
            sStr36 = Chr(Index + 55)
        Else
            sStr36 = CStr(Index)
        End If
    End Function

    ''' <summary>
    ''' Returns "01" when the query finds no row or a null maximum. Otherwise it treats the maximum
    ''' as two characters and increments it with a carry.
    ''' </summary>
    Private Function GetRenban() As String
        '***************************************************************
        'レコードセットから一連番号を取得する関数
        '***************************************************************
        Dim wRecSet As DAO.Recordset
        Dim wSQLstmt As String
        Dim wIndex2 As Integer
        Dim wIndex1 As Integer

        GetRenban = "01"

        ' Takes characters 5 and 6 of each file name that appears in both the drawing table named
        ' by gstrZumenTbl and IMAGE, and keeps the largest.
        wSQLstmt = " SELECT MAX(mid([" & gstrZumenTbl & "].[ファイル名],5,2)) "
        wSQLstmt = wSQLstmt & " FROM [" & gstrZumenTbl & "],[IMAGE] "
        wSQLstmt = wSQLstmt & " WHERE [" & gstrZumenTbl & "].[ファイル名] = [IMAGE].[ファイル名] "

        wRecSet = gSisetuDB.OpenRecordset(wSQLstmt, DAO.RecordsetTypeEnum.dbOpenDynaset)

        If wRecSet.EOF = False AndAlso Not IsDBNull(wRecSet.Fields(0).Value) Then

            wIndex2 = Asc(Mid(ConvStr(wRecSet.Fields(0).Value), 2, 1))
            wIndex1 = Asc(Mid(ConvStr(wRecSet.Fields(0).Value), 1, 1))
            wIndex2 = wIndex2 + 1

            ' The second character runs from "0" (48) to "9" (57). Past that it wraps to "0" and
            ' carries, and any letter there also counts as past 57, so "1A" becomes "20". A carry
            ' out of "9" gives 58, which is moved to "A", so "99" becomes "A0". The first
            ' character is held at "Z", so "Z9" gives "Z0".
            If wIndex2 > 57 Then
                wIndex2 = 48
                wIndex1 = wIndex1 + 1
                If wIndex1 > 90 Then
                    wIndex1 = 90
                ElseIf wIndex1 = 58 Then
                    wIndex1 = wIndex1 + 7 ':英字に変える。
                End If
            End If

            GetRenban = Chr(wIndex1) & Chr(wIndex2)
        End If


        ' The recordset is closed on every path that reaches here, including the "01" default.
        wRecSet.Close()
        wRecSet = Nothing
    End Function


End Class
