' Ribbon click handlers for an Excel add-in that gather score workbooks into the active sheet and
' reshape a sheet for that merge. Two handlers let the user pick several workbooks, read each
' one's Sheet1, copy its columns E through P into fixed columns of the active sheet, and stack
' each file's rows below the previous file's rows. A third handler asks for confirmation, then
' deletes columns and a row from the active sheet, relabels two headers and moves a column. The
' last handler only opens a form.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Sends source columns E..P to every third column from F (F, I, L … AM), so other columns in
    ''' each group are left for other data.
    ''' </summary>
    Private Sub btn_ghepdiem_hk2_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles btn_ghepdiem_hk2.Click
        Dim app As Microsoft.Office.Interop.Excel.Application
        app = Globals.ThisAddIn.Application

        Dim ThisWb As Workbook
        Dim ThisWs As Worksheet
        Dim DataWb As Workbook
        Dim DataWs As Worksheet

        Dim FileToOpen As Object
        Dim FileName As Object
        ' The summary row where the next file's students go, so each file lands below the last.
        Dim NextRow As Integer = 2

        ThisWb = app.ActiveWorkbook
        ThisWs = ThisWb.ActiveSheet


        FileToOpen = app.GetOpenFilename _
            ("Microsoft Excel Workbooks (*.xls;*.xlsx),*.xls;*.xlsx",
             , "Chọn file điểm HK2", , True)


        ' With multi-select on, GetOpenFilename returns the Boolean False when the dialog is
        ' cancelled, so nothing runs. Otherwise it returns an array of paths.
        If VarType(FileToOpen) = VariantType.Boolean Then

        Else

            ' The returned array starts at index 1, so a UBound above zero means at least one file
            ' was chosen.
            If UBound(FileToOpen) > 0 Then

                For Each FileName In FileToOpen

                    DataWb = app.Workbooks.Open(FileName)
                    DataWs = DataWb.Sheets("Sheet1")

                    'Tim dong cuoi trong cot A
                    Dim LastRow As Integer
                    ' Goes up from the sheet's last row in column A to the last filled cell, so
                    ' gaps in the middle of the column do not cut the list short.
                    LastRow = DataWs.Range("A" & DataWs.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row

                    ' Opening the data workbook makes it the active one, so focus is handed back
                    ' to the summary workbook.
                    ThisWb.Activate()

                    'HK2
                    DataWs.Range("E2:E" & LastRow).Copy(ThisWs.Range("F" & NextRow))
                    ' Copy with a destination writes straight into the target cells without using
                    ' the clipboard, and it overwrites whatever is already there.
                    DataWs.Range("F2:F" & LastRow).Copy(ThisWs.Range("I" & NextRow))

                    DataWs.Range("G2:G" & LastRow).Copy(ThisWs.Range("L" & NextRow))
                    DataWs.Range("H2:H" & LastRow).Copy(ThisWs.Range("O" & NextRow))
                    DataWs.Range("I2:I" & LastRow).Copy(ThisWs.Range("R" & NextRow))
                    DataWs.Range("J2:J" & LastRow).Copy(ThisWs.Range("U" & NextRow))
                    DataWs.Range("K2:K" & LastRow).Copy(ThisWs.Range("X" & NextRow))
                    DataWs.Range("L2:L" & LastRow).Copy(ThisWs.Range("AA" & NextRow))
                    DataWs.Range("M2:M" & LastRow).Copy(ThisWs.Range("AD" & NextRow))
                    DataWs.Range("N2:N" & LastRow).Copy(ThisWs.Range("AG" & NextRow))
                    DataWs.Range("O2:O" & LastRow).Copy(ThisWs.Range("AJ" & NextRow))
                    DataWs.Range("P2:P" & LastRow).Copy(ThisWs.Range("AM" & NextRow))
                    ' Row 1 of each file is a header. For example, students in rows 2–31 give
                    ' LastRow 31, so 30 rows are copied and NextRow goes from 2 to 32.
                    NextRow = NextRow + LastRow - 1


                    'Dong workbook
                    DataWb.Close()

                Next
            Else

            End If

        End If


    End Sub

    ''' <summary>
    ''' Same flow as the handler above, but each target is one column further right (G, J … AN).
    ''' That lets this set sit beside the first set in each three-column group.
    ''' </summary>
    Private Sub btn_ghepdiem_cn_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles btn_ghepdiem_cn.Click
        Dim app As Microsoft.Office.Interop.Excel.Application
        app = Globals.ThisAddIn.Application

        Dim ThisWb As Workbook
        Dim ThisWs As Worksheet
        Dim DataWb As Workbook
        Dim DataWs As Worksheet

        Dim FileToOpen As Object
        Dim FileName As Object
        ' The summary row where the next file's students go, so each file lands below the last.
        Dim NextRow As Integer = 2

        ThisWb = app.ActiveWorkbook
        ThisWs = ThisWb.ActiveSheet


        FileToOpen = app.GetOpenFilename _
            ("Microsoft Excel Workbooks (*.xls;*.xlsx),*.xls;*.xlsx",
             , "Chọn file điểm HK2", , True)


        If VarType(FileToOpen) = VariantType.Boolean Then

        Else

            If UBound(FileToOpen) > 0 Then

                For Each FileName In FileToOpen

                    DataWb = app.Workbooks.Open(FileName)
                    DataWs = DataWb.Sheets("Sheet1")

                    'Tim dong cuoi trong cot A
                    Dim LastRow As Integer
                    LastRow = DataWs.Range("A" & DataWs.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row

                    ThisWb.Activate()
                    ' canam 
                    DataWs.Range("E2:E" & LastRow).Copy(ThisWs.Range("G" & NextRow)) ' canam
                    DataWs.Range("F2:F" & LastRow).Copy(ThisWs.Range("J" & NextRow))
                    DataWs.Range("G2:G" & LastRow).Copy(ThisWs.Range("M" & NextRow)) ' su
                    DataWs.Range("H2:H" & LastRow).Copy(ThisWs.Range("P" & NextRow)) ' dia
                    DataWs.Range("I2:I" & LastRow).Copy(ThisWs.Range("S" & NextRow)) ' anh
                    DataWs.Range("J2:J" & LastRow).Copy(ThisWs.Range("V" & NextRow)) ' gdcd
                    'Tin hoc
                    DataWs.Range("K2:K" & LastRow).Copy(ThisWs.Range("Y" & NextRow))
                    DataWs.Range("L2:L" & LastRow).Copy(ThisWs.Range("AB" & NextRow))
                    'cong nghe
                    DataWs.Range("M2:M" & LastRow).Copy(ThisWs.Range("AE" & NextRow))
                    DataWs.Range("N2:N" & LastRow).Copy(ThisWs.Range("AH" & NextRow))
                    DataWs.Range("O2:O" & LastRow).Copy(ThisWs.Range("AK" & NextRow))
                    DataWs.Range("P2:P" & LastRow).Copy(ThisWs.Range("AN" & NextRow))
                    NextRow = NextRow + LastRow - 1

                    'Dong workbook
                    DataWb.Close()

                Next
            Else

            End If

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles Button1.Click
        Dim app As Microsoft.Office.Interop.Excel.Application
        app = Globals.ThisAddIn.Application

        Dim ThisWb As Workbook
        Dim ThisWs As Worksheet


        Dim message As String, style, ketqua, caption As String
        '  Thiết lập thông điệp.
        message = "Chương trình sẽ nhập nhận xét HS tự động cho các file excel đang mở. Bạn có muốn tiếp tục?"  ' Định nghĩa thông điệp.cách chèn ký tự xuống dòng là vbCrLf
        ' Thiết lập kiểu hộp thoại.
        style = vbYesNo + vbCritical + vbDefaultButton2
        '' Thiết lập tiêu đề.
        caption = "Thông báo"
        ' Returns the button pressed. Only Yes changes the sheet.
        ketqua = MsgBox(message, style, caption)   ' Hiển thị thông điệp.
        '  Chết lập nút được ấn

        If ketqua = vbYes Then          ' 6: Nếu nút chọn là nút Yes.

            ThisWb = app.ActiveWorkbook
            ThisWs = ThisWb.ActiveSheet
            ' Gives the sheet the same name that the merge handlers open in each data workbook.
            ThisWs.Name = "Sheet1"
            ' Deletes go from right to left, so each deletion leaves the letters of the columns
            ' still to delete unchanged. Eight columns are removed in total (X, O–S, J, E).
            ThisWs.Range("X:X").Delete()
            ThisWs.Range("O:S").Delete()
            ThisWs.Range("J:J").Delete()
            ThisWs.Range("E:E").Delete()


            ' Runs after the column deletions, so the header addresses below refer to the narrower
            ' layout.
            ThisWs.Range("2:2").Delete()
            ' Splits the merged header so each of the two cells can get its own label.
            ThisWs.Range("P1:Q1").UnMerge()
            ThisWs.Range("P1").Value = "HL"
            ThisWs.Range("Q1").Value = "HK"
            ' Cutting D and inserting it at C with shift-right puts the old column D before the
            ' old column C.
            ThisWs.Range("D:D").Cut()
            ThisWs.Range("C:C").Insert(XlInsertShiftDirection.xlShiftToRight)

        End If
    End Sub

    Private Sub btn_danhso_phongthi_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles btn_danhso_phongthi.Click

        ' Creates a new form on each click. Show is not modal, so the handler returns right away.
        Dim frm As New Frm_danh_so_phongthi

        frm.Show()
    End Sub
End Class
