' A date picker whose combo boxes show one moment as a Hebrew date, a civil date, a weekday, a
' weekly portion name and a time of day, all kept in step with a single day number, myJD. Each
' user change goes to a handler that rebuilds myJD from the edited fields, through HDTNJD, LDTNJD
' or plain day arithmetic, and then calls aaRefresh. aaRefresh derives every field from that
' number, reselects every list and raises JD_Changed when auto-update is checked. NoEvents is held
' True while aaRefresh runs, so the selections it makes do not re-enter the handlers. ML must be
' set through prLocation before Init, which builds the lists and must run before the control is
' used.
Imports Zmanim_Info_2016
Imports Zmanim_Info_2016.ModCivilDate
Imports Zmanim_Info_2016.ModHebDate
Imports Zmanim_Info_2016.ModChangesFunctions
Imports Zmanim_Info_2016.StringsFunctions

Public Class HebGrePicker
#Region " Class members "
    ''' <summary>
    ''' Hebrew year, month and day of the current selection. The month is 1-based and equals its
    ''' position in CmbHmonth plus one.
    ''' </summary>
    Private Hyear As Short
    Private Hmonth As Short
    Private Hday As Short

    ''' <summary>
    ''' Civil date of the selection. Lday and Lmonth are also the indexes in their combo boxes,
    ''' because both lists begin with a filler entry at index 0.
    ''' </summary>
    Private Lyear As Short
    Private Lmonth As Short
    Private Lday As Short

    Private Wd As Short 'Day Of Week
    ''' <summary>
    ''' 1-based week of the Hebrew year that holds the selection, set by WeekNum_Update and used as
    ''' the CmbShabatName index plus one.
    ''' </summary>
    Private NumWeeks As Short
    ''' <summary>
    ''' Time of day in hours, passed to every date conversion and shown in dtp1.
    ''' </summary>
    Private Hrs As Double
    ''' <summary>
    ''' Hebrew year at index 0 of CmbHyear, so a year's index is Hyear - myHyearFirstYear.
    ''' </summary>
    Private myHyearFirstYear As Integer = 5600
    ''' <summary>
    ''' Kept 3761 below myHyearFirstYear by the prHyearFirstYear setter; for example, 5600 gives
    ''' 1839.
    ''' </summary>
    Private myLyearFirstYear As Integer
    Private myJD As Double
    ''' <summary>
    ''' Starts True, so the handlers ignore every change until the first aaRefresh completes.
    ''' </summary>
    Private NoEvents As Boolean = True
    Public Event JD_Changed(ByVal selJD As Double)
    Public ML As CSS.PlaceProperties
    Private InterfaceLanguage As Byte
    Public WriteOnly Property prInterfaceLanguage As Byte
        Set
            InterfaceLanguage = Value
        End Set
    End Property

    Public WriteOnly Property prLocation As CSS.PlaceProperties
        Set
            ML = Value
        End Set
    End Property
    ''' <summary>
    ''' The order matters: the year range must be set before ResetCombox builds the year lists, and
    ''' Hyear and Hmonth must be filled first because ResetCombox sizes the day list from them.
    ''' </summary>
    Public Sub Init(ByVal HyearFirstYear As Integer, ByVal selJD As Double)
        myJD = selJD
        prHyearFirstYear = HyearFirstYear
        NJDTHD(myJD, ML.nTimeZone, ML.nSummer, Hyear, Hmonth, Hday, Hrs)
        NJDTLD(myJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
        ResetCombox()
        aaRefresh(myJD)
    End Sub

    Public Property prShowTime As Boolean
        Get
            Return dtp1.Visible
        End Get
        Set
            dtp1.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' True widens the year list to start at year 1 and keeps the current day. False returns to
    ''' 5600 and jumps to the present moment.
    ''' </summary>
    Public Property prLargeList As Boolean
        Get
            Return chkLargeList.Checked
        End Get
        Set(ByVal value As Boolean)
            chkLargeList.Checked = value
            If value Then
                Me.Init(1, myJD)
            Else
                myJD = DateToJD(Now, ML.nTimeZone + ML.nSummer)
                Me.Init(5600, myJD)
            End If
        End Set
    End Property

    Public Property prJD As Double
        Get
            Return myJD
        End Get
        Set(ByVal selJD As Double)
            myJD = selJD
            aaRefresh(myJD)
        End Set
    End Property

    Public Property prHyearFirstYear As Integer
        Get
            Return myHyearFirstYear
        End Get
        Set(ByVal Value As Integer)
            myHyearFirstYear = Value
            myLyearFirstYear = myHyearFirstYear - 3761
        End Set
    End Property

    ''' <summary>
    ''' Derives every combo selection from NJD. Each early or normal exit sets NoEvents back to
    ''' False.
    ''' </summary>
    Private Sub aaRefresh(ByVal NJD As Double)
        NoEvents = True
        ' Out-of-range numbers are clamped to 347998..2530000 with a beep. Only the local NJD
        ' changes, not myJD.
        If NJD > 2530000 Then
            NJD = 2530000
            Beep()
        End If
        If NJD < 347998 Then
            NJD = 347998
            Beep()
        End If
        NJDTLD(NJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
        NJDTHD(NJD, ML.nTimeZone, ML.nSummer, Hyear, Hmonth, Hday, Hrs)
        ' A year below the list start has no index in CmbHyear, so the method warns and stops
        ' before selecting anything.
        If Hyear < myHyearFirstYear Then
            MsgBox("השנה העברית קטנה מדי Hyear =" & Hyear.ToString)
            NoEvents = False
            Exit Sub
        End If
        CmbWeekDay.SelectedIndex = NjdToDay(NJD, ML)
        ' Adds a day entry when the day list is shorter than Hday, for example 29 entries and day
        ' 30.
        If CmbHday.Items.Count - 1 < Hday - 1 Then
            CmbHday.Items.Add(Gim(Hday, True))
        End If
        Try
            CmbHday.SelectedIndex = Hday - 1
        Catch ex As Exception
        End Try
        ' The month list is rebuilt only when the year changes, since month names and count depend
        ' on the year.
        If CmbHyear.SelectedIndex <> (Hyear - myHyearFirstYear) Then
            CmbHyear.SelectedIndex = Hyear - myHyearFirstYear
            CmbHmonthReset()
        End If
        ' Runs before the month is selected, because a new year rebuilds the month list.
        WeekNum_Update(NJD)
        Try
            CmbHmonth.SelectedIndex = Hmonth - 1
        Catch ex As Exception

        End Try
        CmbLday.SelectedIndex = Lday
        CmbLmonth.SelectedIndex = Lmonth
        CmbLyear.SelectedIndex = Lyear - myLyearFirstYear

        ' The date part is fixed and only the added hours matter to dtp1.
        dtp1.Value = New Date(2000, 1, 1).AddHours(Hrs)

        Wd = NjdToDay(NJD, ML)
        If chkAutoUpdate.Checked Then
            RaiseEvent JD_Changed(NJD)
        End If
        NoEvents = False
    End Sub

    ''' <summary>
    ''' Counts weeks from the weekday of 1/1 of the year. For example, if day 1 falls on weekday 3,
    ''' day 1 gives dif 2 and week 1, four days later gives dif 6 and still week 1, and five days
    ''' later gives dif 7 and week 2.
    ''' </summary>
    Private Sub WeekNum_Update(ByVal NJD As Long)
        Static lastHyear As Short
        Dim YearStartJD As Double = 0
        HDTNJD(YearStartJD, ML.nTimeZone, ML.nSummer, Hyear, 1, 1, 12.0)
        Dim DayOfWeekAtFirstJD As Short = NjdToDay(YearStartJD, ML)
        Dim dif As Integer = NJD - YearStartJD + DayOfWeekAtFirstJD - 1
        NumWeeks = Int(dif / 7) + 1
        ' The static lastHyear lets the weekly-name and month lists be rebuilt only when the year
        ' differs from the previous call.
        If Hyear <> lastHyear Then
            CmbShabatNameReset()
            lastHyear = Hyear
            CmbHmonthReset()
        End If
        CmbShabatName.SelectedIndex = NumWeeks - 1

    End Sub

    ''' <summary>
    ''' Hidden during the rebuild. The month and weekly-name lists are filled last because they
    ''' depend on Hyear.
    ''' </summary>
    Public Sub ResetCombox()
        Me.Visible = False
        CmbHday.Items.Clear()
        CmbLmonth.Items.Clear()
        CmbWeekDay.Items.Clear()
        CmbHyear.Items.Clear()
        CmbLyear.Items.Clear()
        CmbLday.Items.Clear()
        ' Starting at 0 makes each item's index equal its day number.
        For i As Integer = 0 To 32
            CmbLday.Items.Add(i.ToString)
        Next
        Dim Nday As Integer = ModHebDate.HebMonthDaysCount(Hyear, Hmonth)
        For i As Integer = 1 To Nday
            If InterfaceLanguage = 1 Or InterfaceLanguage = 5 Then
                CmbHday.Items.Add(Gim(i, False))
            Else
                CmbHday.Items.Add(i)
            End If
        Next
        ' Both arrays run from myHyearFirstYear to 6000. For example, 5600 gives 401 entries, with
        ' civil years 1839 to 2239.
        Dim ArrayHYear(6000 - myHyearFirstYear) As Object
        Dim ArrayLYear(6000 - myHyearFirstYear) As Object
        For HebYear As Integer = myHyearFirstYear To 6000
            If InterfaceLanguage <> 1 Then
                ArrayHYear(HebYear - myHyearFirstYear) = HebYear.ToString
            Else
                ArrayHYear(HebYear - myHyearFirstYear) = Gim(HebYear, False)
            End If
            ArrayLYear(HebYear - myHyearFirstYear) = (HebYear - 3761).ToString
        Next
        CmbHyear.Items.AddRange(ArrayHYear)
        CmbLyear.Items.AddRange(ArrayLYear)
        ' Index 0 ("-") and index 13 ("+") step to December of the previous year or January of the
        ' next one in CmbLmonth_SelectedIndexChanged.
        CmbLmonth.Items.Add("-")
        For i As Integer = 1 To 12
            CmbLmonth.Items.Add(LmonthNameEng(CShort(i)))
        Next
        CmbLmonth.Items.Add("+")
        With CmbWeekDay
            .Items.Add("-")
            For i As Integer = 1 To 7
                .Items.Add(WeekDayNameLang(CShort(i), InterfaceLanguage))
            Next
            .Items.Add("+")
        End With
        CmbShabatNameReset()
        CmbHmonthReset()
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Uses the same year-change check as WeekNum_Update but with its own lastHyear.
    ''' </summary>
    Private Sub ShabatNameUpdate()
        Static lastHyear As Short
        If Hyear <> lastHyear Then
            CmbShabatNameReset()
            lastHyear = Hyear
            CmbHmonthReset()
        End If
    End Sub
    ''' <summary>
    ''' Lists the Parasha name for every day of the year whose weekday number is 7, in date order,
    ''' then appends a next-year entry. Index k therefore matches week k+1 in WeekNum_Update.
    ''' </summary>
    Private Sub CmbShabatNameReset()
        Dim n As Integer = 0
        Dim ar(100) As Object
        CmbShabatName.Items.Clear()
        Dim MonthsInYear As Short = 12
        If ModHebDate.SignYear(Hyear) = "מעוברת" Then
            MonthsInYear = 13
        End If
        For Hm As Integer = 1 To MonthsInYear
            For Hd As Integer = 1 To HebMonthDaysCount(Hyear, Hm)
                Dim ShabatDate As CSS.Hebrew_Date
                ShabatDate.Year = Hyear
                ShabatDate.Month = Hm
                ShabatDate.Day = Hd
                Dim DayOfWeekNum As Double = JdToDay(ModHebDate.HebDateToJd(ModHebDate.HebrewDate(Hyear, Hm, Hd, 12.0), ML.nTimeZone + ML.nSummer), ML.nSummer + ML.nTimeZone)
                If (DayOfWeekNum = 7) Then ar(n) = ModHebDate.Parasha(ShabatDate, IsChool(ML), False) : n += 1
            Next
        Next
        ar(n) = "שנה הבאה"
        ' Trims the 101-slot buffer down to the names actually found plus the final entry.
        ReDim Preserve ar(n)
        CmbShabatName.Items.AddRange(ar)
    End Sub
    ''' <summary>
    ''' Names that come back empty are skipped, so the list holds only the year's months. ASCII
    ''' apostrophes are shown as the Hebrew geresh.
    ''' </summary>
    Private Sub CmbHmonthReset()
        Dim Hmon As String
        CmbHmonth.Items.Clear()

        For s As Integer = 1 To 13
            Hmon = HebMonthNameLang(Hyear, s, InterfaceLanguage)
            If Hmon <> "" Then CmbHmonth.Items.Add(Hmon.Replace("'", "׳"))
        Next
    End Sub
#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
#Region "controls events"

    ''' <summary>
    ''' The index plus one is the day. Year, month and Hrs stay unchanged while the day number is
    ''' rebuilt.
    ''' </summary>
    Private Sub CmbHday_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbHday.SelectedIndexChanged
        If NoEvents Then Exit Sub
        Hday = CmbHday.SelectedIndex + 1
        HDTNJD(myJD, ML.nTimeZone, ML.nSummer, Hyear, Hmonth, Hday, Hrs)
        aaRefresh(myJD)
    End Sub
    Private Sub CmbHmonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbHmonth.SelectedIndexChanged
        If NoEvents Then Exit Sub
        Hmonth = CmbHmonth.SelectedIndex + 1
        ' Trims or extends the day list to the new month's length. An existing day 30 entry is
        ' dropped for 29-day months.
        Select Case ModHebDate.HebMonthDaysCount(Hyear, Hmonth)
            Case 29
                If CmbHday.Items.Count = 30 Then
                    CmbHday.Items.RemoveAt(29)
                End If
            Case 30
                If CmbHday.Items.Count = 29 Then
                    If InterfaceLanguage = 1 Or InterfaceLanguage = 5 Then
                        CmbHday.Items.Add("ל")
                    Else
                        CmbHday.Items.Add("30")
                    End If
                End If
        End Select
        HDTNJD(myJD, ML.nTimeZone, ML.nSummer, Hyear, Hmonth, Hday, Hrs)
        aaRefresh(myJD)
    End Sub

    Private Sub CmbHyear_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbHyear.KeyDown
    End Sub

    ''' <summary>
    ''' The month is remapped before the day number is rebuilt, so the month index fits the new
    ''' year's month count.
    ''' </summary>
    Private Sub CmbHyear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbHyear.SelectedIndexChanged
        If NoEvents Then Exit Sub
        Dim prevHyear As Short = Hyear
        Hyear = myHyearFirstYear + CmbHyear.SelectedIndex
        ChangeHyear(prevHyear)
        HDTNJD(myJD, ML.nTimeZone, ML.nSummer, Hyear, Hmonth, Hday, Hrs)
        aaRefresh(myJD)
    End Sub
    ''' <summary>
    ''' From a 13-month to a 12-month year, months above 6 move down by one; for example, 8 becomes
    ''' 7. The reverse change moves months above 5 up by one.
    ''' </summary>
    Private Sub ChangeHyear(ByVal prevHyear As Integer)
        If ModHebDate.SignYear(Hyear) = "פשוטה" And
       ModHebDate.SignYear(prevHyear) = "מעוברת" And Hmonth > 6 Then Hmonth -= 1 : CmbHmonthReset()
        If ModHebDate.SignYear(Hyear) = "מעוברת" And
        ModHebDate.SignYear(prevHyear) = "פשוטה" And Hmonth > 5 Then Hmonth += 1 : CmbHmonthReset()
    End Sub

    Private Sub CmbShabatName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbShabatName.SelectedIndexChanged
        If NoEvents Then Exit Sub
        Dim ChosenDayOfWeek As Integer
        Dim Week As Integer
        Week = CmbShabatName.SelectedIndex + 1
        ' The weekday comes from CmbWeekDay, so jumping to another week keeps the selected
        ' weekday.
        ChosenDayOfWeek = CmbWeekDay.SelectedIndex
        Dim YearStartJD As Double
        HDTNJD(YearStartJD, ML.nTimeZone, ML.nSummer, Hyear, 1, 1, Hrs)
        Dim DayOfWeekAtFirstJD As Integer = NjdToDay(YearStartJD, ML)
        ' The chosen week starts (Week-1)*7 days after day 1, shifted to the chosen weekday. For
        ' example, day 1 on weekday 3, week 2 and weekday 7 give 7 + 4 = 11 days after day 1.
        myJD = YearStartJD + (Week - 1) * 7 + (ChosenDayOfWeek - DayOfWeekAtFirstJD)
        aaRefresh(myJD)
    End Sub

    Private Sub CmbLday_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLday.SelectedIndexChanged
        If NoEvents Then Exit Sub
        Lday = CmbLday.SelectedIndex
        LDTNJD(myJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
        aaRefresh(myJD)
    End Sub
    ''' <summary>
    ''' Index 0 moves back to December of the previous year and index 13 forward to January of the
    ''' next. Any other index is the month itself.
    ''' </summary>
    Private Sub CmbLmonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLmonth.SelectedIndexChanged
        If NoEvents Then Exit Sub
        With CmbLmonth
            If .SelectedIndex = 0 Then
                Lyear -= 1 : Lmonth = 12
            ElseIf .SelectedIndex = 13 Then
                Lyear += 1 : Lmonth = 1
            Else : Lmonth = .SelectedIndex
            End If
            LDTNJD(myJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
            aaRefresh(myJD)
        End With
    End Sub

    Private Sub CmbLyear_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbLyear.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Text that is no year within Int16 leaves the year as it is.
            Try
                Lyear = CType(CmbLyear.Text, Int16)
            Catch ex As Exception
            End Try
            LDTNJD(myJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
            aaRefresh(myJD)
        End If
    End Sub

    ''' <summary>
    ''' Adding the index to myLyearFirstYear gives the year; for example, index 161 with 1839 gives
    ''' 2000.
    ''' </summary>
    Private Sub CmbLyear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLyear.SelectedIndexChanged
        If NoEvents Then Exit Sub
        Lyear = CmbLyear.SelectedIndex + myLyearFirstYear
        LDTNJD(myJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
        aaRefresh(myJD)
    End Sub

    ''' <summary>
    ''' Shifts myJD by the gap between the chosen index and the current weekday. From weekday 2,
    ''' choosing 5 moves 3 days ahead. Index 0 ("-") and index 8 ("+") step past the ends of the
    ''' week.
    ''' </summary>
    Private Sub CmbWeekDay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbWeekDay.SelectedIndexChanged
        If NoEvents Then Exit Sub
        If NjdToDay(myJD, ML) <> CmbWeekDay.SelectedIndex Then
            myJD = myJD + CmbWeekDay.SelectedIndex - (NjdToDay(myJD, ML))
            aaRefresh(myJD)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the selection from the computer's current civil date and time of day.
    ''' </summary>
    Private Sub BtnToday_Click(sender As Object, e As EventArgs) Handles BtnToday.Click
        LDTNJD(myJD,
                           ML.nTimeZone,
                           ML.nSummer,
                           Now.Year,
                           Now.Month,
                           Now.Day,
                           Now.TimeOfDay.TotalHours)
        aaRefresh(myJD)
    End Sub
#End Region

    Private Sub DateTimePicker1_KeyDown(sender As Object, e As KeyEventArgs) Handles dtp1.KeyDown

    End Sub

    Private Sub DateTimePicker1_MouseDown(sender As Object, e As MouseEventArgs) Handles dtp1.MouseDown
    End Sub

    ''' <summary>
    ''' Only the time of day changes here. The civil date is kept and converted again with the new
    ''' hours.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtp1.ValueChanged
        If NoEvents Then Exit Sub
        With dtp1.Value
            Hrs = .TimeOfDay.TotalHours + 0.00000001
            LDTNJD(myJD, ML.nTimeZone, ML.nSummer, Lyear, Lmonth, Lday, Hrs)
            aaRefresh(myJD)
        End With
    End Sub

    Private Sub chkLargeList_CheckedChanged(sender As Object, e As EventArgs) Handles chkLargeList.CheckedChanged
        ' Only reacts when the box has focus, so checkbox changes made from code do not run Init
        ' again.
        If chkLargeList.Focused Then prLargeList = chkLargeList.Checked
    End Sub
End Class
