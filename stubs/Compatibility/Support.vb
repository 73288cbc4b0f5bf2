' Stands in for the Support module of Microsoft.VisualBasic.Compatibility.VB6 (used as VB6.Format,
' VB6.TwipsToPixelsX and the like): Format with the rules of Visual Basic 6, not those of
' Strings.Format, the twip/pixel conversions and GetHInstance.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>Twips per pixel at the 96 dpi the forms were laid out for (1440 / 96).</summary>
        Private Const TwipsPerPixel As Double = 15

        ''' <summary>
        ''' Formats as Visual Basic 6 did. The style decides the kind of formatting: "@" or "&amp;"
        ''' placeholders format text, y/m/d/h/n/s tokens format a date (date text is read as it is
        ''' written here or as ja-JP, Japanese era names included), anything else formats a number
        ''' (a numeric string counts as its number). A value that does not fit the style comes back
        ''' as its text; Null gives "".
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Expression Is Nothing OrElse TypeOf Expression Is DBNull Then Return ""
            If Style = "" Then Return CStr(Expression)
            If HasToken(Style, "@&") Then Return FormatText(CStr(Expression), Style)
            If HasToken(Style, "ymdhns") Then
                Dim d As Date
                If ToDate(Expression, d) Then Return FormatDate(d, Style)
                Return CStr(Expression)
            End If
            Return FormatNumber(Expression, Style)
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixel
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixel
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixel
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixel
        End Function

        ''' <summary>The module handle of the program's executable.</summary>
        Public Function GetHInstance() As IntPtr
            Dim entry As Global.System.Reflection.Assembly = Global.System.Reflection.Assembly.GetEntryAssembly()
            If entry Is Nothing Then entry = GetType(Support).Assembly
            Return Global.System.Runtime.InteropServices.Marshal.GetHINSTANCE(entry.ManifestModule)
        End Function

        ''' <summary>True when the style holds one of the letters outside quotes and \ escapes.</summary>
        Private Function HasToken(ByVal Style As String, ByVal Letters As String) As Boolean
            Dim i As Integer = 0
            Do While i < Style.Length
                Dim c As Char = Style(i)
                If c = """"c Then
                    i = Style.IndexOf(""""c, i + 1)
                    If i < 0 Then Return False
                ElseIf c = "\"c Then
                    i += 1
                ElseIf Letters.IndexOf(Char.ToLowerInvariant(c)) >= 0 Then
                    Return True
                End If
                i += 1
            Loop
            Return False
        End Function

        ''' <summary>
        ''' "@" takes a character or a space, "&amp;" a character or nothing. Placeholders are
        ''' filled from the right; characters left over go in front.
        ''' </summary>
        Private Function FormatText(ByVal Value As String, ByVal Style As String) As String
            Dim result As New Global.System.Text.StringBuilder
            Dim k As Integer = Value.Length
            For i As Integer = Style.Length - 1 To 0 Step -1
                Dim c As Char = Style(i)
                If c = "@"c OrElse c = "&"c Then
                    If k > 0 Then
                        k -= 1
                        result.Insert(0, Value(k))
                    ElseIf c = "@"c Then
                        result.Insert(0, " "c)
                    End If
                Else
                    result.Insert(0, c)
                End If
            Next
            Return Value.Substring(0, k) & result.ToString()
        End Function

        Private Function ToDate(ByVal Expression As Object, ByRef Value As Date) As Boolean
            If TypeOf Expression Is Date Then
                Value = CDate(Expression)
                Return True
            End If
            If TypeOf Expression Is String Then
                Dim s As String = CStr(Expression).Trim()
                Dim styles As DateTimeStyles = DateTimeStyles.AllowWhiteSpaces
                If Date.TryParse(s, CultureInfo.CurrentCulture, styles, Value) Then Return True
                Dim ja As New CultureInfo("ja-JP")
                If Date.TryParse(s, ja, styles, Value) Then Return True
                ja.DateTimeFormat.Calendar = New JapaneseCalendar()
                Return Date.TryParse(s, ja, styles, Value)
            End If
            If IsNumeric(Expression) Then
                Value = Date.FromOADate(CDbl(Expression))
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Tokens, case-insensitive: y (day of year), yy, yyyy; m, mm (month, or minutes right
        ''' after an h token), mmm, mmmm; d, dd, ddd, dddd; h, hh; n, nn; s, ss. Month and day names
        ''' are the English ones, so "dd-mmm-yy" gives e.g. 05-Apr-12. Quoted text and \x are
        ''' literal, as is every other character.
        ''' </summary>
        Private Function FormatDate(ByVal Value As Date, ByVal Style As String) As String
            Dim names As DateTimeFormatInfo = CultureInfo.InvariantCulture.DateTimeFormat
            Dim result As New Global.System.Text.StringBuilder
            Dim afterHour As Boolean = False
            Dim i As Integer = 0
            Do While i < Style.Length
                Dim c As Char = Style(i)
                Dim lc As Char = Char.ToLowerInvariant(c)
                If c = """"c Then
                    Dim closing As Integer = Style.IndexOf(""""c, i + 1)
                    If closing < 0 Then closing = Style.Length
                    result.Append(Style, i + 1, closing - i - 1)
                    i = closing + 1
                ElseIf c = "\"c Then
                    If i + 1 < Style.Length Then result.Append(Style(i + 1))
                    i += 2
                ElseIf "ymdhns".IndexOf(lc) >= 0 Then
                    Dim n As Integer = 1
                    Do While i + n < Style.Length AndAlso Char.ToLowerInvariant(Style(i + n)) = lc
                        n += 1
                    Loop
                    Select Case lc
                        Case "y"c
                            If n >= 3 Then
                                result.Append(Value.Year.ToString("0000"))
                            ElseIf n = 2 Then
                                result.Append((Value.Year Mod 100).ToString("00"))
                            Else
                                result.Append(Value.DayOfYear)
                            End If
                        Case "m"c
                            If afterHour Then
                                result.Append(Value.Minute.ToString(If(n >= 2, "00", "0")))
                            ElseIf n >= 4 Then
                                result.Append(names.GetMonthName(Value.Month))
                            ElseIf n = 3 Then
                                result.Append(names.GetAbbreviatedMonthName(Value.Month))
                            Else
                                result.Append(Value.Month.ToString(If(n = 2, "00", "0")))
                            End If
                        Case "d"c
                            If n >= 4 Then
                                result.Append(names.GetDayName(Value.DayOfWeek))
                            ElseIf n = 3 Then
                                result.Append(names.GetAbbreviatedDayName(Value.DayOfWeek))
                            Else
                                result.Append(Value.Day.ToString(If(n = 2, "00", "0")))
                            End If
                        Case "h"c
                            result.Append(Value.Hour.ToString(If(n >= 2, "00", "0")))
                        Case "n"c
                            result.Append(Value.Minute.ToString(If(n >= 2, "00", "0")))
                        Case "s"c
                            result.Append(Value.Second.ToString(If(n >= 2, "00", "0")))
                    End Select
                    afterHour = (lc = "h"c)
                    i += n
                Else
                    result.Append(c)
                    i += 1
                End If
            Loop
            Return result.ToString()
        End Function

        ''' <summary>
        ''' 0, #, the decimal point, thousands commas, % and sections split by ";" (a section's
        ''' own sign replaces the minus) behave in .NET's custom numeric formats as they did in
        ''' Visual Basic 6. Text that is not a number comes back unchanged.
        ''' </summary>
        Private Function FormatNumber(ByVal Expression As Object, ByVal Style As String) As String
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            If TypeOf Expression Is Double OrElse TypeOf Expression Is Single Then
                Return CDbl(Expression).ToString(Style, inv)
            End If
            If TypeOf Expression Is Date Then Return CDate(Expression).ToOADate().ToString(Style, inv)
            If TypeOf Expression Is String Then
                Dim s As String = CStr(Expression).Trim()
                Dim numberStyle As NumberStyles = NumberStyles.Float Or NumberStyles.AllowThousands
                Dim dec As Decimal
                If Decimal.TryParse(s, numberStyle, CultureInfo.CurrentCulture, dec) Then Return dec.ToString(Style, inv)
                Dim dbl As Double
                If Double.TryParse(s, numberStyle, CultureInfo.CurrentCulture, dbl) Then Return dbl.ToString(Style, inv)
                Return CStr(Expression)
            End If
            If IsNumeric(Expression) Then Return CDec(Expression).ToString(Style, inv)
            Return CStr(Expression)
        End Function

    End Module

End Namespace
