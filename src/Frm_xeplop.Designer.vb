<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_xeplop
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_cot = New System.Windows.Forms.TextBox()
        Me.txt_dong_batdau = New System.Windows.Forms.TextBox()
        Me.txt_dong_ketthuc = New System.Windows.Forms.TextBox()
        Me.txt_solop = New System.Windows.Forms.TextBox()
        Me.txt_tenlop = New System.Windows.Forms.TextBox()
        Me.btn_xeplop = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label4.Location = New System.Drawing.Point(44, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Số lớp"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label5.Location = New System.Drawing.Point(44, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Tên lớp (vd 10A)"
        '
        'txt_cot
        '
        Me.txt_cot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_cot.Location = New System.Drawing.Point(184, 38)
        Me.txt_cot.Name = "txt_cot"
        Me.txt_cot.Size = New System.Drawing.Size(100, 26)
        Me.txt_cot.TabIndex = 1
        '
        'txt_dong_batdau
        '
        Me.txt_dong_batdau.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_dong_batdau.Location = New System.Drawing.Point(184, 74)
        Me.txt_dong_batdau.Name = "txt_dong_batdau"
        Me.txt_dong_batdau.Size = New System.Drawing.Size(100, 26)
        Me.txt_dong_batdau.TabIndex = 2
        '
        'txt_dong_ketthuc
        '
        Me.txt_dong_ketthuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_dong_ketthuc.Location = New System.Drawing.Point(184, 109)
        Me.txt_dong_ketthuc.Name = "txt_dong_ketthuc"
        Me.txt_dong_ketthuc.Size = New System.Drawing.Size(100, 26)
        Me.txt_dong_ketthuc.TabIndex = 3
        '
        'txt_solop
        '
        Me.txt_solop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_solop.Location = New System.Drawing.Point(184, 145)
        Me.txt_solop.Name = "txt_solop"
        Me.txt_solop.Size = New System.Drawing.Size(100, 26)
        Me.txt_solop.TabIndex = 4
        '
        'txt_tenlop
        '
        Me.txt_tenlop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_tenlop.Location = New System.Drawing.Point(184, 181)
        Me.txt_tenlop.Name = "txt_tenlop"
        Me.txt_tenlop.Size = New System.Drawing.Size(100, 26)
        Me.txt_tenlop.TabIndex = 5
        '
        'btn_xeplop
        '
        Me.btn_xeplop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_xeplop.Location = New System.Drawing.Point(60, 230)
        Me.btn_xeplop.Name = "btn_xeplop"
        Me.btn_xeplop.Size = New System.Drawing.Size(75, 31)
        Me.btn_xeplop.TabIndex = 6
        Me.btn_xeplop.Text = "Apply"
        Me.btn_xeplop.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_close.Location = New System.Drawing.Point(219, 230)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'Frm_xeplop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 290)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_xeplop)
        Me.Controls.Add(Me.txt_tenlop)
        Me.Controls.Add(Me.txt_solop)
        Me.Controls.Add(Me.txt_dong_ketthuc)
        Me.Controls.Add(Me.txt_dong_batdau)
        Me.Controls.Add(Me.txt_cot)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_xeplop"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Xếp lớp 10"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_cot As TextBox
    Friend WithEvents txt_dong_batdau As TextBox
    Friend WithEvents txt_dong_ketthuc As TextBox
    Friend WithEvents txt_solop As TextBox
    Friend WithEvents txt_tenlop As TextBox
    Friend WithEvents btn_xeplop As Button
    Friend WithEvents btn_close As Button
End Class
