<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_THCS_THPT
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtbox_dtb = New System.Windows.Forms.TextBox()
        Me.txtbox_nx = New System.Windows.Forms.TextBox()
        Me.txtbox_hs_fisrt = New System.Windows.Forms.TextBox()
        Me.btn_nx = New System.Windows.Forms.Button()
        Me.btn_dongfrm = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbox_nxtieuhoc_by_diem = New System.Windows.Forms.CheckBox()
        Me.cbox_nxtieuhoc_by_danhgia = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(22, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(297, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nhập tên cột chứa Điểm-Đánh giá (Ví dụ: F)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.Label2.Location = New System.Drawing.Point(22, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(265, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nhập tên cột chứa Nhận Xét (Ví dụ: G)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.Label3.Location = New System.Drawing.Point(22, 195)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(310, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Nhập số dòng chứa tên HS đầu tiên (Ví dụ: 8)"
        '
        'txtbox_dtb
        '
        Me.txtbox_dtb.Location = New System.Drawing.Point(341, 118)
        Me.txtbox_dtb.Name = "txtbox_dtb"
        Me.txtbox_dtb.Size = New System.Drawing.Size(52, 20)
        Me.txtbox_dtb.TabIndex = 3
        '
        'txtbox_nx
        '
        Me.txtbox_nx.Location = New System.Drawing.Point(341, 157)
        Me.txtbox_nx.Name = "txtbox_nx"
        Me.txtbox_nx.Size = New System.Drawing.Size(52, 20)
        Me.txtbox_nx.TabIndex = 4
        '
        'txtbox_hs_fisrt
        '
        Me.txtbox_hs_fisrt.Location = New System.Drawing.Point(341, 195)
        Me.txtbox_hs_fisrt.Name = "txtbox_hs_fisrt"
        Me.txtbox_hs_fisrt.Size = New System.Drawing.Size(52, 20)
        Me.txtbox_hs_fisrt.TabIndex = 5
        '
        'btn_nx
        '
        Me.btn_nx.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.btn_nx.Location = New System.Drawing.Point(436, 116)
        Me.btn_nx.Name = "btn_nx"
        Me.btn_nx.Size = New System.Drawing.Size(117, 34)
        Me.btn_nx.TabIndex = 6
        Me.btn_nx.Text = "Nhập nhận xét"
        Me.btn_nx.UseVisualStyleBackColor = True
        '
        'btn_dongfrm
        '
        Me.btn_dongfrm.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.btn_dongfrm.Location = New System.Drawing.Point(436, 187)
        Me.btn_dongfrm.Name = "btn_dongfrm"
        Me.btn_dongfrm.Size = New System.Drawing.Size(117, 34)
        Me.btn_dongfrm.TabIndex = 7
        Me.btn_dongfrm.Text = "Đóng"
        Me.btn_dongfrm.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(61, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(341, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "KHỞI TẠO NHẬN XÉT  MẪU EXCEL TÙY Ý"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.Label5.Location = New System.Drawing.Point(76, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(390, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Chương trình khởi tạo nhận xét cho các sheet đang chọn. "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.Label6.Location = New System.Drawing.Point(76, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(458, 18)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Cách chọn nhiều sheet: giữ phím SHIFT và bấm chọn tên các sheet."
        '
        'cbox_nxtieuhoc_by_diem
        '
        Me.cbox_nxtieuhoc_by_diem.AutoSize = True
        Me.cbox_nxtieuhoc_by_diem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.cbox_nxtieuhoc_by_diem.Location = New System.Drawing.Point(65, 227)
        Me.cbox_nxtieuhoc_by_diem.Name = "cbox_nxtieuhoc_by_diem"
        Me.cbox_nxtieuhoc_by_diem.Size = New System.Drawing.Size(254, 24)
        Me.cbox_nxtieuhoc_by_diem.TabIndex = 10
        Me.cbox_nxtieuhoc_by_diem.Text = "Nhận xét Tiểu học bằng điểm số"
        Me.cbox_nxtieuhoc_by_diem.UseVisualStyleBackColor = True
        '
        'cbox_nxtieuhoc_by_danhgia
        '
        Me.cbox_nxtieuhoc_by_danhgia.AutoSize = True
        Me.cbox_nxtieuhoc_by_danhgia.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.cbox_nxtieuhoc_by_danhgia.Location = New System.Drawing.Point(65, 267)
        Me.cbox_nxtieuhoc_by_danhgia.Name = "cbox_nxtieuhoc_by_danhgia"
        Me.cbox_nxtieuhoc_by_danhgia.Size = New System.Drawing.Size(322, 24)
        Me.cbox_nxtieuhoc_by_danhgia.TabIndex = 11
        Me.cbox_nxtieuhoc_by_danhgia.Text = "Nhận xét Tiểu học bằng đánh giá (T, H, C)"
        Me.cbox_nxtieuhoc_by_danhgia.UseVisualStyleBackColor = True
        '
        'Frm_THCS_THPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 324)
        Me.Controls.Add(Me.cbox_nxtieuhoc_by_danhgia)
        Me.Controls.Add(Me.cbox_nxtieuhoc_by_diem)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btn_dongfrm)
        Me.Controls.Add(Me.btn_nx)
        Me.Controls.Add(Me.txtbox_hs_fisrt)
        Me.Controls.Add(Me.txtbox_nx)
        Me.Controls.Add(Me.txtbox_dtb)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_THCS_THPT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nhận xét mẫu excel tùy ý"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtbox_dtb As TextBox
    Friend WithEvents txtbox_nx As TextBox
    Friend WithEvents txtbox_hs_fisrt As TextBox
    Friend WithEvents btn_nx As Button
    Friend WithEvents btn_dongfrm As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cbox_nxtieuhoc_by_diem As CheckBox
    Friend WithEvents cbox_nxtieuhoc_by_danhgia As CheckBox
End Class
