Imports Microsoft.Office.Interop
Public Class Frm_LBG
    ''' <summary>
    ''' Copies the active sheet into a new workbook, turns it into next week's sheet, then closes
    ''' the current workbook.
    ''' </summary>
    Private Sub btn_tao_lbg_Click(sender As Object, e As EventArgs) Handles btn_tao_lbg.Click
        Dim app As Excel.Application = Nothing
        app = Globals.ThisAddIn.Application
        Dim wb As Excel.Workbook = app.ActiveWorkbook
        Dim wb_tuantiep As Excel.Workbook
        Dim sh_hientai As Excel.Worksheet = wb.ActiveSheet
        Dim sh_tuantiep As Excel.Worksheet
        ' The chosen week titles the new sheet, so one must be chosen first.
        If Combo_LBG.SelectedItem Is Nothing Then
            MsgBox("Thầy (cô) hãy chọn tuần.", vbOKOnly, "Thông báo")
            Exit Sub
        End If
        Dim NotifText As String = "Chương trình sẽ điền số PPCT cho tuần tiếp theo dựa trên số PPCT hiện tại. Thầy (cô) có muốn tiếp tục?"
        Dim NotifStyle As String = vbYesNo + vbCritical + vbDefaultButton2
        Dim NotifTitle As String = "Thông báo"
        ' No is the default button, so pressing Enter leaves everything unchanged.
        Dim Response As String = MsgBox(NotifText, NotifStyle, NotifTitle)
        If Response = vbYes Then
            wb_tuantiep = app.Workbooks.Add
            sh_tuantiep = wb_tuantiep.Sheets("Sheet1")
            ' UsedRange is pasted at A1, so the cell addresses match only when the used range
            ' starts at A1.
            sh_hientai.UsedRange.Copy()
            sh_tuantiep.Range("A1").PasteSpecial(Excel.XlPasteType.xlPasteAll, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
            ' Each row counts the rows in D7:D76 that have the same D, E and F, then adds the old
            ' number in G. The cell is blank when D is empty.
            sh_tuantiep.Range("H7").Value = "=IF(D7<>" & Chr(34) & Chr(34) & ",SUMPRODUCT(($D$7:$D$76=D7)*($E$7:$E$76=E7)*($F$7:$F$76=F7))+G7," & Chr(34) & Chr(34) & ")"
            ' Relative references shift per row. The later lines paste the results into G as
            ' values and put characters 10-30 of the chosen week, e.g. "04/09/2023*10/09/2023", in
            ' AA6.
            sh_tuantiep.Range("H7").Copy(sh_tuantiep.Range("H8:H66"))
            'copy vung PPCT da dien de lam moi cong thuc
            sh_tuantiep.Range("H7:H66").Copy()
            'Paste vao cot G7 (PPCT cu) chi paste gia tri
            sh_tuantiep.Range("G7").PasteSpecial(Excel.XlPasteType.xlPasteValues, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
            'xoa gia tri cot H7 da duoc fill PPCT
            sh_tuantiep.Range("H7:H66").Value() = ""
            ' select H7
            sh_tuantiep.Range("H7").Select()
            'xoa tieu de
            sh_tuantiep.Range("A3:L3").Value() = ""
            'paste tieu de tuan
            sh_tuantiep.Range("A3").Value() = Combo_LBG.SelectedItem
            'paste PPCT Week (AA6)
            sh_tuantiep.Range("AA6").Value() = Mid(Combo_LBG.SelectedItem, 10, 21)
            ' Chon vung D7:G66
            sh_tuantiep.Range("D7:G66").Copy()

            wb.Close()

        Else
            Exit Sub

        End If

        Me.Close()
    End Sub
End Class
