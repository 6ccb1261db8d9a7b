Imports System.IO
Imports ClosedXML.Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>U1–U17: the sheet utilities, each from its ribbon control.</summary>
Public Class SheetTests
    ''' <summary>
    ''' Colour values as Harness.Fills reads them: 65535 is yellow, and 16777215 means no fill.
    ''' </summary>
    Private Const Yellow = 65535
    Private Const NoFill = 16777215

    Private Shared Sub SelectCells(h As Harness, address As String)
        h.Book.Sheets(1).Range(address).Select()
    End Sub

    <Fact>
    Public Sub ColorBlankFillsTheEmptySelectedCells() ' U1
        ' A1 and B2 hold values, so in the selection A1:B2 only B1 and A2 are empty and filled.
        ' C1, outside the selection, stays unfilled.
        Using h As New Harness(Harness.MakeBook("blank.xlsx", ("S", {"A1", 1, "B2", "x"})))
            SelectCells(h, "A1:B2")
            h.Click("btn_color_blank")
            Assert.Equal({NoFill, Yellow, Yellow, NoFill}, h.Fills(1, "A1", "B1", "A2", "B2"))
            Assert.Equal({NoFill}, h.Fills(1, "C1"))
        End Using
    End Sub

    <Fact>
    Public Sub ColorTextFillsTheCellsShowingIt() ' U2
        Using h As New Harness(Harness.MakeBook("text.xlsx", ("S", {"A1", "vắng", "A2", "có", "A3", "vắng", "A4", "vắng mặt"})))
            SelectCells(h, "A1:A3")
            ' The string reply is typed into the input box. A1 and A3 match and are coloured,
            ' while A4 lies outside the selection and stays unfilled.
            h.Click("btn_to_mau_o_chua_text", "vắng")
            Assert.Equal({Yellow, NoFill, Yellow, NoFill}, h.Fills(1, "A1", "A2", "A3", "A4"))
            Assert.Equal("Công việc hoàn tất.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ColorFromEightFillsHighScores() ' U3
        ' 8 sits on the boundary and counts, 7.9 does not, and the text in A3 is skipped.
        Using h As New Harness(Harness.MakeBook("eight.xlsx", ("S", {"A1", 8, "A2", 7.9, "A3", "vắng", "A4", 10})))
            SelectCells(h, "A1:A4")
            h.Click("btn_to_mau_tren_8")
            Assert.Equal({Yellow, NoFill, NoFill, Yellow}, h.Fills(1, "A1", "A2", "A3", "A4"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRowsContainingText() ' U4
        ' Rows 1 and 3 have an x in column B and lie inside A1:B4. Row 5 also has one but lies
        ' outside, so after two deletions Em moves up to A3 and A4 is empty.
        Using h As New Harness(Harness.MakeBook("rows.xlsx", ("S", {"A1", "An", "B1", "x-1", "A2", "Bình", "A3", "Chi", "B3", "2x", "A4", "Dũng", "A5", "Em", "B5", "x"})))
            SelectCells(h, "A1:B4")
            h.Click("btn_xoadongtrong")
            Dim form = h.Form(Of Ho_tro_Excel.Frm_xoadong)()
            ' An empty search text is refused, and A1 keeps its value.
            h.Fill(form, "btn_xoa", {("txt_kitu", "")})
            Assert.Equal("Thầy (cô) hãy nhập kí tự cần tìm.", h.Shown.Last())
            Assert.Equal("An", h.Value(1, "A1"))
            h.Fill(form, "btn_xoa", {("txt_kitu", "x")})
            Assert.Equal({"Bình", "Dũng", "Em", Nothing}, h.Values(1, "A1", "A2", "A3", "A4"))
            Assert.StartsWith("Đã xóa 2 dòng", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ZipgradeSplitsThreeSubjects() ' U5
        Dim col = Function(n As Integer) XLHelper.GetColumnLetterFromNumber(n)
        Dim cells As New List(Of Object) From {"A1", "STT", "C1", "Họ tên", "F1", "Điểm", "A2", 1, "C2", "An", "F2", 9, "A3", 2, "C3", "Bình"}
        ' Answer marks of 1 go into scattered columns of row 2 only, so the second student gets
        ' the zero count asserted in E3.
        cells.AddRange({col(14) & "2", 1, col(18) & "2", 1, col(170) & "2", 1, col(174) & "2", 1, col(490) & "2", 1, col(494) & "2", 1, col(15) & "2", 1})
        Using h As New Harness(Harness.MakeBook("zip.xlsx", ("Zip", cells.ToArray())))
            h.Click("btn_tachdiem_Zipgrade")
            Dim ws As Excel.Worksheet = h.Book.Sheets("TACH DIEM")
            Assert.Equal({"Họ tên", Nothing, Nothing, "Điểm", "Số câu Lý"}, {ws.Range("A1").Value, ws.Range("B1").Value, ws.Range("C1").Value, ws.Range("D1").Value, ws.Range("E1").Value})
            Assert.Equal({"An", 9.0, 3.0, 1.0, 1.0, 0.75, 0.25, 0.25}, {ws.Range("A2").Value, ws.Range("D2").Value, ws.Range("E2").Value, ws.Range("F2").Value, ws.Range("G2").Value, ws.Range("H2").Value, ws.Range("I2").Value, ws.Range("J2").Value})
            Assert.Equal(0.0, ws.Range("E3").Value)
            ' A second run adds no sheet and reports that TACH DIEM already exists.
            h.Click("btn_tachdiem_Zipgrade")
            Assert.Equal(2, h.Book.Sheets.Count)
            Assert.StartsWith("Sheet TACH DIEM đã có", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub PascalTestsGoToTenFolders() ' U6
        Dim cells As New List(Of Object)
        For i = 1 To 10
            cells.AddRange({"A" & i, "in" & i, "B" & i, "out" & i})
        Next
        Using h As New Harness(Harness.MakeBook("pascal.xlsx", ("S", cells.ToArray())))
            ' The reply BAI1 names the problem. Each row becomes a folder TestNN holding BAI1.INP
            ' and BAI1.OUT, on the desktop that the Harness static constructor redirected into the
            ' test folder.
            h.Click("Btn_tao_botest", "BAI1")
            Dim root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "Bo Test", "BAI1")
            Assert.Equal("in1", File.ReadAllText(Path.Combine(root, "Test01", "BAI1.INP")).Trim())
            Assert.Equal("out10", File.ReadAllText(Path.Combine(root, "Test10", "BAI1.OUT")).Trim())
            Assert.Equal(10, Directory.GetDirectories(root).Length)
            Assert.Equal("Đã tạo xong bộ Test.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub FilterThenPrintByClass() ' U7
        Dim book = Harness.MakeBook("loc.xlsx", ("S", {"A1", "Tên", "B1", "Lớp", "A2", "An", "B2", "KH1", "A3", "Bình", "B3", "KH2", "A4", "Chi", "B4", "KH1", "A5", "Dũng", "B5", "KH3"}))
        Using h As New Harness(book)
            Dim ws As Excel.Worksheet = h.Book.Sheets(1)
            ws.Range("B1").Select()
            h.Click("btn_loc_in")
            Dim form = h.Form(Of Ho_tro_Excel.Frm_Loc_In)()
            ' Three dialogs are answered No, Yes, Cancel in turn. The result leaves only the
            ' header and the KH2 row visible.
            h.Fill(form, "btn_Loc", {("txtbox_dk", "KH"), ("txtbox_start", "1"), ("txtbox_end", "3")}, DialogResult.No, DialogResult.Yes, DialogResult.Cancel)
            ' HiddenRows saves the book and reads it back with ClosedXML, so the check is on the
            ' saved row state.
            Assert.Equal({2, 4, 5}, h.HiddenRows(1, 6))
            h.Fill(form, "btn_huyloc", {})
            Assert.Empty(h.HiddenRows(1, 6))
            ' Printing with end 2 writes loc.print.txt in the test folder with the sheet name, the
            ' header and Bình's row, and the form is then hidden.
            h.Fill(form, "btn_loc_in", {("txtbox_end", "2")}, DialogResult.No, DialogResult.Yes)
            Dim printed = File.ReadAllLines(Path.Combine(Harness.Folder, "loc.print.txt"))
            Assert.Equal({"== S ==", "Tên" & vbTab & "Lớp", "Bình" & vbTab & "KH2"}, printed)
            Assert.False(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SplitNamesIntoANewColumn() ' U8
        Using h As New Harness(Harness.MakeBook("ten.xlsx", ("S", {"A1", "Nguyễn Văn An", "A2", "Trần Thị Bình", "B1", "6A"})))
            SelectCells(h, "A1:A2")
            ' No leaves B1 as it was. Yes inserts a column, so 6A moves to C1 and the given name
            ' goes into B, while the rest of the name keeps its trailing space.
            h.Click("btn_tach_hoten", DialogResult.No)
            Assert.Equal("6A", h.Value(1, "B1"))
            h.Click("btn_tach_hoten", DialogResult.Yes)
            Assert.Equal({"Nguyễn Văn ", "An", "6A", "Trần Thị ", "Bình"}, h.Values(1, "A1", "B1", "C1", "A2", "B2"))
        End Using
    End Sub

    <Fact>
    Public Sub CaseButtonsLeaveFormulasAndNumbersAlone() ' U9
        Using h As New Harness(Harness.MakeBook("case.xlsx", ("S", {"A1", "hà nội", "A2", "=B2", "B2", "abc", "A3", "tRẦN đức", "A4", 12, "A5", "0912345678"})))
            ' A6 is empty but selected. A2 is a formula showing abc, and upper case must keep it a
            ' formula with its lowercase result.
            SelectCells(h, "A1:A6")
            h.Click("btn_convert_in_hoa_toan_bo")
            Assert.Equal({"HÀ NỘI", "abc", "TRẦN ĐỨC"}, h.Values(1, "A1", "A2", "A3"))
            Assert.True(h.Book.Sheets(1).Range("A2").HasFormula)
            h.Click("btn_convert_in_hoa_dau_tu")
            Assert.Equal({"Hà Nội", "Trần Đức"}, h.Values(1, "A1", "A3"))
            h.Click("btn_convert_in_thuong")
            ' Lower case leaves the number 12 and the digit string as they were, and A6 stays
            ' empty.
            Assert.Equal({"hà nội", "trần đức", 12.0, "0912345678", Nothing}, h.Values(1, "A1", "A3", "A4", "A5", "A6"))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeCaseFormFromItsSplitButton() ' U10
        Using h As New Harness(Harness.MakeBook("case2.xlsx", ("S", {"A1", "lê văn tám", "A2", "=A1", "A3", "007"})))
            SelectCells(h, "A1:A3")
            ' Harness.Collect also searches split-button items, which is how this control is
            ' found. The radio button picks capitalising each word, and the formula in A2
            ' survives.
            h.Click("SplitButton6")
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_Change_Case)(), "btn_ok", {("btn_inhoa_dautu", "True")})
            Assert.Equal({"Lê Văn Tám", "007"}, h.Values(1, "A1", "A3"))
            Assert.True(h.Book.Sheets(1).Range("A2").HasFormula)
        End Using
    End Sub

    <Fact>
    Public Sub RoomNameFromTheSheetName() ' U11
        Using h As New Harness(Harness.MakeBook("phong.xlsx", ("P01", {"A1", 1, "A2", 2, "A3", 3}), ("P02", {"A1", 1})))
            h.Click("btn_lay_ten_phong_thi")
            ' Each sheet gets its own name in G on its used rows only, so G4 on P01 and G2 on P02
            ' stay empty.
            Assert.Equal({"P01", "P01", "P01", Nothing}, h.Values("P01", "G1", "G2", "G3", "G4"))
            Assert.Equal({"P02", Nothing}, h.Values("P02", "G1", "G2"))
            Assert.StartsWith("Đã hoàn thành điền tên sheet", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub MergeSheetsStacksTheirUsedRanges() ' U12
        Using h As New Harness(Harness.MakeBook("gop.xlsx", ("A", {"A1", "STT", "B1", "Tên", "A2", 1, "B2", "An"}), ("B", {"A1", 2, "B1", "Bình"})))
            h.Click("btn_merge_sheets", DialogResult.No)
            Assert.Equal(2, h.Book.Sheets.Count)
            ' No adds no sheet. Yes builds TH2 from row 2 down, with A's header and row followed
            ' by B's row.
            h.Click("btn_merge_sheets", DialogResult.Yes)
            Assert.Equal({"STT", 1.0, 2.0, "Bình"}, h.Values("TH2", "A2", "A3", "A4", "B4"))
            Assert.Equal("Đã gộp các sheet về sheetTH2", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub SelectionBecomesAPicture() ' U13
        Dim book = Harness.MakeBook("anh.xlsx", ("S", {"A1", "An", "B1", 9}))
        Using h As New Harness(book)
            SelectCells(h, "A1:B1")
            h.Click("btn_hoa_anh")
            ' Saved inside the block because Dispose closes the book without saving.
            h.Book.Save()
        End Using
        Using wb As New XLWorkbook(book)
            Assert.Equal(1, wb.Worksheet(1).Pictures.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AnswerKeysJoinedAndSorted() ' U14
        ' The first book has a second sheet with only a stray cell. The second book uses a
        ' lowercase subject code and has a row of another subject.
        Dim first = Harness.MakeBook("ly.xlsx", ("LY", {"A1", "Môn", "A2", "LY", "B2", 102, "C2", 1, "D2", "A", "A3", "LY", "B3", 101, "C3", 1, "D3", "B"}), ("Trống", {"B1", "x"}))
        Dim second = Harness.MakeBook("hoa.xlsx", ("HOA", {"A1", "Môn", "A2", "hoa", "B2", 101, "C2", 1, "D2", "C", "A3", "Toán", "B3", 101, "C3", 2, "D3", "D"}))
        Using h As New Harness()
            ' A chooser returning Nothing cancels the file choice, and the button must then show
            ' no dialog.
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click("btn_DA_Tohop_TNMaker")
            Assert.Empty(h.Shown)
            h.App.FileChooser = Function(title, multi) {first, second}
            h.Click("btn_DA_Tohop_TNMaker")
            Dim table As Excel.Worksheet = h.App.ActiveWorkbook.Sheets("Table1")
            Dim rows = Enumerable.Range(1, 5).Select(Function(r) String.Join(",", {"A", "B", "C", "D"}.Select(Function(c) CStr(table.Range(c & r).Value)))).ToArray()
            ' Rows come ordered by exam code, then question. LY and HOA take the prefixes 1_ and
            ' 2_ by file order, hoa becomes HOA, and Toán keeps its name.
            Assert.Equal({"Môn,Mã đề,Câu,Đáp án", "1_LY,101,1,B", "2_HOA,101,1,C", "Toán,101,2,D", "1_LY,102,1,A"}, rows)
            Assert.Equal(3, h.OpenBooks)
            Assert.StartsWith("Đã ghép đáp án xong", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ScoreBandsCountedPerFile() ' U15
        ' The header is in J3 and J8 is left blank. B1 labels the first band x>=8, which 9 and 8
        ' fill, giving 2 in B2.
        Dim scores = Harness.MakeBook("Toan.xlsx", ("TH", {"J3", "Điểm", "J4", 9, "J5", 8, "J6", 7, "J7", 5, "J9", 4, "J10", 3.4, "J11", 6.5}))
        Using h As New Harness()
            h.App.FileChooser = Function(title, multi) {scores}
            h.Click("btn_thongke_mauso")
            Assert.Equal({"Toan.xlsx", 2.0, 2.0, 1.0, 1.0, 1.0, 1.0}, h.Values(1, "A2", "B2", "C2", "D2", "E2", "F2", "G2"))
            Assert.Equal("x>=8", h.Value(1, "B1"))
            Assert.Equal("Đã thống kê điểm xong.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub UnprotectTheActiveSheet() ' U16
        Dim book = Path.Combine(Harness.Folder, "khoa.xlsx")
        Directory.CreateDirectory(Harness.Folder)
        Using wb As New XLWorkbook()
            ' ClosedXML protects the sheet without a password. The saved file must show it
            ' unprotected after the button runs.
            wb.AddWorksheet("S").Protect()
            wb.SaveAs(book)
        End Using
        Using h As New Harness(book)
            h.Click("btn_unprotect_sheet")
            h.Book.Save()
        End Using
        Using wb As New XLWorkbook(book)
            Assert.False(wb.Worksheet(1).IsProtected)
        End Using
    End Sub

    <Fact>
    Public Sub AccountNumberIntoEachSelectedCell() ' U17
        Using h As New Harness()
            ' The chosen entry's number goes into both selected cells as text with its leading
            ' zeros. The active cell then moves to row 4, just below the selection, so the next
            ' insert lands in C4.
            SelectCells(h, "C2:C3")
            h.Click("btn_taikhoan_nganhang_quadevel")
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_STK)(), "btn_chen_stk", {("cb_stk", "Nhân viên 02")})
            Assert.Equal({"0000000000002", "0000000000002"}, h.Values(1, "C2", "C3"))
            Assert.Equal(4, h.App.ActiveCell.Row)
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_STK)(), "btn_chen_stk", {("cb_stk", "Nhân viên 43")})
            Assert.Equal("0000000000043", h.Value(1, "C4"))
        End Using
    End Sub
End Class
