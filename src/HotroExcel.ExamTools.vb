' Ribbon button handlers for exam spreadsheets. One handler reads the active sheet and builds a
' new "TACH DIEM" sheet with counts and scores for three subject blocks on each row. Another
' merges answer-key sheets from several chosen workbooks into one new workbook, gives the subject
' codes numeric prefixes and sorts the rows. The remaining handlers show a form or open web pages.
' All Excel work goes through the add-in's shared Application object, and no handler depends on
' another.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports VB = Microsoft.VisualBasic
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports System.IO

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    ''' <summary>
    ''' Works on whichever sheet is active when the button is clicked, so the source data must be
    ''' showing at that moment.
    ''' </summary>
    Private Sub btn_tachdiem_Zipgrade_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_tachdiem_Zipgrade.Click
        Dim app As Excel.Application = Nothing
        Dim bookdesktop As Excel.Workbook = Nothing
        Dim sheetMaster As Excel.Worksheet
        app = Globals.ThisAddIn.Application
        bookdesktop = app.ActiveWorkbook
        sheetMaster = bookdesktop.ActiveSheet
        Dim _newsheet As Excel.Worksheet
        ' Excel rejects a duplicate sheet name, so an earlier "TACH DIEM" must first be renamed or
        ' deleted; nothing is added until it is.
        For Each sheet As Excel.Worksheet In bookdesktop.Worksheets
            If UCase(sheet.Name) = "TACH DIEM" Then
                MsgBox("Sheet TACH DIEM đã có. Thầy (cô) hãy đổi tên hoặc xóa sheet này rồi tách lại.", , "Thông báo")
                Exit Sub
            End If
        Next
        _newsheet = bookdesktop.Worksheets.Add()
        _newsheet.Name = "TACH DIEM"

        Dim lastrow As Long
        ' The last row is taken from column A, and both the copy and the scoring loop stop there.
        lastrow = sheetMaster.Range("A" & sheetMaster.Rows.Count).End(Excel.XlDirection.xlUp).Row
        sheetMaster.Range("C1:F" & lastrow).Copy()
        ' Only values are pasted, so source columns C to F land in A to D without formulas or
        ' formatting.
        _newsheet.Range("A1").PasteSpecial(Excel.XlPasteType.xlPasteValues, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
        _newsheet.Range("E1").Value = "Số câu Lý"
        _newsheet.Range("F1").Value = "Số câu Hóa"
        _newsheet.Range("G1").Value = "Số câu Sinh"
        _newsheet.Range("H1").Value = "Điểm Lý"
        _newsheet.Range("I1").Value = "Điểm Hóa"
        _newsheet.Range("J1").Value = "Điểm Sinh"

        For i = 2 To lastrow
            Dim ly As Long
            ly = 0
            For j = 1 To 40
                ' The loop sums every fourth column: j=1 gives column 14 and j=40 gives column
                ' 170, so 40 cells in all. The later loops use the same stride, starting from 174
                ' and 334.
                ly += sheetMaster.Cells(i, (4 * j) + 10).Value
            Next
            _newsheet.Range("E" & i).Value = ly
            ' Each counted cell is worth 0.25, so a sum of 32 gives a score of 8.
            _newsheet.Range("H" & i).Value = ly * 0.25

            Dim hoa As Long
            hoa = 0
            For j = 1 To 40
                hoa += sheetMaster.Cells(i, (4 * j) + 170).Value
            Next
            _newsheet.Range("F" & i).Value = hoa
            _newsheet.Range("I" & i).Value = hoa * 0.25

            Dim sinh As Long
            sinh = 0
            For j = 1 To 40
                sinh += sheetMaster.Cells(i, (4 * j) + 330).Value
            Next
            _newsheet.Range("G" & i).Value = sinh
            _newsheet.Range("J" & i).Value = sinh * 0.25

        Next

    End Sub

    Private Sub btn_banquyen_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_banquyen.Click
        Dim Frm As New Frm_banquyen
        Frm.Show()
        ' Clearing the variable only drops this local reference. The form stays open because Show
        ' does not wait for it to close.
        Frm = Nothing
    End Sub

    Private Sub btn_link_w2pp_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_link_w2pp.Click
        'Word to Powerpoint: Word 2010 & 2013
        System.Diagnostics.Process.Start("https://videos.example/word-to-powerpoint")
    End Sub

    Private Sub btn_link_htropp_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_link_htropp.Click
        'Hỗ trợ Powerpoint: 12 Phút
        System.Diagnostics.Process.Start("https://videos.example/powerpoint-help")
    End Sub

    Private Sub btn_help_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_help.Click
        'Trợ giúp kịch bản kiểm tra trực tuyến
        System.Diagnostics.Process.Start("https://videos.example/online-test-help")
    End Sub

    Private Sub btn_DA_Tohop_TNMaker_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_DA_Tohop_TNMaker.Click
        Dim app As Excel.Application = Nothing
        app = Globals.ThisAddIn.Application
        app.ScreenUpdating = False
        Dim bookA, bookB As Excel.Workbook
        Dim sheetSource, sheetTarget As Excel.Worksheet
        'tạo file
        bookA = app.Workbooks.Add()
        sheetTarget = bookA.Sheets("Sheet1")
        sheetTarget.Name = "Table1"
        'Tạo tiêu đề
        sheetTarget.Range("A1").Value = "Môn"
        sheetTarget.Range("B1").Value = "Mã đề"
        sheetTarget.Range("C1").Value = "Câu"
        sheetTarget.Range("D1").Value = "Đáp án"
        'Tạo hộp thoại đa chọn
        Dim result As Object
        ' With multi-select on, Excel returns an array of paths. If the dialog is cancelled it
        ' returns the Boolean False, which the type check below filters out.
        result = app.GetOpenFilename("Microsoft Excel Workbooks (*.xls;*.xlsx),*.xls;*.xlsx", , "Chọn file điểm thành phần", , True)
        If (result.GetType.Name <> "Boolean") Then
            If (UBound(result) > 0) Then
                Dim fileName As String
                Dim sortRange As Excel.Range
                For Each fileName In result
                    bookB = app.Workbooks.Open(fileName)
                    For Each sheetSource In bookB.Sheets
                        ' Sheets with an empty A1 are skipped. Row 1 of each used sheet is treated
                        ' as a header and is not copied.
                        If (sheetSource.Range("A1").Value <> "") Then
                            Dim lastRowSource As Integer = sheetSource.Range("A" & sheetSource.Rows.Count).End(Excel.XlDirection.xlUp).Row
                            ' The end of the target is found again for each sheet, so every block
                            ' is appended directly below the previous one.
                            Dim lastRowTarget As Integer = sheetTarget.Range("A" & sheetTarget.Rows.Count).End(Excel.XlDirection.xlUp).Row
                            sheetSource.Range("A2:D" & lastRowSource).Copy(sheetTarget.Range("A" & (lastRowTarget + 1)))
                        End If
                    Next
                    ' The workbook is closed without saving, so the source files are left
                    ' unchanged.
                    bookB.Close(False)
                Next
                Dim lastRowTarget2 As Integer = sheetTarget.Range("A" & sheetTarget.Rows.Count).End(Excel.XlDirection.xlUp).Row
                For index = 2 To lastRowTarget2
                    ' The prefixes fix the order of subjects within one exam code when the rows
                    ' are sorted as text. For example, "1_LY" comes before "2_HOA", which comes
                    ' before "3_SINH". Codes not listed here keep their value.
                    Select Case UCase(sheetTarget.Range("A" & index).Value)
                        Case "SU"
                            sheetTarget.Range("A" & index).Value = "1_SU"
                        Case "DIA"
                            sheetTarget.Range("A" & index).Value = "2_DIA"
                        Case "GDCD"
                            sheetTarget.Range("A" & index).Value = "3_GDCD"
                        Case "LY"
                            sheetTarget.Range("A" & index).Value = "1_LY"
                        Case "HOA"
                            sheetTarget.Range("A" & index).Value = "2_HOA"
                        Case "SINH"
                            sheetTarget.Range("A" & index).Value = "3_SINH"
                    End Select
                Next
                sortRange = sheetTarget.Range("A2:D2881")
                ' Rows are ordered first by exam code in column B, then by the prefixed subject in
                ' column A.
                sortRange.Sort(Key1:=sortRange.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Key2:=sortRange.Columns(1), Header:=Excel.XlYesNoGuess.xlGuess, Orientation:=Excel.XlSortOrientation.xlSortColumns)
                MsgBox("Đã ghép đáp án xong, thầy cô hãy kiểm tra lại.")
            End If
        End If
        ' This line also runs when the dialog is cancelled, so screen updating is turned back on
        ' in that case too.
        app.ScreenUpdating = True

    End Sub

End Class
