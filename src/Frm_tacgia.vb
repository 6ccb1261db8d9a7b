''' <summary>
''' The author's contact: the mail and page that the registration form names.
''' </summary>
Public Class Frm_tacgia
    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
End Class
