' Filters the add-in's active Excel worksheet for a numbered run of values and lets the user print
' or view each result in turn. Each button handler takes the active workbook and sheet and first
' switches AutoFilter off. The print and view handlers then loop from the start number to the end
' number, building each criterion from the prefix box plus the counter. Both place the filter
' using the active cell, so the user must select a cell in the column to filter before clicking.
Imports Microsoft.Office.Interop.Excel

Public Class Frm_Loc_In

    Private Sub btn_loc_in_Click(sender As Object, e As EventArgs) Handles btn_loc_in.Click
        Dim myapp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim mybook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim mysheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        myapp = Globals.ThisAddIn.Application
        mybook = myapp.ActiveWorkbook
        mysheet = mybook.ActiveSheet
        mysheet.AutoFilterMode = False
        ' The Text values are converted to Integer implicitly, so non-numeric input throws here;
        ' if start is greater than end, the loop body never runs.
        Dim txtbox_start1 As Integer = txtbox_start.Text
        Dim txtbox_end1 As Integer = txtbox_end.Text
        For i As Integer = txtbox_start1 To txtbox_end1
            ' With prefix "L" and i = 3, rows matching "L3" or "a" stay visible. The filter range
            ' starts in column A, so the active cell's column number is also the field index.
            mysheet.Range("A" & myapp.ActiveCell.Row).AutoFilter(Field:=myapp.ActiveCell.Column, Criteria1:=txtbox_dk.Text & i, Operator:=Microsoft.Office.Interop.Excel.XlAutoFilterOperator.xlOr, Criteria2:="a")
            Dim prompt1 As String
            prompt1 = "Bạn có muốn in bảng tính của " & txtbox_dk.Text & i & "?"
            Dim boxstyle As String
            boxstyle = vbYesNoCancel + vbCritical + vbDefaultButton2
            Dim boxTitle As String
            boxTitle = "Thông báo"
            Dim resultbox As String
            resultbox = MsgBox(prompt1, boxstyle, boxTitle)
            If resultbox = vbYes Then
                ' Prints pages 1 to 1, one collated copy.
                mysheet.PrintOut(1, 1, 1, , , , True)
            ElseIf resultbox = vbCancel Then
                ' Cancel leaves the current filter in place and keeps the form open.
                Exit Sub
            ElseIf resultbox = vbNo Then
                Continue For
            End If
        Next
        Me.Close()
    End Sub


    Private Sub btn_Loc_Click(sender As Object, e As EventArgs) Handles btn_Loc.Click
        Dim myapp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim mybook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim mysheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        myapp = Globals.ThisAddIn.Application
        mybook = myapp.ActiveWorkbook
        mysheet = mybook.ActiveSheet
        mysheet.AutoFilterMode = False
        Dim txtbox_start1 As Integer = txtbox_start.Text
        Dim txtbox_end1 As Integer = txtbox_end.Text
        For i As Integer = txtbox_start1 To txtbox_end1
            Dim prompt1 As String
            prompt1 = "Bạn có muốn xem kết quả lọc của " & txtbox_dk.Text & i & "?"
            Dim boxstyle As String
            boxstyle = vbYesNoCancel + vbCritical + vbDefaultButton2
            Dim boxTitle As String
            boxTitle = "Thông báo"
            Dim resultbox As String
            resultbox = MsgBox(prompt1, boxstyle, boxTitle)
            If resultbox = vbYes Then
                ' Unlike the print handler, the filter is only applied after the user answers Yes.
                mysheet.Range("A" & myapp.ActiveCell.Row).AutoFilter(Field:=myapp.ActiveCell.Column, Criteria1:=txtbox_dk.Text & i, Operator:=Microsoft.Office.Interop.Excel.XlAutoFilterOperator.xlOr, Criteria2:="a")
            ElseIf resultbox = vbNo Then
                Continue For
            ElseIf resultbox = vbCancel Then
                ' Cancel leaves the last applied filter showing.
                Exit For
            End If
        Next
    End Sub

    Private Sub btn_huyloc_Click(sender As Object, e As EventArgs) Handles btn_huyloc.Click
        Dim myapp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim mybook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim mysheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        myapp = Globals.ThisAddIn.Application
        mybook = myapp.ActiveWorkbook
        mysheet = mybook.ActiveSheet
        ' Turning AutoFilterMode off removes the filter and shows all rows again.
        mysheet.AutoFilterMode = False
    End Sub
End Class
