Imports Microsoft.Office.Interop
''' <summary>
''' Writes the class names prefix&1 … prefix&N down one column, one row each in turn.
''' </summary>
Public Class Frm_xeplop
    Private Sub btn_xeplop_Click(sender As Object, e As EventArgs) Handles btn_xeplop.Click
        Dim app As Excel.Application = Nothing
        Dim sh As Excel.Worksheet = Nothing
        app = Globals.ThisAddIn.Application
        sh = app.ActiveWorkbook.ActiveSheet
        If txt_solop.Text = "" Then
            MsgBox("Thầy (cô) hãy nhập số lớp.", vbOKOnly, "Thông báo")
            Exit Sub
        End If

        ' E.g. 3 classes of prefix 10A over rows 2-8 give 10A1, 10A2, 10A3, 10A1, ...
        Dim so_lop As Integer = txt_solop.Text
        Dim lop As Integer = 1
        Dim dong_dau As Integer = txt_dong_batdau.Text
        Dim dong_cuoi As Integer = txt_dong_ketthuc.Text
        For i As Integer = dong_dau To dong_cuoi
            sh.Range(txt_cot.Text & i).Value = txt_tenlop.Text & lop
            lop = lop + 1
            If lop > so_lop Then lop = 1
        Next
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
End Class
