''' <summary>
''' Form inside an Excel add-in that writes a fixed 13-digit code into the cells the user has
''' selected in the active workbook, chosen by the entry picked in the cb_stk combo box. The
''' btn_chen_stk click handler reaches the running Excel instance through Globals.ThisAddIn. It
''' walks the current Selection cell by cell, writes the code that matches the combo text, and moves
''' the selection one row down, so with a single selected cell repeated clicks fill consecutive
''' rows. Button2 only closes the form. No state is kept between clicks: each click reads the combo
''' box and the live selection afresh.
''' </summary>
Public Class Frm_STK
    Private Sub btn_chen_stk_Click(sender As Object, e As EventArgs) Handles btn_chen_stk.Click
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim excelBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim excelSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        ' A workbook must be open. Otherwise ActiveWorkbook is Nothing, there are no cells to
        ' fill, and nothing is done.
        excelApp = Globals.ThisAddIn.Application
        excelBook = excelApp.ActiveWorkbook
        If excelBook Is Nothing Then Exit Sub
        excelSheet = excelBook.ActiveSheet

        ' Loop variable for the cells of the selection, typed as a Range so that Value and Offset
        ' can be called on each cell.
        Dim CellRng As Microsoft.Office.Interop.Excel.Range

        ' Enumerating the selected Range visits every cell in it, so a multi-cell block gets the
        ' same code in each of its cells. The combo box text is read again for every cell rather
        ' than once before the loop.
        For Each CellRng In excelApp.Selection
            ' Each entry "Nhân viên NN" maps to NN padded with leading zeros to 13 digits. For
            ' example, "Nhân viên 07" writes 0000000000007 and "Nhân viên 42" writes
            ' 0000000000042. The 69 tests are separate Ifs, not ElseIf, so all of them run for
            ' every cell, but because the texts are distinct at most one assigns. If no item is
            ' selected, or the text matches none of them, the cell keeps its old value.
            If cb_stk.SelectedItem = "Nhân viên 01" Then
                ' The leading apostrophe makes Excel store the entry as text. The zeros therefore
                ' survive instead of the cell becoming the number 1, and the apostrophe itself is
                ' not displayed in the cell.
                CellRng.Value = "'0000000000001"
            End If
            If cb_stk.SelectedItem = "Nhân viên 02" Then
                CellRng.Value = "'0000000000002"
            End If
            If cb_stk.SelectedItem = "Nhân viên 03" Then
                CellRng.Value = "'0000000000003"
            End If
            If cb_stk.SelectedItem = "Nhân viên 04" Then
                CellRng.Value = "'0000000000004"
            End If
            If cb_stk.SelectedItem = "Nhân viên 05" Then
                CellRng.Value = "'0000000000005"
            End If
            If cb_stk.SelectedItem = "Nhân viên 06" Then
                CellRng.Value = "'0000000000006"
            End If
            If cb_stk.SelectedItem = "Nhân viên 07" Then
                CellRng.Value = "'0000000000007"
            End If
            If cb_stk.SelectedItem = "Nhân viên 08" Then
                CellRng.Value = "'0000000000008"
            End If
            If cb_stk.SelectedItem = "Nhân viên 09" Then
                CellRng.Value = "'0000000000009"
            End If
            If cb_stk.SelectedItem = "Nhân viên 10" Then
                CellRng.Value = "'0000000000010"
            End If
            If cb_stk.SelectedItem = "Nhân viên 11" Then
                CellRng.Value = "'0000000000011"
            End If
            If cb_stk.SelectedItem = "Nhân viên 12" Then
                CellRng.Value = "'0000000000012"
            End If
            If cb_stk.SelectedItem = "Nhân viên 13" Then
                CellRng.Value = "'0000000000013"
            End If
            If cb_stk.SelectedItem = "Nhân viên 14" Then
                CellRng.Value = "'0000000000014"
            End If
            If cb_stk.SelectedItem = "Nhân viên 15" Then
                CellRng.Value = "'0000000000015"
            End If
            If cb_stk.SelectedItem = "Nhân viên 16" Then
                CellRng.Value = "'0000000000016"
            End If
            If cb_stk.SelectedItem = "Nhân viên 17" Then
                CellRng.Value = "'0000000000017"
            End If
            If cb_stk.SelectedItem = "Nhân viên 18" Then
                CellRng.Value = "'0000000000018"
            End If
            If cb_stk.SelectedItem = "Nhân viên 19" Then
                CellRng.Value = "'0000000000019"
            End If
            If cb_stk.SelectedItem = "Nhân viên 20" Then
                CellRng.Value = "'0000000000020"
            End If
            If cb_stk.SelectedItem = "Nhân viên 21" Then
                CellRng.Value = "'0000000000021"
            End If
            If cb_stk.SelectedItem = "Nhân viên 22" Then
                CellRng.Value = "'0000000000022"
            End If
            If cb_stk.SelectedItem = "Nhân viên 23" Then
                CellRng.Value = "'0000000000023"
            End If
            If cb_stk.SelectedItem = "Nhân viên 24" Then
                CellRng.Value = "'0000000000024"
            End If
            If cb_stk.SelectedItem = "Nhân viên 25" Then
                CellRng.Value = "'0000000000025"
            End If
            If cb_stk.SelectedItem = "Nhân viên 26" Then
                CellRng.Value = "'0000000000026"
            End If
            If cb_stk.SelectedItem = "Nhân viên 27" Then
                CellRng.Value = "'0000000000027"
            End If
            If cb_stk.SelectedItem = "Nhân viên 28" Then
                CellRng.Value = "'0000000000028"
            End If
            If cb_stk.SelectedItem = "Nhân viên 29" Then
                CellRng.Value = "'0000000000029"
            End If
            If cb_stk.SelectedItem = "Nhân viên 30" Then
                CellRng.Value = "'0000000000030"
            End If
            If cb_stk.SelectedItem = "Nhân viên 31" Then
                CellRng.Value = "'0000000000031"
            End If
            If cb_stk.SelectedItem = "Nhân viên 32" Then
                CellRng.Value = "'0000000000032"
            End If
            If cb_stk.SelectedItem = "Nhân viên 33" Then
                CellRng.Value = "'0000000000033"
            End If
            If cb_stk.SelectedItem = "Nhân viên 34" Then
                CellRng.Value = "'0000000000034"
            End If
            If cb_stk.SelectedItem = "Nhân viên 35" Then
                CellRng.Value = "'0000000000035"
            End If
            If cb_stk.SelectedItem = "Nhân viên 36" Then
                CellRng.Value = "'0000000000036"
            End If
            If cb_stk.SelectedItem = "Nhân viên 37" Then
                CellRng.Value = "'0000000000037"
            End If
            If cb_stk.SelectedItem = "Nhân viên 38" Then
                CellRng.Value = "'0000000000038"
            End If
            If cb_stk.SelectedItem = "Nhân viên 39" Then
                CellRng.Value = "'0000000000039"
            End If
            If cb_stk.SelectedItem = "Nhân viên 40" Then
                CellRng.Value = "'0000000000040"
            End If
            If cb_stk.SelectedItem = "Nhân viên 41" Then
                CellRng.Value = "'0000000000041"
            End If
            If cb_stk.SelectedItem = "Nhân viên 42" Then
                CellRng.Value = "'0000000000042"
            End If
            If cb_stk.SelectedItem = "Nhân viên 43" Then
                CellRng.Value = "'0000000000043"
            End If
            If cb_stk.SelectedItem = "Nhân viên 44" Then
                CellRng.Value = "'0000000000044"
            End If
            If cb_stk.SelectedItem = "Nhân viên 45" Then
                CellRng.Value = "'0000000000045"
            End If
            If cb_stk.SelectedItem = "Nhân viên 46" Then
                CellRng.Value = "'0000000000046"
            End If
            If cb_stk.SelectedItem = "Nhân viên 47" Then
                CellRng.Value = "'0000000000047"
            End If
            If cb_stk.SelectedItem = "Nhân viên 48" Then
                CellRng.Value = "'0000000000048"
            End If
            If cb_stk.SelectedItem = "Nhân viên 49" Then
                CellRng.Value = "'0000000000049"
            End If
            If cb_stk.SelectedItem = "Nhân viên 50" Then
                CellRng.Value = "'0000000000050"
            End If
            If cb_stk.SelectedItem = "Nhân viên 51" Then
                CellRng.Value = "'0000000000051"
            End If
            If cb_stk.SelectedItem = "Nhân viên 52" Then
                CellRng.Value = "'0000000000052"
            End If
            If cb_stk.SelectedItem = "Nhân viên 53" Then
                CellRng.Value = "'0000000000053"
            End If
            If cb_stk.SelectedItem = "Nhân viên 54" Then
                CellRng.Value = "'0000000000054"
            End If
            If cb_stk.SelectedItem = "Nhân viên 55" Then
                CellRng.Value = "'0000000000055"
            End If
            If cb_stk.SelectedItem = "Nhân viên 56" Then
                CellRng.Value = "'0000000000056"
            End If
            If cb_stk.SelectedItem = "Nhân viên 57" Then
                CellRng.Value = "'0000000000057"
            End If
            If cb_stk.SelectedItem = "Nhân viên 58" Then
                CellRng.Value = "'0000000000058"
            End If
            If cb_stk.SelectedItem = "Nhân viên 59" Then
                CellRng.Value = "'0000000000059"
            End If
            If cb_stk.SelectedItem = "Nhân viên 60" Then
                CellRng.Value = "'0000000000060"
            End If
            If cb_stk.SelectedItem = "Nhân viên 61" Then
                CellRng.Value = "'0000000000061"
            End If
            If cb_stk.SelectedItem = "Nhân viên 62" Then
                CellRng.Value = "'0000000000062"
            End If
            If cb_stk.SelectedItem = "Nhân viên 63" Then
                CellRng.Value = "'0000000000063"
            End If
            If cb_stk.SelectedItem = "Nhân viên 64" Then
                CellRng.Value = "'0000000000064"
            End If
            If cb_stk.SelectedItem = "Nhân viên 65" Then
                CellRng.Value = "'0000000000065"
            End If
            If cb_stk.SelectedItem = "Nhân viên 66" Then
                CellRng.Value = "'0000000000066"
            End If
            If cb_stk.SelectedItem = "Nhân viên 67" Then
                CellRng.Value = "'0000000000067"
            End If
            If cb_stk.SelectedItem = "Nhân viên 68" Then
                CellRng.Value = "'0000000000068"
            End If
            ' Last entry in the mapping. Any combo text past "Nhân viên 69" matches nothing here
            ' and leaves the cell unchanged.
            If cb_stk.SelectedItem = "Nhân viên 69" Then
                CellRng.Value = "'0000000000069"
            End If
            ' Runs for every cell whether or not a code was written, and selects the cell one row
            ' below the current one. With one selected cell, the next click writes into the next
            ' row down. With a block, the selection ends on the cell below the last one
            ' enumerated. The enumeration itself is not affected, because it walks the Range
            ' obtained when the loop started.
            CellRng.Offset(1).Select()
        Next
        ' Recenters the form on the screen after the writes, on every click, including clicks
        ' where nothing matched.
        Me.CenterToScreen()
    End Sub

    ''' <summary>
    ''' Closes the form without touching the workbook. Values already written to the cells stay as
    ''' they are.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
