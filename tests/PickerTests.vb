Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Zmanim_Info_2016

''' <summary>Drives the control as a host does: prLocation, prInterfaceLanguage, Init, then the
''' user's picks on the combos found by name.</summary>
Public Class PickerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh form and picker. The picker is added to the form and the form is
    ''' shown before any test drives it, so its child combos live in a form that is on screen.
    ''' </summary>
    Private ReadOnly Host As New Form()
    Private ReadOnly Picker As New HebGreDatePicker.HebGrePicker()
    ''' <summary>
    ''' Holds the JD of the latest JD_Changed event; it stays -1 until the control raises one.
    ''' </summary>
    Private LastJD As Double = -1

    Public Sub New()
        Host.Width = 500
        Host.Controls.Add(Picker)
        AddHandler Picker.JD_Changed, Sub(jd) LastJD = jd
        Host.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
    End Sub

    ''' <summary>Init at local noon of a civil date, in time zone 2.</summary>
    Private Sub Start(y As Integer, m As Integer, d As Integer, Optional chool As Boolean = False, Optional lang As Byte = 1)
        ' nSummer keeps its default 0, the same summer offset that DateToJD passes, so the control
        ' and the expected JDs agree. Local noon keeps the date far from the local midnight at
        ' which it turns.
        Dim place As CSS.PlaceProperties
        place.nTimeZone = 2
        place.bChool = chool
        Picker.prLocation = place
        Picker.prInterfaceLanguage = lang
        ' Hebrew year 5600 becomes the first item of the year combo: WritesHebrewNumbersAndNames
        ' reads item 0 as 5600 and item 174 as 5774.
        Picker.Init(5600, DateToJD(New Date(y, m, d, 12, 0, 0), 2))
    End Sub

    Private Function Combo(name As String) As ComboBox
        ' Looks up the child by its Name. A name the control lacks gives Nothing, and the test
        ' then fails on its first use.
        Return CType(Picker.Controls(name), ComboBox)
    End Function

    ''' <summary>The selected item of each combo: weekday, portion, Hebrew day, month, year, civil day, month, year.</summary>
    Private Function Shown() As String
        Return String.Join(" ", From n In {"CmbWeekDay", "CmbShabatName", "CmbHday", "CmbHmonth", "CmbHyear", "CmbLday", "CmbLmonth", "CmbLyear"}
                                Select CStr(Combo(n).SelectedItem))
    End Function

    Private Sub Pick(name As String, item As String)
        ' An item that is not in the list makes IndexOf return -1, which clears the selection
        ' instead of throwing.
        Combo(name).SelectedIndex = Combo(name).Items.IndexOf(item)
    End Sub

    <Fact>
    Public Sub ShowsAGivenJD()
        Start(2025, 11, 22)
        ' Noon of 22 November 2025 is Shabbat Toldot, 2 Kislev 5786, and the event carries exactly
        ' the JD passed to Init.
        Assert.Equal("שבת תולדות ב כסלו התשפו 22 November 2025", Shown())
        Assert.Equal(DateToJD(New Date(2025, 11, 22, 12, 0, 0), 2), LastJD)
    End Sub

    <Fact>
    Public Sub PicksHebrewDayAndMonth()
        Start(2025, 11, 22)
        ' Day 10 of the same month moves eight days on from 2 Kislev, to Sunday 30 November.
        ' Picking Nisan then keeps day 10 and year 5786.
        Pick("CmbHday", "י")
        Assert.Equal("ראשון וישלח י כסלו התשפו 30 November 2025", Shown())
        Pick("CmbHmonth", "ניסן")
        Assert.Equal("שבת צו י ניסן התשפו 28 March 2026", Shown())
        Assert.Equal(Picker.prJD, LastJD)
    End Sub

    <Fact>
    Public Sub PicksHebrewYearAcrossLeapYears()
        Start(2024, 3, 16)
        ' 5784 is a leap year, so the month shows Adar II. 5785 is common, has 12 months and falls
        ' back to plain Adar. Going back to 5784 restores Adar II, not Adar I.
        Assert.Equal("שבת פקודי ו אדר ב׳ התשפד 16 March 2024", Shown())
        Pick("CmbHyear", "התשפה")
        Assert.Equal("חמישי תצוה ו אדר התשפה 6 March 2025", Shown())
        Assert.Equal(12, Combo("CmbHmonth").Items.Count)
        Pick("CmbHyear", "התשפד")
        Assert.Equal("שבת פקודי ו אדר ב׳ התשפד 16 March 2024", Shown())
    End Sub

    <Fact>
    Public Sub PicksCivilDayMonthAndYear()
        Start(2025, 11, 22)
        ' Day 0 counts back to the last day of the previous month, 31 October.
        Pick("CmbLday", "0")
        Assert.EndsWith("31 October 2025", Shown())
        ' "-" and "+" act as months 0 and 13 of the shown year. So "-" turns 31 October 2025 into
        ' 31 December 2024, and "+" then gives 31 January 2025.
        Pick("CmbLmonth", "-")
        Assert.EndsWith("31 December 2024", Shown())
        Pick("CmbLmonth", "+")
        Assert.EndsWith("31 January 2025", Shown())
        ' February 31 of the common year 2025 runs 3 days past February's 28, to 3 March.
        Pick("CmbLmonth", "February")
        Assert.EndsWith("3 March 2025", Shown())
        Pick("CmbLyear", "2026")
        Assert.EndsWith("3 March 2026", Shown())
        ' OnKeyDown is protected, so reflection calls it to press Enter in the year combo after
        ' text is typed there.
        Dim enterYear = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Combo("CmbLyear").Text = "2027"
        enterYear.Invoke(Combo("CmbLyear"), {New KeyEventArgs(Keys.Enter)})
        Assert.Equal("רביעי ויקהל כד אדר א׳ התשפז 3 March 2027", Shown())
        ' Text that is no year keeps the date shown.
        Combo("CmbLyear").Text = "abc"
        enterYear.Invoke(Combo("CmbLyear"), {New KeyEventArgs(Keys.Enter)})
        Assert.Equal("רביעי ויקהל כד אדר א׳ התשפז 3 March 2027", Shown())
        Assert.Equal(Picker.prJD, LastJD)
    End Sub

    <Fact>
    Public Sub SwitchesFromJulianToGregorian()
        Start(2025, 11, 22)
        ' The default list starts at Hebrew 5600, about civil 1840 by the 3760-year offset that
        ' LargeListStartsAtYearOne shows, so 1582 needs the large list.
        Picker.prLargeList = True
        Dim jd As Double
        LDTNJD(jd, 2, 0, 1582, 10, 4, 12.0)
        Picker.prJD = jd
        Assert.EndsWith("4 October 1582", Shown())
        ' LDTNJD reads 5 October 1582 as Julian, giving day 2299161. NJDTLD shows that day as 15
        ' October, the first Gregorian day, so the JD grows by only one day.
        Pick("CmbLday", "5")
        Assert.EndsWith("15 October 1582", Shown())
        Assert.Equal(jd + 1, LastJD, 6)
    End Sub

    <Fact>
    Public Sub PicksWeekday()
        Start(2025, 11, 22)
        ' Picking Tuesday stays in the shown Sunday-to-Saturday week, four days back from Saturday
        ' the 22nd. "+" then goes to the next week's Sunday.
        Pick("CmbWeekDay", "שלישי")
        Assert.Equal("שלישי תולדות כז חשון התשפו 18 November 2025", Shown())
        Pick("CmbWeekDay", "+")
        Assert.Equal("ראשון ויצא ג כסלו התשפו 23 November 2025", Shown())
    End Sub

    <Fact>
    Public Sub PicksWeekByPortion()
        Start(2025, 11, 22)
        ' Picking a portion moves to the Shabbat it is read on, three weeks after Toldot.
        Pick("CmbShabatName", "וישב")
        Assert.Equal("שבת וישב כג כסלו התשפו 13 December 2025", Shown())
        Assert.Equal(Picker.prJD, LastJD)
    End Sub

    <Fact>
    Public Sub TodayShowsNow()
        Start(2000, 1, 1)
        CType(Picker.Controls("BtnToday"), Button).PerformClick()
        ' A margin of 0.01 day is about 14 minutes, which leaves room for the time between the
        ' click and the expected value.
        Assert.InRange(LastJD, DateToJD(Now, 2) - 0.01, DateToJD(Now, 2) + 0.01)
    End Sub

    <Fact>
    Public Sub LargeListStartsAtYearOne()
        Start(2000, 1, 1)
        Dim jd As Double = Picker.prJD
        Picker.prLargeList = True
        ' The large list holds 6000 Hebrew years from year 1, paired with civil year -3760 first.
        ' The shown date and the JD stay as they were.
        Assert.Equal(6000, Combo("CmbHyear").Items.Count)
        Assert.Equal("א", Combo("CmbHyear").Items(0))
        Assert.Equal("-3760", Combo("CmbLyear").Items(0))
        Assert.Equal("שבת שמות כג טבת התשס 1 January 2000", Shown())
        Assert.Equal(jd, LastJD)
    End Sub

    <Fact>
    Public Sub WritesHebrewNumbersAndNames()
        Start(2025, 11, 22)
        ' Items 14 and 15 are days 15 and 16, written with ט by Gim's special case. Year items 0,
        ' 174 and 300 are 5600, 5774 and 5900.
        Assert.Equal("טו טז ל", Combo("CmbHday").Items(14) & " " & Combo("CmbHday").Items(15) & " " & Combo("CmbHday").Items(29))
        Assert.Equal("התר התשעד התתק", Combo("CmbHyear").Items(0) & " " & Combo("CmbHyear").Items(174) & " " & Combo("CmbHyear").Items(300))
        Start(2025, 11, 22, lang:=2)
        ' Language 2 gives English names and plain digits for the weekday, months and Hebrew day
        ' and year, while the portion stays in Hebrew.
        Assert.Equal("Saturday תולדות 2 Kislev 5786 22 November 2025", Shown())
    End Sub

    <Fact>
    Public Sub ClampsJDAtTheTopOfTheRange()
        Start(2025, 11, 22)
        ' A JD above the range is cut to 2530000, a date in 2214, and the event carries the cut
        ' value.
        Picker.prJD = 2600000
        Assert.Equal(2530000, LastJD)
        Assert.EndsWith("2214", Shown())
    End Sub

    <Fact>
    Public Sub ReadsPortionsInIsraelOrAbroad()
        ' 7 Sivan is Nisan 15 plus 51 days. Abroad, Feast counts that day as the second day of
        ' Shavuot, so no portion is read; in Israel that Shabbat reads Naso.
        Start(2026, 5, 23, chool:=True)
        Assert.Equal("שבת שבועות ז סיון התשפו 23 May 2026", Shown())
        Start(2026, 5, 23, chool:=False)
        Assert.Equal("שבת נשא ז סיון התשפו 23 May 2026", Shown())
    End Sub

    <Fact>
    Public Sub TimeMovesTheJD()
        Start(2025, 11, 22)
        Picker.prShowTime = True
        Assert.True(Picker.prShowTime)
        Dim jd As Double = Picker.prJD
        Dim dtp As DateTimePicker = CType(Picker.Controls("dtp1"), DateTimePicker)
        ' Moving the time picker three hours later adds 3/24 = 0.125 to the JD and keeps the same
        ' date.
        dtp.Value = dtp.Value.AddHours(3)
        Assert.Equal(jd + 3 / 24, Picker.prJD, 6)
        Assert.Equal(Picker.prJD, LastJD)
    End Sub
End Class
