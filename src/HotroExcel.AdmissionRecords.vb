' Ribbon button handlers for admission records, each working on the active workbook through
' Globals.ThisAddIn.Application. One handler copies chosen columns from a picked export file into
' the "Trang thai HS" sheet and builds a key in column F by joining C and D. Another sorts that
' sheet by the key, marks rows whose key repeats with "x" in G, and filters to them, so the import
' should run first. The remaining handlers highlight rows with text in AE–AG, filter column AR to
' three status values, or highlight selected cells matching typed text.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Excel.Extensions
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports system.Object
Imports System.Security

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub btn_tomau_hs_chua_loi_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_tomau_hs_chua_loi.Click
        Dim ExcelApp As Excel.Application = Nothing
        Dim ExcelWorkbook As Excel.Workbook = Nothing
        Dim sheet As Excel.Worksheet = Nothing
        Dim cellColor As Excel.Interior = Nothing
        Dim i As Integer
        Dim cellInterior As Excel.Interior = Nothing

        ExcelApp = Globals.ThisAddIn.Application
        ExcelWorkbook = ExcelApp.ActiveWorkbook
        sheet = ExcelWorkbook.ActiveSheet
        ' The last row comes from End(xlUp) in column A, so if only the header is filled the
        ' result is 1 and the loop below does not run.
        Dim WorksheetRows As Integer = sheet.Range("A" & sheet.Rows.Count).End(Excel.XlDirection.xlUp).Row

        cellColor = sheet.Range("A1:AG1500").Interior 'xóa màu trắng
        cellColor.Pattern = Excel.XlPattern.xlPatternNone
        cellColor = Nothing

        ' Rows start at 2 to skip the header, and the test uses .Text, so any cell that displays
        ' something, even "0", counts as filled.
        For i = 2 To WorksheetRows
            If sheet.Range("AE" & i).Text <> "" Or sheet.Range("AF" & i).Text <> "" Or sheet.Range("AG" & i).Text <> "" Then 'Xét 3 điểm, nếu một trong 3 điểm thi <> rỗng thì tô vàng
                cellInterior = sheet.Range("B" & i).Interior
                cellInterior.Pattern = Excel.XlPattern.xlPatternSolid
                cellInterior.PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                cellInterior.Color = RGB(255, 255, 0)
                cellInterior = Nothing
                cellInterior = sheet.Range("C" & i).Interior
                cellInterior.Pattern = Excel.XlPattern.xlPatternSolid
                cellInterior.PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                cellInterior.Color = RGB(255, 255, 0)
                cellInterior = Nothing
            End If
            ' Each score cell is highlighted on its own, so a row with only AF filled gets B, C
            ' and AF yellow but not AE or AG.
            If sheet.Range("AE" & i).Text <> "" Then
                cellInterior = sheet.Range("AE" & i).Interior
                cellInterior.Pattern = Excel.XlPattern.xlPatternSolid
                cellInterior.PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                cellInterior.Color = RGB(255, 255, 0)
                cellInterior = Nothing
            End If
            If sheet.Range("AF" & i).Text <> "" Then
                cellInterior = sheet.Range("AF" & i).Interior
                cellInterior.Pattern = Excel.XlPattern.xlPatternSolid
                cellInterior.PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                cellInterior.Color = RGB(255, 255, 0)
                cellInterior = Nothing
            End If
            If sheet.Range("AG" & i).Text <> "" Then
                cellInterior = sheet.Range("AG" & i).Interior
                cellInterior.Pattern = Excel.XlPattern.xlPatternSolid
                cellInterior.PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                cellInterior.Color = RGB(255, 255, 0)
                cellInterior = Nothing
            End If
        Next
        MsgBox("Đã tô màu HS có lỗi xong.", MsgBoxStyle.OkOnly, "Thông báo")

    End Sub

    ''' <summary>
    ''' Replaces the imported columns of "Trang thai HS" with data from Sheet1 of a workbook the
    ''' user picks, then rebuilds the A and F fill-downs to the new length.
    ''' </summary>
    Private Sub btn_trich_xuat_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_trich_xuat.Click
        Dim ExcelApp As Excel.Application = Nothing
        ExcelApp = Globals.ThisAddIn.Application
        Dim ExcelWorkbook As Excel.Workbook = ExcelApp.ActiveWorkbook
        Dim danh_sach_chi_tiet As Excel.Worksheet
        Dim trang_thai_ho_so As Excel.Worksheet = ExcelWorkbook.Sheets("Trang thai HS")
        Dim fName As String
        Dim ExcelWorkbooksource As Excel.Workbook
        Dim Sheet As Excel.Worksheet
        Dim WorksheetRows As Integer
        ' Clear also removes formatting, so old "x" marks and their look are gone before new data
        ' arrives.
        trang_thai_ho_so.Range("G2:G1500").Value = ""
        trang_thai_ho_so.Range("G2:G1500").Clear()
        fName = ExcelApp.GetOpenFilename(, , "Chọn file danh-sach-ho-so.xls được xuất ra từ phần mềm quản lý tuyển sinh.")
        ' GetOpenFilename returns the text "False" when the dialog is cancelled, so nothing is
        ' opened or changed past this point.
        If fName = "False" Then Exit Sub
        ExcelWorkbooksource = ExcelApp.Workbooks.Open(fName)
        Sheet = ExcelWorkbooksource.Sheets("Sheet1")
        ' Source length is measured on column B, and the same row count sizes every copy and fill
        ' below.
        WorksheetRows = Sheet.Range("B" & Sheet.Rows.Count).End(Excel.XlDirection.xlUp).Row
        ' Rows of an earlier, longer list would stay below the new one and join its duplicate check.
        trang_thai_ho_so.Range("B2:H1500").Value = ""
        ' Source row r lands in row r of the target for every column: G to B, H to C, Q to D, F to
        ' E and L to H.
        Sheet.Range("G2:G" & WorksheetRows).Copy(trang_thai_ho_so.Range("B2"))
        Sheet.Range("H2:H" & WorksheetRows).Copy(trang_thai_ho_so.Range("C2"))
        Sheet.Range("Q2:Q" & WorksheetRows).Copy(trang_thai_ho_so.Range("D2"))
        Sheet.Range("F2:F" & WorksheetRows).Copy(trang_thai_ho_so.Range("E2"))
        Sheet.Range("L2:L" & WorksheetRows).Copy(trang_thai_ho_so.Range("H2"))

        ' AutoFill extends whatever A2 already holds down to the last copied row.
        trang_thai_ho_so.Range("A2").AutoFill(trang_thai_ho_so.Range("A2:A" & WorksheetRows))
        ' The key in F joins C and D as text, so C2 "A" with D2 "B" gives "AB"; the duplicate
        ' search compares only this key.
        trang_thai_ho_so.Range("F2").Value = "=C2&D2"
        trang_thai_ho_so.Range("F2").AutoFill(trang_thai_ho_so.Range("F2:F" & WorksheetRows))

        ' The source workbook is closed once its values have been copied across.
        ExcelWorkbooksource.Close()

        danh_sach_chi_tiet = ExcelWorkbook.Sheets("Danh sach chi tiet")
        danh_sach_chi_tiet.Activate()


        MsgBox("Đã trích xuất trạng thái xong.", MsgBoxStyle.OkOnly, "Thông báo")
    End Sub

    Private Sub btn_loc_ho_so_ao_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_loc_ho_so_ao.Click
        Dim ExcelApp As Excel.Application = Nothing
        Dim ExcelWorkbook As Excel.Workbook = Nothing
        Dim sheet As Excel.Worksheet = Nothing
        Dim filterArray(10) As String
        filterArray = {"Chờ xét duyệt", "Hồ sơ đã được xét duyệt", "Hồ sơ đã bị hủy duyệt"}
        ExcelApp = Globals.ThisAddIn.Application
        ExcelWorkbook = ExcelApp.ActiveWorkbook
        sheet = ExcelWorkbook.ActiveSheet

        ' Turning AutoFilterMode off drops any earlier filter, so the new one replaces it rather
        ' than adding to it.
        sheet.AutoFilterMode = False
        sheet.Range("AR1").Select()
        ' The field index is the sheet column number of AR (44), counted from the first column of
        ' the filtered region, so it points at AR only when that region begins at column A.
        sheet.Range("AR1").AutoFilter(ExcelApp.ActiveCell.Column, filterArray, Excel.XlAutoFilterOperator.xlFilterValues)
        MsgBox("Đã lọc bỏ hồ sơ bị từ chối duyệt xong.", MsgBoxStyle.OkOnly, "Thông báo")

    End Sub

    ''' <summary>
    ''' Highlights yellow each selected cell whose displayed text equals the typed text exactly;
    ''' earlier highlights are not cleared, so they build up across runs.
    ''' </summary>
    Private Sub btn_to_mau_o_chua_text_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_to_mau_o_chua_text.Click
        Dim ExcelApp As Excel.Application = Nothing
        Dim ExcelWorkbook As Excel.Workbook = Nothing
        Dim sheet As Excel.Worksheet = Nothing
        Dim cellInterior As Excel.Interior = Nothing

        ExcelApp = Globals.ThisAddIn.Application
        ExcelWorkbook = ExcelApp.ActiveWorkbook
        sheet = ExcelWorkbook.ActiveSheet

        Dim result As String = InputBox("Nhập nội dung cần tìm", "Thông báo")

        For Each cell As Excel.Range In ExcelApp.Selection
            If cell.Text = result Then
                cellInterior = cell.Interior
                cellInterior.Pattern = Excel.XlPattern.xlPatternSolid
                cellInterior.PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                cellInterior.Color = RGB(255, 255, 0)
                cellInterior = Nothing
            End If
        Next
        MsgBox("Công việc hoàn tất.", MsgBoxStyle.OkOnly, "Thông báo")
    End Sub

    ''' <summary>
    ''' Marks and filters the rows of "Trang thai HS" whose F key occurs more than once, relying on
    ''' the layout the import handler leaves.
    ''' </summary>
    Private Sub btn_tim_ho_so_ao_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_tim_ho_so_ao.Click
        Dim ExcelApp As Excel.Application = Nothing
        ExcelApp = Globals.ThisAddIn.Application

        Dim ExcelWorkbook As Excel.Workbook = ExcelApp.ActiveWorkbook
        Dim trang_thai_ho_so As Excel.Worksheet = ExcelWorkbook.Sheets("Trang thai HS")
        trang_thai_ho_so.Select()
        ' Old marks in G are wiped first so only the current data's duplicates end up marked.
        trang_thai_ho_so.Range("G2:G1500").Value = ""
        Dim WorksheetRows As Integer = trang_thai_ho_so.Range("B" & trang_thai_ho_so.Rows.Count).End(Excel.XlDirection.xlUp).Row

        trang_thai_ho_so.Range("A2").AutoFill(trang_thai_ho_so.Range("A2:A" & WorksheetRows))
        trang_thai_ho_so.Range("F2").AutoFill(trang_thai_ho_so.Range("F2:F" & WorksheetRows))
        Dim vung_sap_xep = trang_thai_ho_so.Range("B2:H" & WorksheetRows)
        ' Columns(5) of B:H is F and Columns(1) is B, so equal keys end up next to each other,
        ' ordered by B; the loop below only compares neighbouring rows and needs this order.
        vung_sap_xep.Sort(vung_sap_xep.Columns(5), Excel.XlSortOrder.xlAscending, vung_sap_xep.Columns(1))

        trang_thai_ho_so.Range("F2:F" & WorksheetRows).Select()


        ' A duplicate-values rule with a solid pattern is added on F and moved to first priority,
        ' so repeated keys also show on screen.
        ExcelApp.Selection.FormatConditions.AddUniqueValues
        ExcelApp.Selection.FormatConditions(ExcelApp.Selection.FormatConditions.Count).SetFirstPriority
        ExcelApp.Selection.FormatConditions(1).DupeUnique = Excel.XlDupeUnique.xlDuplicate
        With ExcelApp.Selection.FormatConditions(1).Interior
            .Pattern = Excel.XlPattern.xlPatternSolid
        End With

        Dim i, j As Integer
        ' For each row, j walks forward while the key matches and marks both neighbours; with
        ' equal keys in rows 4 to 6, i = 4 marks G4, G5 and G6, and later rows re-mark the same
        ' cells.
        For i = 2 To WorksheetRows - 1
            j = i + 1
            While (trang_thai_ho_so.Range("F" & j).Value = trang_thai_ho_so.Range("F" & i).Value)
                trang_thai_ho_so.Range("G" & (j - 1)).Value = "x"
                trang_thai_ho_so.Range("G" & j).Value = "x"
                j = j + 1
            End While
        Next

        trang_thai_ho_so.AutoFilterMode = False
        trang_thai_ho_so.Range("G1").Select()
        ' Field 7 is column G, so after this filter only rows marked "x" stay visible.
        trang_thai_ho_so.Range("G1").AutoFilter(ExcelApp.ActiveCell.Column, "x", Excel.XlAutoFilterOperator.xlFilterValues)
        MsgBox("Công việc hoàn tất.", MsgBoxStyle.OkOnly, "Thông báo")
    End Sub
End Class
