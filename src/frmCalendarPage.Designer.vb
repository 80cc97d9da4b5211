<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendarPage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalendarPage))
        Me.pnlCanvas = New System.Windows.Forms.Panel()
        Me.tlpBlocks = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpDays = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpWeeks = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMonths = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpYears = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHeaderYears = New System.Windows.Forms.Label()
        Me.lblHeaderMonths = New System.Windows.Forms.Label()
        Me.lblHeaderWeeks = New System.Windows.Forms.Label()
        Me.lblHeaderDays = New System.Windows.Forms.Label()
        Me.btnDeepDiag = New System.Windows.Forms.Button()
        Me.btnDebugTLPs = New System.Windows.Forms.Button()
        Me.btnPrintPdf = New System.Windows.Forms.Button()
        Me.tlpCellTemplate = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRightTemplate = New System.Windows.Forms.Label()
        Me.lblLeftTemplate = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.tlpDays60 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlColorsLegend = New System.Windows.Forms.Panel()
        Me.lblLegend = New System.Windows.Forms.Label()
        Me.lblRolledLegend = New System.Windows.Forms.Label()
        Me.lblWeekendLegend = New System.Windows.Forms.Label()
        Me.lblHolidayLegend = New System.Windows.Forms.Label()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.tlpTitle = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDayOfYear = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlCanvas.SuspendLayout()
        Me.tlpBlocks.SuspendLayout()
        Me.tlpCellTemplate.SuspendLayout()
        Me.pnlColorsLegend.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.tlpTitle.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlCanvas
        '
        Me.pnlCanvas.AutoScroll = True
        Me.pnlCanvas.BackColor = System.Drawing.Color.White
        Me.pnlCanvas.Controls.Add(Me.tlpBlocks)
        Me.pnlCanvas.Controls.Add(Me.btnDeepDiag)
        Me.pnlCanvas.Controls.Add(Me.btnDebugTLPs)
        Me.pnlCanvas.Controls.Add(Me.btnPrintPdf)
        Me.pnlCanvas.Controls.Add(Me.tlpCellTemplate)
        Me.pnlCanvas.Controls.Add(Me.btnPrint)
        Me.pnlCanvas.Controls.Add(Me.tlpDays60)
        Me.pnlCanvas.Controls.Add(Me.pnlColorsLegend)
        Me.pnlCanvas.Controls.Add(Me.pnlTitle)
        Me.pnlCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCanvas.Location = New System.Drawing.Point(0, 0)
        Me.pnlCanvas.Name = "pnlCanvas"
        Me.pnlCanvas.Size = New System.Drawing.Size(1623, 1013)
        Me.pnlCanvas.TabIndex = 0
        '
        'tlpBlocks
        '
        Me.tlpBlocks.AutoSize = True
        Me.tlpBlocks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpBlocks.ColumnCount = 4
        Me.tlpBlocks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBlocks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBlocks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBlocks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBlocks.Controls.Add(Me.tlpDays, 0, 1)
        Me.tlpBlocks.Controls.Add(Me.tlpWeeks, 1, 1)
        Me.tlpBlocks.Controls.Add(Me.tlpMonths, 2, 1)
        Me.tlpBlocks.Controls.Add(Me.tlpYears, 3, 1)
        Me.tlpBlocks.Controls.Add(Me.lblHeaderYears, 3, 0)
        Me.tlpBlocks.Controls.Add(Me.lblHeaderMonths, 2, 0)
        Me.tlpBlocks.Controls.Add(Me.lblHeaderWeeks, 1, 0)
        Me.tlpBlocks.Controls.Add(Me.lblHeaderDays, 0, 0)
        Me.tlpBlocks.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpBlocks.Location = New System.Drawing.Point(0, 459)
        Me.tlpBlocks.Name = "tlpBlocks"
        Me.tlpBlocks.RowCount = 2
        Me.tlpBlocks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpBlocks.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBlocks.Size = New System.Drawing.Size(1623, 61)
        Me.tlpBlocks.TabIndex = 17
        '
        'tlpDays
        '
        Me.tlpDays.AutoSize = True
        Me.tlpDays.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpDays.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpDays.ColumnCount = 2
        Me.tlpDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDays.Location = New System.Drawing.Point(42, 43)
        Me.tlpDays.Margin = New System.Windows.Forms.Padding(42, 3, 3, 3)
        Me.tlpDays.Name = "tlpDays"
        Me.tlpDays.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpDays.RowCount = 2
        Me.tlpDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDays.Size = New System.Drawing.Size(15, 15)
        Me.tlpDays.TabIndex = 4
        '
        'tlpWeeks
        '
        Me.tlpWeeks.AutoSize = True
        Me.tlpWeeks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpWeeks.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpWeeks.ColumnCount = 2
        Me.tlpWeeks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpWeeks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpWeeks.Location = New System.Drawing.Point(447, 43)
        Me.tlpWeeks.Margin = New System.Windows.Forms.Padding(42, 3, 3, 3)
        Me.tlpWeeks.Name = "tlpWeeks"
        Me.tlpWeeks.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpWeeks.RowCount = 2
        Me.tlpWeeks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpWeeks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpWeeks.Size = New System.Drawing.Size(15, 15)
        Me.tlpWeeks.TabIndex = 5
        '
        'tlpMonths
        '
        Me.tlpMonths.AutoSize = True
        Me.tlpMonths.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMonths.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMonths.ColumnCount = 2
        Me.tlpMonths.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMonths.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMonths.Location = New System.Drawing.Point(852, 43)
        Me.tlpMonths.Margin = New System.Windows.Forms.Padding(42, 3, 3, 3)
        Me.tlpMonths.Name = "tlpMonths"
        Me.tlpMonths.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpMonths.RowCount = 2
        Me.tlpMonths.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMonths.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMonths.Size = New System.Drawing.Size(15, 15)
        Me.tlpMonths.TabIndex = 6
        '
        'tlpYears
        '
        Me.tlpYears.AutoSize = True
        Me.tlpYears.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpYears.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpYears.ColumnCount = 2
        Me.tlpYears.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpYears.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpYears.Location = New System.Drawing.Point(1257, 43)
        Me.tlpYears.Margin = New System.Windows.Forms.Padding(42, 3, 3, 3)
        Me.tlpYears.Name = "tlpYears"
        Me.tlpYears.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpYears.RowCount = 2
        Me.tlpYears.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpYears.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpYears.Size = New System.Drawing.Size(15, 15)
        Me.tlpYears.TabIndex = 7
        '
        'lblHeaderYears
        '
        Me.lblHeaderYears.AutoSize = True
        Me.lblHeaderYears.BackColor = System.Drawing.Color.Black
        Me.lblHeaderYears.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderYears.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderYears.ForeColor = System.Drawing.Color.White
        Me.lblHeaderYears.Location = New System.Drawing.Point(1218, 3)
        Me.lblHeaderYears.Margin = New System.Windows.Forms.Padding(3)
        Me.lblHeaderYears.Name = "lblHeaderYears"
        Me.lblHeaderYears.Padding = New System.Windows.Forms.Padding(6)
        Me.lblHeaderYears.Size = New System.Drawing.Size(402, 34)
        Me.lblHeaderYears.TabIndex = 3
        Me.lblHeaderYears.Text = "CALENDAR YEARS"
        Me.lblHeaderYears.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblHeaderYears, "Years are added as whole calendar years from the start date. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The 'Count the start " &
        "date' option does not apply to this section." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rolling still applies if the res" &
        "ult lands on a weekend/holiday." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblHeaderMonths
        '
        Me.lblHeaderMonths.AutoSize = True
        Me.lblHeaderMonths.BackColor = System.Drawing.Color.Black
        Me.lblHeaderMonths.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderMonths.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderMonths.ForeColor = System.Drawing.Color.White
        Me.lblHeaderMonths.Location = New System.Drawing.Point(813, 3)
        Me.lblHeaderMonths.Margin = New System.Windows.Forms.Padding(3)
        Me.lblHeaderMonths.Name = "lblHeaderMonths"
        Me.lblHeaderMonths.Padding = New System.Windows.Forms.Padding(6)
        Me.lblHeaderMonths.Size = New System.Drawing.Size(399, 34)
        Me.lblHeaderMonths.TabIndex = 2
        Me.lblHeaderMonths.Text = "CALENDAR MONTHS"
        Me.lblHeaderMonths.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblHeaderMonths, "Months are added as whole calendar months from the start date. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The 'Count the start date' o" &
        "ption does not apply to this section." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rolling still applies if the result l" &
        "ands on a weekend/holiday.")
        '
        'lblHeaderWeeks
        '
        Me.lblHeaderWeeks.AutoSize = True
        Me.lblHeaderWeeks.BackColor = System.Drawing.Color.Black
        Me.lblHeaderWeeks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderWeeks.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderWeeks.ForeColor = System.Drawing.Color.White
        Me.lblHeaderWeeks.Location = New System.Drawing.Point(408, 3)
        Me.lblHeaderWeeks.Margin = New System.Windows.Forms.Padding(3)
        Me.lblHeaderWeeks.Name = "lblHeaderWeeks"
        Me.lblHeaderWeeks.Padding = New System.Windows.Forms.Padding(6)
        Me.lblHeaderWeeks.Size = New System.Drawing.Size(399, 34)
        Me.lblHeaderWeeks.TabIndex = 1
        Me.lblHeaderWeeks.Text = "CALENDAR WEEKS"
        Me.lblHeaderWeeks.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeaderDays
        '
        Me.lblHeaderDays.AutoSize = True
        Me.lblHeaderDays.BackColor = System.Drawing.Color.Black
        Me.lblHeaderDays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderDays.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderDays.ForeColor = System.Drawing.Color.White
        Me.lblHeaderDays.Location = New System.Drawing.Point(3, 3)
        Me.lblHeaderDays.Margin = New System.Windows.Forms.Padding(3)
        Me.lblHeaderDays.Name = "lblHeaderDays"
        Me.lblHeaderDays.Padding = New System.Windows.Forms.Padding(6)
        Me.lblHeaderDays.Size = New System.Drawing.Size(399, 34)
        Me.lblHeaderDays.TabIndex = 0
        Me.lblHeaderDays.Text = "CALENDAR DAYS"
        Me.lblHeaderDays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDeepDiag
        '
        Me.btnDeepDiag.Location = New System.Drawing.Point(1250, 849)
        Me.btnDeepDiag.Name = "btnDeepDiag"
        Me.btnDeepDiag.Size = New System.Drawing.Size(118, 35)
        Me.btnDeepDiag.TabIndex = 10
        Me.btnDeepDiag.Text = "Deep Diag"
        Me.btnDeepDiag.UseVisualStyleBackColor = True
        Me.btnDeepDiag.Visible = False
        '
        'btnDebugTLPs
        '
        Me.btnDebugTLPs.Location = New System.Drawing.Point(1250, 901)
        Me.btnDebugTLPs.Name = "btnDebugTLPs"
        Me.btnDebugTLPs.Size = New System.Drawing.Size(118, 35)
        Me.btnDebugTLPs.TabIndex = 5
        Me.btnDebugTLPs.Text = "Debug TLPs"
        Me.btnDebugTLPs.UseVisualStyleBackColor = True
        Me.btnDebugTLPs.Visible = False
        '
        'btnPrintPdf
        '
        Me.btnPrintPdf.Location = New System.Drawing.Point(1399, 951)
        Me.btnPrintPdf.Name = "btnPrintPdf"
        Me.btnPrintPdf.Size = New System.Drawing.Size(91, 39)
        Me.btnPrintPdf.TabIndex = 16
        Me.btnPrintPdf.Text = "PDF"
        Me.btnPrintPdf.UseVisualStyleBackColor = True
        '
        'tlpCellTemplate
        '
        Me.tlpCellTemplate.ColumnCount = 2
        Me.tlpCellTemplate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCellTemplate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCellTemplate.Controls.Add(Me.lblRightTemplate, 1, 0)
        Me.tlpCellTemplate.Controls.Add(Me.lblLeftTemplate, 0, 0)
        Me.tlpCellTemplate.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlpCellTemplate.Location = New System.Drawing.Point(1096, 890)
        Me.tlpCellTemplate.Name = "tlpCellTemplate"
        Me.tlpCellTemplate.RowCount = 1
        Me.tlpCellTemplate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCellTemplate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpCellTemplate.Size = New System.Drawing.Size(148, 28)
        Me.tlpCellTemplate.TabIndex = 4
        Me.tlpCellTemplate.Visible = False
        '
        'lblRightTemplate
        '
        Me.lblRightTemplate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRightTemplate.AutoSize = True
        Me.lblRightTemplate.BackColor = System.Drawing.Color.Transparent
        Me.lblRightTemplate.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRightTemplate.Location = New System.Drawing.Point(52, 5)
        Me.lblRightTemplate.Name = "lblRightTemplate"
        Me.lblRightTemplate.Size = New System.Drawing.Size(54, 17)
        Me.lblRightTemplate.TabIndex = 1
        Me.lblRightTemplate.Text = "LabelR"
        '
        'lblLeftTemplate
        '
        Me.lblLeftTemplate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLeftTemplate.AutoSize = True
        Me.lblLeftTemplate.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftTemplate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLeftTemplate.Location = New System.Drawing.Point(3, 6)
        Me.lblLeftTemplate.Name = "lblLeftTemplate"
        Me.lblLeftTemplate.Size = New System.Drawing.Size(43, 16)
        Me.lblLeftTemplate.TabIndex = 0
        Me.lblLeftTemplate.Text = "LabelL"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(1513, 951)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 39)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'tlpDays60
        '
        Me.tlpDays60.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpDays60.ColumnCount = 5
        Me.tlpDays60.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpDays60.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpDays60.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpDays60.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpDays60.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpDays60.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpDays60.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.tlpDays60.Location = New System.Drawing.Point(0, 120)
        Me.tlpDays60.Name = "tlpDays60"
        Me.tlpDays60.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpDays60.RowCount = 12
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.333332!))
        Me.tlpDays60.Size = New System.Drawing.Size(1623, 339)
        Me.tlpDays60.TabIndex = 0
        '
        'pnlColorsLegend
        '
        Me.pnlColorsLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlColorsLegend.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlColorsLegend.Controls.Add(Me.lblLegend)
        Me.pnlColorsLegend.Controls.Add(Me.lblRolledLegend)
        Me.pnlColorsLegend.Controls.Add(Me.lblWeekendLegend)
        Me.pnlColorsLegend.Controls.Add(Me.lblHolidayLegend)
        Me.pnlColorsLegend.Location = New System.Drawing.Point(7, 904)
        Me.pnlColorsLegend.Name = "pnlColorsLegend"
        Me.pnlColorsLegend.Size = New System.Drawing.Size(396, 105)
        Me.pnlColorsLegend.TabIndex = 15
        '
        'lblLegend
        '
        Me.lblLegend.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend.Location = New System.Drawing.Point(67, 3)
        Me.lblLegend.Name = "lblLegend"
        Me.lblLegend.Size = New System.Drawing.Size(269, 26)
        Me.lblLegend.TabIndex = 0
        Me.lblLegend.Text = "Colors Legend"
        Me.lblLegend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRolledLegend
        '
        Me.lblRolledLegend.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRolledLegend.ForeColor = System.Drawing.Color.Black
        Me.lblRolledLegend.Location = New System.Drawing.Point(67, 73)
        Me.lblRolledLegend.Name = "lblRolledLegend"
        Me.lblRolledLegend.Size = New System.Drawing.Size(269, 20)
        Me.lblRolledLegend.TabIndex = 14
        Me.lblRolledLegend.Text = "Rolled dates are highlighted in yellow"
        Me.lblRolledLegend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWeekendLegend
        '
        Me.lblWeekendLegend.BackColor = System.Drawing.Color.DimGray
        Me.lblWeekendLegend.ForeColor = System.Drawing.Color.White
        Me.lblWeekendLegend.Location = New System.Drawing.Point(67, 30)
        Me.lblWeekendLegend.Name = "lblWeekendLegend"
        Me.lblWeekendLegend.Size = New System.Drawing.Size(269, 20)
        Me.lblWeekendLegend.TabIndex = 12
        Me.lblWeekendLegend.Text = "Weekends are highlighted in black"
        Me.lblWeekendLegend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHolidayLegend
        '
        Me.lblHolidayLegend.BackColor = System.Drawing.Color.Red
        Me.lblHolidayLegend.ForeColor = System.Drawing.Color.White
        Me.lblHolidayLegend.Location = New System.Drawing.Point(67, 51)
        Me.lblHolidayLegend.Name = "lblHolidayLegend"
        Me.lblHolidayLegend.Size = New System.Drawing.Size(269, 20)
        Me.lblHolidayLegend.TabIndex = 13
        Me.lblHolidayLegend.Text = "Holidays are highlighted in red"
        Me.lblHolidayLegend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Black
        Me.pnlTitle.Controls.Add(Me.tlpTitle)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Padding = New System.Windows.Forms.Padding(6)
        Me.pnlTitle.Size = New System.Drawing.Size(1623, 120)
        Me.pnlTitle.TabIndex = 9
        '
        'tlpTitle
        '
        Me.tlpTitle.ColumnCount = 2
        Me.tlpTitle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTitle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpTitle.Controls.Add(Me.PictureBox1, 1, 0)
        Me.tlpTitle.Controls.Add(Me.lblTitle, 0, 0)
        Me.tlpTitle.Controls.Add(Me.lblDayOfYear, 1, 1)
        Me.tlpTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTitle.Location = New System.Drawing.Point(6, 6)
        Me.tlpTitle.Name = "tlpTitle"
        Me.tlpTitle.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.tlpTitle.RowCount = 2
        Me.tlpTitle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.tlpTitle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpTitle.Size = New System.Drawing.Size(1611, 108)
        Me.tlpTitle.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.White_scales_of_justice
        Me.PictureBox1.Location = New System.Drawing.Point(1460, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 80)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Garamond", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(11, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.tlpTitle.SetRowSpan(Me.lblTitle, 2)
        Me.lblTitle.Size = New System.Drawing.Size(1404, 100)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDayOfYear
        '
        Me.lblDayOfYear.AutoSize = True
        Me.lblDayOfYear.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfYear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDayOfYear.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDayOfYear.ForeColor = System.Drawing.Color.White
        Me.lblDayOfYear.Location = New System.Drawing.Point(1421, 86)
        Me.lblDayOfYear.Name = "lblDayOfYear"
        Me.lblDayOfYear.Padding = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.lblDayOfYear.Size = New System.Drawing.Size(179, 22)
        Me.lblDayOfYear.TabIndex = 1
        Me.lblDayOfYear.Text = "Day Count of this year"
        Me.lblDayOfYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCalendarPage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1623, 1013)
        Me.Controls.Add(Me.pnlCanvas)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmCalendarPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calendar Dates"
        Me.pnlCanvas.ResumeLayout(False)
        Me.pnlCanvas.PerformLayout()
        Me.tlpBlocks.ResumeLayout(False)
        Me.tlpBlocks.PerformLayout()
        Me.tlpCellTemplate.ResumeLayout(False)
        Me.tlpCellTemplate.PerformLayout()
        Me.pnlColorsLegend.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.tlpTitle.ResumeLayout(False)
        Me.tlpTitle.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlCanvas As Panel
    Friend WithEvents tlpDays60 As TableLayoutPanel
    Friend WithEvents tlpCellTemplate As TableLayoutPanel
    Friend WithEvents lblLeftTemplate As Label
    Friend WithEvents btnPrint As Button
    Friend WithEvents pnlTitle As Panel
    Friend WithEvents btnDebugTLPs As Button
    Friend WithEvents btnDeepDiag As Button
    Friend WithEvents lblRightTemplate As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblWeekendLegend As Label
    Friend WithEvents lblLegend As Label
    Friend WithEvents lblRolledLegend As Label
    Friend WithEvents lblHolidayLegend As Label
    Friend WithEvents pnlColorsLegend As Panel
    Friend WithEvents btnPrintPdf As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblDayOfYear As Label
    Friend WithEvents tlpBlocks As TableLayoutPanel
    Friend WithEvents lblHeaderDays As Label
    Friend WithEvents lblHeaderYears As Label
    Friend WithEvents lblHeaderMonths As Label
    Friend WithEvents lblHeaderWeeks As Label
    Friend WithEvents tlpDays As TableLayoutPanel
    Friend WithEvents tlpYears As TableLayoutPanel
    Friend WithEvents tlpMonths As TableLayoutPanel
    Friend WithEvents tlpWeeks As TableLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents tlpTitle As TableLayoutPanel
End Class
