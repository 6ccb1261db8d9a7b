<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_danh_so_phongthi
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_cot_danh_so = New System.Windows.Forms.TextBox()
        Me.txt_dong_batdau = New System.Windows.Forms.TextBox()
        Me.txt_dong_ketthuc = New System.Windows.Forms.TextBox()
        Me.btn_danhso = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_sophong = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label1.Location = New System.Drawing.Point(44, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cột"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label2.Location = New System.Drawing.Point(44, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Dòng bắt đầu"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label3.Location = New System.Drawing.Point(44, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Dòng kết thúc"
        '
        'txt_cot_danh_so
        '
        Me.txt_cot_danh_so.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_cot_danh_so.Location = New System.Drawing.Point(184, 41)
        Me.txt_cot_danh_so.Name = "txt_cot_danh_so"
        Me.txt_cot_danh_so.Size = New System.Drawing.Size(100, 26)
        Me.txt_cot_danh_so.TabIndex = 1
        '
        'txt_dong_batdau
        '
        Me.txt_dong_batdau.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_dong_batdau.Location = New System.Drawing.Point(184, 77)
        Me.txt_dong_batdau.Name = "txt_dong_batdau"
        Me.txt_dong_batdau.Size = New System.Drawing.Size(100, 26)
        Me.txt_dong_batdau.TabIndex = 1
        '
        'txt_dong_ketthuc
        '
        Me.txt_dong_ketthuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_dong_ketthuc.Location = New System.Drawing.Point(184, 109)
        Me.txt_dong_ketthuc.Name = "txt_dong_ketthuc"
        Me.txt_dong_ketthuc.Size = New System.Drawing.Size(100, 26)
        Me.txt_dong_ketthuc.TabIndex = 1
        '
        'btn_danhso
        '
        Me.btn_danhso.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_danhso.Location = New System.Drawing.Point(60, 203)
        Me.btn_danhso.Name = "btn_danhso"
        Me.btn_danhso.Size = New System.Drawing.Size(75, 31)
        Me.btn_danhso.TabIndex = 2
        Me.btn_danhso.Text = "Apply"
        Me.btn_danhso.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_close.Location = New System.Drawing.Point(219, 203)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 3
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label4.Location = New System.Drawing.Point(44, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Số phòng đầu tiên"
        '
        'txt_sophong
        '
        Me.txt_sophong.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_sophong.Location = New System.Drawing.Point(184, 150)
        Me.txt_sophong.Name = "txt_sophong"
        Me.txt_sophong.Size = New System.Drawing.Size(100, 26)
        Me.txt_sophong.TabIndex = 1
        '
        'Frm_danh_so_phongthi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 261)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_danhso)
        Me.Controls.Add(Me.txt_sophong)
        Me.Controls.Add(Me.txt_dong_ketthuc)
        Me.Controls.Add(Me.txt_dong_batdau)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_cot_danh_so)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_danh_so_phongthi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Đánh số phòng thi"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_cot_danh_so As TextBox
    Friend WithEvents txt_dong_batdau As TextBox
    Friend WithEvents txt_dong_ketthuc As TextBox
    Friend WithEvents btn_danhso As Button
    Friend WithEvents btn_close As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_sophong As TextBox
End Class
