<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Loc_In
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtbox_start = New System.Windows.Forms.TextBox()
        Me.txtbox_end = New System.Windows.Forms.TextBox()
        Me.btn_loc_in = New System.Windows.Forms.Button()
        Me.txtbox_dk = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_huyloc = New System.Windows.Forms.Button()
        Me.btn_Loc = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(105, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Lọc và In ấn dữ liệu"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(16, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Lọc bắt đầu từ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label4.Location = New System.Drawing.Point(12, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Lọc kết thúc tại"
        '
        'txtbox_start
        '
        Me.txtbox_start.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtbox_start.Location = New System.Drawing.Point(135, 101)
        Me.txtbox_start.Name = "txtbox_start"
        Me.txtbox_start.Size = New System.Drawing.Size(50, 23)
        Me.txtbox_start.TabIndex = 5
        '
        'txtbox_end
        '
        Me.txtbox_end.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtbox_end.Location = New System.Drawing.Point(135, 141)
        Me.txtbox_end.Name = "txtbox_end"
        Me.txtbox_end.Size = New System.Drawing.Size(50, 23)
        Me.txtbox_end.TabIndex = 6
        '
        'btn_loc_in
        '
        Me.btn_loc_in.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_loc_in.Location = New System.Drawing.Point(238, 104)
        Me.btn_loc_in.Name = "btn_loc_in"
        Me.btn_loc_in.Size = New System.Drawing.Size(88, 29)
        Me.btn_loc_in.TabIndex = 7
        Me.btn_loc_in.Text = "Lọc và In"
        Me.btn_loc_in.UseVisualStyleBackColor = True
        '
        'txtbox_dk
        '
        Me.txtbox_dk.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.txtbox_dk.Location = New System.Drawing.Point(135, 69)
        Me.txtbox_dk.Name = "txtbox_dk"
        Me.txtbox_dk.Size = New System.Drawing.Size(50, 23)
        Me.txtbox_dk.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(16, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Điều kiện lọc"
        '
        'btn_huyloc
        '
        Me.btn_huyloc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_huyloc.Location = New System.Drawing.Point(238, 141)
        Me.btn_huyloc.Name = "btn_huyloc"
        Me.btn_huyloc.Size = New System.Drawing.Size(88, 29)
        Me.btn_huyloc.TabIndex = 11
        Me.btn_huyloc.Text = "Hủy lọc"
        Me.btn_huyloc.UseVisualStyleBackColor = True
        '
        'btn_Loc
        '
        Me.btn_Loc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_Loc.Location = New System.Drawing.Point(238, 69)
        Me.btn_Loc.Name = "btn_Loc"
        Me.btn_Loc.Size = New System.Drawing.Size(88, 29)
        Me.btn_Loc.TabIndex = 12
        Me.btn_Loc.Text = "Lọc"
        Me.btn_Loc.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label2.Location = New System.Drawing.Point(76, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(265, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Chọn ô chứa tiêu đề của cột cần lọc "
        '
        'Frm_Loc_In
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 184)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_Loc)
        Me.Controls.Add(Me.btn_huyloc)
        Me.Controls.Add(Me.txtbox_dk)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btn_loc_in)
        Me.Controls.Add(Me.txtbox_end)
        Me.Controls.Add(Me.txtbox_start)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_Loc_In"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_Loc_In"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtbox_start As TextBox
    Friend WithEvents txtbox_end As TextBox
    Friend WithEvents btn_loc_in As Button
    Friend WithEvents txtbox_dk As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_huyloc As Button
    Friend WithEvents btn_Loc As Button
    Friend WithEvents Label2 As Label
End Class
