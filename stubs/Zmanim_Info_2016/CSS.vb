' Replaces the class CSS of the calendar assembly Zmanim_Info_2016, which the control's maker did
' not publish: the two structures that the control passes to the calendar modules.
Public Class CSS
    Public Structure PlaceProperties
        ''' <summary>Standard hours east of Greenwich.</summary>
        Public nTimeZone As Double
        ''' <summary>1 in summer time, else 0.</summary>
        Public nSummer As Double
        ''' <summary>True outside the Land of Israel.</summary>
        Public bChool As Boolean
    End Structure

    Public Structure Hebrew_Date
        Public Year As Short
        ''' <summary>Numbered from Tishrei; in a leap year 6 is Adar I and 7 Adar II.</summary>
        Public Month As Short
        Public Day As Short
        Public Hrs As Double
    End Structure
End Class
