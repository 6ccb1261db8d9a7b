Imports Microsoft.Office.Interop
''' <summary>
''' Deletes, bottom up, every row of the selection in which a cell's text contains the typed text.
''' </summary>
Public Class Frm_xoadong
    Private Sub btn_xoa_Click(sender As Object, e As EventArgs) Handles btn_xoa.Click
        Dim app As Excel.Application = Nothing
        Dim sh As Excel.Worksheet = Nothing
        app = Globals.ThisAddIn.Application
        sh = app.ActiveWorkbook.ActiveSheet
        If txt_kitu.Text = "" Then
            MsgBox("Thầy (cô) hãy nhập kí tự cần tìm.", vbOKOnly, "Thông báo")
            Exit Sub
        End If

        Dim dong_xoa As New List(Of Integer)
        For Each c As Excel.Range In app.Selection
            If InStr(c.Text, txt_kitu.Text) > 0 And Not dong_xoa.Contains(c.Row) Then dong_xoa.Add(c.Row)
        Next
        ' Rows go from the bottom up, so deleting one does not move those still to delete.
        dong_xoa.Sort()
        For i As Integer = dong_xoa.Count - 1 To 0 Step -1
            sh.Range(dong_xoa(i) & ":" & dong_xoa(i)).Delete()
        Next
        MsgBox("Đã xóa " & dong_xoa.Count & " dòng chứa kí tự " & txt_kitu.Text & ".", vbOKOnly, "Thông báo")
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
End Class
