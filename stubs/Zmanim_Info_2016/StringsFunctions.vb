' Replaces the module StringsFunctions of the calendar assembly Zmanim_Info_2016, which the
' control's maker did not publish. Languages 1 and 5 are Hebrew, the others English.
Public Module StringsFunctions
    ''' <summary>The number in Hebrew letters; NoThousands leaves out the thousands letter.</summary>
    Public Function Gim(ByVal Num As Integer, ByVal NoThousands As Boolean) As String
        Dim s As String = ""
        If Num >= 1000 And Not NoThousands Then s = "אבגדהוזחט".Chars(Num \ 1000 - 1)
        Num = Num Mod 1000
        Do While Num >= 400
            s &= "ת"
            Num -= 400
        Loop
        If Num >= 100 Then s &= "קרש".Chars(Num \ 100 - 1)
        Num = Num Mod 100
        If Num = 15 Or Num = 16 Then Return s & "ט" & "וז".Chars(Num - 15)
        If Num >= 10 Then s &= "יכלמנסעפצ".Chars(Num \ 10 - 1)
        If Num Mod 10 > 0 Then s &= "אבגדהוזחט".Chars(Num Mod 10 - 1)
        Return s
    End Function

    Public Function LmonthNameEng(ByVal Lmonth As Short) As String
        Return Globalization.CultureInfo.InvariantCulture.DateTimeFormat.MonthNames(Lmonth - 1)
    End Function

    Public Function WeekDayNameLang(ByVal Day As Short, ByVal Lang As Byte) As String
        If Lang = 1 Or Lang = 5 Then Return {"ראשון", "שני", "שלישי", "רביעי", "חמישי", "שישי", "שבת"}(Day - 1)
        Return Globalization.CultureInfo.InvariantCulture.DateTimeFormat.DayNames(Day - 1)
    End Function

    ''' <summary>"" for month 13 of a common year.</summary>
    Public Function HebMonthNameLang(ByVal Hyear As Short, ByVal Hmonth As Short, ByVal Lang As Byte) As String
        Dim Hebrew As Boolean = Lang = 1 Or Lang = 5
        If SignYear(Hyear) = "מעוברת" Then
            If Hmonth = 6 Then Return If(Hebrew, "אדר א'", "Adar I")
            If Hmonth = 7 Then Return If(Hebrew, "אדר ב'", "Adar II")
            If Hmonth > 7 Then Hmonth -= 1
        End If
        If Hebrew Then Return {"תשרי", "חשון", "כסלו", "טבת", "שבט", "אדר", "ניסן", "אייר", "סיון", "תמוז", "אב", "אלול", ""}(Hmonth - 1)
        Return {"Tishrei", "Cheshvan", "Kislev", "Tevet", "Shevat", "Adar", "Nisan", "Iyar", "Sivan", "Tammuz", "Av", "Elul", ""}(Hmonth - 1)
    End Function
End Module
