Imports Excel = Microsoft.Office.Interop.Excel
''' <summary>
''' Rewrites the text case of every selected cell, leaving formula cells alone.
''' </summary>
Public Class Frm_Change_Case

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim objApp As Excel.Application = Nothing
        Dim objBook As Excel.Workbook = Nothing
        Dim objSheet As Excel.Worksheet = Nothing

        objApp = Globals.ThisAddIn.Application
        objBook = objApp.ActiveWorkbook
        objSheet = objBook.ActiveSheet

        If btn_inhoa.Checked Then
            For Each cell As Excel.Range In objApp.Selection

                ' Writing Value to a formula cell would replace its formula with a constant, so
                ' those cells are skipped, and only text changes. The apostrophe keeps the result
                ' text, so "0912" stays "0912" instead of becoming the number 912.
                If Not cell.HasFormula And TypeOf cell.Value Is String Then
                    cell.Value = "'" & UCase(cell.Value)
                End If
            Next
        End If
        If btn_in_thuong.Checked Then
            For Each cell As Excel.Range In objApp.Selection

                If Not cell.HasFormula And TypeOf cell.Value Is String Then
                    cell.Value = "'" & LCase(cell.Value)
                End If
            Next
        End If
        If btn_inhoa_dautu.Checked Then

            For Each cell As Excel.Range In objApp.Selection
                If Not cell.HasFormula And TypeOf cell.Value Is String Then
                    ' Proper capitalises each word's first letter and lowercases the rest, e.g.
                    ' "hELLO wORLD" becomes "Hello World".
                    cell.Value = "'" & objApp.WorksheetFunction.Proper(cell.Value)
                End If
            Next

        End If

        Me.Close()
    End Sub


End Class
