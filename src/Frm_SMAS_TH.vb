' An Excel add-in form that fills the active workbook with first-draft pupil comments for the
' subject chosen in its combo box. The button handler confirms with the user, opens a template
' workbook from the user's roaming application data folder and picks the template sheet for the
' subject. It then walks every sheet of the user's workbook and writes comments into each pupil
' row. Numeric-grade subjects get the comment matching the grade. Other subjects get a random
' comment for the pupil's level.
Imports Microsoft.Office.Interop
Public Class Frm_SMAS_TH


    ''' <summary>
    ''' Joins the roaming application data folder with a fixed subfolder and ends with a backslash,
    ''' so callers append a bare file name, as the template open below does.
    ''' </summary>
    Public Function GetAppDataPath() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\" + "Ho tro Excel" + "\"
    End Function

    Private Sub btn_nhanxet_Click(sender As Object, e As EventArgs) Handles btn_nhanxet.Click
        Dim myapp As Excel.Application = Nothing
        Dim workbook_doc As Excel.Workbook = Nothing
        Dim worksheet_doc As Excel.Worksheet = Nothing
        Dim workbook_data As Excel.Workbook = Nothing
        Dim worksheet_data As Excel.Worksheet = Nothing
        Dim i_slnx, i_sheet As Integer
        Dim i_slhs, i_nx As Integer
        Dim monhoc_code As String = Nothing
        Dim rdn_bth As Integer
        ' One Random instance serves every pupil, so repeated levels draw different comments
        ' within a run.
        Dim rdng As New Random()
        myapp = Globals.ThisAddIn.Application
        ' The subject names the template's sheet, so without one nothing can be done.
        If combo_monhoc.SelectedItem Is Nothing Then
            MsgBox("Thầy (cô) hãy chọn môn học.", 0, "Thông báo")
            Exit Sub
        End If
        Dim traloi As String
        ' vbDefaultButton2 makes No the default, so pressing Enter cancels; only a Yes answer does
        ' any work.
        traloi = MsgBox("Thầy (cô) có muốn nhập nhận xét cho môn đang chọn?", vbYesNo + vbCritical + vbDefaultButton2, "Thông báo")
        If traloi = vbYes Then
            ' Captured before the template is opened, because Workbooks.Open makes the newly
            ' opened workbook the active one.
            workbook_doc = myapp.ActiveWorkbook

            workbook_data = myapp.Workbooks.
                                Open(GetAppDataPath() + "mauNX_tieuhoc.xlsx")
            ' ActiveWindow is now the template's window, so it is the template that gets
            ' minimized.
            myapp.ActiveWindow.WindowState = Excel.XlWindowState.xlMinimized

            ' check so sheet ma nguoi dung nhap hay tao
            For i_sheet = 1 To workbook_doc.Sheets.Count
                worksheet_doc = workbook_doc.Sheets(i_sheet)
                Dim a As String

                ' Pupil rows start at row 11 and end above the first empty cell in column A, where
                ' i_slhs stops.
                i_slhs = 11
                a = workbook_doc.Sheets(i_sheet).Range("A" + CStr(i_slhs)).Value
                Do While Not a = ""

                    i_slhs += 1
                    a = workbook_doc.Sheets(i_sheet).Range("A" + CStr(i_slhs)).Value
                Loop
                ' i_slnx is the last pupil row: with A11 to A40 filled and A41 empty, i_slhs stops
                ' at 41 and i_slnx is 40. If A11 is empty, i_slnx is 10 and neither fill loop
                ' runs.
                i_slnx = i_slhs - 1
                ' The subject-to-sheet mapping depends only on the combo box, so every sheet of
                ' the workbook is filled from the same template sheet.
                If combo_monhoc.SelectedItem = "Tiếng Việt" Then
                    monhoc_code = "TIENGVIET"
                End If
                If combo_monhoc.SelectedItem = "Toán" Then
                    monhoc_code = "TOAN"
                End If
                If combo_monhoc.SelectedItem = "Tiếng Anh" Then
                    monhoc_code = "TIENGANH"
                End If
                If combo_monhoc.SelectedItem = "Tin Học" Then
                    monhoc_code = "TINHOC"
                End If
                If combo_monhoc.SelectedItem = "Tự Nhiên Và Xã Hội" Then
                    monhoc_code = "TUNHIENVAXAHOI"
                End If
                If combo_monhoc.SelectedItem = "Đạo Đức" Then
                    monhoc_code = "DAODUC"
                End If
                If combo_monhoc.SelectedItem = "Âm Nhạc" Then
                    monhoc_code = "AMNHAC"
                End If
                If combo_monhoc.SelectedItem = "Mĩ Thuật" Then
                    monhoc_code = "MITHUAT"
                End If
                If combo_monhoc.SelectedItem = "Thủ Công" Then
                    monhoc_code = "THUCONG"
                End If
                If combo_monhoc.SelectedItem = "Kĩ Thuật" Then
                    monhoc_code = "KYTHUAT"
                End If
                If combo_monhoc.SelectedItem = "Thể Dục" Then
                    monhoc_code = "THEDUC"
                End If
                worksheet_data = workbook_data.Worksheets.Item(monhoc_code)


                ' Score subjects read a number from column G and write into column H. Every other
                ' subject reads a level from column E and writes into column F.
                If monhoc_code = "TIENGVIET" Or monhoc_code = "TOAN" Or monhoc_code = "TIENGANH" Or
                    monhoc_code = "TINHOC" Or monhoc_code = "HOATDONGNGLL" Then
                    For i_nx = 11 To i_slnx
                        On Error Resume Next
                        ' A grade that is not a number, such as a note, gets no comment.
                        If IsNumeric(worksheet_doc.Range("G" + CStr(i_nx)).Value) Then
                            ' Template rows 2 to 10 pair a score in column A with a comment in
                            ' column B. For example, G = 7 and A5 = 7 copies B5 into H. If several
                            ' rows match, the last one wins.
                            For i_slhs = 2 To 10
                                If IsNumeric(worksheet_data.Range("A" + CStr(i_slhs)).Value) AndAlso worksheet_doc.Range("G" + CStr(i_nx)).Value =
                                worksheet_data.Range("A" + CStr(i_slhs)).Value Then
                                    worksheet_doc.Range("H" + CStr(i_nx)).Value = worksheet_data.Range("B" + CStr(i_slhs)).Value

                                End If
                            Next
                        End If
                    Next
                Else
                    For i_nx = 11 To i_slnx
                        On Error Resume Next
                        If Not worksheet_doc.Range("E" + CStr(i_nx)).Value = "" Then
                            ' Random.Next excludes its upper bound, so H picks template row 2 to
                            ' 4, T picks row 6 to 8, and C always gets row 10. Any other level
                            ' leaves rdn_bth 0 and the pupil without a comment.
                            rdn_bth = 0
                            If worksheet_doc.Range("E" + CStr(i_nx)).Text = "H" Then rdn_bth = rdng.Next(2, 5)
                            If worksheet_doc.Range("E" + CStr(i_nx)).Text = "T" Then rdn_bth = rdng.Next(6, 9)
                            If worksheet_doc.Range("E" + CStr(i_nx)).Text = "C" Then rdn_bth = rdng.Next(10, 11)
                            If rdn_bth > 0 Then worksheet_doc.Range("F" + CStr(i_nx)).Value = worksheet_data.Range("B" + CStr(rdn_bth)).Value

                        End If
                    Next
                End If
            Next
            ' The template is closed only once, after every sheet of the user's workbook has been
            ' processed.
            workbook_data.Close()
            ' Code continues after Me.Close, so the completion message still appears once the form
            ' is gone.
            Me.Close()
            MsgBox("Chương trình đã khởi tạo nhận xét ban đầu xong. Thầy cô vui lòng kiểm tra và bổ sung nhé.", vbOKOnly, "Thông báo")

        End If

    End Sub

    ''' <summary>
    ''' Closes the form without opening or changing any workbook.
    ''' </summary>
    Private Sub btn_dong_Click(sender As Object, e As EventArgs) Handles btn_dong.Click
        Me.Close()
    End Sub
End Class
