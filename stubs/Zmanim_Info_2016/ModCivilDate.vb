' Replaces the module ModCivilDate of the calendar assembly Zmanim_Info_2016, which the control's
' maker did not publish.
Public Module ModCivilDate
    ''' <summary>Weekday of the local day that holds NJD: 1 Sunday ... 7 Saturday.</summary>
    Public Function JdToDay(ByVal NJD As Double, ByVal TimeZone As Double) As Short
        Return (LocalDayNumber(NJD, TimeZone) + 1) Mod 7 + 1
    End Function

    Public Function NjdToDay(ByVal NJD As Double, ByVal Place As CSS.PlaceProperties) As Short
        Return JdToDay(NJD, Place.nTimeZone + Place.nSummer)
    End Function
End Module
