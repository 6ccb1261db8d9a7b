<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_LBG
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
        Me.Combo_LBG = New System.Windows.Forms.ComboBox()
        Me.btn_tao_lbg = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Combo_LBG
        '
        Me.Combo_LBG.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo_LBG.FormattingEnabled = True
        Me.Combo_LBG.Items.AddRange(New Object() {"Tuần 01: 04/09/2023*10/09/2023", "Tuần 02: 11/09/2023*17/09/2023", "Tuần 03: 18/09/2023*24/09/2023", "Tuần 04: 25/09/2023*01/10/2023", "Tuần 05: 02/10/2023*08/10/2023", "Tuần 06: 09/10/2023*15/10/2023", "Tuần 07: 16/10/2023*22/10/2023", "Tuần 08: 23/10/2023*29/10/2023", "Tuần 09: 30/10/2023*05/11/2023", "Tuần 10: 06/11/2023*12/11/2023", "Tuần 11: 13/11/2023*19/11/2023", "Tuần 12: 20/11/2023*26/11/2023", "Tuần 13: 27/11/2023*03/12/2023", "Tuần 14: 04/12/2023*10/12/2023", "Tuần 15: 11/12/2023*17/12/2023", "Tuần 16: 18/12/2023*24/12/2023", "Tuần 17: 25/12/2023*31/12/2023", "Tuần 18: 01/01/2024*07/01/2024", "Tuần 19: 08/01/2024*14/01/2024", "Tuần 20: 15/01/2024*21/01/2024", "Tuần 21: 22/01/2024*28/01/2024", "Tuần 22: 29/01/2024*04/02/2024", "Tuần 23: 05/02/2024*11/02/2024", "Tuần 24: 12/02/2024*18/02/2024", "Tuần 25: 19/02/2024*25/02/2024", "Tuần 26: 26/02/2024*03/03/2024", "Tuần 27: 04/03/2024*10/03/2024", "Tuần 28: 11/03/2024*17/03/2024", "Tuần 29: 18/03/2024*24/03/2024", "Tuần 30: 25/03/2024*31/03/2024", "Tuần 31: 01/04/2024*07/04/2024", "Tuần 32: 08/04/2024*14/04/2024", "Tuần 33: 15/04/2024*21/04/2024", "Tuần 34: 22/04/2024*28/04/2024", "Tuần 35: 29/04/2024*05/05/2024", "Tuần 36: 06/05/2024*12/05/2024", "Tuần 37: 13/05/2024*19/05/2024", "Tuần 38: 20/05/2024*26/05/2024"})
        Me.Combo_LBG.Location = New System.Drawing.Point(58, 50)
        Me.Combo_LBG.Name = "Combo_LBG"
        Me.Combo_LBG.Size = New System.Drawing.Size(304, 31)
        Me.Combo_LBG.TabIndex = 0
        '
        'btn_tao_lbg
        '
        Me.btn_tao_lbg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tao_lbg.Location = New System.Drawing.Point(106, 135)
        Me.btn_tao_lbg.Name = "btn_tao_lbg"
        Me.btn_tao_lbg.Size = New System.Drawing.Size(169, 39)
        Me.btn_tao_lbg.TabIndex = 1
        Me.btn_tao_lbg.Text = "Tạo lịch báo giảng"
        Me.btn_tao_lbg.UseVisualStyleBackColor = True
        '
        'Frm_LBG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 261)
        Me.Controls.Add(Me.btn_tao_lbg)
        Me.Controls.Add(Me.Combo_LBG)
        Me.Name = "Frm_LBG"
        Me.Text = "Frm_LBG"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Combo_LBG As ComboBox
    Friend WithEvents btn_tao_lbg As Button
End Class
