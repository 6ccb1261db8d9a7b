' Ribbon button handlers that act on the active Excel workbook. Two sort the "Danh sach chi tiet"
' sheet by fixed key columns, and one reduces a score workbook to its "K1" sheets as plain values.
' One shades score cells of 8 or more, three change the letter case of the selected text, and one
' stacks score columns from several chosen workbooks into the active sheet. Each handler reads the
' running Excel instance through Globals.ThisAddIn.Application and keeps nothing between clicks,
' so the right sheet or selection must be in place before the button is pressed.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Linq
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Sorts the detail sheet in descending order, first by column AG, then by Y to break ties,
    ''' then by AW.
    ''' </summary>
    Private Sub btn_sap_xep_diemXT_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_sap_xep_diemXT.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        app = Globals.ThisAddIn.Application

        Dim wb As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet
        sheet = wb.Sheets("Danh sach chi tiet")
        ' The last row is found by jumping up from the bottom of column A, so a row with column A
        ' empty below the data is left out of the sort.
        Dim last_row As Integer = sheet.Range("A" & sheet.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
        ' The worksheet's Sort object keeps the keys from its previous use, and without clearing
        ' them the new keys would be added after stale ones.
        sheet.Sort.SortFields.Clear()

        With sheet.Sort
            .SortFields.Add(sheet.Range("AG1:AG" & last_row), , Microsoft.Office.Interop.Excel.XlSortOrder.xlDescending)
            .SortFields.Add(sheet.Range("Y1:Y" & last_row), , Microsoft.Office.Interop.Excel.XlSortOrder.xlDescending)
            .SortFields.Add(sheet.Range("AW1:AW" & last_row), , Microsoft.Office.Interop.Excel.XlSortOrder.xlDescending)

            ' Columns A to AX are sorted together so that each row moves as a whole. With last_row
            ' at 120, the range is A1:AX120, and row 1 stays in place as the header.
            .SetRange(sheet.Range("A1:" & "AX" & last_row))
            .Header = Microsoft.Office.Interop.Excel.XlYesNoGuess.xlYes
            .SortMethod = Microsoft.Office.Interop.Excel.XlSortMethod.xlPinYin
            .Apply()
        End With

        MsgBox("Công việc hoàn tất.", vbOKOnly, "Thông báo")
    End Sub

    ''' <summary>
    ''' Uses the same range and settings as the score sort, but orders ascending by column AV and
    ''' then by AG.
    ''' </summary>
    Private Sub btn_sap_xep_theo_ten_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_sap_xep_theo_ten.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        app = Globals.ThisAddIn.Application

        Dim wb As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet
        sheet = wb.Sheets("Danh sach chi tiet")
        Dim last_row As Integer = sheet.Range("A" & sheet.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
        sheet.Sort.SortFields.Clear()

        With sheet.Sort
            .SortFields.Add(sheet.Range("AV1:AV" & last_row), , Microsoft.Office.Interop.Excel.XlSortOrder.xlAscending)
            .SortFields.Add(sheet.Range("AG1:AG" & last_row), , Microsoft.Office.Interop.Excel.XlSortOrder.xlAscending)

            .SetRange(sheet.Range("A1:" & "AX" & last_row))
            .Header = Microsoft.Office.Interop.Excel.XlYesNoGuess.xlYes
            .SortMethod = Microsoft.Office.Interop.Excel.XlSortMethod.xlPinYin
            .Apply()
        End With

        MsgBox("Công việc hoàn tất.", vbOKOnly, "Thông báo")
    End Sub

    ''' <summary>
    ''' Keeps only the sheets whose names start with "K1", turns their formulas into fixed values
    ''' and blanks out every cell that shows FALSE.
    ''' </summary>
    Private Sub btn_smas_xuli_file_điểm_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_smas_xuli_file_điểm.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet

        app = Globals.ThisAddIn.Application
        wb = app.ActiveWorkbook

        For Each sheet In wb.Sheets
            If Left(sheet.Name, 2) = "K1" Then
                ' The sheet must be selected because app.Cells and the Replace call act on the
                ' active sheet, not on the loop variable.
                sheet.Select()
                app.Cells.Copy()
                sheet.Range("A1").PasteSpecial(Microsoft.Office.Interop.Excel.XlPasteType.xlPasteValues)
                ' The pattern "FALSE" is matched as part of a cell's content too, so any text
                ' containing FALSE also loses that part.
                app.Cells.Replace("FALSE", "")
            End If
        Next

        ' The deletions run only after every kept sheet holds values, so formulas that pointed at
        ' the deleted sheets do not break.
        For Each sheet In wb.Sheets
            If Left(sheet.Name, 2) <> "K1" Then
                sheet.Delete()
            End If
        Next

        MsgBox("Đã xử lí file điểm xong. Thầy cô hãy kiểm tra lại.", vbOKOnly, "Thông báo")
    End Sub

    ''' <summary>
    ''' Shades each selected cell that holds a number of at least 8, using a solid fill in the fixed
    ''' color value below.
    ''' </summary>
    Private Sub btn_to_mau_tren_8_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_to_mau_tren_8.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim cell As Microsoft.Office.Interop.Excel.Range

        app = Globals.ThisAddIn.Application
        wb = app.ActiveWorkbook
        sheet = wb.ActiveSheet

        ' With scores of 8, 9.25 and 7.9 selected, the first two are shaded and 7.9 is left
        ' unchanged.
        For Each cell In app.Selection
            ' Text, such as a name in the selection, is not a score and is left.
            If IsNumeric(cell.Value) AndAlso cell.Value >= 8 Then
                With cell.Interior
                    .Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
                    .PatternColorIndex = Microsoft.Office.Interop.Excel.XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
        Next

        MsgBox("Công việc hoàn tất.", vbOKOnly, "Thông báo")
    End Sub

    ''' <summary>
    ''' Turns selected text to upper case, so "nguyen van a" becomes "NGUYEN VAN A". Empty and
    ''' numeric cells are not strings and are skipped.
    ''' </summary>
    Private Sub btn_convert_in_hoa_toan_bo_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_convert_in_hoa_toan_bo.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim cell As Microsoft.Office.Interop.Excel.Range

        app = Globals.ThisAddIn.Application
        wb = app.ActiveWorkbook
        sheet = wb.ActiveSheet

        For Each cell In app.Selection
            ' Cells with formulas are skipped because writing Value would replace the formula with
            ' a constant, and only text changes. The apostrophe keeps the result text, as in
            ' Frm_Change_Case.
            If Not cell.HasFormula And TypeOf cell.Value Is String Then
                cell.Value = "'" & UCase(cell.Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Capitalizes the first letter of each word with Excel's PROPER function, so "nguyen VAN a"
    ''' becomes "Nguyen Van A".
    ''' </summary>
    Private Sub btn_convert_in_hoa_dau_tu_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_convert_in_hoa_dau_tu.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim cell As Microsoft.Office.Interop.Excel.Range

        app = Globals.ThisAddIn.Application
        wb = app.ActiveWorkbook
        sheet = wb.ActiveSheet

        For Each cell In app.Selection
            If Not cell.HasFormula And TypeOf cell.Value Is String Then
                ' The value is passed through CStr because the Value property is typed as Object,
                ' while PROPER takes a string.
                cell.Value = "'" & app.WorksheetFunction.Proper(CStr(cell.Value))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lowers the case of selected text, so "Nguyen Van A" becomes "nguyen van a". The same rules
    ''' on formulas and non-text cells apply as in the upper-case handler.
    ''' </summary>
    Private Sub btn_convert_in_thuong_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_convert_in_thuong.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim cell As Microsoft.Office.Interop.Excel.Range

        app = Globals.ThisAddIn.Application
        wb = app.ActiveWorkbook
        sheet = wb.ActiveSheet

        For Each cell In app.Selection
            If Not cell.HasFormula And TypeOf cell.Value Is String Then
                cell.Value = "'" & LCase(cell.Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets the user pick several score workbooks and copies columns E to P from each file's
    ''' "Sheet1" into the active sheet, stacking one file below another.
    ''' </summary>
    Private Sub btn_ghepdiem_hk1_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_ghepdiem_hk1.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        app = Globals.ThisAddIn.Application

        Dim wb As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        Dim diemhk1 As Microsoft.Office.Interop.Excel.Workbook
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = wb.ActiveSheet
        Dim sheethk1 As Microsoft.Office.Interop.Excel.Worksheet
        Dim last_row As Integer
        ' The summary row where the next file's students go, so each file lands below the last.
        Dim next_row As Integer = 2
        Dim strFile As Object
        Dim file As Object

        ' The final True allows several files to be picked, and the result is then an array of
        ' paths.
        strFile = app.GetOpenFilename("Microsoft Excel Workbooks (*.xls;*.xlsx),*.xls;*.xlsx", , "Chọn file điểm HK2", , True)
        ' When the dialog is cancelled, the result is the Boolean False rather than an array, and
        ' nothing is done.
        If VarType(strFile) = vbBoolean Then
        ElseIf UBound(strFile) > 0 Then
            For Each file In strFile
                diemhk1 = app.Workbooks.Open(file)
                sheethk1 = diemhk1.Sheets("Sheet1")
                ' Opening a file makes it the active workbook, so the summary workbook is brought
                ' back to the front. The copies themselves use explicit sheet references.
                wb.Activate()
                last_row = sheethk1.Range("A" & sheethk1.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
                ' Rows from 2 down skip the source header. Each source column goes to a summary
                ' column three letters further on than the last: E to E, F to H, G to K, and so on
                ' up to P to AL.
                sheethk1.Range("E2:E" & last_row).Copy(sheet.Range("E" & next_row))
                sheethk1.Range("F2:F" & last_row).Copy(sheet.Range("H" & next_row))
                sheethk1.Range("G2:G" & last_row).Copy(sheet.Range("K" & next_row))
                sheethk1.Range("H2:H" & last_row).Copy(sheet.Range("N" & next_row))
                sheethk1.Range("I2:I" & last_row).Copy(sheet.Range("Q" & next_row))
                sheethk1.Range("J2:J" & last_row).Copy(sheet.Range("T" & next_row))
                sheethk1.Range("K2:K" & last_row).Copy(sheet.Range("W" & next_row))
                sheethk1.Range("L2:L" & last_row).Copy(sheet.Range("Z" & next_row))
                sheethk1.Range("M2:M" & last_row).Copy(sheet.Range("AC" & next_row))
                sheethk1.Range("N2:N" & last_row).Copy(sheet.Range("AF" & next_row))
                sheethk1.Range("O2:O" & last_row).Copy(sheet.Range("AI" & next_row))
                sheethk1.Range("P2:P" & last_row).Copy(sheet.Range("AL" & next_row))
                ' Rows 2 to last_row make last_row - 1 students. With next_row at 2 and a file
                ' whose last row is 31, the thirty students fill rows 2 to 31, and the next file
                ' starts at row 32.
                next_row = next_row + last_row - 1
                diemhk1.Close()
            Next file
        End If
    End Sub

End Class
