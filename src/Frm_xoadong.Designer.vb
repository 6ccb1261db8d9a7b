<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_xoadong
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
        Me.txt_kitu = New System.Windows.Forms.TextBox()
        Me.btn_xoa = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Label1.Location = New System.Drawing.Point(24, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kí tự cần tìm"
        '
        'txt_kitu
        '
        Me.txt_kitu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txt_kitu.Location = New System.Drawing.Point(184, 27)
        Me.txt_kitu.Name = "txt_kitu"
        Me.txt_kitu.Size = New System.Drawing.Size(160, 26)
        Me.txt_kitu.TabIndex = 1
        '
        'btn_xoa
        '
        Me.btn_xoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_xoa.Location = New System.Drawing.Point(60, 80)
        Me.btn_xoa.Name = "btn_xoa"
        Me.btn_xoa.Size = New System.Drawing.Size(110, 31)
        Me.btn_xoa.TabIndex = 2
        Me.btn_xoa.Text = "Xóa dòng"
        Me.btn_xoa.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.btn_close.Location = New System.Drawing.Point(219, 80)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 3
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'Frm_xoadong
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 140)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_xoa)
        Me.Controls.Add(Me.txt_kitu)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_xoadong"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Xóa các dòng dữ liệu chứa kí tự nào đó"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txt_kitu As TextBox
    Friend WithEvents btn_xoa As Button
    Friend WithEvents btn_close As Button
End Class
