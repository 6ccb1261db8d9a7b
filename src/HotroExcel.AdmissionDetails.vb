Imports Microsoft.Office.Interop.Excel

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub btn_copy_danhsachchitiet_viettel_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_copy_danhsachchitiet_viettel.Click
        'KHai báo biến
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        xlApp = Globals.ThisAddIn.Application
        Dim wb As Workbook = xlApp.ActiveWorkbook
        Dim wbSource As Workbook
        ' The active workbook must contain a sheet with exactly this name.
        Dim wsWork As Worksheet = wb.Sheets("Danh sach chi tiet")
        Dim wsSource As Worksheet

        'Mở file Excel cài cả lớp
        Dim strFile As String = xlApp.GetOpenFilename(, , "Chọn file kết nối điểm")
        ' GetOpenFilename returns False on cancel, and then nothing is done.
        If strFile = "False" Then Exit Sub
        wbSource = xlApp.Workbooks.Open(strFile)
        ' The chosen file must have a sheet named "Sheet1".
        wsSource = wbSource.Sheets("Sheet1")

        'Kiểm tra file gốc có giống file cần chuyển điểm không
        'Nếu là file giống file cần chuyển thì chèn các cột mới
        With wsSource
            ' Inserting three columns at BP pushes every source column from BP rightward by three,
            ' so the BS:BV read below only holds the expected scores when this insert has run; AW,
            ' BC, BE and BM lie left of BP and are unaffected.
            If .Range("BP1").Text = "Tổng điểm trung bình lớp 6" Then
                .Range("BP:BP").Insert() : .Range("BP:BP").Insert() : .Range("BP:BP").Insert() 'Chèn 3 cột kết quả
            End If
        End With

        'Vị trí dòng cuối cùng của dữ liệu file gốc
        Dim RowCurrent As Integer = wsSource.Range("A" & wsSource.Rows.Count).End(XlDirection.xlUp).Row

        ' Source data starts at row 3 but is pasted from row 2, so every block moves up one row.
        ' RowCurrent is still the source row number, so the ranges written on the work sheet reach
        ' one row past the data. For example, a source last row of 42 fills rows 2 to 41.
        wsSource.Range("B3:B" & RowCurrent).Copy(wsWork.Range("B2"))
        wsSource.Range("D3:G" & RowCurrent).Copy(wsWork.Range("C2"))
        wsWork.Range("C2:C" & RowCurrent).Font.Bold = False
        wsSource.Range("J3:L" & RowCurrent).Copy(wsWork.Range("G2"))
        wsSource.Range("N3:N" & RowCurrent).Copy(wsWork.Range("J2"))
        wsSource.Range("R3:S" & RowCurrent).Copy(wsWork.Range("K2"))
        wsSource.Range("U3:U" & RowCurrent).Copy(wsWork.Range("M2"))
        wsSource.Range("X3:AE" & RowCurrent).Copy(wsWork.Range("N2"))
        ' This block depends on the three columns inserted at BP above.
        wsSource.Range("BS3:BV" & RowCurrent).Copy(wsWork.Range("V2")) 'Điểm KT thường xuyên 1
        wsSource.Range("AW3:AY" & RowCurrent).Copy(wsWork.Range("Z2")) 'Điểm KT thường xuyên 2
        wsSource.Range("BC3:BC" & RowCurrent).Copy(wsWork.Range("AC2")) 'Điểm KT giữa kỳ
        wsSource.Range("BE3:BE" & RowCurrent).Copy(wsWork.Range("AE2")) 'Điểm KT cuối kì
        wsSource.Range("BM3:BM" & RowCurrent).Copy(wsWork.Range("AF2")) 'Điểm trung bình các môn

        'Chuyển font chữ và xóa format
        wsWork.Range("A1:AF" & RowCurrent).Font.Size = 9
        wsWork.Range("I2:I" & RowCurrent).Font.Size = 8
        wsWork.Range("A2:AF" & RowCurrent).Font.Bold = False

        wbSource.Close() 'Đóng file gốc
        wb.Sheets("Danh sach chi tiet").Select() 'Trở về sheet Danh sách chi tiết

        ' Tìm dòng cuối cùng cần xử lý
        RowCurrent = wsWork.Range("B" & wsWork.Rows.Count).End(XlDirection.xlUp).Row
        ' Lấy kiểu dữ liệu cột số thứ tự
        wsWork.Range("A2").AutoFill(wsWork.Range("A2:A" & RowCurrent))
        ' Row 2 is the template here; AutoFill extends whatever it holds down to the last student
        ' row.
        wsWork.Range("AD2").AutoFill(wsWork.Range("AD2:AD" & RowCurrent))
        wsWork.Range("AG2:AW2").AutoFill(wsWork.Range("AG2:AW" & RowCurrent))
        ' Chuyển dạng tự dãn ô
        wsWork.Range("A2:A" & RowCurrent).RowHeight = 20
        ' Bỏ màu nền
        Dim aCells As Range
        ' Earlier yellow marks are cleared before new ones are set, but only inside A1:AS1500;
        ' fills outside that block stay.
        With wsWork.Range("A1:AS1500").Interior
            .Pattern = XlPattern.xlPatternNone
        End With

        ' Kiểm tra ô lỗi trong vùng nhập liệu
        wsWork.Range("A2:U" & RowCurrent).Select()
        For Each aCells In xlApp.Selection
            If Len(aCells.Value) = 0 Then
                ' Đối với trường hợp bỏ trống ô
                With aCells.Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    ' 65535 is pure yellow, because Excel stores colour as blue-green-red.
                    .Color = 65535
                End With
            End If
        Next
        'Kiểm tra ô lỗi khối DEF
        wsWork.Range("Z2:AB" & RowCurrent).Select()
        For Each aCells In xlApp.Selection
            If Len(aCells.Value) = 0 Then
                ' Đối với trường hợp bỏ trống ô
                With aCells.Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
        Next
        'Đánh dấu màu vàng những ô nếu thấy nghỉ ốm
        For r As Integer = 2 To RowCurrent
            If wsWork.Range("N" & r).Text = "Y" Then
                With wsWork.Range("N" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            ' Only the text "0" becomes "Nữ"; any other value, including a blank, becomes "Nam".
            If wsWork.Range("D" & r).Text = "0" Then
                wsWork.Range("D" & r).Value = "Nữ"
            Else
                wsWork.Range("D" & r).Value = "Nam"
            End If
            If wsWork.Range("N" & r).Text = "Y" Then
                With wsWork.Range("N" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            If wsWork.Range("P" & r).Text = "Y" Then
                With wsWork.Range("P" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            If wsWork.Range("R" & r).Text = "Y" Then
                With wsWork.Range("R" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If

            If wsWork.Range("T" & r).Text = "Y" Then
                With wsWork.Range("T" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            ' Any entry in AH, AI or AJ also flags the student's name in column C.
            If wsWork.Range("AH" & r).Text <> "" Or wsWork.Range("AI" & r).Text <> "" Or wsWork.Range("AJ" & r).Text <> "" Then
                With wsWork.Range("C" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            If wsWork.Range("AH" & r).Text <> "" Then
                With wsWork.Range("AH" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            If wsWork.Range("AI" & r).Text <> "" Then
                With wsWork.Range("AI" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
            If wsWork.Range("AJ" & r).Text <> "" Then
                With wsWork.Range("AJ" & r).Interior
                    .Pattern = XlPattern.xlPatternSolid
                    .PatternColorIndex = XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
        Next
        MsgBox("Đã trích xuất dữ liệu xong. Thầy cô hãy kiểm tra lại", Title:="Thông báo")

    End Sub
End Class
