<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenseCenter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenseCenter))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabEnter = New System.Windows.Forms.TabPage()
        Me.btnInstall = New System.Windows.Forms.Button()
        Me.btnLoadFromFile = New System.Windows.Forms.Button()
        Me.txtLicenseText = New System.Windows.Forms.TextBox()
        Me.tabRequest = New System.Windows.Forms.TabPage()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtProduct = New System.Windows.Forms.TextBox()
        Me.txtMachineID = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnGenerateRequest = New System.Windows.Forms.Button()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.btnEmailRequest = New System.Windows.Forms.Button()
        Me.tabMain.SuspendLayout()
        Me.tabEnter.SuspendLayout()
        Me.tabRequest.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabEnter)
        Me.tabMain.Controls.Add(Me.tabRequest)
        Me.tabMain.Location = New System.Drawing.Point(4, 17)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(658, 338)
        Me.tabMain.TabIndex = 0
        '
        'tabEnter
        '
        Me.tabEnter.Controls.Add(Me.btnInstall)
        Me.tabEnter.Controls.Add(Me.btnLoadFromFile)
        Me.tabEnter.Controls.Add(Me.txtLicenseText)
        Me.tabEnter.Location = New System.Drawing.Point(4, 29)
        Me.tabEnter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tabEnter.Name = "tabEnter"
        Me.tabEnter.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tabEnter.Size = New System.Drawing.Size(650, 305)
        Me.tabEnter.TabIndex = 0
        Me.tabEnter.Text = "Enter Registration Code"
        Me.tabEnter.UseVisualStyleBackColor = True
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(344, 245)
        Me.btnInstall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(176, 45)
        Me.btnInstall.TabIndex = 2
        Me.btnInstall.Text = "Validate and Install"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'btnLoadFromFile
        '
        Me.btnLoadFromFile.Location = New System.Drawing.Point(116, 245)
        Me.btnLoadFromFile.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnLoadFromFile.Name = "btnLoadFromFile"
        Me.btnLoadFromFile.Size = New System.Drawing.Size(186, 45)
        Me.btnLoadFromFile.TabIndex = 1
        Me.btnLoadFromFile.Text = "Load from file..."
        Me.btnLoadFromFile.UseVisualStyleBackColor = True
        '
        'txtLicenseText
        '
        Me.txtLicenseText.Location = New System.Drawing.Point(11, 12)
        Me.txtLicenseText.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtLicenseText.Multiline = True
        Me.txtLicenseText.Name = "txtLicenseText"
        Me.txtLicenseText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLicenseText.Size = New System.Drawing.Size(631, 221)
        Me.txtLicenseText.TabIndex = 0
        '
        'tabRequest
        '
        Me.tabRequest.Controls.Add(Me.btnEmailRequest)
        Me.tabRequest.Controls.Add(Me.lblEmail)
        Me.tabRequest.Controls.Add(Me.lblName)
        Me.tabRequest.Controls.Add(Me.txtProduct)
        Me.tabRequest.Controls.Add(Me.txtMachineID)
        Me.tabRequest.Controls.Add(Me.txtEmail)
        Me.tabRequest.Controls.Add(Me.txtName)
        Me.tabRequest.Controls.Add(Me.btnGenerateRequest)
        Me.tabRequest.Location = New System.Drawing.Point(4, 29)
        Me.tabRequest.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tabRequest.Name = "tabRequest"
        Me.tabRequest.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tabRequest.Size = New System.Drawing.Size(650, 305)
        Me.tabRequest.TabIndex = 1
        Me.tabRequest.Text = "Request a License"
        Me.tabRequest.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(103, 30)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(52, 20)
        Me.lblName.TabIndex = 5
        Me.lblName.Text = "Name:"
        '
        'txtProduct
        '
        Me.txtProduct.Location = New System.Drawing.Point(174, 124)
        Me.txtProduct.Name = "txtProduct"
        Me.txtProduct.ReadOnly = True
        Me.txtProduct.Size = New System.Drawing.Size(288, 27)
        Me.txtProduct.TabIndex = 4
        '
        'txtMachineID
        '
        Me.txtMachineID.Location = New System.Drawing.Point(174, 91)
        Me.txtMachineID.Name = "txtMachineID"
        Me.txtMachineID.ReadOnly = True
        Me.txtMachineID.Size = New System.Drawing.Size(288, 27)
        Me.txtMachineID.TabIndex = 3
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(174, 58)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(288, 27)
        Me.txtEmail.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(174, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(288, 27)
        Me.txtName.TabIndex = 1
        '
        'btnGenerateRequest
        '
        Me.btnGenerateRequest.Location = New System.Drawing.Point(78, 174)
        Me.btnGenerateRequest.Name = "btnGenerateRequest"
        Me.btnGenerateRequest.Size = New System.Drawing.Size(212, 33)
        Me.btnGenerateRequest.TabIndex = 0
        Me.btnGenerateRequest.Text = "Generate Request File..."
        Me.btnGenerateRequest.UseVisualStyleBackColor = True
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(106, 61)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(49, 20)
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "Email:"
        '
        'btnEmailRequest
        '
        Me.btnEmailRequest.Location = New System.Drawing.Point(360, 174)
        Me.btnEmailRequest.Name = "btnEmailRequest"
        Me.btnEmailRequest.Size = New System.Drawing.Size(212, 33)
        Me.btnEmailRequest.TabIndex = 7
        Me.btnEmailRequest.Text = "Email Request"
        Me.btnEmailRequest.UseVisualStyleBackColor = True
        '
        'frmLicenseCenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(667, 373)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmLicenseCenter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License"
        Me.tabMain.ResumeLayout(False)
        Me.tabEnter.ResumeLayout(False)
        Me.tabEnter.PerformLayout()
        Me.tabRequest.ResumeLayout(False)
        Me.tabRequest.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As TabControl
    Friend WithEvents tabEnter As TabPage
    Friend WithEvents tabRequest As TabPage
    Friend WithEvents btnInstall As Button
    Friend WithEvents btnLoadFromFile As Button
    Friend WithEvents txtLicenseText As TextBox
    Friend WithEvents txtProduct As TextBox
    Friend WithEvents txtMachineID As TextBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents btnGenerateRequest As Button
    Friend WithEvents lblName As Label
    Friend WithEvents lblEmail As Label
    Friend WithEvents btnEmailRequest As Button
End Class
