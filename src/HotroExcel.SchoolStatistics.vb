Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub btn_thong_ke_thcs_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_thong_ke_thcs.Click

        Dim App_thongke As Application = Nothing
        App_thongke = Globals.ThisAddIn.Application
        Dim Workbook_thongke As Workbook
        Dim Sheet_du_lieu As Worksheet
        Dim Sheet_thong_ke As Worksheet
        Dim Row_du_lieu_max As Integer
        Dim Row_du_lieu As Integer
        Dim Row_thong_ke As Integer
        Dim Formula_thong_ke As String

        App_thongke.ScreenUpdating = False
        Workbook_thongke = App_thongke.ActiveWorkbook
        ' Both sheets are looked up by their exact names, so the workbook must contain them.
        Sheet_du_lieu = Workbook_thongke.Sheets("Danh sach chi tiet")
        Sheet_thong_ke = Workbook_thongke.Sheets("THONG KE")
        'Sắp xếp Sheet_du_lieu theo tên trường (cột I)
        Row_du_lieu_max = Sheet_du_lieu.Range("A" & Sheet_du_lieu.Rows.Count).End(XlDirection.xlUp).Row 'Chỉ kiểm tra cột A là đủ
        Sheet_du_lieu.Select()
        ' This clears fields left by earlier sorts, which would otherwise be applied ahead of the
        ' new keys.
        Sheet_du_lieu.Sort.SortFields.Clear()
        With Sheet_du_lieu.Sort
            .SortFields.Add(Sheet_du_lieu.Range("I1:I" & Row_du_lieu_max), , XlSortOrder.xlAscending)
            .SortFields.Add(Sheet_du_lieu.Range("AV1:AV" & Row_du_lieu_max), , XlSortOrder.xlAscending) 'Sắp xếp thêm theo cột Ban trong trường cho chắc
            .SetRange(Sheet_du_lieu.Range("A1:AX" & Row_du_lieu_max))
            ' Row 1 is the header and stays in place.
            .Header = XlYesNoGuess.xlYes
            .SortMethod = XlSortMethod.xlPinYin
            .Apply()
        End With
        'Xóa dữ liệu cũ và thống kê lại trên sheet THONG KE
        Sheet_thong_ke.Select()
        With Sheet_thong_ke
            ' Rows, totals and borders of an earlier run go; row 11 holds the formulas filled down.
            .Range("A12:O1500").Clear()
            Sheet_thong_ke.Range("B11").Value = Sheet_du_lieu.Range("I2").Value 'Tên trường ở dòng đầu tiên
            ' Row 11 holds the first school, so later schools start at row 12. The rank written in
            ' column A is the row minus 10, so row 12 gets 2.
            Row_thong_ke = 12 'Biến đếm dòng Sheet_thong_ke
            'Bắt đầu duyệt cột I của Sheet_du_lieu, bắt đầu từ dòng 3. Tìm hai trường kế tiếp nhau
            For Row_du_lieu = 3 To Row_du_lieu_max
                If Sheet_du_lieu.Range("I" & Row_du_lieu).Value <> Sheet_du_lieu.Range("I" & Row_du_lieu - 1).Value Then
                    'Nếu có hai trường khác nhau thì...
                    Sheet_thong_ke.Range("A" & Row_thong_ke).Value = Row_thong_ke - 10 'Số TT thi đua
                    Sheet_thong_ke.Range("B" & Row_thong_ke).Value = Sheet_du_lieu.Range("I" & Row_du_lieu).Value 'Tên trường
                    Row_thong_ke = Row_thong_ke + 1 'Tăng dòng sheet_thongke lên 1
                End If
            Next
            'Bắt đầu thống kê
            .Range("C11:O11").AutoFill(Sheet_thong_ke.Range("C11:O" & Row_thong_ke - 1)) 'Tự động điền công thức ở dòng 11
            .Range("B" & Row_thong_ke).Value = "Tổng Cộng"
            ' Before this line the counter points one past the last school row. With three
            ' schools, rows 11 to 13 are filled, "Tổng Cộng" lands in row 14, and the sums cover
            ' rows 11 to 13.
            Row_thong_ke = Row_thong_ke - 1
            Formula_thong_ke = "=SUM(C11:C" & Row_thong_ke & ")" 'Cột C
            .Range("C" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(D11:D" & Row_thong_ke & ")" 'Cột D
            .Range("D" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(E11:E" & Row_thong_ke & ")" 'Cột E
            .Range("E" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(F11:F" & Row_thong_ke & ")" 'Cột F
            .Range("F" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(G11:G" & Row_thong_ke & ")" 'Cột G
            .Range("G" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=Max(H11:H" & Row_thong_ke & ")" 'Cột H
            .Range("H" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=Min(I11:I" & Row_thong_ke & ")" 'Cột I
            .Range("I" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(J11:J" & Row_thong_ke & ")" 'Cột J
            .Range("J" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(K11:K" & Row_thong_ke & ")" 'Cột K
            .Range("K" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(L11:L" & Row_thong_ke & ")" 'Cột L
            .Range("L" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(M11:M" & Row_thong_ke & ")" 'Cột M
            .Range("M" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(N11:N" & Row_thong_ke & ")" 'Cột N
            .Range("N" & Row_thong_ke + 1).Value = Formula_thong_ke
            Formula_thong_ke = "=SUM(O11:O" & Row_thong_ke & ")" 'Cột O
            .Range("O" & Row_thong_ke + 1).Value = Formula_thong_ke
            .Range("B" & Row_thong_ke + 1 & ":O" & Row_thong_ke + 1).Font.Bold = True 'Đậm dòng cuối
            ' Borders start at row 10, above the first school row, and end at the totals row.
            .Range("A10:O" & Row_thong_ke + 1).Borders.LineStyle = True
            .Range("A11:A" & Row_thong_ke + 1).HorizontalAlignment = XlHAlign.xlHAlignCenter
            .Range("A" & Row_thong_ke + 1 & ":O" & Row_thong_ke + 1).HorizontalAlignment = XlHAlign.xlHAlignCenter
        End With
        App_thongke.ScreenUpdating = True
        MsgBox("Đã thực hiện thống kê đăng ký theo trường THCS xong. Thầy cô hãy kiểm tra lại", , "Thông báo")
    End Sub

    Private Sub btn_lay_ten_phong_thi_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_lay_ten_phong_thi.Click
        'Lấy tên sheet
        Dim App_lay_ten As Application = Globals.ThisAddIn.Application
        Dim wb_lay_ten As Workbook = Nothing
        Dim ws_lay_ten As Worksheet = Nothing
        wb_lay_ten = App_lay_ten.ActiveWorkbook
        Dim Sheet_name As String
        Dim Row_data As Integer
        For Each ws_lay_ten In wb_lay_ten.Sheets
            Sheet_name = ws_lay_ten.Name
            ' If column A is empty this gives 1, so row 1 still receives the name.
            Row_data = ws_lay_ten.Range("A" & ws_lay_ten.Rows.Count).End(XlDirection.xlUp).Row
            For i As Integer = 1 To Row_data
                ws_lay_ten.Cells(i, "G").Value = Sheet_name
            Next
        Next
        MsgBox("Đã hoàn thành điền tên sheet vào cột G của các sheet.", , "Thông báo")
    End Sub
    Private Sub btn_LBG_SMAS_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_LBG_SMAS.Click
        Dim frm As New Frm_LBG
        ' Show returns at once, and clearing the variable does not close the form.
        frm.Show()
        frm = Nothing
    End Sub
End Class
