' Ribbon click handlers for an Excel add-in: they open forms, unprotect the active sheet, import a
' list into the active workbook's "DS TEAM" sheet, and tally score bands from chosen workbooks
' into the active sheet. Each handler gets the running Excel instance through
' Globals.ThisAddIn.Application and acts on whatever workbook is active when clicked. The handlers
' share no state.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon
Partial Public Class HotroExcel
    Inherits RibbonBase

    Private Sub btn_taikhoan_nganhang_tdn_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_taikhoan_nganhang_quadevel.Click
        ' Show opens the form modelessly, so the handler returns at once while the form stays
        ' open.
        Dim frmSTK = New Frm_STK
        frmSTK.Show()
        ' Only the local reference is dropped; the open form is not closed by this.
        frmSTK = Nothing
    End Sub

 
    Private Sub btn_xeplop_10_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_xeplop_10.Click
        Dim frmXeplop = New Frm_xeplop
        frmXeplop.Show()
        frmXeplop = Nothing
    End Sub

    Private Sub btn_unprotect_sheet_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_unprotect_sheet.Click
        Dim xlapp As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
        Dim xlsheet As Worksheet = xlapp.ActiveWorkbook.ActiveSheet
        ' No password is passed, so this is meant for sheets protected without one.
        xlsheet.Unprotect()
    End Sub

    Private Sub btn_diemdanh_msteam_Click(sender As Object, e As RibbonControlEventArgs)
        Dim xlapp As Microsoft.Office.Interop.Excel.Application = Nothing
        xlapp = Globals.ThisAddIn.Application
        Dim xlbook As Microsoft.Office.Interop.Excel.Workbook
        Dim wbSource_Teams As Workbook
        Dim wsEXP_Teams As Worksheet

        xlbook = xlapp.ActiveWorkbook
        'xóa dữ liệu cũ của sheet DS TEAM
        xlbook.Sheets("DS TEAM").Range("A5:C900").Value = ""

        ' Both "DS TEAM" and, later, "DIEM DANH" must exist in the active workbook, or the lookup
        ' by name fails.
        Dim wsDSteam As Worksheet = xlbook.Sheets("DS TEAM")
        Dim sFileName As String

        Dim iLastRow As Integer

        'Mở file cần lấy
        sFileName = xlapp.GetOpenFilename(, , "Chọn file danh sách đã xuất ra từ MS Team")
        ' GetOpenFilename returns False on cancel, and then nothing more is done.
        If sFileName = "False" Then Exit Sub
        wbSource_Teams = xlapp.Workbooks.Open(sFileName)
        wsEXP_Teams = wbSource_Teams.Sheets(1)

        ' Finds the last filled row in column A by jumping up from the sheet's bottom row, so
        ' blank cells inside the list do not cut it short.
        iLastRow = wsEXP_Teams.Range("A" & wsEXP_Teams.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
        ' Rows from 5 on are copied with columns A to C to start at A2; for example, if data ends
        ' at row 40, source rows 5–40 land in rows 2–37.
        wsEXP_Teams.Range("A5:C" & iLastRow).Copy(wsDSteam.Range("A2"))

        wbSource_Teams.Close
        xlbook.Sheets("DIEM DANH").Select
    End Sub
    Private Sub btn_thongke_mauso_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_thongke_mauso.Click
        Dim xlapp As Microsoft.Office.Interop.Excel.Application = Nothing
        xlapp = Globals.ThisAddIn.Application
        Dim xlbook, xlbookTKs As Microsoft.Office.Interop.Excel.Workbook
        Dim wsTHs As Worksheet
        xlbook = xlapp.ActiveWorkbook
        Dim xlsheet As Worksheet = xlbook.ActiveSheet
        ' i_1 to i_5 count the bands in columns B to F, and k counts blank cells for column G.
        Dim i, k, i_1, i_2, i_3, i_4, i_5, iLastRow, i_file As Integer
        Dim file_sv As Object, sv As Object

        xlsheet.Range("A1").Value = "Môn"
        xlsheet.Range("B1").Value = "x>=8"
        xlsheet.Range("C1").Value = "6.5<=x<8"
        xlsheet.Range("D1").Value = "5<=x<6.5"
        xlsheet.Range("E1").Value = "3.5<=x<5"
        xlsheet.Range("F1").Value = "x<3.5"
        xlsheet.Range("G1").Value = "Chưa kiểm tra"
        ' With multi-select on, this returns an array of paths, or the Boolean False if the dialog
        ' is cancelled.
        file_sv = xlapp.GetOpenFilename("Microsoft Excel Workbooks (*.xls;*.xlsx),*.xls;*.xlsx",,"Chọn file điểm thành phần",,True)

        ' Starts at 1 and is raised before each file, so the first file writes to row 2, under the
        ' header row.
        i_file = 1
        If VarType(file_sv) <> VariantType.Boolean Then
            ' The returned array is 1-based, so even a single chosen file passes this check.
            If UBound(file_sv) > 0 Then
                For Each sv In file_sv
                    i_file = i_file + 1
                    xlbookTKs = xlapp.Workbooks.Open(sv)
                    ' Every chosen workbook needs a sheet named "TH"; scores are read from its
                    ' column J.
                    wsTHs = xlbookTKs.Sheets("TH")
                    iLastRow = wsTHs.Range("J" & wsTHs.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
                    xlsheet.Range("A" & i_file).Value = xlbookTKs.Name
                    ' Counters are reset for each file, so each row holds one file's own totals.
                    i_1 = 0
                    i_2 = 0
                    i_3 = 0
                    i_4 = 0
                    i_5 = 0
                    k = 0
                    ' Data starts at row 4; if column J's last filled row is above that, the loop
                    ' is skipped and all counts are 0.
                    For i = 4 To iLastRow Step 1
                        ' Cells showing no text count as "Chưa kiểm tra"; numbers fall into one
                        ' half-open band, e.g. 6.5 goes to column C and 8 to column B, and text such
                        ' as an exemption note into none.
                        If wsTHs.Range("J" & i).Text <> "" AndAlso IsNumeric(wsTHs.Range("J" & i).Value) Then
                            If wsTHs.Range("J" & i).Value >= 8 Then
                                i_1 = i_1 + 1
                            End If
                            If wsTHs.Range("J" & i).Value >= 6.5 And wsTHs.Range("J" & i).Value < 8 Then
                                i_2 = i_2 + 1
                            End If
                            If wsTHs.Range("J" & i).Value >= 5 And wsTHs.Range("J" & i).Value < 6.5 Then
                                i_3 = i_3 + 1
                            End If
                            If wsTHs.Range("J" & i).Value >= 3.5 And wsTHs.Range("J" & i).Value < 5 Then
                                i_4 = i_4 + 1
                            End If
                            If wsTHs.Range("J" & i).Value < 3.5 Then
                                i_5 = i_5 + 1
                            End If
                        End If
                        ' Uses the displayed text, so a formula that shows an empty string also
                        ' counts here.
                        If wsTHs.Range("J" & i).Text = "" Then
                            k = k + 1
                        End If
                    Next
                    xlsheet.Range("B" & i_file).Value = i_1
                    xlsheet.Range("C" & i_file).Value = i_2
                    xlsheet.Range("D" & i_file).Value = i_3
                    xlsheet.Range("E" & i_file).Value = i_4
                    xlsheet.Range("F" & i_file).Value = i_5
                    xlsheet.Range("G" & i_file).Value = k
                    ' Each source workbook is closed once its row is written.
                    xlbookTKs.Close()
                Next
            End If
        End If
        ' Opening the chosen files made them active, so the starting workbook is brought back
        ' before the message.
        xlbook.Activate()
        MsgBox("Đã thống kê điểm xong.", vbOKOnly, "Thông báo")
    End Sub

End Class
