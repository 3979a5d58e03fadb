<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HebGrePicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CmbWeekDay = New System.Windows.Forms.ComboBox()
        Me.CmbShabatName = New System.Windows.Forms.ComboBox()
        Me.CmbHmonth = New System.Windows.Forms.ComboBox()
        Me.CmbHday = New System.Windows.Forms.ComboBox()
        Me.CmbLday = New System.Windows.Forms.ComboBox()
        Me.CmbHyear = New System.Windows.Forms.ComboBox()
        Me.BtnToday = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkLargeList = New System.Windows.Forms.CheckBox()
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dtp1 = New System.Windows.Forms.DateTimePicker()
        Me.CmbLyear = New System.Windows.Forms.ComboBox()
        Me.CmbLmonth = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmbWeekDay
        '
        Me.CmbWeekDay.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbWeekDay.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbWeekDay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbWeekDay.DropDownWidth = 132
        Me.CmbWeekDay.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbWeekDay.FormattingEnabled = True
        Me.CmbWeekDay.Location = New System.Drawing.Point(5, 35)
        Me.CmbWeekDay.Name = "CmbWeekDay"
        Me.CmbWeekDay.Size = New System.Drawing.Size(95, 24)
        Me.CmbWeekDay.TabIndex = 20
        Me.CmbWeekDay.Text = "שלישי"
        '
        'CmbShabatName
        '
        Me.CmbShabatName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbShabatName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbShabatName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbShabatName.DropDownWidth = 132
        Me.CmbShabatName.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbShabatName.FormattingEnabled = True
        Me.CmbShabatName.Location = New System.Drawing.Point(5, 6)
        Me.CmbShabatName.Name = "CmbShabatName"
        Me.CmbShabatName.Size = New System.Drawing.Size(95, 24)
        Me.CmbShabatName.TabIndex = 16
        Me.CmbShabatName.Text = "תולדות"
        '
        'CmbHmonth
        '
        Me.CmbHmonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbHmonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbHmonth.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbHmonth.DropDownWidth = 94
        Me.CmbHmonth.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbHmonth.FormattingEnabled = True
        Me.CmbHmonth.Location = New System.Drawing.Point(190, 6)
        Me.CmbHmonth.Name = "CmbHmonth"
        Me.CmbHmonth.Size = New System.Drawing.Size(74, 24)
        Me.CmbHmonth.TabIndex = 14
        Me.CmbHmonth.Text = "אלול"
        '
        'CmbHday
        '
        Me.CmbHday.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbHday.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbHday.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbHday.DropDownWidth = 69
        Me.CmbHday.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbHday.FormattingEnabled = True
        Me.CmbHday.Location = New System.Drawing.Point(267, 6)
        Me.CmbHday.Name = "CmbHday"
        Me.CmbHday.Size = New System.Drawing.Size(49, 24)
        Me.CmbHday.TabIndex = 13
        Me.CmbHday.Text = "כט"
        '
        'CmbLday
        '
        Me.CmbLday.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLday.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLday.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbLday.DropDownWidth = 69
        Me.CmbLday.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbLday.FormattingEnabled = True
        Me.CmbLday.Location = New System.Drawing.Point(267, 35)
        Me.CmbLday.Name = "CmbLday"
        Me.CmbLday.Size = New System.Drawing.Size(49, 24)
        Me.CmbLday.TabIndex = 17
        Me.CmbLday.Text = "29"
        '
        'CmbHyear
        '
        Me.CmbHyear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbHyear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbHyear.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbHyear.DropDownHeight = 120
        Me.CmbHyear.DropDownWidth = 88
        Me.CmbHyear.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbHyear.FormattingEnabled = True
        Me.CmbHyear.IntegralHeight = False
        Me.CmbHyear.Location = New System.Drawing.Point(102, 6)
        Me.CmbHyear.MaxDropDownItems = 15
        Me.CmbHyear.Name = "CmbHyear"
        Me.CmbHyear.Size = New System.Drawing.Size(85, 24)
        Me.CmbHyear.TabIndex = 15
        Me.CmbHyear.Text = "התשעד"
        '
        'BtnToday
        '
        Me.BtnToday.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BtnToday.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnToday.Location = New System.Drawing.Point(322, 7)
        Me.BtnToday.Name = "BtnToday"
        Me.BtnToday.Size = New System.Drawing.Size(38, 52)
        Me.BtnToday.TabIndex = 0
        Me.BtnToday.TabStop = False
        Me.BtnToday.Text = "כעת"
        Me.BtnToday.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnToday, "Today")
        Me.BtnToday.UseVisualStyleBackColor = False
        '
        'chkLargeList
        '
        Me.chkLargeList.AutoSize = True
        Me.chkLargeList.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.chkLargeList.Location = New System.Drawing.Point(22, 0)
        Me.chkLargeList.Name = "chkLargeList"
        Me.chkLargeList.Size = New System.Drawing.Size(15, 14)
        Me.chkLargeList.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.chkLargeList, "תאריך עברי משנת הבריאה")
        Me.chkLargeList.UseVisualStyleBackColor = False
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.AutoSize = True
        Me.chkAutoUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.chkAutoUpdate.Checked = True
        Me.chkAutoUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoUpdate.Location = New System.Drawing.Point(0, 0)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(15, 14)
        Me.chkAutoUpdate.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.chkAutoUpdate, "רענון טבלה מיידי")
        Me.chkAutoUpdate.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkLargeList)
        Me.Panel1.Controls.Add(Me.chkAutoUpdate)
        Me.Panel1.Location = New System.Drawing.Point(366, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(43, 24)
        Me.Panel1.TabIndex = 22
        Me.Panel1.Visible = False
        '
        'dtp1
        '
        Me.dtp1.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.dtp1.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.dtp1.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.dtp1.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtp1.Location = New System.Drawing.Point(366, 35)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.ShowUpDown = True
        Me.dtp1.Size = New System.Drawing.Size(43, 24)
        Me.dtp1.TabIndex = 21
        Me.dtp1.Visible = False
        '
        'CmbLyear
        '
        Me.CmbLyear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLyear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLyear.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbLyear.DropDownHeight = 120
        Me.CmbLyear.DropDownWidth = 88
        Me.CmbLyear.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbLyear.FormattingEnabled = True
        Me.CmbLyear.IntegralHeight = False
        Me.CmbLyear.Items.AddRange(New Object() {"4", "3", "2", "1", "0", "-1", "-2", "-3"})
        Me.CmbLyear.Location = New System.Drawing.Point(102, 35)
        Me.CmbLyear.MaxDropDownItems = 10
        Me.CmbLyear.Name = "CmbLyear"
        Me.CmbLyear.Size = New System.Drawing.Size(85, 24)
        Me.CmbLyear.TabIndex = 19
        Me.CmbLyear.Text = "1999"
        '
        'CmbLmonth
        '
        Me.CmbLmonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLmonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLmonth.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmbLmonth.DropDownWidth = 94
        Me.CmbLmonth.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.CmbLmonth.FormattingEnabled = True
        Me.CmbLmonth.Location = New System.Drawing.Point(190, 35)
        Me.CmbLmonth.Name = "CmbLmonth"
        Me.CmbLmonth.Size = New System.Drawing.Size(74, 24)
        Me.CmbLmonth.TabIndex = 18
        Me.CmbLmonth.Text = "נובמבר"
        '
        'HebGrePicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnToday)
        Me.Controls.Add(Me.CmbWeekDay)
        Me.Controls.Add(Me.CmbShabatName)
        Me.Controls.Add(Me.CmbHmonth)
        Me.Controls.Add(Me.CmbHday)
        Me.Controls.Add(Me.CmbLday)
        Me.Controls.Add(Me.CmbHyear)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dtp1)
        Me.Controls.Add(Me.CmbLyear)
        Me.Controls.Add(Me.CmbLmonth)
        Me.Name = "HebGrePicker"
        Me.Size = New System.Drawing.Size(364, 63)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CmbWeekDay As ComboBox
    Friend WithEvents CmbShabatName As ComboBox
    Friend WithEvents CmbHmonth As ComboBox
    Friend WithEvents CmbHday As ComboBox
    Friend WithEvents CmbLday As ComboBox
    Friend WithEvents CmbHyear As ComboBox
    Friend WithEvents BtnToday As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkLargeList As CheckBox
    Friend WithEvents chkAutoUpdate As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents dtp1 As DateTimePicker
    Friend WithEvents CmbLyear As ComboBox
    Friend WithEvents CmbLmonth As ComboBox
End Class
