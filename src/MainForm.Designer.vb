<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.nudValue = New System.Windows.Forms.NumericUpDown()
        Me.grpUnit = New System.Windows.Forms.GroupBox()
        Me.rdoYears = New System.Windows.Forms.RadioButton()
        Me.rdoMonths = New System.Windows.Forms.RadioButton()
        Me.rdoWeeks = New System.Windows.Forms.RadioButton()
        Me.rdoDays = New System.Windows.Forms.RadioButton()
        Me.grpRollPolicy = New System.Windows.Forms.GroupBox()
        Me.rdoNone = New System.Windows.Forms.RadioButton()
        Me.rdoBackward = New System.Windows.Forms.RadioButton()
        Me.rdoForward = New System.Windows.Forms.RadioButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStrip = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stsInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnOpenCalendar = New System.Windows.Forms.Button()
        Me.grpDateToUse = New System.Windows.Forms.GroupBox()
        Me.chkIncludeStart = New System.Windows.Forms.CheckBox()
        Me.dtpBaseDate = New System.Windows.Forms.DateTimePicker()
        Me.lblToday = New System.Windows.Forms.Label()
        Me.rdoUseCustom = New System.Windows.Forms.RadioButton()
        Me.rdoUseToday = New System.Windows.Forms.RadioButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpDayCountMode = New System.Windows.Forms.GroupBox()
        Me.lblCalendarDaysNote = New System.Windows.Forms.Label()
        Me.lblWeekendsMessage = New System.Windows.Forms.Label()
        Me.rdoCalendarDays = New System.Windows.Forms.RadioButton()
        Me.rdoCourtDays = New System.Windows.Forms.RadioButton()
        Me.docSummary = New System.Drawing.Printing.PrintDocument()
        Me.frmMainFormMenu = New System.Windows.Forms.MenuStrip()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAsDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalendarDaysColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CourtDaysColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HolidaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManageHolidays = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnterRegistrationCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.tlpSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHolidayListCaption = New System.Windows.Forms.Label()
        Me.lblModeCaption = New System.Windows.Forms.Label()
        Me.lblModeValue = New System.Windows.Forms.Label()
        Me.lblStartCaption = New System.Windows.Forms.Label()
        Me.lblEndCaption = New System.Windows.Forms.Label()
        Me.lblSkippedCaption = New System.Windows.Forms.Label()
        Me.lblStartValue = New System.Windows.Forms.Label()
        Me.lblEndValue = New System.Windows.Forms.Label()
        Me.lblCountValue = New System.Windows.Forms.Label()
        Me.lblSkipsValue = New System.Windows.Forms.Label()
        Me.lstHolidays = New System.Windows.Forms.ListBox()
        Me.lblCountCaption = New System.Windows.Forms.Label()
        Me.lblClickInfo = New System.Windows.Forms.Label()
        Me.lblSpacer = New System.Windows.Forms.Label()
        Me.grpDirection = New System.Windows.Forms.GroupBox()
        Me.rdoDirBackward = New System.Windows.Forms.RadioButton()
        Me.rdoDirForward = New System.Windows.Forms.RadioButton()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.lblStartCalendarView = New System.Windows.Forms.Label()
        Me.lblResultCalendarView = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpCalViews = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpCalViewResultButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.CalViewEnd = New CourtDateCalc.CalendarView()
        Me.CalViewStart = New CourtDateCalc.CalendarView()
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUnit.SuspendLayout()
        Me.grpRollPolicy.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.grpDateToUse.SuspendLayout()
        Me.grpDayCountMode.SuspendLayout()
        Me.frmMainFormMenu.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummary.SuspendLayout()
        Me.tlpSummary.SuspendLayout()
        Me.grpDirection.SuspendLayout()
        Me.tlpCalViews.SuspendLayout()
        Me.tlpCalViewResultButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'nudValue
        '
        Me.nudValue.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudValue.Location = New System.Drawing.Point(15, 34)
        Me.nudValue.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.nudValue.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudValue.Name = "nudValue"
        Me.nudValue.Size = New System.Drawing.Size(76, 27)
        Me.nudValue.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.nudValue, "Use this for the number of " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Days/Weeks/Months/Years " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for date calculations in th" &
        "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "calendar result.")
        '
        'grpUnit
        '
        Me.grpUnit.Controls.Add(Me.rdoYears)
        Me.grpUnit.Controls.Add(Me.rdoMonths)
        Me.grpUnit.Controls.Add(Me.rdoWeeks)
        Me.grpUnit.Controls.Add(Me.rdoDays)
        Me.grpUnit.Controls.Add(Me.nudValue)
        Me.grpUnit.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpUnit.ForeColor = System.Drawing.Color.White
        Me.grpUnit.Location = New System.Drawing.Point(196, 50)
        Me.grpUnit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpUnit.Name = "grpUnit"
        Me.grpUnit.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpUnit.Size = New System.Drawing.Size(106, 203)
        Me.grpUnit.TabIndex = 1
        Me.grpUnit.TabStop = False
        Me.grpUnit.Text = "Units"
        '
        'rdoYears
        '
        Me.rdoYears.AutoSize = True
        Me.rdoYears.Location = New System.Drawing.Point(15, 165)
        Me.rdoYears.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoYears.Name = "rdoYears"
        Me.rdoYears.Size = New System.Drawing.Size(61, 24)
        Me.rdoYears.TabIndex = 3
        Me.rdoYears.Text = "Years"
        Me.ToolTip1.SetToolTip(Me.rdoYears, "Selecting years will calculate the number " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of years for the" &
        " result calendar. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Count direction, Roll Policy, D" &
        "ate Policy," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Calendar Type are also determining" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "factors in the calenda" &
        "r result.")
        Me.rdoYears.UseVisualStyleBackColor = True
        '
        'rdoMonths
        '
        Me.rdoMonths.AutoSize = True
        Me.rdoMonths.Location = New System.Drawing.Point(15, 133)
        Me.rdoMonths.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoMonths.Name = "rdoMonths"
        Me.rdoMonths.Size = New System.Drawing.Size(76, 24)
        Me.rdoMonths.TabIndex = 2
        Me.rdoMonths.Text = "Months"
        Me.ToolTip1.SetToolTip(Me.rdoMonths, "Selecting months will calculate the number " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of months for the resu" &
        "lt calendar. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Count direction, Roll Policy, Date Policy," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Calendar Type are also determining" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "factors in the calendar result.")
        Me.rdoMonths.UseVisualStyleBackColor = True
        '
        'rdoWeeks
        '
        Me.rdoWeeks.AutoSize = True
        Me.rdoWeeks.Location = New System.Drawing.Point(15, 101)
        Me.rdoWeeks.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoWeeks.Name = "rdoWeeks"
        Me.rdoWeeks.Size = New System.Drawing.Size(69, 24)
        Me.rdoWeeks.TabIndex = 1
        Me.rdoWeeks.Text = "Weeks"
        Me.ToolTip1.SetToolTip(Me.rdoWeeks, "Selecting weeks will calculate the number " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of weeks for the resu" &
        "lt calendar. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Count direction, Roll Policy, Date Policy," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Calendar Type are also determining" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "factors in the calendar result." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rdoWeeks.UseVisualStyleBackColor = True
        '
        'rdoDays
        '
        Me.rdoDays.AutoSize = True
        Me.rdoDays.Checked = True
        Me.rdoDays.Location = New System.Drawing.Point(15, 69)
        Me.rdoDays.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoDays.Name = "rdoDays"
        Me.rdoDays.Size = New System.Drawing.Size(59, 24)
        Me.rdoDays.TabIndex = 0
        Me.rdoDays.TabStop = True
        Me.rdoDays.Text = "Days"
        Me.ToolTip1.SetToolTip(Me.rdoDays, "Selecting days will calculate the number " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of days for the result ca" &
        "lendar. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Count direction, Roll Policy, Date Policy," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Calendar Type are also d" &
        "etermining" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "factors in the calendar result.")
        Me.rdoDays.UseVisualStyleBackColor = True
        '
        'grpRollPolicy
        '
        Me.grpRollPolicy.Controls.Add(Me.rdoNone)
        Me.grpRollPolicy.Controls.Add(Me.rdoBackward)
        Me.grpRollPolicy.Controls.Add(Me.rdoForward)
        Me.grpRollPolicy.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRollPolicy.ForeColor = System.Drawing.Color.White
        Me.grpRollPolicy.Location = New System.Drawing.Point(436, 50)
        Me.grpRollPolicy.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpRollPolicy.Name = "grpRollPolicy"
        Me.grpRollPolicy.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpRollPolicy.Size = New System.Drawing.Size(109, 203)
        Me.grpRollPolicy.TabIndex = 2
        Me.grpRollPolicy.TabStop = False
        Me.grpRollPolicy.Text = "Roll Policy"
        '
        'rdoNone
        '
        Me.rdoNone.AutoSize = True
        Me.rdoNone.Location = New System.Drawing.Point(9, 165)
        Me.rdoNone.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoNone.Name = "rdoNone"
        Me.rdoNone.Size = New System.Drawing.Size(63, 24)
        Me.rdoNone.TabIndex = 2
        Me.rdoNone.Text = "None"
        Me.ToolTip1.SetToolTip(Me.rdoNone, resources.GetString("rdoNone.ToolTip"))
        Me.rdoNone.UseVisualStyleBackColor = True
        '
        'rdoBackward
        '
        Me.rdoBackward.AutoSize = True
        Me.rdoBackward.Location = New System.Drawing.Point(9, 101)
        Me.rdoBackward.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoBackward.Name = "rdoBackward"
        Me.rdoBackward.Size = New System.Drawing.Size(91, 24)
        Me.rdoBackward.TabIndex = 1
        Me.rdoBackward.Text = "Backward"
        Me.ToolTip1.SetToolTip(Me.rdoBackward, resources.GetString("rdoBackward.ToolTip"))
        Me.rdoBackward.UseVisualStyleBackColor = True
        '
        'rdoForward
        '
        Me.rdoForward.AutoSize = True
        Me.rdoForward.Checked = True
        Me.rdoForward.Location = New System.Drawing.Point(9, 43)
        Me.rdoForward.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rdoForward.Name = "rdoForward"
        Me.rdoForward.Size = New System.Drawing.Size(81, 24)
        Me.rdoForward.TabIndex = 0
        Me.rdoForward.TabStop = True
        Me.rdoForward.Text = "Forward"
        Me.ToolTip1.SetToolTip(Me.rdoForward, resources.GetString("rdoForward.ToolTip"))
        Me.rdoForward.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusStrip, Me.stsInfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(196, 258)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(143, 25)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip.ForeColor = System.Drawing.Color.Black
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(86, 20)
        Me.StatusStrip.Text = "Calculation:"
        '
        'stsInfo
        '
        Me.stsInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.stsInfo.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stsInfo.ForeColor = System.Drawing.Color.Black
        Me.stsInfo.Name = "stsInfo"
        Me.stsInfo.Size = New System.Drawing.Size(35, 20)
        Me.stsInfo.Text = "Info"
        '
        'btnOpenCalendar
        '
        Me.btnOpenCalendar.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenCalendar.Location = New System.Drawing.Point(12, 206)
        Me.btnOpenCalendar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnOpenCalendar.Name = "btnOpenCalendar"
        Me.btnOpenCalendar.Size = New System.Drawing.Size(175, 42)
        Me.btnOpenCalendar.TabIndex = 10
        Me.btnOpenCalendar.Text = "View Calendar Days"
        Me.ToolTip1.SetToolTip(Me.btnOpenCalendar, "Click here to see a range and summary" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of many days|week" &
        "s|months|years. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The Calendar Type will be used and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "adjusted accordingly. ")
        Me.btnOpenCalendar.UseVisualStyleBackColor = True
        '
        'grpDateToUse
        '
        Me.grpDateToUse.Controls.Add(Me.chkIncludeStart)
        Me.grpDateToUse.Controls.Add(Me.dtpBaseDate)
        Me.grpDateToUse.Controls.Add(Me.lblToday)
        Me.grpDateToUse.Controls.Add(Me.rdoUseCustom)
        Me.grpDateToUse.Controls.Add(Me.rdoUseToday)
        Me.grpDateToUse.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDateToUse.ForeColor = System.Drawing.Color.White
        Me.grpDateToUse.Location = New System.Drawing.Point(557, 50)
        Me.grpDateToUse.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpDateToUse.Name = "grpDateToUse"
        Me.grpDateToUse.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpDateToUse.Size = New System.Drawing.Size(245, 203)
        Me.grpDateToUse.TabIndex = 11
        Me.grpDateToUse.TabStop = False
        Me.grpDateToUse.Text = "Date Policy"
        '
        'chkIncludeStart
        '
        Me.chkIncludeStart.AutoSize = True
        Me.chkIncludeStart.Location = New System.Drawing.Point(18, 30)
        Me.chkIncludeStart.Name = "chkIncludeStart"
        Me.chkIncludeStart.Size = New System.Drawing.Size(153, 24)
        Me.chkIncludeStart.TabIndex = 4
        Me.chkIncludeStart.Text = "Count the start day"
        Me.ToolTip1.SetToolTip(Me.chkIncludeStart, resources.GetString("chkIncludeStart.ToolTip"))
        Me.chkIncludeStart.UseVisualStyleBackColor = True
        '
        'dtpBaseDate
        '
        Me.dtpBaseDate.Enabled = False
        Me.dtpBaseDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBaseDate.Location = New System.Drawing.Point(40, 152)
        Me.dtpBaseDate.Name = "dtpBaseDate"
        Me.dtpBaseDate.Size = New System.Drawing.Size(150, 27)
        Me.dtpBaseDate.TabIndex = 3
        Me.dtpBaseDate.Value = New Date(2025, 10, 9, 0, 0, 0, 0)
        '
        'lblToday
        '
        Me.lblToday.AutoSize = True
        Me.lblToday.Location = New System.Drawing.Point(36, 95)
        Me.lblToday.Name = "lblToday"
        Me.lblToday.Size = New System.Drawing.Size(66, 20)
        Me.lblToday.TabIndex = 2
        Me.lblToday.Text = "lblToday"
        '
        'rdoUseCustom
        '
        Me.rdoUseCustom.AutoSize = True
        Me.rdoUseCustom.Location = New System.Drawing.Point(18, 127)
        Me.rdoUseCustom.Name = "rdoUseCustom"
        Me.rdoUseCustom.Size = New System.Drawing.Size(139, 24)
        Me.rdoUseCustom.TabIndex = 1
        Me.rdoUseCustom.Text = "Use specific date"
        Me.ToolTip1.SetToolTip(Me.rdoUseCustom, "Selecting this option will use the date that " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you select below for t" &
        "he calculations." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rdoUseCustom.UseVisualStyleBackColor = True
        '
        'rdoUseToday
        '
        Me.rdoUseToday.AutoSize = True
        Me.rdoUseToday.Checked = True
        Me.rdoUseToday.Location = New System.Drawing.Point(18, 69)
        Me.rdoUseToday.Name = "rdoUseToday"
        Me.rdoUseToday.Size = New System.Drawing.Size(67, 24)
        Me.rdoUseToday.TabIndex = 0
        Me.rdoUseToday.TabStop = True
        Me.rdoUseToday.Text = "Today"
        Me.ToolTip1.SetToolTip(Me.rdoUseToday, "Selecting this option will use today as the date," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or the actual date of your c" &
        "omputer when the app was started.")
        Me.rdoUseToday.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(1500, 59)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(108, 42)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Exit"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpDayCountMode
        '
        Me.grpDayCountMode.Controls.Add(Me.lblCalendarDaysNote)
        Me.grpDayCountMode.Controls.Add(Me.lblWeekendsMessage)
        Me.grpDayCountMode.Controls.Add(Me.rdoCalendarDays)
        Me.grpDayCountMode.Controls.Add(Me.rdoCourtDays)
        Me.grpDayCountMode.ForeColor = System.Drawing.Color.White
        Me.grpDayCountMode.Location = New System.Drawing.Point(814, 50)
        Me.grpDayCountMode.Name = "grpDayCountMode"
        Me.grpDayCountMode.Size = New System.Drawing.Size(173, 203)
        Me.grpDayCountMode.TabIndex = 14
        Me.grpDayCountMode.TabStop = False
        Me.grpDayCountMode.Text = "Calendar Type"
        '
        'lblCalendarDaysNote
        '
        Me.lblCalendarDaysNote.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalendarDaysNote.ForeColor = System.Drawing.Color.Yellow
        Me.lblCalendarDaysNote.Location = New System.Drawing.Point(24, 63)
        Me.lblCalendarDaysNote.Name = "lblCalendarDaysNote"
        Me.lblCalendarDaysNote.Size = New System.Drawing.Size(142, 35)
        Me.lblCalendarDaysNote.TabIndex = 18
        Me.lblCalendarDaysNote.Text = "(Weekends && holidays included)"
        Me.lblCalendarDaysNote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWeekendsMessage
        '
        Me.lblWeekendsMessage.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeekendsMessage.ForeColor = System.Drawing.Color.Yellow
        Me.lblWeekendsMessage.Location = New System.Drawing.Point(24, 122)
        Me.lblWeekendsMessage.Name = "lblWeekendsMessage"
        Me.lblWeekendsMessage.Size = New System.Drawing.Size(142, 46)
        Me.lblWeekendsMessage.TabIndex = 17
        Me.lblWeekendsMessage.Text = "(Weekends && holidays excluded)"
        Me.lblWeekendsMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rdoCalendarDays
        '
        Me.rdoCalendarDays.AutoSize = True
        Me.rdoCalendarDays.Checked = True
        Me.rdoCalendarDays.Location = New System.Drawing.Point(9, 43)
        Me.rdoCalendarDays.Name = "rdoCalendarDays"
        Me.rdoCalendarDays.Size = New System.Drawing.Size(122, 24)
        Me.rdoCalendarDays.TabIndex = 15
        Me.rdoCalendarDays.TabStop = True
        Me.rdoCalendarDays.Text = "Calendar Days"
        Me.ToolTip1.SetToolTip(Me.rdoCalendarDays, resources.GetString("rdoCalendarDays.ToolTip"))
        Me.rdoCalendarDays.UseVisualStyleBackColor = True
        '
        'rdoCourtDays
        '
        Me.rdoCourtDays.AutoSize = True
        Me.rdoCourtDays.Location = New System.Drawing.Point(9, 101)
        Me.rdoCourtDays.Name = "rdoCourtDays"
        Me.rdoCourtDays.Size = New System.Drawing.Size(99, 24)
        Me.rdoCourtDays.TabIndex = 16
        Me.rdoCourtDays.Text = "Court Days"
        Me.ToolTip1.SetToolTip(Me.rdoCourtDays, resources.GetString("rdoCourtDays.ToolTip"))
        Me.rdoCourtDays.UseVisualStyleBackColor = True
        '
        'docSummary
        '
        '
        'frmMainFormMenu
        '
        Me.frmMainFormMenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.frmMainFormMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.ColorSettingsToolStripMenuItem, Me.HolidaysToolStripMenuItem, Me.mnuPrintSummary, Me.RegisterToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.frmMainFormMenu.Location = New System.Drawing.Point(0, 0)
        Me.frmMainFormMenu.Name = "frmMainFormMenu"
        Me.frmMainFormMenu.Size = New System.Drawing.Size(1621, 28)
        Me.frmMainFormMenu.TabIndex = 15
        Me.frmMainFormMenu.Text = "MenuStrip1"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveAsDefaults})
        Me.SettingsToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(74, 24)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'mnuSaveAsDefaults
        '
        Me.mnuSaveAsDefaults.Name = "mnuSaveAsDefaults"
        Me.mnuSaveAsDefaults.Size = New System.Drawing.Size(184, 24)
        Me.mnuSaveAsDefaults.Text = "Save as defaults"
        Me.mnuSaveAsDefaults.ToolTipText = resources.GetString("mnuSaveAsDefaults.ToolTipText")
        '
        'ColorSettingsToolStripMenuItem
        '
        Me.ColorSettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalendarDaysColorToolStripMenuItem, Me.CourtDaysColorToolStripMenuItem})
        Me.ColorSettingsToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColorSettingsToolStripMenuItem.Name = "ColorSettingsToolStripMenuItem"
        Me.ColorSettingsToolStripMenuItem.Size = New System.Drawing.Size(57, 24)
        Me.ColorSettingsToolStripMenuItem.Text = "Color"
        '
        'CalendarDaysColorToolStripMenuItem
        '
        Me.CalendarDaysColorToolStripMenuItem.Name = "CalendarDaysColorToolStripMenuItem"
        Me.CalendarDaysColorToolStripMenuItem.Size = New System.Drawing.Size(256, 24)
        Me.CalendarDaysColorToolStripMenuItem.Text = "Calendar Days Background"
        Me.CalendarDaysColorToolStripMenuItem.ToolTipText = "For the calendar days background color, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you can modify and select a" &
    " color you prefer."
        '
        'CourtDaysColorToolStripMenuItem
        '
        Me.CourtDaysColorToolStripMenuItem.Name = "CourtDaysColorToolStripMenuItem"
        Me.CourtDaysColorToolStripMenuItem.Size = New System.Drawing.Size(256, 24)
        Me.CourtDaysColorToolStripMenuItem.Text = "Court Days Background"
        Me.CourtDaysColorToolStripMenuItem.ToolTipText = "For the court days background color, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you can modify and select a" &
    " color you prefer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'HolidaysToolStripMenuItem
        '
        Me.HolidaysToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuManageHolidays})
        Me.HolidaysToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HolidaysToolStripMenuItem.Name = "HolidaysToolStripMenuItem"
        Me.HolidaysToolStripMenuItem.Size = New System.Drawing.Size(79, 24)
        Me.HolidaysToolStripMenuItem.Text = "Holidays"
        '
        'mnuManageHolidays
        '
        Me.mnuManageHolidays.Name = "mnuManageHolidays"
        Me.mnuManageHolidays.Size = New System.Drawing.Size(132, 24)
        Me.mnuManageHolidays.Text = "Manage"
        Me.mnuManageHolidays.ToolTipText = "This selection is for managing your holidays. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You need to enter hol" &
    "idays for each year that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will be calculated for the calendar results."
        '
        'mnuPrintSummary
        '
        Me.mnuPrintSummary.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPrintSummary.Name = "mnuPrintSummary"
        Me.mnuPrintSummary.Size = New System.Drawing.Size(113, 24)
        Me.mnuPrintSummary.Text = "Print Summary"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnterRegistrationCodeToolStripMenuItem})
        Me.RegisterToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(75, 24)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'EnterRegistrationCodeToolStripMenuItem
        '
        Me.EnterRegistrationCodeToolStripMenuItem.Name = "EnterRegistrationCodeToolStripMenuItem"
        Me.EnterRegistrationCodeToolStripMenuItem.Size = New System.Drawing.Size(235, 24)
        Me.EnterRegistrationCodeToolStripMenuItem.Text = "Enter Registration Code"
        Me.EnterRegistrationCodeToolStripMenuItem.ToolTipText = "This menu selection is for entering your registration code."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(119, 24)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.White_scales_of_justice
        Me.PictureBox1.Location = New System.Drawing.Point(40, 74)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(119, 99)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.tlpSummary)
        Me.grpSummary.ForeColor = System.Drawing.Color.White
        Me.grpSummary.Location = New System.Drawing.Point(999, 50)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(488, 269)
        Me.grpSummary.TabIndex = 18
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Summary"
        '
        'tlpSummary
        '
        Me.tlpSummary.AutoSize = True
        Me.tlpSummary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpSummary.ColumnCount = 2
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSummary.Controls.Add(Me.lblHolidayListCaption, 0, 6)
        Me.tlpSummary.Controls.Add(Me.lblModeCaption, 0, 0)
        Me.tlpSummary.Controls.Add(Me.lblModeValue, 1, 0)
        Me.tlpSummary.Controls.Add(Me.lblStartCaption, 0, 1)
        Me.tlpSummary.Controls.Add(Me.lblEndCaption, 0, 2)
        Me.tlpSummary.Controls.Add(Me.lblSkippedCaption, 0, 4)
        Me.tlpSummary.Controls.Add(Me.lblStartValue, 1, 1)
        Me.tlpSummary.Controls.Add(Me.lblEndValue, 1, 2)
        Me.tlpSummary.Controls.Add(Me.lblCountValue, 1, 3)
        Me.tlpSummary.Controls.Add(Me.lblSkipsValue, 1, 4)
        Me.tlpSummary.Controls.Add(Me.lstHolidays, 1, 6)
        Me.tlpSummary.Controls.Add(Me.lblCountCaption, 0, 3)
        Me.tlpSummary.Controls.Add(Me.lblClickInfo, 1, 5)
        Me.tlpSummary.Controls.Add(Me.lblSpacer, 0, 5)
        Me.tlpSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpSummary.Location = New System.Drawing.Point(3, 23)
        Me.tlpSummary.Name = "tlpSummary"
        Me.tlpSummary.Padding = New System.Windows.Forms.Padding(8)
        Me.tlpSummary.RowCount = 7
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSummary.Size = New System.Drawing.Size(482, 238)
        Me.tlpSummary.TabIndex = 0
        '
        'lblHolidayListCaption
        '
        Me.lblHolidayListCaption.AutoSize = True
        Me.lblHolidayListCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHolidayListCaption.Location = New System.Drawing.Point(11, 128)
        Me.lblHolidayListCaption.Name = "lblHolidayListCaption"
        Me.lblHolidayListCaption.Size = New System.Drawing.Size(68, 40)
        Me.lblHolidayListCaption.TabIndex = 10
        Me.lblHolidayListCaption.Text = "Holidays Skipped"
        Me.lblHolidayListCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblHolidayListCaption, "This list displays the holidays that were skipped" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in the calculati" &
        "on for the calendar result.")
        '
        'lblModeCaption
        '
        Me.lblModeCaption.AutoSize = True
        Me.lblModeCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModeCaption.Location = New System.Drawing.Point(11, 8)
        Me.lblModeCaption.Name = "lblModeCaption"
        Me.lblModeCaption.Size = New System.Drawing.Size(53, 20)
        Me.lblModeCaption.TabIndex = 0
        Me.lblModeCaption.Text = "Mode:"
        Me.lblModeCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblModeValue
        '
        Me.lblModeValue.AutoSize = True
        Me.lblModeValue.Location = New System.Drawing.Point(131, 8)
        Me.lblModeValue.Name = "lblModeValue"
        Me.lblModeValue.Size = New System.Drawing.Size(15, 20)
        Me.lblModeValue.TabIndex = 1
        Me.lblModeValue.Text = "-"
        Me.lblModeValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStartCaption
        '
        Me.lblStartCaption.AutoSize = True
        Me.lblStartCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartCaption.Location = New System.Drawing.Point(11, 28)
        Me.lblStartCaption.Name = "lblStartCaption"
        Me.lblStartCaption.Size = New System.Drawing.Size(81, 20)
        Me.lblStartCaption.TabIndex = 2
        Me.lblStartCaption.Text = "Start Date:"
        Me.lblStartCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEndCaption
        '
        Me.lblEndCaption.AutoSize = True
        Me.lblEndCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndCaption.Location = New System.Drawing.Point(11, 48)
        Me.lblEndCaption.Name = "lblEndCaption"
        Me.lblEndCaption.Size = New System.Drawing.Size(90, 20)
        Me.lblEndCaption.TabIndex = 4
        Me.lblEndCaption.Text = "Result Date:"
        Me.lblEndCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSkippedCaption
        '
        Me.lblSkippedCaption.AutoSize = True
        Me.lblSkippedCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSkippedCaption.Location = New System.Drawing.Point(11, 88)
        Me.lblSkippedCaption.Name = "lblSkippedCaption"
        Me.lblSkippedCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSkippedCaption.Size = New System.Drawing.Size(68, 20)
        Me.lblSkippedCaption.TabIndex = 12
        Me.lblSkippedCaption.Text = "Skipped:"
        Me.lblSkippedCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStartValue
        '
        Me.lblStartValue.AutoSize = True
        Me.lblStartValue.Location = New System.Drawing.Point(131, 28)
        Me.lblStartValue.Name = "lblStartValue"
        Me.lblStartValue.Size = New System.Drawing.Size(15, 20)
        Me.lblStartValue.TabIndex = 3
        Me.lblStartValue.Text = "-"
        Me.lblStartValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEndValue
        '
        Me.lblEndValue.AutoSize = True
        Me.lblEndValue.Location = New System.Drawing.Point(131, 48)
        Me.lblEndValue.Name = "lblEndValue"
        Me.lblEndValue.Size = New System.Drawing.Size(15, 20)
        Me.lblEndValue.TabIndex = 5
        Me.lblEndValue.Text = "-"
        Me.lblEndValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCountValue
        '
        Me.lblCountValue.AutoSize = True
        Me.lblCountValue.Location = New System.Drawing.Point(131, 68)
        Me.lblCountValue.Name = "lblCountValue"
        Me.lblCountValue.Size = New System.Drawing.Size(17, 20)
        Me.lblCountValue.TabIndex = 7
        Me.lblCountValue.Text = "0"
        Me.lblCountValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSkipsValue
        '
        Me.lblSkipsValue.AutoSize = True
        Me.lblSkipsValue.Location = New System.Drawing.Point(131, 88)
        Me.lblSkipsValue.Name = "lblSkipsValue"
        Me.lblSkipsValue.Size = New System.Drawing.Size(176, 20)
        Me.lblSkipsValue.TabIndex = 13
        Me.lblSkipsValue.Text = "Sat 0 • Sun 0 • Holidays 0"
        Me.lblSkipsValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstHolidays
        '
        Me.lstHolidays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstHolidays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHolidays.FormattingEnabled = True
        Me.lstHolidays.IntegralHeight = False
        Me.lstHolidays.ItemHeight = 20
        Me.lstHolidays.Location = New System.Drawing.Point(136, 131)
        Me.lstHolidays.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.lstHolidays.Name = "lstHolidays"
        Me.lstHolidays.ScrollAlwaysVisible = True
        Me.lstHolidays.Size = New System.Drawing.Size(335, 96)
        Me.lstHolidays.TabIndex = 14
        '
        'lblCountCaption
        '
        Me.lblCountCaption.AutoSize = True
        Me.lblCountCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountCaption.Location = New System.Drawing.Point(11, 68)
        Me.lblCountCaption.Name = "lblCountCaption"
        Me.lblCountCaption.Size = New System.Drawing.Size(106, 20)
        Me.lblCountCaption.TabIndex = 6
        Me.lblCountCaption.Text = "Counted days:"
        Me.lblCountCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClickInfo
        '
        Me.lblClickInfo.AutoSize = True
        Me.lblClickInfo.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClickInfo.ForeColor = System.Drawing.Color.White
        Me.lblClickInfo.Location = New System.Drawing.Point(131, 108)
        Me.lblClickInfo.Name = "lblClickInfo"
        Me.lblClickInfo.Size = New System.Drawing.Size(80, 20)
        Me.lblClickInfo.TabIndex = 23
        Me.lblClickInfo.Text = "Day X of Y"
        '
        'lblSpacer
        '
        Me.lblSpacer.AutoSize = True
        Me.lblSpacer.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpacer.Location = New System.Drawing.Point(11, 108)
        Me.lblSpacer.Name = "lblSpacer"
        Me.lblSpacer.Size = New System.Drawing.Size(84, 20)
        Me.lblSpacer.TabIndex = 8
        Me.lblSpacer.Text = "Day details"
        Me.ToolTip1.SetToolTip(Me.lblSpacer, "If you click on any of the calendar dates below, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you can see the det" &
        "ails for that particular date.")
        '
        'grpDirection
        '
        Me.grpDirection.Controls.Add(Me.rdoDirBackward)
        Me.grpDirection.Controls.Add(Me.rdoDirForward)
        Me.grpDirection.ForeColor = System.Drawing.Color.White
        Me.grpDirection.Location = New System.Drawing.Point(314, 50)
        Me.grpDirection.Name = "grpDirection"
        Me.grpDirection.Size = New System.Drawing.Size(110, 203)
        Me.grpDirection.TabIndex = 19
        Me.grpDirection.TabStop = False
        Me.grpDirection.Text = "Direction"
        '
        'rdoDirBackward
        '
        Me.rdoDirBackward.AutoSize = True
        Me.rdoDirBackward.Location = New System.Drawing.Point(11, 101)
        Me.rdoDirBackward.Name = "rdoDirBackward"
        Me.rdoDirBackward.Size = New System.Drawing.Size(91, 24)
        Me.rdoDirBackward.TabIndex = 1
        Me.rdoDirBackward.Text = "Backward"
        Me.ToolTip1.SetToolTip(Me.rdoDirBackward, "Selecting this option will calculate the days" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in a backward direction" &
        " (descending) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from the selected date.")
        Me.rdoDirBackward.UseVisualStyleBackColor = True
        '
        'rdoDirForward
        '
        Me.rdoDirForward.AutoSize = True
        Me.rdoDirForward.Checked = True
        Me.rdoDirForward.Location = New System.Drawing.Point(11, 43)
        Me.rdoDirForward.Name = "rdoDirForward"
        Me.rdoDirForward.Size = New System.Drawing.Size(81, 24)
        Me.rdoDirForward.TabIndex = 0
        Me.rdoDirForward.TabStop = True
        Me.rdoDirForward.Text = "Forward"
        Me.ToolTip1.SetToolTip(Me.rdoDirForward, "Selecting this option will calculate the days" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in a forward direction (asc" &
        "ending) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from the selected date." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rdoDirForward.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnPrevious.Location = New System.Drawing.Point(3, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(81, 23)
        Me.btnPrevious.TabIndex = 20
        Me.btnPrevious.Text = "<<<"
        Me.ToolTip1.SetToolTip(Me.btnPrevious, "Click here to display the calendar result to a previous month")
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnNext.Location = New System.Drawing.Point(706, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(83, 23)
        Me.btnNext.TabIndex = 21
        Me.btnNext.Text = ">>>"
        Me.ToolTip1.SetToolTip(Me.btnNext, "Click here to display the calendar result to the next month")
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'lblStartCalendarView
        '
        Me.lblStartCalendarView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblStartCalendarView.AutoSize = True
        Me.lblStartCalendarView.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartCalendarView.ForeColor = System.Drawing.Color.White
        Me.lblStartCalendarView.Location = New System.Drawing.Point(311, 3)
        Me.lblStartCalendarView.Name = "lblStartCalendarView"
        Me.lblStartCalendarView.Size = New System.Drawing.Size(176, 32)
        Me.lblStartCalendarView.TabIndex = 23
        Me.lblStartCalendarView.Text = "Calendar Start"
        '
        'lblResultCalendarView
        '
        Me.lblResultCalendarView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblResultCalendarView.AutoSize = True
        Me.lblResultCalendarView.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultCalendarView.ForeColor = System.Drawing.Color.White
        Me.lblResultCalendarView.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblResultCalendarView.Location = New System.Drawing.Point(299, 0)
        Me.lblResultCalendarView.Name = "lblResultCalendarView"
        Me.lblResultCalendarView.Size = New System.Drawing.Size(192, 29)
        Me.lblResultCalendarView.TabIndex = 24
        Me.lblResultCalendarView.Text = "Calendar Result"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'tlpCalViews
        '
        Me.tlpCalViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpCalViews.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpCalViews.ColumnCount = 2
        Me.tlpCalViews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCalViews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCalViews.Controls.Add(Me.lblStartCalendarView, 0, 0)
        Me.tlpCalViews.Controls.Add(Me.CalViewEnd, 1, 1)
        Me.tlpCalViews.Controls.Add(Me.CalViewStart, 0, 1)
        Me.tlpCalViews.Controls.Add(Me.tlpCalViewResultButtons, 1, 0)
        Me.tlpCalViews.Location = New System.Drawing.Point(12, 340)
        Me.tlpCalViews.Name = "tlpCalViews"
        Me.tlpCalViews.RowCount = 2
        Me.tlpCalViews.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.tlpCalViews.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 93.0!))
        Me.tlpCalViews.Size = New System.Drawing.Size(1596, 509)
        Me.tlpCalViews.TabIndex = 25
        '
        'tlpCalViewResultButtons
        '
        Me.tlpCalViewResultButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpCalViewResultButtons.ColumnCount = 3
        Me.tlpCalViewResultButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.tlpCalViewResultButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 77.77779!))
        Me.tlpCalViewResultButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.tlpCalViewResultButtons.Controls.Add(Me.lblResultCalendarView, 1, 0)
        Me.tlpCalViewResultButtons.Controls.Add(Me.btnPrevious, 0, 0)
        Me.tlpCalViewResultButtons.Controls.Add(Me.btnNext, 2, 0)
        Me.tlpCalViewResultButtons.Location = New System.Drawing.Point(801, 3)
        Me.tlpCalViewResultButtons.Name = "tlpCalViewResultButtons"
        Me.tlpCalViewResultButtons.RowCount = 1
        Me.tlpCalViewResultButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCalViewResultButtons.Size = New System.Drawing.Size(792, 29)
        Me.tlpCalViewResultButtons.TabIndex = 24
        '
        'CalViewEnd
        '
        Me.CalViewEnd.BackColor = System.Drawing.Color.White
        Me.CalViewEnd.CountedBack = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.CalViewEnd.CountedIndexMap = CType(resources.GetObject("CalViewEnd.CountedIndexMap"), System.Collections.Generic.Dictionary(Of Date, Integer))
        Me.CalViewEnd.DayFont = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalViewEnd.DayNumberBack = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CalViewEnd.DayNumberFore = System.Drawing.Color.Black
        Me.CalViewEnd.DisplayMonth = 10
        Me.CalViewEnd.DisplayYear = 2025
        Me.CalViewEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalViewEnd.GridBack = System.Drawing.Color.White
        Me.CalViewEnd.GridLine = System.Drawing.Color.Gainsboro
        Me.CalViewEnd.HeaderBack = System.Drawing.Color.White
        Me.CalViewEnd.HighlightedDates = CType(resources.GetObject("CalViewEnd.HighlightedDates"), System.Collections.Generic.HashSet(Of Date))
        Me.CalViewEnd.HighlightMode = CourtDateCalc.HighlightStyle.CellTint
        Me.CalViewEnd.HolidayBack = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CalViewEnd.Holidays = CType(resources.GetObject("CalViewEnd.Holidays"), System.Collections.Generic.HashSet(Of Date))
        Me.CalViewEnd.InMonthDayColor = System.Drawing.Color.Black
        Me.CalViewEnd.IsCourtDays = False
        Me.CalViewEnd.Location = New System.Drawing.Point(801, 38)
        Me.CalViewEnd.MinimumSize = New System.Drawing.Size(220, 180)
        Me.CalViewEnd.Name = "CalViewEnd"
        Me.CalViewEnd.OutMonthDayColor = System.Drawing.Color.DarkGray
        Me.CalViewEnd.RawTargetDate = New Date(CType(0, Long))
        Me.CalViewEnd.Rolled = False
        Me.CalViewEnd.RolledBack = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(59, Byte), Integer))
        Me.CalViewEnd.SelectedDate = New Date(CType(0, Long))
        Me.CalViewEnd.Size = New System.Drawing.Size(792, 468)
        Me.CalViewEnd.TabIndex = 22
        Me.CalViewEnd.TargetBack = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CalViewEnd.TargetBorder = System.Drawing.Color.RoyalBlue
        Me.CalViewEnd.TargetDate = New Date(CType(0, Long))
        Me.CalViewEnd.TitleFont = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalViewEnd.WeekendBack = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CalViewStart
        '
        Me.CalViewStart.BackColor = System.Drawing.Color.White
        Me.CalViewStart.CountedBack = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.CalViewStart.CountedIndexMap = CType(resources.GetObject("CalViewStart.CountedIndexMap"), System.Collections.Generic.Dictionary(Of Date, Integer))
        Me.CalViewStart.DayFont = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalViewStart.DayNumberBack = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CalViewStart.DayNumberFore = System.Drawing.Color.Black
        Me.CalViewStart.DisplayMonth = 10
        Me.CalViewStart.DisplayYear = 2025
        Me.CalViewStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalViewStart.GridBack = System.Drawing.Color.White
        Me.CalViewStart.GridLine = System.Drawing.Color.Gainsboro
        Me.CalViewStart.HeaderBack = System.Drawing.Color.White
        Me.CalViewStart.HighlightedDates = CType(resources.GetObject("CalViewStart.HighlightedDates"), System.Collections.Generic.HashSet(Of Date))
        Me.CalViewStart.HighlightMode = CourtDateCalc.HighlightStyle.CellTint
        Me.CalViewStart.HolidayBack = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CalViewStart.Holidays = CType(resources.GetObject("CalViewStart.Holidays"), System.Collections.Generic.HashSet(Of Date))
        Me.CalViewStart.InMonthDayColor = System.Drawing.Color.Black
        Me.CalViewStart.IsCourtDays = False
        Me.CalViewStart.Location = New System.Drawing.Point(3, 38)
        Me.CalViewStart.MinimumSize = New System.Drawing.Size(220, 180)
        Me.CalViewStart.Name = "CalViewStart"
        Me.CalViewStart.OutMonthDayColor = System.Drawing.Color.DarkGray
        Me.CalViewStart.RawTargetDate = New Date(CType(0, Long))
        Me.CalViewStart.Rolled = False
        Me.CalViewStart.RolledBack = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(59, Byte), Integer))
        Me.CalViewStart.SelectedDate = New Date(CType(0, Long))
        Me.CalViewStart.Size = New System.Drawing.Size(792, 468)
        Me.CalViewStart.TabIndex = 12
        Me.CalViewStart.TargetBack = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CalViewStart.TargetBorder = System.Drawing.Color.RoyalBlue
        Me.CalViewStart.TargetDate = New Date(CType(0, Long))
        Me.CalViewStart.TitleFont = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalViewStart.WeekendBack = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(1621, 861)
        Me.Controls.Add(Me.tlpCalViews)
        Me.Controls.Add(Me.grpDirection)
        Me.Controls.Add(Me.grpSummary)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.grpDayCountMode)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDateToUse)
        Me.Controls.Add(Me.btnOpenCalendar)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.frmMainFormMenu)
        Me.Controls.Add(Me.grpRollPolicy)
        Me.Controls.Add(Me.grpUnit)
        Me.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.frmMainFormMenu
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Date Calculation"
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUnit.ResumeLayout(False)
        Me.grpUnit.PerformLayout()
        Me.grpRollPolicy.ResumeLayout(False)
        Me.grpRollPolicy.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.grpDateToUse.ResumeLayout(False)
        Me.grpDateToUse.PerformLayout()
        Me.grpDayCountMode.ResumeLayout(False)
        Me.grpDayCountMode.PerformLayout()
        Me.frmMainFormMenu.ResumeLayout(False)
        Me.frmMainFormMenu.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummary.ResumeLayout(False)
        Me.grpSummary.PerformLayout()
        Me.tlpSummary.ResumeLayout(False)
        Me.tlpSummary.PerformLayout()
        Me.grpDirection.ResumeLayout(False)
        Me.grpDirection.PerformLayout()
        Me.tlpCalViews.ResumeLayout(False)
        Me.tlpCalViews.PerformLayout()
        Me.tlpCalViewResultButtons.ResumeLayout(False)
        Me.tlpCalViewResultButtons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudValue As NumericUpDown
    Friend WithEvents grpUnit As GroupBox
    Friend WithEvents rdoYears As RadioButton
    Friend WithEvents rdoMonths As RadioButton
    Friend WithEvents rdoWeeks As RadioButton
    Friend WithEvents rdoDays As RadioButton
    Friend WithEvents grpRollPolicy As GroupBox
    Friend WithEvents rdoNone As RadioButton
    Friend WithEvents rdoBackward As RadioButton
    Friend WithEvents rdoForward As RadioButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStrip As ToolStripStatusLabel
    Friend WithEvents stsInfo As ToolStripStatusLabel
    Friend WithEvents btnOpenCalendar As Button
    Friend WithEvents grpDateToUse As GroupBox
    Friend WithEvents rdoUseToday As RadioButton
    Friend WithEvents rdoUseCustom As RadioButton
    Friend WithEvents dtpBaseDate As DateTimePicker
    Friend WithEvents lblToday As Label
    Friend WithEvents CalViewStart As CalendarView
    Friend WithEvents btnClose As Button
    Friend WithEvents grpDayCountMode As GroupBox
    Friend WithEvents rdoCalendarDays As RadioButton
    Friend WithEvents rdoCourtDays As RadioButton
    Friend WithEvents lblWeekendsMessage As Label
    Friend WithEvents docSummary As Printing.PrintDocument
    Friend WithEvents frmMainFormMenu As MenuStrip
    Friend WithEvents SettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuSaveAsDefaults As ToolStripMenuItem
    Friend WithEvents HolidaysToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuManageHolidays As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents RegisterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EnterRegistrationCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuPrintSummary As ToolStripMenuItem
    Friend WithEvents grpSummary As GroupBox
    Friend WithEvents tlpSummary As TableLayoutPanel
    Friend WithEvents lblModeCaption As Label
    Friend WithEvents lblModeValue As Label
    Friend WithEvents lblStartCaption As Label
    Friend WithEvents lblStartValue As Label
    Friend WithEvents lblEndCaption As Label
    Friend WithEvents lblEndValue As Label
    Friend WithEvents lblCountCaption As Label
    Friend WithEvents lblCountValue As Label
    Friend WithEvents lblSpacer As Label
    Friend WithEvents lblHolidayListCaption As Label
    Friend WithEvents lblSkippedCaption As Label
    Friend WithEvents lblSkipsValue As Label
    Friend WithEvents chkIncludeStart As CheckBox
    Friend WithEvents grpDirection As GroupBox
    Friend WithEvents rdoDirBackward As RadioButton
    Friend WithEvents rdoDirForward As RadioButton
    Friend WithEvents btnPrevious As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents CalViewEnd As CalendarView
    Friend WithEvents lblClickInfo As Label
    Friend WithEvents lstHolidays As ListBox
    Friend WithEvents lblStartCalendarView As Label
    Friend WithEvents lblResultCalendarView As Label
    Friend WithEvents ColorSettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CalendarDaysColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CourtDaysColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblCalendarDaysNote As Label
    Friend WithEvents tlpCalViews As TableLayoutPanel
    Friend WithEvents tlpCalViewResultButtons As TableLayoutPanel
End Class
