' Replaces the module ModChangesFunctions of the calendar assembly Zmanim_Info_2016, which the
' control's maker did not publish. NJD is the astronomical Julian Day in UT; local time is UT plus
' TimeZone plus Summer hours, and a date turns at local midnight.
Public Module ModChangesFunctions
    ''' <summary>Civil date (Julian before 15 October 1582, Gregorian from then on, astronomical
    ''' year numbers) and local hours to JD. A day of 0, or past the month's end, counts on.</summary>
    Public Sub LDTNJD(ByRef NJD As Double, ByVal TimeZone As Double, ByVal Summer As Double,
                      ByVal Lyear As Short, ByVal Lmonth As Short, ByVal Lday As Short, ByVal Hrs As Double)
        Dim a As Integer = (14 - Lmonth) \ 12
        Dim y As Integer = Lyear + 4800 - a
        Dim m As Integer = Lmonth + 12 * a - 3
        Dim n As Integer = Lday + (153 * m + 2) \ 5 + 365 * y + y \ 4 - 32083
        If Lyear * 10000 + Lmonth * 100 + Lday >= 15821015 Then n += 38 - y \ 100 + y \ 400
        NJD = LocalToJD(n, Hrs, TimeZone + Summer)
    End Sub

    Public Sub NJDTLD(ByVal NJD As Double, ByVal TimeZone As Double, ByVal Summer As Double,
                      ByRef Lyear As Short, ByRef Lmonth As Short, ByRef Lday As Short, ByRef Hrs As Double)
        Dim n As Integer = LocalDayNumber(NJD, TimeZone + Summer)
        Hrs = LocalHours(NJD, TimeZone + Summer)
        Dim f As Integer = n + 1401
        ' Day 2299161 is 15 October 1582, the first Gregorian day.
        If n >= 2299161 Then f += (((4 * n + 274277) \ 146097) * 3) \ 4 - 38
        Dim e As Integer = 4 * f + 3
        Dim h As Integer = 5 * ((e Mod 1461) \ 4) + 2
        Lday = (h Mod 153) \ 5 + 1
        Lmonth = (h \ 153 + 2) Mod 12 + 1
        Lyear = e \ 1461 - 4716 + (14 - Lmonth) \ 12
    End Sub

    ''' <summary>Hebrew date and local hours to JD; a day past the month's end counts on.</summary>
    Public Sub HDTNJD(ByRef NJD As Double, ByVal TimeZone As Double, ByVal Summer As Double,
                      ByVal Hyear As Short, ByVal Hmonth As Short, ByVal Hday As Short, ByVal Hrs As Double)
        NJD = HebDateToJd(HebrewDate(Hyear, Hmonth, Hday, Hrs), TimeZone + Summer)
    End Sub

    Public Sub NJDTHD(ByVal NJD As Double, ByVal TimeZone As Double, ByVal Summer As Double,
                      ByRef Hyear As Short, ByRef Hmonth As Short, ByRef Hday As Short, ByRef Hrs As Double)
        Dim n As Integer = LocalDayNumber(NJD, TimeZone + Summer)
        Hrs = LocalHours(NJD, TimeZone + Summer)
        ' No Hebrew year is longer than 385 days nor drifts far from 365.25, so this starts at or
        ' below the year.
        Hyear = (n - 347998) \ 366
        Do While NewYear(Hyear + 1) <= n
            Hyear += 1
        Loop
        Hmonth = 1
        Hday = n - NewYear(Hyear) + 1
        Do While Hday > HebMonthDaysCount(Hyear, Hmonth)
            Hday -= HebMonthDaysCount(Hyear, Hmonth)
            Hmonth += 1
        Loop
    End Sub

    Public Function DateToJD(ByVal d As Date, ByVal TimeZone As Double) As Double
        Dim NJD As Double
        LDTNJD(NJD, TimeZone, 0, d.Year, d.Month, d.Day, d.TimeOfDay.TotalHours)
        Return NJD
    End Function

    ''' <summary>The whole-day number of the local day that holds NJD.</summary>
    Friend Function LocalDayNumber(ByVal NJD As Double, ByVal TimeZone As Double) As Integer
        Return Int(NJD + 0.5 + TimeZone / 24)
    End Function

    Private Function LocalHours(ByVal NJD As Double, ByVal TimeZone As Double) As Double
        Return (NJD + 0.5 + TimeZone / 24 - LocalDayNumber(NJD, TimeZone)) * 24
    End Function

    Friend Function LocalToJD(ByVal DayNumber As Integer, ByVal Hrs As Double, ByVal TimeZone As Double) As Double
        Return DayNumber - 0.5 + (Hrs - TimeZone) / 24
    End Function
End Module
