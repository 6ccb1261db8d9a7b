' Ribbon click handlers for an Excel add-in, each working on the running Excel instance from
' Globals.ThisAddIn.Application, mostly on its active workbook, sheet or selection. Some handlers
' open a modeless form and return at once. Others change cells directly: they fill remark cells
' from a score-range template, build folders of test files from two columns, compute a minimum per
' group, merge sheets into a new sheet, split full names into two columns, and shade empty cells.
' TachTen and TachHo serve only the name-splitting handler. Handlers share no state beyond the
' Excel objects they fetch.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Handles two ribbon buttons. Each row of the template's Sheet1 gives a range (columns A to B)
    ''' and a remark (column C). For every sheet of the workbook that was active at the start, from
    ''' row 8 down to the first empty cell in column A, a numeric score in E is tested against every
    ''' template row. Matching rows copy their C into F, so when ranges overlap the last matching
    ''' row wins. Example: template row 2 holds 0, 4.9 and some text, and E is 3.5, so F gets that
    ''' text.
    ''' </summary>
    Private Sub btn_nhanxet_csdl_PhuTho_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_nhanxet_csdl_PhuTho.Click, btn_nhanxet_csdl_hungyen.Click
        Dim xlApp As Excel.Application = Nothing
        Dim xlWb_tonghop As Excel.Workbook = Nothing
        Dim xlWS_tonghop As Excel.Worksheet = Nothing
        Dim xlWB_mau As Excel.Workbook = Nothing
        Dim xlWS_mau As Excel.Worksheet = Nothing
        Dim dong_dau_tong_hop As Integer = 2
        Dim dong As Integer
        Dim so_truong As Integer
        Dim lop_dau_tong_hop As Integer
        Dim lop_cuoi_tong_hop As Integer
        Dim so_dong_sheet As Integer
        Dim so_dong_dem As Integer
        Dim dong_cuoi As Integer
        Dim dong_cuoi_tong_hop As Integer
        Dim dong_dem As Integer

        Dim lop As Integer
        Dim ten As String
        Dim lop_tonghop As String
        Dim ma_hoc_sinh As String
        Dim nhan_xet As String
        Dim str_lop_truong As String

        xlApp = Globals.ThisAddIn.Application
        Dim msg As String = "Chương trình sẽ nhập nhận xét HS tự động cho các file excel đang mở. Bạn có muốn tiếp tục?"
        Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2
        Dim title As String = "Thông báo"
        Dim response As String = MsgBox(msg, style, title)
        If response = MsgBoxResult.Yes Then
            xlWb_tonghop = xlApp.ActiveWorkbook
            ' Opening the template leaves the target workbook in xlWb_tonghop, because it was
            ' captured on the line above.
            xlWB_mau = xlApp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")
            xlApp.ActiveWindow.WindowState = Excel.XlWindowState.xlMinimized
            xlWS_mau = xlWB_mau.Worksheets("Sheet1")

            ' Scans the template from row 2 until column A is empty. dong_cuoi_tong_hop ends on
            ' that empty row, and that row is still included in the match loop, where its
            ' non-numeric A is rejected.
            dong = 2 '-> Tìm dong danh muc tong hop
            ten = xlWS_mau.Range("A" & CStr(dong)).Value
            Do While ten <> ""
                dong = dong + 1
                ten = xlWS_mau.Range("A" & CStr(dong)).Value
            Loop
            dong_cuoi_tong_hop = dong
            For so_truong = 1 To xlWb_tonghop.Sheets.Count
                xlWS_tonghop = xlWb_tonghop.Sheets(so_truong)
                dong = 8
                ten = xlWS_tonghop.Range("A" & CStr(dong)).Value
                Do While ten <> ""
                    dong = dong + 1
                    ten = xlWS_tonghop.Range("A" & CStr(dong)).Value
                Loop
                ' dong stops on the first empty row, so the last filled row is one above it. If
                ' row 8 is already empty, dong_cuoi is 7 and the loop below runs zero times for
                ' that sheet.
                dong_cuoi = dong - 1
                For dong = 8 To dong_cuoi
                    ' From here to the end of the procedure, a cell whose read or comparison
                    ' raises an error does not stop the loops. A failing If condition would run
                    ' its body, so only numbers are compared.
                    On Error Resume Next
                    If IsNumeric(xlWS_tonghop.Range("E" & CStr(dong)).Value) Then
                        For dong_dem = 2 To dong_cuoi_tong_hop
                            If IsNumeric(xlWS_mau.Range("A" & CStr(dong_dem)).Value) AndAlso IsNumeric(xlWS_mau.Range("B" & CStr(dong_dem)).Value) AndAlso (xlWS_tonghop.Range("E" & CStr(dong)).Value >= xlWS_mau.Range("A" & CStr(dong_dem)).Value And xlWS_tonghop.Range("E" & CStr(dong)).Value <= xlWS_mau.Range("B" & CStr(dong_dem)).Value) Then
                                xlWS_tonghop.Range("F" & CStr(dong)).Value = xlWS_mau.Range("C" & CStr(dong_dem)).Value
                            End If
                        Next
                    End If
                Next
            Next
            ' The template is closed only after every sheet is processed, because all matches read
            ' its cells.
            xlWB_mau.Close()

            MsgBox("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", , "Thông báo")
        End If
    End Sub

    Private Sub btn_nx_smas_th_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_nx_smas_th.Click
        ' Show is modeless, so the form stays open after the local reference is cleared on the
        ' next lines.
        Dim form_nx_th = New Frm_SMAS_TH()
        form_nx_th.Show()
        form_nx_th = Nothing
    End Sub

    Private Sub btn_nx_thcs_thpt_tuyy_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_nx_thcs_thpt_tuyy.Click
        Dim form_nx_tc = New Frm_THCS_THPT()
        form_nx_tc.Show()
        form_nx_tc = Nothing
    End Sub
    ''' <summary>
    ''' For rows 1 to 10 of the first sheet of the active workbook, writes column A to
    ''' &lt;prefix&gt;.INP and column B to &lt;prefix&gt;.OUT under Desktop\Bo
    ''' Test\&lt;prefix&gt;\TestNN. Example: row 3 goes to Test03.
    ''' </summary>
    Private Sub Btn_tao_botest_Click(sender As Object, e As RibbonControlEventArgs) Handles Btn_tao_botest.Click
        Dim Desktop As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
        Dim dspath As String
        Dim file_inp As String
        Dim file_out As String
        Dim xla As Excel.Application = Nothing
        Dim xlwb As Excel.Workbook = Nothing
        Dim xlws As Excel.Worksheet = Nothing
        Dim path As String
        Dim prefix As String
        Dim sw As StreamWriter
        Dim dong As Integer

        xla = Globals.ThisAddIn.Application
        xlwb = xla.ActiveWorkbook
        xlws = xlwb.Sheets(1)
        prefix = InputBox("Nhập tên tiền tố cho thư mục và file", "Nhập tên file cần đặt", "")
        dspath = Desktop & "\Bo Test\" & prefix

        ' Folders must exist before StreamWriter opens a path inside them. An empty prefix puts
        ' the Test folders directly under Bo Test.
        If (System.IO.Directory.Exists(dspath)) = False Then System.IO.Directory.CreateDirectory(dspath)
        For dong = 1 To 9
            If (System.IO.Directory.Exists(dspath & "\Test0" & CStr(dong))) = False Then System.IO.Directory.CreateDirectory(dspath & "\Test0" & CStr(dong))
        Next
        If (System.IO.Directory.Exists(dspath & "\Test10")) = False Then System.IO.Directory.CreateDirectory(dspath & "\Test10")

        For dong = 1 To 10
            path = Desktop & "\Bo Test\" & prefix & "\Test0" & CStr(dong) & "\" & prefix & ".INP"
            ' Plain concatenation would give Test010 for row 10, so that row is redirected to the
            ' Test10 folder created above.
            If dong = 10 Then path = Desktop & "\Bo Test\" & prefix & "\Test10\" & prefix & ".INP"

            file_inp = xlws.Range("A" & CStr(dong)).Value
            ' Opened with append set to True, so running the button again adds a second line to
            ' each existing file instead of replacing it.
            sw = New StreamWriter(path, True)
            sw.WriteLine(file_inp)
            sw.Close()
        Next
        For dong = 1 To 10
            path = Desktop & "\Bo Test\" & prefix & "\Test0" & CStr(dong) & "\" & prefix & ".OUT"
            If dong = 10 Then path = Desktop & "\Bo Test\" & prefix & "\Test10\" & prefix & ".OUT"
            file_out = xlws.Range("B" & CStr(dong)).Value
            sw = New StreamWriter(path, True)
            sw.WriteLine(file_out)
            sw.Close()
        Next
        MsgBox("Đã tạo xong bộ Test.", , "Thông báo")
    End Sub

    Private Sub btn_xoadongtrong_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_xoadongtrong.Click
        Dim form_xdt = New Frm_xoadong()
        form_xdt.Show()
        form_xdt = Nothing
    End Sub

    Private Sub btn_changecase_Click(sender As Object, e As RibbonControlEventArgs) Handles SplitButton6.Click
        Dim form_chc = New Frm_Change_Case()
        form_chc.Show()
        form_chc = Nothing
    End Sub

    ''' <summary>
    ''' On sheet THONG KE, each group name sits in column B from row 6 down. The number of groups is
    ''' the last used row of column A minus 6. Example: a last row of 15 gives 9 groups, which read
    ''' rows 6 to 14.
    ''' </summary>
    Private Sub btn_Tim_Min_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_Tim_Min.Click
        Dim xlApp As Excel.Application = Nothing
        Dim xlWB As Excel.Workbook = Nothing
        Dim so_nhom As Integer
        Dim dong_cuoi_TH As Integer
        Dim nhom As Integer
        Dim dong As Integer
        Dim min As Double
        Dim xlWS_TH As Excel.Worksheet
        Dim xlWS_TKe As Excel.Worksheet

        xlApp = Globals.ThisAddIn.Application
        xlWB = xlApp.ActiveWorkbook
        xlWS_TH = xlWB.Worksheets("TH")
        xlWS_TKe = xlWB.Worksheets("THONG KE")
        so_nhom = xlWS_TKe.Range("A" & CStr(xlWS_TKe.Rows.Count)).End(Excel.XlDirection.xlUp).Row - 6
        dong_cuoi_TH = xlWS_TH.Range("A" & CStr(xlWS_TH.Rows.Count)).End(Excel.XlDirection.xlUp).Row

        For nhom = 1 To so_nhom
            ' Starting at 10 means only values below 10 are taken. A group with no such value gets
            ' 10 written to F.
            min = 10
            For dong = 4 To dong_cuoi_TH
                If xlWS_TH.Range("D" & CStr(dong)).Value = xlWS_TKe.Range("B" & CStr(nhom + 5)).Value Then
                    ' The Text check skips empty H cells, whose Value would otherwise compare as 0
                    ' and become the minimum.
                    If (xlWS_TH.Range("H" & CStr(dong)).Value < min And xlWS_TH.Range("H" & CStr(dong)).Text <> "") Then
                        min = xlWS_TH.Range("H" & CStr(dong)).Value
                    End If
                End If
            Next
            xlWB.Worksheets("THONG KE").Range("F" & CStr(nhom + 5)) = min
        Next
        xlWS_TKe.Select()
        ' Pasting K2 and K4 onto themselves as values replaces any formulas there with their
        ' current results.
        xlWS_TKe.Range("K2").Copy()
        xlWS_TKe.Range("K2").PasteSpecial(Excel.XlPasteType.xlPasteValues, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
        xlWS_TKe.Range("K4").Copy()
        xlWS_TKe.Range("K4").PasteSpecial(Excel.XlPasteType.xlPasteValues, Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
        xlWS_TKe.Range("K5").Select()
    End Sub

    Private Sub btn_merge_sheets_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_merge_sheets.Click
        Dim xlApp As Excel.Application = Nothing
        Dim xlWB As Excel.Workbook = Nothing
        Dim xlWS_ As Excel.Worksheet
        Dim xlWS_moi As Excel.Worksheet
        Dim sheet_cnt As Long
        Dim dong_int As Long
        Dim msg As String = "Chương trình sẽ gộp các sheet vào sheet mới. Bạn có muốn tiếp tục?"
        Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2
        Dim title As String = "Thông báo"
        Dim response As String = MsgBox(msg, style, title)
        If response = MsgBoxResult.Yes Then
            xlApp = Globals.ThisAddIn.Application
            xlWB = xlApp.ActiveWorkbook
            sheet_cnt = xlWB.Worksheets.Count
            ' From here on, errors do not stop the merge. If the name on the next lines is already
            ' taken, the new sheet keeps its default name, and the loop still skips it by whatever
            ' name it has.
            On Error Resume Next
            xlWS_moi = xlWB.Worksheets.Add
            ' The suffix is the sheet count before the Add. Example: 3 sheets give TH3.
            xlWS_moi.Name = "TH" & CStr(sheet_cnt)
            For Each xlWS_ In xlWB.Worksheets
                If xlWS_.Name <> xlWS_moi.Name Then
                    ' On the still-empty new sheet, End(xlUp) stops at row 1, so the first block
                    ' is pasted from row 2. Each later block goes below the last filled cell of
                    ' column A.
                    dong_int = xlWS_moi.Range("A" & CStr(xlWS_moi.Rows.Count)).End(Excel.XlDirection.xlUp).Row
                    xlWS_.UsedRange.Copy(xlWS_moi.Cells(dong_int + 1, "A"))
                End If
            Next
            MsgBox("Đã gộp các sheet về sheet" & xlWS_moi.Name, vbOKOnly, "Thông báo")
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Finds the last space in the trimmed text and returns what follows it. Example: "xx yy zz"
    ''' has length 8 and its last space at 6, so Right(…, 2) gives "zz". With no space, vitri stays
    ''' 0 and the whole string is returned.
    ''' </summary>
    Private Function TachTen(ByVal st As String) As String
        Dim st_tam As String
        Dim vitri As Integer
        Dim vt As Integer

        st_tam = Trim(st)
        For vt = Len(st_tam) To 1 Step -1
            If Mid(st_tam, vt, 1) = " " Then
                vitri = vt
                Exit For
            End If
        Next
        TachTen = Microsoft.VisualBasic.Right(st_tam, Len(st_tam) - vitri)
    End Function

    ''' <summary>
    ''' Uses the same last-space search but returns the left part, including that space. Example:
    ''' "xx yy zz" gives "xx yy ". With no space, vitri is 0 and the result is empty.
    ''' </summary>
    Private Function TachHo(ByVal st As String) As String
        Dim st_tam As String
        Dim vitri As Integer
        Dim vt As Integer

        st_tam = Trim(st)
        For vt = Len(st_tam) To 1 Step -1
            If Mid(st_tam, vt, 1) = " " Then
                vitri = vt
                Exit For
            End If
        Next
        TachHo = Microsoft.VisualBasic.Left(st_tam, vitri)
    End Function

    Private Sub btn_tach_hoten_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_tach_hoten.Click
        Dim xla As Excel.Application = Nothing
        Dim xlwb As Excel.Workbook = Nothing
        Dim xlws As Excel.Worksheet = Nothing
        Dim c As Excel.Range
        Dim col As Long

        Dim msg As String = "Chương trình sẽ tạo bảng đáp án ở cuối file để xử lí với Slide PowerPoint. Bạn có muốn tiếp tục?"
        Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2
        Dim title As String = "Thông báo"
        Dim response As String = MsgBox(msg, style, title)
        If response = MsgBoxResult.Yes Then
            xla = Globals.ThisAddIn.Application
            xlwb = xla.ActiveWorkbook
            xlws = xlwb.ActiveSheet
            col = xla.ActiveCell.Column
            ' A blank column is inserted right of the active cell's column, so Offset(0, 1) writes
            ' into empty cells when the selection is in that column.
            xla.Columns(col + 1).Insert(Excel.XlInsertShiftDirection.xlShiftToRight)

            For Each c In xla.Selection
                ' The given name is written before the cell is overwritten, because the next line
                ' replaces c.Value with the surname.
                c.Offset(0, 1).Value = TachTen(c.Value)
                c.Value = TachHo(c.Value)
            Next
        End If

    End Sub

    Private Sub btn_color_blank_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_color_blank.Click
        Dim xla As Excel.Application = Nothing
        Dim xlwb As Excel.Workbook = Nothing
        Dim xlws As Excel.Worksheet = Nothing
        xla = Globals.ThisAddIn.Application
        xlwb = xla.ActiveWorkbook
        xlws = xlwb.ActiveSheet
        Dim c As Excel.Range
        For Each c In xla.Selection
            ' Len treats an empty cell's value as length 0, so only cells with no content or an
            ' empty string are filled with solid color 65535.
            If Len(c.Value) = 0 Then
                With c.Interior
                    .Pattern = Excel.XlPattern.xlPatternSolid
                    .PatternColorIndex = Excel.XlPattern.xlPatternAutomatic
                    .Color = 65535
                End With
            End If
        Next
    End Sub

    Private Sub btn_loc_in_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_loc_in.Click
        ' The form is shown modeless and the reference is simply left to go out of scope.
        Dim form_CInHS = New Frm_Loc_In()
        form_CInHS.Show()
    End Sub
End Class
