<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_STK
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
        Me.cb_stk = New System.Windows.Forms.ComboBox()
        Me.btn_chen_stk = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cb_stk
        '
        Me.cb_stk.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.cb_stk.FormattingEnabled = True
        Me.cb_stk.Items.AddRange(New Object() {"Nhân viên 01", "Nhân viên 02", "Nhân viên 03", "Nhân viên 04", "Nhân viên 05", "Nhân viên 06", "Nhân viên 07", "Nhân viên 08", "Nhân viên 09", "Nhân viên 10", "Nhân viên 11", "Nhân viên 12", "Nhân viên 13", "Nhân viên 14", "Nhân viên 15", "Nhân viên 16", "Nhân viên 17", "Nhân viên 18", "Nhân viên 19", "Nhân viên 20", "Nhân viên 21", "Nhân viên 22", "Nhân viên 23", "Nhân viên 24", "Nhân viên 25", "Nhân viên 26", "Nhân viên 27", "Nhân viên 28", "Nhân viên 29", "Nhân viên 30", "Nhân viên 31", "Nhân viên 32", "Nhân viên 33", "Nhân viên 34", "Nhân viên 35", "Nhân viên 36", "Nhân viên 37", "Nhân viên 38", "Nhân viên 39", "Nhân viên 40", "Nhân viên 41", "Nhân viên 42", "Nhân viên 43", "Nhân viên 44", "Nhân viên 45", "Nhân viên 46", "Nhân viên 47", "Nhân viên 48", "Nhân viên 49", "Nhân viên 50", "Nhân viên 51", "Nhân viên 52", "Nhân viên 53", "Nhân viên 54", "Nhân viên 55", "Nhân viên 56", "Nhân viên 57", "Nhân viên 58", "Nhân viên 59", "Nhân viên 60", "Nhân viên 61", "Nhân viên 62", "Nhân viên 63", "Nhân viên 64", "Nhân viên 65", "Nhân viên 66", "Nhân viên 67", "Nhân viên 68", "Nhân viên 69"})
        Me.cb_stk.Location = New System.Drawing.Point(47, 33)
        Me.cb_stk.Name = "cb_stk"
        Me.cb_stk.Size = New System.Drawing.Size(214, 26)
        Me.cb_stk.TabIndex = 0
        '
        'btn_chen_stk
        '
        Me.btn_chen_stk.Location = New System.Drawing.Point(295, 35)
        Me.btn_chen_stk.Name = "btn_chen_stk"
        Me.btn_chen_stk.Size = New System.Drawing.Size(75, 23)
        Me.btn_chen_stk.TabIndex = 1
        Me.btn_chen_stk.Text = "Chèn STK"
        Me.btn_chen_stk.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(295, 80)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Đóng"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Frm_STK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 179)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btn_chen_stk)
        Me.Controls.Add(Me.cb_stk)
        Me.Name = "Frm_STK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_STK"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cb_stk As Windows.Forms.ComboBox
    Friend WithEvents btn_chen_stk As Windows.Forms.Button
    Friend WithEvents Button2 As Windows.Forms.Button
End Class
