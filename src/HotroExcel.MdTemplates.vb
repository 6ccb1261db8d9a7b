' Ribbon button handlers that act on the workbook that is active in the add-in's Excel host. One
' handler copies two columns from a grade sheet into the "DU LIEU" sheet of a workbook the user
' picks, then closes the source workbook. Another opens a template workbook for editing, and
' another pastes the current selection back as a picture. The three formatting handlers apply
' fixed column widths, row heights and, in two of them, one-page print scaling. Each handler reads
' Globals.ThisAddIn.Application itself and shares no state with the others.
Imports System.Management
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub btn_smarttest_to_nhapdiem_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_smarttest_to_nhapdiem.Click
        Dim appExcel As Excel.Application
        Dim wbd As Excel.Workbook
        Dim wbnhd As Excel.Workbook
        Dim wsd As Excel.Worksheet
        Dim wsnhd As Excel.Worksheet
        Dim lastrow As Integer
        Dim filename As String

        appExcel = Globals.ThisAddIn.Application
        wbd = appExcel.ActiveWorkbook

        ' The active workbook must contain a sheet with exactly this name.
        wsd = wbd.Sheets("Bảng điểm cho học sinh")

        ' Finds the last filled cell in column C by moving up from the sheet's bottom row, so
        ' blank cells inside the column do not cut the list short.
        lastrow = wsd.Range("C" & wsd.Rows.Count).End(Excel.XlDirection.xlUp).Row
        filename = appExcel.GetOpenFilename("", , "Chọn file kết nối điểm")
        ' GetOpenFilename returns False on cancel, and then nothing is done.
        If filename = "False" Then Exit Sub
        ' The chosen workbook must contain a "DU LIEU" sheet, which is looked up by name on the
        ' next line.
        wbnhd = appExcel.Workbooks.Open(filename)
        wsnhd = wbnhd.Sheets("DU LIEU")


        ' Both copies use the row limit taken from column C, so the two target columns stay
        ' row-aligned; with lastrow 40, rows 4 to 40 fill A2:A38 and C2:C38.
        wsd.Range("C4:C" & lastrow).Copy(wsnhd.Range("A2"))
        wsd.Range("G4:G" & lastrow).Copy(wsnhd.Range("C2"))

        ' The source workbook is closed once the copy is done, leaving the picked workbook open
        ' with its "TH" sheet selected.
        wbd.Close()
        wbnhd.Sheets("TH").Select()
    End Sub

    Private Sub btn_suamau_nx_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_suamau_nx.Click
        Dim appExcel As Excel.Application = Nothing
        Dim wbd As Excel.Workbook = Nothing
        Dim wsd As Excel.Worksheet = Nothing
        Dim wbMauNX As Excel.Workbook = Nothing

        appExcel = Globals.ThisAddIn.Application

        ' The file name is appended directly to GetAppDataPath(), and no separator is added here.
        wbMauNX = appExcel.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")

        appExcel.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized
        MsgBox("Thầy (cô) chỉnh sửa nhận xét rồi lưu lại file mẫu để sử dụng cho các lần tiếp theo.", MsgBoxStyle.OkOnly, "Thông báo")
    End Sub

    Private Sub btn_hoa_anh_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_hoa_anh.Click
        Dim appExcel As Excel.Application = Nothing
        Dim wbd As Excel.Workbook = Nothing
        Dim wsd As Excel.Worksheet = Nothing


        appExcel = Globals.ThisAddIn.Application
        wbd = appExcel.ActiveWorkbook
        wsd = wbd.ActiveSheet

        ' Copies whatever is selected as an image and pastes it onto the active sheet, so the
        ' selection must be something Excel can render as a picture.
        appExcel.Selection.CopyPicture()
        wsd.Paste()
    End Sub

    Private Sub btn_xuli_md1_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_xuli_md1.Click
        Dim appExcel As Excel.Application = Nothing
        Dim wbd As Excel.Workbook = Nothing
        Dim wsd As Excel.Worksheet = Nothing


        Dim i As Integer

        appExcel = Globals.ThisAddIn.Application
        wbd = appExcel.ActiveWorkbook

        ' The loop index doubles as the class number in K2, so the third sheet gets "LỚP 12B3",
        ' and reordering the sheets changes the labels.
        For i = 1 To wbd.Sheets.Count
            wsd = wbd.Sheets(i)

            wsd.Columns("A").ColumnWidth = 4
            wsd.Columns("B").ColumnWidth = 5
            wsd.Columns("C").ColumnWidth = 15
            wsd.Columns("D").ColumnWidth = 35
            wsd.Columns("E").ColumnWidth = 11
            wsd.Columns("F").ColumnWidth = 5
            wsd.Columns("G").ColumnWidth = 7.5
            wsd.Columns("H").ColumnWidth = 15
            wsd.Columns("I").ColumnWidth = 8
            wsd.Columns("M").ColumnWidth = 6
            wsd.Columns("N").ColumnWidth = 5
            wsd.Columns("X").ColumnWidth = 6
            wsd.Columns("Y").ColumnWidth = 6
            wsd.Columns("Z").ColumnWidth = 5

            ' Every used row is set to 20 first, so the taller row 7 set on the next line is not
            ' overwritten.
            wsd.UsedRange.RowHeight = 20
            wsd.Rows(7).RowHeight = 55

            wsd.Range("K2").Value = "LỚP 12B" & i
            ' Zoom must be turned off for the FitToPages settings to take effect, which scales
            ' each sheet onto one printed page.
            wsd.PageSetup.Zoom = False
            wsd.PageSetup.FitToPagesTall = 1
            wsd.PageSetup.FitToPagesWide = 1

        Next
    End Sub

    Private Sub btn_xuli_MD6_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_xuli_MD6.Click
        Dim appExcel As Excel.Application = Nothing
        Dim wbd As Excel.Workbook = Nothing
        Dim wsd As Excel.Worksheet = Nothing


        appExcel = Globals.ThisAddIn.Application
        wbd = appExcel.ActiveWorkbook

        For Each wsd In wbd.Sheets
            wsd.Columns("A").ColumnWidth = 4
            wsd.Columns("B").ColumnWidth = 6
            wsd.Columns("C").ColumnWidth = 15
            wsd.Columns("D").ColumnWidth = 30
            wsd.Columns("E").ColumnWidth = 11
            wsd.Columns("F").ColumnWidth = 5
            wsd.Columns("G").ColumnWidth = 13

            wsd.Columns("Q").ColumnWidth = 10

            wsd.UsedRange.RowHeight = 20
            wsd.Rows(7).RowHeight = 55
            wsd.PageSetup.Zoom = False
            wsd.PageSetup.FitToPagesTall = 1
            wsd.PageSetup.FitToPagesWide = 1
            ' Unlike the other loop, this one also forces portrait orientation.
            wsd.PageSetup.Orientation = Excel.XlPageOrientation.xlPortrait
        Next
    End Sub

    Private Sub btn_xuli_md2_Click(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_xuli_md2.Click
        Dim appExcel As Excel.Application = Nothing
        Dim wbd As Excel.Workbook = Nothing
        Dim wsd As Excel.Worksheet = Nothing

        appExcel = Globals.ThisAddIn.Application
        wbd = appExcel.ActiveWorkbook
        ' Only the first sheet is formatted, row 7 is given 30, and page setup is left unchanged.
        wsd = wbd.Sheets(1)

        wsd.Columns("A").ColumnWidth = 4
        wsd.Columns("B").ColumnWidth = 6
        wsd.Columns("C").ColumnWidth = 15
        wsd.Columns("D").ColumnWidth = 40
        wsd.Columns("E").ColumnWidth = 13
        wsd.Columns("F").ColumnWidth = 5
        wsd.Columns("G").ColumnWidth = 7
        wsd.Columns("H").ColumnWidth = 5
        wsd.Columns("R").ColumnWidth = 7
        wsd.Columns("S").ColumnWidth = 7

        wsd.UsedRange.RowHeight = 20
        wsd.Rows(7).RowHeight = 30
    End Sub
End Class
