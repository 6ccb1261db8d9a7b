<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_banquyen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_banquyen))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_xuatfileDK = New System.Windows.Forms.Button()
        Me.txtBox_dangky = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBox_banquyen = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_dong_frm = New System.Windows.Forms.Button()
        Me.btn_dangky = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(24, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(425, 68)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'btn_xuatfileDK
        '
        Me.btn_xuatfileDK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_xuatfileDK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn_xuatfileDK.Location = New System.Drawing.Point(164, 89)
        Me.btn_xuatfileDK.Name = "btn_xuatfileDK"
        Me.btn_xuatfileDK.Size = New System.Drawing.Size(104, 30)
        Me.btn_xuatfileDK.TabIndex = 10
        Me.btn_xuatfileDK.Text = "Xuất file ĐK"
        Me.btn_xuatfileDK.UseVisualStyleBackColor = True
        '
        'txtBox_dangky
        '
        Me.txtBox_dangky.Location = New System.Drawing.Point(140, 125)
        Me.txtBox_dangky.Name = "txtBox_dangky"
        Me.txtBox_dangky.Size = New System.Drawing.Size(233, 20)
        Me.txtBox_dangky.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(54, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 17)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Mã đăng kí"
        '
        'txtBox_banquyen
        '
        Me.txtBox_banquyen.Location = New System.Drawing.Point(140, 167)
        Me.txtBox_banquyen.Name = "txtBox_banquyen"
        Me.txtBox_banquyen.Size = New System.Drawing.Size(233, 20)
        Me.txtBox_banquyen.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(54, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Mã kích hoạt"
        '
        'btn_dong_frm
        '
        Me.btn_dong_frm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_dong_frm.Location = New System.Drawing.Point(267, 217)
        Me.btn_dong_frm.Name = "btn_dong_frm"
        Me.btn_dong_frm.Size = New System.Drawing.Size(79, 32)
        Me.btn_dong_frm.TabIndex = 16
        Me.btn_dong_frm.Text = "Đóng"
        Me.btn_dong_frm.UseVisualStyleBackColor = True
        '
        'btn_dangky
        '
        Me.btn_dangky.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.btn_dangky.Location = New System.Drawing.Point(141, 217)
        Me.btn_dangky.Name = "btn_dangky"
        Me.btn_dangky.Size = New System.Drawing.Size(79, 32)
        Me.btn_dangky.TabIndex = 15
        Me.btn_dangky.Text = "Đăng kí"
        Me.btn_dangky.UseVisualStyleBackColor = True
        '
        'Frm_banquyen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 261)
        Me.Controls.Add(Me.btn_dong_frm)
        Me.Controls.Add(Me.btn_dangky)
        Me.Controls.Add(Me.txtBox_banquyen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBox_dangky)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_xuatfileDK)
        Me.Controls.Add(Me.Label3)
        Me.Name = "Frm_banquyen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_banquyen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As Label
    Friend WithEvents btn_xuatfileDK As Button
    Friend WithEvents txtBox_dangky As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBox_banquyen As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btn_dong_frm As Button
    Friend WithEvents btn_dangky As Button
End Class
