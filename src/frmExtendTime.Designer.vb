<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtendTime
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
    Me.Label5 = New System.Windows.Forms.Label()
    Me.btn12Hours = New System.Windows.Forms.Button()
    Me.btn24Hours = New System.Windows.Forms.Button()
    Me.btn48Hours = New System.Windows.Forms.Button()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Maroon
    Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.White
    Me.Label5.Location = New System.Drawing.Point(0, 0)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(732, 31)
    Me.Label5.TabIndex = 32
    Me.Label5.Text = "This employee/customer has outstanding item(s). Please extend time for it."
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btn12Hours
    '
    Me.btn12Hours.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn12Hours.Location = New System.Drawing.Point(29, 63)
    Me.btn12Hours.Name = "btn12Hours"
    Me.btn12Hours.Size = New System.Drawing.Size(146, 70)
    Me.btn12Hours.TabIndex = 43
    Me.btn12Hours.Text = "12 hours"
    Me.btn12Hours.UseVisualStyleBackColor = True
    '
    'btn24Hours
    '
    Me.btn24Hours.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn24Hours.Location = New System.Drawing.Point(190, 63)
    Me.btn24Hours.Name = "btn24Hours"
    Me.btn24Hours.Size = New System.Drawing.Size(146, 70)
    Me.btn24Hours.TabIndex = 43
    Me.btn24Hours.Text = "24 hours"
    Me.btn24Hours.UseVisualStyleBackColor = True
    '
    'btn48Hours
    '
    Me.btn48Hours.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn48Hours.Location = New System.Drawing.Point(352, 63)
    Me.btn48Hours.Name = "btn48Hours"
    Me.btn48Hours.Size = New System.Drawing.Size(146, 70)
    Me.btn48Hours.TabIndex = 43
    Me.btn48Hours.Text = "48 hours"
    Me.btn48Hours.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCancel.Location = New System.Drawing.Point(515, 63)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(183, 70)
    Me.btnCancel.TabIndex = 43
    Me.btnCancel.Text = "Cancel transaction"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'frmExtendTime
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(732, 163)
    Me.ControlBox = False
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btn48Hours)
    Me.Controls.Add(Me.btn24Hours)
    Me.Controls.Add(Me.btn12Hours)
    Me.Controls.Add(Me.Label5)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmExtendTime"
    Me.ShowIcon = False
    Me.Text = "Extend Time - Cyrofen TelnoRia"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents btn12Hours As System.Windows.Forms.Button
  Friend WithEvents btn24Hours As System.Windows.Forms.Button
  Friend WithEvents btn48Hours As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
