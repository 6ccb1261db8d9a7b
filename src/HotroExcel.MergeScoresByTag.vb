Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class HotroExcel
    Inherits RibbonBase

    Private Sub btn_copy_diem_hk2_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_copy_diem_hk2.Click
        Dim _Application As Excel.Application = Nothing
        _Application = Globals.ThisAddIn.Application
        ' The target workbook and sheet are captured before any file is opened, because opening a
        ' workbook makes it the active one.
        Dim Workbooks_Active As Excel.Workbook = _Application.ActiveWorkbook
        Dim Worksheet_Active As Excel.Worksheet = Workbooks_Active.ActiveSheet
        Dim mybook As Excel.Workbook
        Dim fNames, fName

        ' The final True turns on multi-select, so a confirmed dialog returns an array of full
        ' paths rather than a single string.
        fNames = _Application.GetOpenFilename("Microsoft Excel Workbooks (*.xls;*.xlsx),*.xls;*.xlsx", , "Chọn file điểm HK2", , True)
        ' With multi-select, cancelling the dialog returns False instead of an array of names, and
        ' then nothing is done.
        If VarType(fNames) = vbBoolean Then
            Exit Sub
        Else
            ' Files are processed only when the returned array's upper bound is above zero;
            ' otherwise the loop is skipped and the closing message still appears.
            If UBound(fNames) > 0 Then
                For Each fName In fNames
                    mybook = _Application.Workbooks.Open(fName)

                    Dim Worksheet_diem As Excel.Worksheet
                    ' Each chosen workbook must contain a sheet named Sheet1, or this lookup
                    ' raises an error and stops the handler with that workbook still open.
                    Worksheet_diem = mybook.Sheets("Sheet1")
                    Dim Rows_diem_Active As Integer
                    Workbooks_Active.Activate()
                    ' Searches upward from the sheet's bottom row of column A for the last filled
                    ' cell. If column A holds nothing below row 1, this yields 1, and "E2:E1"
                    ' covers E1:E2, so the header row is copied as well.
                    Rows_diem_Active = Worksheet_diem.Range("A" & Worksheet_diem.Rows.Count).End(Excel.XlDirection.xlUp).Row
                    ' Copy điểm vào HK1
                    ' Positions are counted from the end of the full file name, extension
                    ' included, so renaming a file or changing its extension changes which
                    ' block matches: "Diem 12A1 HK1.xls" goes here.
                    If Left(Right(mybook.Name, 7), 3) = "HK1" Then
                        ' Source columns advance by one while target columns advance by three (E,
                        ' H, K ... AL). This leaves the two columns after each HK1 column free for
                        ' the HK2 and CN scores.
                        Worksheet_diem.Range("E2:E" & Rows_diem_Active).Copy(Worksheet_Active.Range("E2"))
                        Worksheet_diem.Range("F2:F" & Rows_diem_Active).Copy(Worksheet_Active.Range("H2"))
                        Worksheet_diem.Range("G2:G" & Rows_diem_Active).Copy(Worksheet_Active.Range("K2"))
                        Worksheet_diem.Range("H2:H" & Rows_diem_Active).Copy(Worksheet_Active.Range("N2"))
                        Worksheet_diem.Range("I2:I" & Rows_diem_Active).Copy(Worksheet_Active.Range("Q2"))
                        Worksheet_diem.Range("J2:J" & Rows_diem_Active).Copy(Worksheet_Active.Range("T2"))
                        Worksheet_diem.Range("K2:K" & Rows_diem_Active).Copy(Worksheet_Active.Range("W2"))
                        Worksheet_diem.Range("L2:L" & Rows_diem_Active).Copy(Worksheet_Active.Range("Z2"))
                        Worksheet_diem.Range("M2:M" & Rows_diem_Active).Copy(Worksheet_Active.Range("AC2"))
                        Worksheet_diem.Range("N2:N" & Rows_diem_Active).Copy(Worksheet_Active.Range("AF2"))
                        Worksheet_diem.Range("O2:O" & Rows_diem_Active).Copy(Worksheet_Active.Range("AI2"))
                        Worksheet_diem.Range("P2:P" & Rows_diem_Active).Copy(Worksheet_Active.Range("AL2"))
                    End If
                    ' Copy điểm vào HK2
                    Rows_diem_Active = Worksheet_diem.Range("A" & Worksheet_diem.Rows.Count).End(Excel.XlDirection.xlUp).Row
                    ' Uses the same slice as the HK1 test, so one file name can match at most one
                    ' of the two semester tags.
                    If Left(Right(mybook.Name, 7), 3) = "HK2" Then
                        Worksheet_diem.Range("E2:E" & Rows_diem_Active).Copy(Worksheet_Active.Range("F2"))
                        Worksheet_diem.Range("F2:F" & Rows_diem_Active).Copy(Worksheet_Active.Range("I2"))
                        Worksheet_diem.Range("G2:G" & Rows_diem_Active).Copy(Worksheet_Active.Range("L2"))
                        Worksheet_diem.Range("H2:H" & Rows_diem_Active).Copy(Worksheet_Active.Range("O2"))
                        Worksheet_diem.Range("I2:I" & Rows_diem_Active).Copy(Worksheet_Active.Range("R2"))
                        Worksheet_diem.Range("J2:J" & Rows_diem_Active).Copy(Worksheet_Active.Range("U2"))
                        Worksheet_diem.Range("K2:K" & Rows_diem_Active).Copy(Worksheet_Active.Range("X2"))
                        Worksheet_diem.Range("L2:L" & Rows_diem_Active).Copy(Worksheet_Active.Range("AA2"))
                        Worksheet_diem.Range("M2:M" & Rows_diem_Active).Copy(Worksheet_Active.Range("AD2"))
                        Worksheet_diem.Range("N2:N" & Rows_diem_Active).Copy(Worksheet_Active.Range("AG2"))
                        Worksheet_diem.Range("O2:O" & Rows_diem_Active).Copy(Worksheet_Active.Range("AJ2"))
                        Worksheet_diem.Range("P2:P" & Rows_diem_Active).Copy(Worksheet_Active.Range("AM2"))
                    End If
                    ' Copy điểm vào Cả năm
                    If Left(Right(mybook.Name, 6), 2) = "CN" Then
                        ' The CN test takes two characters ending six from the end, so "Diem 12A1
                        ' CN.xls" yields "CN". For a .xlsx name the slice is "N." instead, and no
                        ' block runs for that file.
                        Worksheet_diem.Range("E2:E" & Rows_diem_Active).Copy(Worksheet_Active.Range("G2"))
                        Worksheet_diem.Range("F2:F" & Rows_diem_Active).Copy(Worksheet_Active.Range("J2"))
                        Worksheet_diem.Range("G2:G" & Rows_diem_Active).Copy(Worksheet_Active.Range("M2"))
                        Worksheet_diem.Range("H2:H" & Rows_diem_Active).Copy(Worksheet_Active.Range("P2"))
                        Worksheet_diem.Range("I2:I" & Rows_diem_Active).Copy(Worksheet_Active.Range("S2"))
                        Worksheet_diem.Range("J2:J" & Rows_diem_Active).Copy(Worksheet_Active.Range("V2"))
                        Worksheet_diem.Range("K2:K" & Rows_diem_Active).Copy(Worksheet_Active.Range("Y2"))
                        Worksheet_diem.Range("L2:L" & Rows_diem_Active).Copy(Worksheet_Active.Range("AB2"))
                        Worksheet_diem.Range("M2:M" & Rows_diem_Active).Copy(Worksheet_Active.Range("AE2"))
                        Worksheet_diem.Range("N2:N" & Rows_diem_Active).Copy(Worksheet_Active.Range("AH2"))
                        Worksheet_diem.Range("O2:O" & Rows_diem_Active).Copy(Worksheet_Active.Range("AK2"))
                        Worksheet_diem.Range("P2:P" & Rows_diem_Active).Copy(Worksheet_Active.Range("AN2"))
                    End If
                    ' Closing each source before the next Open keeps at most one source workbook
                    ' open at a time.
                    mybook.Close()
                Next
            End If
        End If
        ' Shown once after the loop, even when no file name matched any tag and nothing was
        ' copied.
        MsgBox("Đã copy điểm xong. Bạn hãy kiểm tra lại.",, "Thông báo")
        Exit Sub
    End Sub


End Class
