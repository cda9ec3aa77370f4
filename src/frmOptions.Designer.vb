<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
    Me.grpReports = New System.Windows.Forms.GroupBox()
    Me.chkDetailedReports = New System.Windows.Forms.CheckBox()
    Me.grpStateData = New System.Windows.Forms.GroupBox()
    Me.chkEnableStateData = New System.Windows.Forms.CheckBox()
    Me.grpUpdates = New System.Windows.Forms.GroupBox()
    Me.btnUpdateProgram = New System.Windows.Forms.Button()
    Me.btnUpdateSetupData = New System.Windows.Forms.Button()
    Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
    Me.btnSave = New System.Windows.Forms.Button()
    Me.btnDiscard = New System.Windows.Forms.Button()
    Me.grpSetupURL = New System.Windows.Forms.GroupBox()
    Me.txtSetupURL = New System.Windows.Forms.TextBox()
    Me.lblSetupURL = New System.Windows.Forms.Label()
    Me.grpReports.SuspendLayout()
    Me.grpStateData.SuspendLayout()
    Me.grpUpdates.SuspendLayout()
    Me.grpSetupURL.SuspendLayout()
    Me.SuspendLayout()
    '
    'grpReports
    '
    Me.grpReports.Controls.Add(Me.chkDetailedReports)
    Me.grpReports.Location = New System.Drawing.Point(14, 15)
    Me.grpReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpReports.Name = "grpReports"
    Me.grpReports.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpReports.Size = New System.Drawing.Size(145, 95)
    Me.grpReports.TabIndex = 0
    Me.grpReports.TabStop = False
    Me.grpReports.Text = "Reports"
    '
    'chkDetailedReports
    '
    Me.chkDetailedReports.AutoSize = True
    Me.chkDetailedReports.Location = New System.Drawing.Point(16, 26)
    Me.chkDetailedReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.chkDetailedReports.Name = "chkDetailedReports"
    Me.chkDetailedReports.Size = New System.Drawing.Size(123, 20)
    Me.chkDetailedReports.TabIndex = 1
    Me.chkDetailedReports.Text = "Detailed Reports"
    Me.chkDetailedReports.UseVisualStyleBackColor = True
    '
    'grpStateData
    '
    Me.grpStateData.Controls.Add(Me.chkEnableStateData)
    Me.grpStateData.Location = New System.Drawing.Point(165, 15)
    Me.grpStateData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpStateData.Name = "grpStateData"
    Me.grpStateData.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpStateData.Size = New System.Drawing.Size(233, 95)
    Me.grpStateData.TabIndex = 1
    Me.grpStateData.TabStop = False
    Me.grpStateData.Text = "State Data"
    '
    'chkEnableStateData
    '
    Me.chkEnableStateData.AutoSize = True
    Me.chkEnableStateData.Location = New System.Drawing.Point(23, 26)
    Me.chkEnableStateData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.chkEnableStateData.Name = "chkEnableStateData"
    Me.chkEnableStateData.Size = New System.Drawing.Size(183, 20)
    Me.chkEnableStateData.TabIndex = 0
    Me.chkEnableStateData.Text = "Enable State Data Transfer"
    Me.chkEnableStateData.UseVisualStyleBackColor = True
    '
    'grpUpdates
    '
    Me.grpUpdates.Controls.Add(Me.btnUpdateProgram)
    Me.grpUpdates.Controls.Add(Me.btnUpdateSetupData)
    Me.grpUpdates.Controls.Add(Me.chkAutoUpdate)
    Me.grpUpdates.Location = New System.Drawing.Point(404, 15)
    Me.grpUpdates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpUpdates.Name = "grpUpdates"
    Me.grpUpdates.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpUpdates.Size = New System.Drawing.Size(287, 95)
    Me.grpUpdates.TabIndex = 2
    Me.grpUpdates.TabStop = False
    Me.grpUpdates.Text = "Updates"
    '
    'btnUpdateProgram
    '
    Me.btnUpdateProgram.Location = New System.Drawing.Point(16, 54)
    Me.btnUpdateProgram.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnUpdateProgram.Name = "btnUpdateProgram"
    Me.btnUpdateProgram.Size = New System.Drawing.Size(126, 26)
    Me.btnUpdateProgram.TabIndex = 4
    Me.btnUpdateProgram.Text = "Update Program"
    Me.btnUpdateProgram.UseVisualStyleBackColor = True
    '
    'btnUpdateSetupData
    '
    Me.btnUpdateSetupData.Location = New System.Drawing.Point(148, 54)
    Me.btnUpdateSetupData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnUpdateSetupData.Name = "btnUpdateSetupData"
    Me.btnUpdateSetupData.Size = New System.Drawing.Size(126, 26)
    Me.btnUpdateSetupData.TabIndex = 3
    Me.btnUpdateSetupData.Text = "Update Setup Data"
    Me.btnUpdateSetupData.UseVisualStyleBackColor = True
    '
    'chkAutoUpdate
    '
    Me.chkAutoUpdate.AutoSize = True
    Me.chkAutoUpdate.Location = New System.Drawing.Point(16, 26)
    Me.chkAutoUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.chkAutoUpdate.Name = "chkAutoUpdate"
    Me.chkAutoUpdate.Size = New System.Drawing.Size(217, 20)
    Me.chkAutoUpdate.TabIndex = 2
    Me.chkAutoUpdate.Text = "Automatically Check for Updates"
    Me.chkAutoUpdate.UseVisualStyleBackColor = True
    '
    'btnSave
    '
    Me.btnSave.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSave.Location = New System.Drawing.Point(14, 226)
    Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(335, 32)
    Me.btnSave.TabIndex = 5
    Me.btnSave.Text = "Save Changes"
    Me.btnSave.UseVisualStyleBackColor = True
    '
    'btnDiscard
    '
    Me.btnDiscard.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnDiscard.Location = New System.Drawing.Point(356, 226)
    Me.btnDiscard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnDiscard.Name = "btnDiscard"
    Me.btnDiscard.Size = New System.Drawing.Size(335, 32)
    Me.btnDiscard.TabIndex = 6
    Me.btnDiscard.Text = "Discard Changes"
    Me.btnDiscard.UseVisualStyleBackColor = True
    '
    'grpSetupURL
    '
    Me.grpSetupURL.Controls.Add(Me.lblSetupURL)
    Me.grpSetupURL.Controls.Add(Me.txtSetupURL)
    Me.grpSetupURL.Location = New System.Drawing.Point(14, 118)
    Me.grpSetupURL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpSetupURL.Name = "grpSetupURL"
    Me.grpSetupURL.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.grpSetupURL.Size = New System.Drawing.Size(677, 100)
    Me.grpSetupURL.TabIndex = 7
    Me.grpSetupURL.TabStop = False
    Me.grpSetupURL.Text = "Setup Data URL"
    '
    'txtSetupURL
    '
    Me.txtSetupURL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSetupURL.Location = New System.Drawing.Point(16, 64)
    Me.txtSetupURL.Name = "txtSetupURL"
    Me.txtSetupURL.Size = New System.Drawing.Size(648, 26)
    Me.txtSetupURL.TabIndex = 0
    '
    'lblSetupURL
    '
    Me.lblSetupURL.BackColor = System.Drawing.Color.Yellow
    Me.lblSetupURL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblSetupURL.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSetupURL.ForeColor = System.Drawing.Color.Red
    Me.lblSetupURL.Location = New System.Drawing.Point(16, 26)
    Me.lblSetupURL.Name = "lblSetupURL"
    Me.lblSetupURL.Size = New System.Drawing.Size(648, 32)
    Me.lblSetupURL.TabIndex = 1
    Me.lblSetupURL.Text = "Do NOT change this value unless instructed to do so by MiroLix Systems personne" & _
        "l!"
    Me.lblSetupURL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'frmOptions
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Gainsboro
    Me.ClientSize = New System.Drawing.Size(707, 270)
    Me.ControlBox = False
    Me.Controls.Add(Me.grpSetupURL)
    Me.Controls.Add(Me.btnDiscard)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.grpUpdates)
    Me.Controls.Add(Me.grpStateData)
    Me.Controls.Add(Me.grpReports)
    Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmOptions"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "SDRDataTransfer Options"
    Me.TopMost = True
    Me.grpReports.ResumeLayout(False)
    Me.grpReports.PerformLayout()
    Me.grpStateData.ResumeLayout(False)
    Me.grpStateData.PerformLayout()
    Me.grpUpdates.ResumeLayout(False)
    Me.grpUpdates.PerformLayout()
    Me.grpSetupURL.ResumeLayout(False)
    Me.grpSetupURL.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents grpReports As System.Windows.Forms.GroupBox
  Friend WithEvents grpStateData As System.Windows.Forms.GroupBox
  Friend WithEvents grpUpdates As System.Windows.Forms.GroupBox
  Friend WithEvents chkDetailedReports As System.Windows.Forms.CheckBox
  Friend WithEvents chkEnableStateData As System.Windows.Forms.CheckBox
  Friend WithEvents btnUpdateProgram As System.Windows.Forms.Button
  Friend WithEvents btnUpdateSetupData As System.Windows.Forms.Button
  Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents btnDiscard As System.Windows.Forms.Button
  Friend WithEvents grpSetupURL As System.Windows.Forms.GroupBox
  Friend WithEvents lblSetupURL As System.Windows.Forms.Label
  Friend WithEvents txtSetupURL As System.Windows.Forms.TextBox
End Class
