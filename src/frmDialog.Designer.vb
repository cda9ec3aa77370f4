<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialog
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
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel()
    Me.SuspendLayout()
    '
    'lblMessage
    '
    Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblMessage.Name = "lblMessage"
    Me.lblMessage.Padding = New System.Windows.Forms.Padding(10)
    Me.lblMessage.TabIndex = 0
    '
    'pnlButtons
    '
    Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnlButtons.Name = "pnlButtons"
    Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
    Me.pnlButtons.Size = New System.Drawing.Size(520, 46)
    Me.pnlButtons.TabIndex = 1
    '
    'frmDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Gainsboro
    Me.ClientSize = New System.Drawing.Size(520, 280)
    Me.ControlBox = False
    Me.Controls.Add(Me.lblMessage)
    Me.Controls.Add(Me.pnlButtons)
    Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmDialog"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "SDRDataTransfer"
    Me.TopMost = True
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblMessage As System.Windows.Forms.Label
  Friend WithEvents pnlButtons As System.Windows.Forms.FlowLayoutPanel
End Class
