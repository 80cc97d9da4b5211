<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmHolidaySheet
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FrmHolidaySheet))
        dgv = New DataGridView()
        Panel1 = New Panel()
        lblYear = New Label()
        nudYear = New NumericUpDown()
        lblNotes = New Label()
        btnClose = New Button()
        MenuStrip1 = New MenuStrip()
        mnuUtilities = New ToolStripMenuItem()
        mnuImportHolidays = New ToolStripMenuItem()
        mnuExportHolidays = New ToolStripMenuItem()
        mnuExportCurrentYearHolidays = New ToolStripMenuItem()
        mnuExportAllYearsHolidays = New ToolStripMenuItem()
        mnuVerifyHolidays = New ToolStripMenuItem()
        ToolTipHolidaysManagement = New ToolTip(components)
        CType(dgv, ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        CType(nudYear, ComponentModel.ISupportInitialize).BeginInit()
        MenuStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' dgv
        ' 
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgv.Dock = DockStyle.Fill
        dgv.Location = New Point(0, 104)
        dgv.Margin = New Padding(4, 5, 4, 5)
        dgv.Name = "dgv"
        dgv.RowHeadersWidth = 62
        dgv.Size = New Size(907, 859)
        dgv.TabIndex = 0
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        Panel1.Controls.Add(lblYear)
        Panel1.Controls.Add(nudYear)
        Panel1.Controls.Add(lblNotes)
        Panel1.Controls.Add(btnClose)
        Panel1.Dock = DockStyle.Top
        Panel1.Location = New Point(0, 30)
        Panel1.Margin = New Padding(4, 5, 4, 5)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(907, 74)
        Panel1.TabIndex = 1
        ' 
        ' lblYear
        ' 
        lblYear.AutoSize = True
        lblYear.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblYear.Location = New Point(16, 25)
        lblYear.Margin = New Padding(4, 0, 4, 0)
        lblYear.Name = "lblYear"
        lblYear.Size = New Size(37, 20)
        lblYear.TabIndex = 6
        lblYear.Text = "Year"
        ' 
        ' nudYear
        ' 
        nudYear.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        nudYear.Location = New Point(73, 22)
        nudYear.Margin = New Padding(4, 5, 4, 5)
        nudYear.Name = "nudYear"
        nudYear.Size = New Size(85, 27)
        nudYear.TabIndex = 2
        ' 
        ' lblNotes
        ' 
        lblNotes.AutoSize = True
        lblNotes.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblNotes.Location = New Point(223, 7)
        lblNotes.Margin = New Padding(4, 0, 4, 0)
        lblNotes.Name = "lblNotes"
        lblNotes.Size = New Size(452, 60)
        lblNotes.TabIndex = 5
        lblNotes.Text = "For manual entries, Enter Year, Date (MM/DD/YYYY), Holiday Name" & vbCrLf & "To import holidays from a CSV file, " & vbCrLf & "click in the Menu called Utilities in th" &
    "is window."
        ' 
        ' btnClose
        ' 
        btnClose.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnClose.Location = New Point(791, 9)
        btnClose.Margin = New Padding(4, 5, 4, 5)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(100, 52)
        btnClose.TabIndex = 4
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' MenuStrip1
        ' 
        MenuStrip1.ImageScalingSize = New Size(24, 24)
        MenuStrip1.Items.AddRange(New ToolStripItem() {mnuUtilities})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Padding = New Padding(8, 3, 0, 3)
        MenuStrip1.Size = New Size(907, 30)
        MenuStrip1.TabIndex = 2
        MenuStrip1.Text = "MenuStrip1"
        ' 
        ' mnuUtilities
        ' 
        mnuUtilities.DropDownItems.AddRange(New ToolStripItem() {mnuImportHolidays, mnuExportHolidays, mnuVerifyHolidays})
        mnuUtilities.Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        mnuUtilities.Name = "mnuUtilities"
        mnuUtilities.Size = New Size(71, 24)
        mnuUtilities.Text = "Utilities"
        ' 
        ' mnuImportHolidays
        ' 
        mnuImportHolidays.Name = "mnuImportHolidays"
        mnuImportHolidays.Size = New Size(225, 24)
        mnuImportHolidays.Text = "Import Holidays (CSV)"
        mnuImportHolidays.ToolTipText = "Click here to import holidays. " & vbCrLf & "You can download a CSV file from www.holiday-lists.example"
        ' 
        ' mnuExportHolidays
        ' 
        mnuExportHolidays.DropDownItems.AddRange(New ToolStripItem() {mnuExportCurrentYearHolidays, mnuExportAllYearsHolidays})
        mnuExportHolidays.Name = "mnuExportHolidays"
        mnuExportHolidays.Size = New Size(225, 24)
        mnuExportHolidays.Text = "Export Holidays (CSV)"
        ' 
        ' mnuExportCurrentYearHolidays
        ' 
        mnuExportCurrentYearHolidays.Name = "mnuExportCurrentYearHolidays"
        mnuExportCurrentYearHolidays.Size = New Size(158, 24)
        mnuExportCurrentYearHolidays.Text = "Current Year"
        mnuExportCurrentYearHolidays.ToolTipText = "Click here to export the holidays for the current year displayed"
        ' 
        ' mnuExportAllYearsHolidays
        ' 
        mnuExportAllYearsHolidays.Name = "mnuExportAllYearsHolidays"
        mnuExportAllYearsHolidays.Size = New Size(158, 24)
        mnuExportAllYearsHolidays.Text = "All Holidays"
        mnuExportAllYearsHolidays.ToolTipText = "Click here to export all holidays for all years."
        ' 
        ' mnuVerifyHolidays
        ' 
        mnuVerifyHolidays.Name = "mnuVerifyHolidays"
        mnuVerifyHolidays.Size = New Size(225, 24)
        mnuVerifyHolidays.Text = "Verify Holidays"
        mnuVerifyHolidays.ToolTipText = "Click here to verify there are no duplicates of holidays in each year."
        ' 
        ' ToolTipHolidaysManagement
        ' 
        ToolTipHolidaysManagement.IsBalloon = True
        ' 
        ' FrmHolidaySheet
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(907, 963)
        Controls.Add(dgv)
        Controls.Add(Panel1)
        Controls.Add(MenuStrip1)
        Font = New Font("Segoe UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MainMenuStrip = MenuStrip1
        Margin = New Padding(4, 5, 4, 5)
        Name = "FrmHolidaySheet"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Holidays Management"
        CType(dgv, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(nudYear, ComponentModel.ISupportInitialize).EndInit()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents dgv As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnClose As Button
    Friend WithEvents lblNotes As Label
    Friend WithEvents nudYear As NumericUpDown
    Friend WithEvents lblYear As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuUtilities As ToolStripMenuItem
    Friend WithEvents mnuImportHolidays As ToolStripMenuItem
    Friend WithEvents mnuExportHolidays As ToolStripMenuItem
    Friend WithEvents mnuExportCurrentYearHolidays As ToolStripMenuItem
    Friend WithEvents mnuExportAllYearsHolidays As ToolStripMenuItem
    Friend WithEvents mnuVerifyHolidays As ToolStripMenuItem
    Friend WithEvents ToolTipHolidaysManagement As ToolTip
End Class
