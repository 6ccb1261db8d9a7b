<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_tacgia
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
        Me.lbl_mail = New System.Windows.Forms.Label()
        Me.lbl_trang = New System.Windows.Forms.Label()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Liên hệ tác giả"
        '
        'lbl_mail
        '
        Me.lbl_mail.AutoSize = True
        Me.lbl_mail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lbl_mail.Location = New System.Drawing.Point(24, 55)
        Me.lbl_mail.Name = "lbl_mail"
        Me.lbl_mail.Size = New System.Drawing.Size(300, 20)
        Me.lbl_mail.TabIndex = 0
        Me.lbl_mail.Text = "Mail: tacgia@mail.example"
        '
        'lbl_trang
        '
        Me.lbl_trang.AutoSize = True
        Me.lbl_trang.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lbl_trang.Location = New System.Drawing.Point(24, 90)
        Me.lbl_trang.Name = "lbl_trang"
        Me.lbl_trang.Size = New System.Drawing.Size(300, 20)
        Me.lbl_trang.TabIndex = 0
        Me.lbl_trang.Text = "Facebook: facebook.com/tacgia"
        '
        'btn_close
        '
        Me.btn_close.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_close.Location = New System.Drawing.Point(150, 135)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'Frm_tacgia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 190)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.lbl_trang)
        Me.Controls.Add(Me.lbl_mail)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_tacgia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Thông tin tác giả"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_mail As Label
    Friend WithEvents lbl_trang As Label
    Friend WithEvents btn_close As Button
End Class
