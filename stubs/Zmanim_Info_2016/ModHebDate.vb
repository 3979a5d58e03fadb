' Replaces the module ModHebDate of the calendar assembly Zmanim_Info_2016, which the control's
' maker did not publish. Months are numbered from Tishrei; in a leap year 6 is Adar I, 7 Adar II.
Public Module ModHebDate
    Private ReadOnly Portions() As String = {"בראשית", "נח", "לך לך", "וירא", "חיי שרה", "תולדות",
        "ויצא", "וישלח", "וישב", "מקץ", "ויגש", "ויחי", "שמות", "וארא", "בא", "בשלח", "יתרו", "משפטים",
        "תרומה", "תצוה", "כי תשא", "ויקהל", "פקודי", "ויקרא", "צו", "שמיני", "תזריע", "מצורע",
        "אחרי מות", "קדושים", "אמור", "בהר", "בחקתי", "במדבר", "נשא", "בהעלתך", "שלח", "קרח", "חקת",
        "בלק", "פינחס", "מטות", "מסעי", "דברים", "ואתחנן", "עקב", "ראה", "שופטים", "כי תצא", "כי תבוא",
        "נצבים", "וילך", "האזינו"}

    Public Function HebMonthDaysCount(ByVal Hyear As Short, ByVal Hmonth As Short) As Short
        Dim YearDays As Integer = NewYear(Hyear + 1) - NewYear(Hyear)
        If SignYear(Hyear) = "מעוברת" Then
            If Hmonth = 6 Then Return 30
            If Hmonth > 6 Then Hmonth -= 1
        End If
        ' Cheshvan is long in a year of 355 or 385 days, Kislev short in one of 353 or 383.
        If Hmonth = 2 And YearDays Mod 10 = 5 Then Return 30
        If Hmonth = 3 And YearDays Mod 10 = 3 Then Return 29
        Return If(Hmonth Mod 2 = 1, 30, 29)
    End Function

    Public Function SignYear(ByVal Hyear As Short) As String
        Return If((7 * Hyear + 1) Mod 19 < 7, "מעוברת", "פשוטה")
    End Function

    Public Function HebrewDate(ByVal Hyear As Short, ByVal Hmonth As Short, ByVal Hday As Short, ByVal Hrs As Double) As CSS.Hebrew_Date
        HebrewDate.Year = Hyear
        HebrewDate.Month = Hmonth
        HebrewDate.Day = Hday
        HebrewDate.Hrs = Hrs
    End Function

    Public Function HebDateToJd(ByVal HD As CSS.Hebrew_Date, ByVal TimeZone As Double) As Double
        Return LocalToJD(DayNumber(HD), HD.Hrs, TimeZone)
    End Function

    Public Function IsChool(ByVal Place As CSS.PlaceProperties) As Boolean
        Return Place.bChool
    End Function

    ''' <summary>What is read on the Shabbat HD, in Israel or abroad (Chool).</summary>
    Public Function Parasha(ByVal HD As CSS.Hebrew_Date, ByVal Chool As Boolean, ByVal Full As Boolean) As String
        Dim T As Integer = NewYear(HD.Year)
        Dim Leap As Boolean = SignYear(HD.Year) = "מעוברת"
        Dim Nisan15 As Integer = DayNumber(HebrewDate(HD.Year, If(Leap, 8, 7), 15, 0))
        Dim Day As Integer = DayNumber(HD)
        Dim Name As String = Feast(Day, T, Nisan15, Chool)
        If Name <> "" Then Return Name
        If Day < T + 14 Then
            ' The free Shabbatot before Sukkot close the previous cycle.
            Name = If(Day + 7 < T + 14 And Day + 7 <> T + 9, "וילך", "האזינו")
        Else
            ' Counts the free Shabbatot from Sukkot on: before Nisan 15, up to Av 9, after it.
            Dim Count(2) As Integer, Index As Integer
            For s As Integer = T + 20 - (T + 1) Mod 7 To NewYear(HD.Year + 1) - 1 Step 7
                If Feast(s, T, Nisan15, Chool) = "" Then
                    If s = Day Then Index = Count(0) + Count(1) + Count(2)
                    Count(If(s < Nisan15, 0, If(s <= Nisan15 + 112, 1, 2))) += 1
                End If
            Next
            Dim Joined(52) As Boolean, FirstAfterPesach As Integer = Count(0)
            If Not Leap Then
                FirstAfterPesach = 25
                Joined(21) = Count(0) = 24
            End If
            Dim Joins As Integer = 44 - FirstAfterPesach - Count(1)
            For Each p As Integer In If(Leap, {41, 38}, {26, 28, 41, 31, 38})
                If Joins > 0 And p >= FirstAfterPesach Then Joined(p) = True : Joins -= 1
            Next
            Dim NextDay As Integer = (NewYear(HD.Year + 1) + 1) Mod 7
            Joined(50) = NextDay = 4 Or NextDay = 6
            Dim i As Integer = 0
            For k As Integer = 1 To Index
                i += If(Joined(i), 2, 1)
            Next
            Name = If(Joined(i), Portions(i) & "-" & Portions(i + 1), Portions(i))
        End If
        Return If(Full, "פרשת " & Name, Name)
    End Function

    ''' <summary>The festival on day number Day, or "".</summary>
    Private Function Feast(ByVal Day As Integer, ByVal T As Integer, ByVal Nisan15 As Integer, ByVal Chool As Boolean) As String
        Dim Abroad As Integer = If(Chool, 1, 0)
        Select Case Day - T
            Case 0, 1 : Return "ראש השנה"
            Case 9 : Return "יום כיפור"
            Case 14 To 20 : Return "סוכות"
            Case 21 : Return "שמיני עצרת"
            Case 22 : If Chool Then Return "שמחת תורה"
        End Select
        ' Sivan 6 is 50 days after Nisan 15.
        If Day >= Nisan15 And Day <= Nisan15 + 6 + Abroad Then Return "פסח"
        If Day >= Nisan15 + 50 And Day <= Nisan15 + 50 + Abroad Then Return "שבועות"
        Return ""
    End Function

    ''' <summary>The whole-day number of Tishrei 1 of Hyear.</summary>
    Friend Function NewYear(ByVal Hyear As Integer) As Integer
        Dim D As Integer = Elapsed(Hyear)
        If Elapsed(Hyear + 1) - D = 356 Then
            D += 2
        ElseIf D - Elapsed(Hyear - 1) = 382 Then
            D += 1
        End If
        Return 347998 + D
    End Function

    Private Function Elapsed(ByVal Hyear As Integer) As Integer
        Dim Months As Integer = (235 * Hyear - 234) \ 19
        Dim Parts As Long = 12084 + 13753L * Months
        Dim D As Integer = 29 * Months + Parts \ 25920
        If (3 * (D + 1)) Mod 7 < 3 Then D += 1
        Return D
    End Function

    Private Function DayNumber(ByVal HD As CSS.Hebrew_Date) As Integer
        DayNumber = NewYear(HD.Year) + HD.Day - 1
        For m As Short = 1 To HD.Month - 1
            DayNumber += HebMonthDaysCount(HD.Year, m)
        Next
    End Function
End Module
