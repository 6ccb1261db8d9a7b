' Copies the rows of sheet "THEO SO PHIEU", from row 8 down to the last filled cell in column A,
' into sheet "TS ONLINE" from row 2. Columns are rearranged and only values are pasted. It then
' fills a few constant columns over the same row span. Next it walks every target row, turning
' short codes and plain names into the longer labels the target uses, and writes a code in column
' AG based on the school name in column B. All of this runs in the one ribbon click handler, with
' screen updating off until the end.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class HotroExcel
    Inherits RibbonBase

    Private Sub btn_xuatTS10_online_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_xuatTS10_online.Click
        Dim xlApp As Excel.Application = Nothing
        Dim thisBook As Excel.Workbook = Nothing
        Dim thisSheet As Excel.Worksheet = Nothing
        Dim tsOnline As Excel.Worksheet = Nothing

        xlApp = Globals.ThisAddIn.Application
        xlApp.ScreenUpdating = False
        thisBook = xlApp.ActiveWorkbook
        thisSheet = thisBook.Sheets("THEO SO PHIEU")
        tsOnline = thisBook.Sheets("TS ONLINE")
        ' Scans up from the bottom of column A, so every source range below has the height of
        ' column A's data, even where other columns end sooner.
        Dim lastrow As Integer = thisSheet.Range("A" & thisSheet.Rows.Count).End(Excel.XlDirection.xlUp).Row
        thisSheet.Range("A8:A" & lastrow).Copy
        ' Each pair pastes a source block at row 2 of the target, and wider blocks spill right.
        ' For example, S8:Z has eight columns and fills L through S, so the next paste starts at
        ' T.
        tsOnline.Range("A2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("P8:P" & lastrow).Copy
        tsOnline.Range("B2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("L8:L" & lastrow).Copy
        tsOnline.Range("C2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("C8:D" & lastrow).Copy
        tsOnline.Range("D2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("G8:I" & lastrow).Copy
        tsOnline.Range("F2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("F8:F" & lastrow).Copy
        tsOnline.Range("I2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("K8:K" & lastrow).Copy
        tsOnline.Range("J2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("S8:Z" & lastrow).Copy
        tsOnline.Range("L2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("E8:E" & lastrow).Copy
        tsOnline.Range("T2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("AP8:AQ" & lastrow).Copy
        tsOnline.Range("U2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("M8:N" & lastrow).Copy
        tsOnline.Range("Y2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("AA8:AD" & lastrow).Copy
        tsOnline.Range("AB2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        ' Target rows sit 6 above source rows (row 8 becomes row 2), so the constant text ends at
        ' lastrow - 6. For example, lastrow 20 maps source rows 8–20 onto target rows 2–14, 13
        ' rows each.
        tsOnline.Range("AF2:AF" & lastrow - 6).Value = "THPT ZalraVio - Huyện Buôn Đôn"
        tsOnline.Range("AH2:AH" & lastrow - 6).Value = "TDN"
        tsOnline.Range("K2:K" & lastrow - 6).Value = "AN"
        thisSheet.Range("R8:R" & lastrow).Copy
        tsOnline.Range("AL2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        thisSheet.Range("B8:B" & lastrow).Copy
        tsOnline.Range("AK2").PasteSpecial(Excel.XlPasteType.xlPasteValues)
        ' Recounted on the target sheet, so the loop also reaches any older rows left below the
        ' newly pasted block.
        lastrow = tsOnline.Range("A" & tsOnline.Rows.Count).End(Excel.XlDirection.xlUp).Row
        Dim i As Integer
        For i = 2 To lastrow
            ' Every test upper-cases the cell, so the source's letter case does not matter. No
            ' replacement value upper-cases to a later test in the same column, so a cell changes
            ' at most once per pass.
            If UCase(tsOnline.Range("I" & i).Value) = "NAM" Then
                tsOnline.Range("I" & i).Value = 1
            End If

            If UCase(tsOnline.Range("I" & i).Value) = "NỮ" Then
                tsOnline.Range("I" & i).Value = 0
            End If

            ' Column Z here holds source column N, from the M:N block pasted at Y.
            If UCase(tsOnline.Range("Z" & i).Value) = "CK" Then
                tsOnline.Range("Z" & i).Value = "Cuôr Knia"
            End If

            If UCase(tsOnline.Range("Z" & i).Value) = "EB" Then
                tsOnline.Range("Z" & i).Value = "Ea Bar"
            End If

            If UCase(tsOnline.Range("Z" & i).Value) = "TH" Then
                tsOnline.Range("Z" & i).Value = "Tân Hòa"
            End If

            If UCase(tsOnline.Range("Z" & i).Value) = "EN" Then
                tsOnline.Range("Z" & i).Value = "Ea Nuôl"
            End If

            If UCase(tsOnline.Range("Z" & i).Value) = "EM" Then
                tsOnline.Range("Z" & i).Value = "Ea M'nang"
            End If

            If UCase(tsOnline.Range("Z" & i).Value) = "CS" Then
                tsOnline.Range("Z" & i).Value = "Cư Suê"
            End If

            ' Columns M, O, Q and S hold source columns T, V, X and Z from the S:Z block.
            If UCase(tsOnline.Range("M" & i).Value) = "TB" Then
                tsOnline.Range("M" & i).Value = "B"
            End If

            If UCase(tsOnline.Range("O" & i).Value) = "TB" Then
                tsOnline.Range("O" & i).Value = "B"
            End If

            If UCase(tsOnline.Range("Q" & i).Value) = "TB" Then
                tsOnline.Range("Q" & i).Value = "B"
            End If

            If UCase(tsOnline.Range("S" & i).Value) = "TB" Then
                tsOnline.Range("S" & i).Value = "B"
            End If

            ' Column T holds source column E.
            If UCase(tsOnline.Range("T" & i).Value) = "KINH" Then
                tsOnline.Range("T" & i).Value = "Kinh (Việt)"
            End If

            ' A recognised school name in B is replaced by its full label, and its code is written
            ' to AG. Names that match no test leave both B and AG as they were.
            If UCase(tsOnline.Range("B" & i).Value) = "THCS TRẦN QUANG DIỆU" Then
                tsOnline.Range("B" & i).Value = "THCS Trần Quang Diệu - Huyện Buôn Đôn"
                tsOnline.Range("AG" & i).Value = "TDI"
            End If

            If UCase(tsOnline.Range("B" & i).Value) = "THCS NGUYỄN BỈNH KHIÊM" Then
                tsOnline.Range("B" & i).Value = "THCS Nguyễn Bỉnh Khiêm - Huyện Buôn Đôn"
                tsOnline.Range("AG" & i).Value = "NKH"
            End If

            If UCase(tsOnline.Range("B" & i).Value) = "THCS NGUYỄN TRƯỜNG TỘ" Then
                tsOnline.Range("B" & i).Value = "THCS Nguyễn Trường Tộ - Huyện Buôn Đôn"
                tsOnline.Range("AG" & i).Value = "NTG"
            End If

            If UCase(tsOnline.Range("B" & i).Value) = "THCS PHAN ĐÌNH PHÙNG" Then
                tsOnline.Range("B" & i).Value = "THCS Phan Đình Phùng - Huyện Cư M'gar"
                tsOnline.Range("AG" & i).Value = "NKH"
            End If

            If UCase(tsOnline.Range("B" & i).Value) = "THCS HÙNG VƯƠNG" Then
                tsOnline.Range("B" & i).Value = "TH và THCS Hùng Vương - Huyện Cư M'gar"
                tsOnline.Range("AG" & i).Value = "HVG"
            End If

            If UCase(tsOnline.Range("B" & i).Value) = "THCS NGUYỄN HUỆ" Then
                tsOnline.Range("B" & i).Value = "THCS Nguyễn Huệ - Huyện Cư M'gar"
                tsOnline.Range("AG" & i).Value = "NHU"
            End If

            If UCase(tsOnline.Range("B" & i).Value) = "PTDTNT THCS BUÔN ĐÔN" Then
                tsOnline.Range("B" & i).Value = "PTDTNT THCS Buôn Đôn - Huyện Buôn Đôn"
                tsOnline.Range("AG" & i).Value = "PBD"
                ' Only this school also sets column V, which otherwise holds source column AQ, to
                ' the text "1".
                tsOnline.Range("V" & i).Value = "1"
            End If
        Next i
        ' Leaves the target sheet selected so the result is in view when screen updating comes
        ' back on.
        tsOnline.Select()

        xlApp.ScreenUpdating = True
    End Sub
End Class
