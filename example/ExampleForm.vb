Imports Zmanim_Info_2016
Imports HebGreDatePicker

''' <summary>A host of the control: one form, the picker and a label with the JD that each
''' JD_Changed carries.</summary>
Public Class ExampleForm
    Inherits Form

    Private WithEvents Picker As New HebGrePicker()
    Private ReadOnly JDLabel As New Label() With {.Top = 70, .Width = 300}

    Public Sub New()
        Text = "HebGreDatePicker"
        ClientSize = New Drawing.Size(420, 100)
        ' The time picker sits right of the control's designed width.
        Picker.Width = 415
        Controls.Add(Picker)
        Controls.Add(JDLabel)
        Picker.prLocation = New CSS.PlaceProperties With {.nTimeZone = 2, .nSummer = 0}
        Picker.prInterfaceLanguage = 1
        Picker.prShowTime = True
        Picker.Init(5600, DateToJD(Now, 2))
    End Sub

    Private Sub Picker_JD_Changed(selJD As Double) Handles Picker.JD_Changed
        JDLabel.Text = "JD " & selJD
    End Sub

    Public Shared Sub Main()
        Application.Run(New ExampleForm())
    End Sub
End Class
