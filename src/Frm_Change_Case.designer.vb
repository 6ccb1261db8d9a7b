<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Change_Case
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
        Me.btn_inhoa = New System.Windows.Forms.RadioButton()
        Me.btn_in_thuong = New System.Windows.Forms.RadioButton()
        Me.btn_inhoa_dautu = New System.Windows.Forms.RadioButton()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_inhoa
        '
        Me.btn_inhoa.AutoSize = True
        Me.btn_inhoa.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btn_inhoa.Location = New System.Drawing.Point(50, 44)
        Me.btn_inhoa.Name = "btn_inhoa"
        Me.btn_inhoa.Size = New System.Drawing.Size(157, 23)
        Me.btn_inhoa.TabIndex = 0
        Me.btn_inhoa.TabStop = True
        Me.btn_inhoa.Text = """IN HOA TẤT CẢ"""
        Me.btn_inhoa.UseVisualStyleBackColor = True
        '
        'btn_in_thuong
        '
        Me.btn_in_thuong.AutoSize = True
        Me.btn_in_thuong.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btn_in_thuong.Location = New System.Drawing.Point(50, 75)
        Me.btn_in_thuong.Name = "btn_in_thuong"
        Me.btn_in_thuong.Size = New System.Drawing.Size(108, 23)
        Me.btn_in_thuong.TabIndex = 1
        Me.btn_in_thuong.TabStop = True
        Me.btn_in_thuong.Text = """in thường"""
        Me.btn_in_thuong.UseVisualStyleBackColor = True
        '
        'btn_inhoa_dautu
        '
        Me.btn_inhoa_dautu.AutoSize = True
        Me.btn_inhoa_dautu.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btn_inhoa_dautu.Location = New System.Drawing.Point(50, 12)
        Me.btn_inhoa_dautu.Name = "btn_inhoa_dautu"
        Me.btn_inhoa_dautu.Size = New System.Drawing.Size(145, 23)
        Me.btn_inhoa_dautu.TabIndex = 2
        Me.btn_inhoa_dautu.TabStop = True
        Me.btn_inhoa_dautu.Text = """In Hoa Đầu Từ"""
        Me.btn_inhoa_dautu.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.btn_ok.Location = New System.Drawing.Point(100, 119)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(61, 34)
        Me.btn_ok.TabIndex = 3
        Me.btn_ok.Text = "OK"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'Frm_Change_Case
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(270, 165)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_inhoa_dautu)
        Me.Controls.Add(Me.btn_in_thuong)
        Me.Controls.Add(Me.btn_inhoa)
        Me.Name = "Frm_Change_Case"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_Change_Case"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_inhoa As RadioButton
    Friend WithEvents btn_in_thuong As RadioButton
    Friend WithEvents btn_inhoa_dautu As RadioButton
    Friend WithEvents btn_ok As Button
End Class
