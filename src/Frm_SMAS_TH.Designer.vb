<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SMAS_TH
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
        Me.combo_monhoc = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_nhanxet = New System.Windows.Forms.Button()
        Me.btn_dong = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'combo_monhoc
        '
        Me.combo_monhoc.DropDownHeight = 120
        Me.combo_monhoc.FormattingEnabled = True
        Me.combo_monhoc.IntegralHeight = False
        Me.combo_monhoc.Items.AddRange(New Object() {"Toán", "Tiếng Việt", "Tiếng Anh", "Tin Học", "Tự Nhiên Và Xã Hội", "Đạo Đức", "Âm Nhạc", "Mĩ Thuật", "Kĩ Thuật", "Thủ Công", "Thể Dục"})
        Me.combo_monhoc.Location = New System.Drawing.Point(108, 17)
        Me.combo_monhoc.Name = "combo_monhoc"
        Me.combo_monhoc.Size = New System.Drawing.Size(124, 21)
        Me.combo_monhoc.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Chọn môn học"
        '
        'btn_nhanxet
        '
        Me.btn_nhanxet.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_nhanxet.Location = New System.Drawing.Point(259, 17)
        Me.btn_nhanxet.Name = "btn_nhanxet"
        Me.btn_nhanxet.Size = New System.Drawing.Size(124, 31)
        Me.btn_nhanxet.TabIndex = 2
        Me.btn_nhanxet.Text = "Tạo nhận xét"
        Me.btn_nhanxet.UseVisualStyleBackColor = True
        '
        'btn_dong
        '
        Me.btn_dong.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_dong.Location = New System.Drawing.Point(259, 112)
        Me.btn_dong.Name = "btn_dong"
        Me.btn_dong.Size = New System.Drawing.Size(124, 32)
        Me.btn_dong.TabIndex = 3
        Me.btn_dong.Text = "Đóng"
        Me.btn_dong.UseVisualStyleBackColor = True
        '
        'Frm_SMAS_TH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 185)
        Me.Controls.Add(Me.btn_dong)
        Me.Controls.Add(Me.btn_nhanxet)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.combo_monhoc)
        Me.Name = "Frm_SMAS_TH"
        Me.Text = "Tạo nhận xét SMAS - Tiểu học"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents combo_monhoc As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btn_nhanxet As Button
    Friend WithEvents btn_dong As Button
End Class
