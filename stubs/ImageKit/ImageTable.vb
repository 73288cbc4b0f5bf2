' Stand-in for the image memory of the ImageKit7 ActiveX controls: the integer image handles that
' AxIMAGEKIT7Lib.AxImageKit hands out and takes back, here kept as System.Drawing bitmaps.
Imports System.IO

Namespace AxIMAGEKIT7Lib

    ''' <summary>
    ''' Handle table shared by every control, so a handle made by one control can be used by another
    ''' (the composition pastes ImgGazou(i).ImageHandle onto ImgWork.ImageHandle). 0 is "no image".
    ''' </summary>
    Friend Module ImageTable
        Private ReadOnly mImages As New Dictionary(Of Integer, Bitmap)
        Private mLastHandle As Integer

        Friend Function Add(ByVal bmp As Bitmap) As Integer
            mLastHandle += 1
            mImages(mLastHandle) = bmp
            Return mLastHandle
        End Function

        Friend Function GetBitmap(ByVal handle As Integer) As Bitmap
            Dim bmp As Bitmap = Nothing
            mImages.TryGetValue(handle, bmp)
            Return bmp
        End Function

        ''' <summary>Puts a new bitmap under an existing handle (after a resize or conversion).</summary>
        Friend Sub Replace(ByVal handle As Integer, ByVal bmp As Bitmap)
            mImages(handle).Dispose()
            mImages(handle) = bmp
        End Sub

        Friend Sub Free(ByVal handle As Integer)
            Dim bmp As Bitmap = GetBitmap(handle)
            If bmp IsNot Nothing Then
                mImages.Remove(handle)
                bmp.Dispose()
            End If
        End Sub

        ''' <summary>A file without a stored resolution reads as 0 dpi, which a bitmap cannot be given.</summary>
        Friend Sub CopyResolution(ByVal src As Bitmap, ByVal dst As Bitmap)
            If src.HorizontalResolution > 0 AndAlso src.VerticalResolution > 0 Then dst.SetResolution(src.HorizontalResolution, src.VerticalResolution)
        End Sub

        ''' <summary>
        ''' The program builds Windows paths ("C:\...\TEMP\..."); this Mono does not map them, so "\"
        ''' becomes "/" where that is the separator.
        ''' </summary>
        Friend Function LocalPath(ByVal fileName As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Return fileName.Replace("\"c, "/"c)
            Return fileName
        End Function

        ''' <summary>
        ''' Reads an image file into memory, so the file is not held open, keeping its pixel format
        ''' (a bilevel TIFF stays 1 bit per pixel).
        ''' </summary>
        Friend Function LoadBitmap(ByVal fileName As String) As Bitmap
            Return New Bitmap(New MemoryStream(IO.File.ReadAllBytes(LocalPath(fileName))))
        End Function
    End Module

End Namespace
