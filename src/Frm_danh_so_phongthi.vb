' Labels a run of rows on the active sheet with exam room numbers such as "P.1", moving to the
' next room after every 24 rows.
Imports Microsoft.Office.Interop
Public Class Frm_danh_so_phongthi
    Private Sub btn_danhso_Click(sender As Object, e As EventArgs) Handles btn_danhso.Click
        Dim app As Excel.Application = Nothing
        Dim wb As Excel.Workbook = Nothing
        Dim sh As Excel.Worksheet = Nothing
        app = Globals.ThisAddIn.Application
        wb = app.ActiveWorkbook
        sh = wb.ActiveSheet
        Dim i As Integer
        Dim phong As Integer
        ' An empty room box starts the numbering at room 1.
        If txt_sophong.Text = "" Then
            phong = 1
        Else
            phong = txt_sophong.Text
        End If

        Dim k As Integer = 1
        Dim dong_batdau As Integer = txt_dong_batdau.Text
        Dim dong_ketthuc As Integer = txt_dong_ketthuc.Text
        For i = dong_batdau To dong_ketthuc Step 1
            sh.Range(txt_cot_danh_so.Text & i).Value = "P." & phong
            k = k + 1
            ' k starts at 1 and reaches 25 after 24 rows, so with a start of 1, rows 1–24 get
            ' "P.1" and row 25 gets "P.2".
            If k = 25 Then
                k = 1
                phong = phong + 1
            End If
        Next
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
End Class
