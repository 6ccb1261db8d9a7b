Imports ClosedXML.Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>S1–S4 and G1–G11: SMAS files and graduation lists, each from its ribbon control.</summary>
Public Class SmasGraduationTests
    ''' <summary>
    ''' Next week's lesson numbers continue from the old sheet: each row's G advances by the number
    ''' of rows sharing its subject and class in D and E. Toán 6A has two rows, so 10 becomes 12 and
    ''' 11 becomes 13. Văn 6A has one row, so 3 becomes 4.
    ''' </summary>
    <Fact>
    Public Sub LessonNumbersForNextWeek() ' S1
        ' Cells are flat address and value pairs. H20 holds leftover text that the button must
        ' clear.
        Dim cells As Object() = {"A1", "SỔ BÁO GIẢNG", "A3", "Tuần cũ", "D7", "Toán", "E7", "6A", "F7", "Đại số", "G7", 10, "D8", "Toán", "E8", "6A", "F8", "Đại số", "G8", 11,
                                 "D9", "Văn", "E9", "6A", "F9", "Đọc", "G9", 3, "H20", "cũ"}
        Using h As New Harness(Harness.MakeBook("lbg.xlsx", ("LBG", cells)))
            h.Click("btn_LBG_SMAS")
            ' The chosen week label goes whole into A3, and its date range after the colon goes
            ' into AA6.
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_LBG)(), "btn_tao_lbg", {("Combo_LBG", "Tuần 01: 04/09/2023*10/09/2023")}, DialogResult.Yes)
            Dim ws As Excel.Worksheet = h.App.ActiveWorkbook.Sheets(1)
            Assert.Equal({12.0, 13.0, 4.0, ""}, {ws.Range("G7").Value, ws.Range("G8").Value, ws.Range("G9").Value, ws.Range("G10").Text})
            Assert.Equal({"Tuần 01: 04/09/2023*10/09/2023", "04/09/2023*10/09/2023", Nothing, Nothing}, {ws.Range("A3").Value, ws.Range("AA6").Value, ws.Range("H7").Value, ws.Range("H20").Value})
            ' The new sheet ends up in a workbook other than lbg.xlsx, and it is the only book
            ' still open.
            Assert.Equal(1, h.OpenBooks)
            Assert.NotEqual("lbg.xlsx", h.App.ActiveWorkbook.Name)
        End Using
    End Sub

    ''' <summary>
    ''' Only the K1 sheets survive, and their formulas become plain values.
    ''' </summary>
    <Fact>
    Public Sub ScoreFileKeepsK1SheetsAsValues() ' S2
        ' D1 reads Nhap!A1, so its value 4 must be frozen before Nhap is deleted. B1 gives 2*3 =
        ' 6. The comparison in C1 is expected to end up empty.
        Using h As New Harness(Harness.MakeBook("smas.xlsx", ("Nhap", {"A1", 4}), ("K1_Toan", {"A1", 2, "B1", "=A1*3", "C1", "=A1>5", "D1", "=Nhap!A1"})))
            h.Click("btn_smas_xuli_file_điểm")
            Assert.Equal(1, h.Book.Sheets.Count)
            Dim ws As Excel.Worksheet = h.Book.Sheets("K1_Toan")
            Assert.Equal({6.0, Nothing, 4.0}, {ws.Range("B1").Value, ws.Range("C1").Value, ws.Range("D1").Value})
            Assert.False(ws.Range("B1").HasFormula)
            Assert.StartsWith("Đã xử lí file điểm xong", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub LowestScorePerGroup() ' S3
        ' THONG KE lists groups 6A and 6B from row 6. Its K2 and K4 formulas check that the sheet
        ' is frozen to values afterwards.
        Dim tk As Object() = {"A6", 1, "B6", "6A", "A7", 2, "B7", "6B", "A8", "Tổng", "K2", "=2+3", "K4", "=F6*2"}
        ' In TH, rows 4 to 7 hold the class in D and the score in H. 6A has 7, 5.5 and a blank H6.
        ' 6C has no row in THONG KE.
        Dim th As Object() = {"D4", "6A", "H4", 7, "D5", "6A", "H5", 5.5, "D6", "6A", "A6", 1, "D7", "6C", "H7", 2, "A7", 1}
        Using h As New Harness(Harness.MakeBook("min.xlsx", ("THONG KE", tk), ("TH", th)))
            h.Click("btn_Tim_Min")
            ' The 6A minimum is 5.5, so the blank H6 is not read as 0. 6B has no scores and gets
            ' 10. K4 = F6*2 = 11, kept as a value.
            Assert.Equal({5.5, 10.0, 5.0, 11.0}, h.Values("THONG KE", "F6", "F7", "K2", "K4"))
            Assert.False(h.Book.Sheets("THONG KE").Range("K4").HasFormula)
        End Using
    End Sub

    <Fact>
    Public Sub SmartTestScoresIntoTheEntryFile() ' S4
        Dim entry = Harness.MakeBook("nhapdiem.xlsx", ("DU LIEU", {"A1", "SBD"}), ("TH", {"A1", "x"}))
        Using h As New Harness(Harness.MakeBook("smarttest.xlsx", ("Bảng điểm cho học sinh", {"C4", "001", "G4", 8, "C5", "002", "C6", "003", "G6", 6.5})))
            ' With no file chosen, nothing is copied and smarttest.xlsx stays active.
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click("btn_smarttest_to_nhapdiem")
            Assert.Equal("smarttest.xlsx", h.App.ActiveWorkbook.Name)
            h.App.FileChooser = Function(title, multi) {entry}
            h.Click("btn_smarttest_to_nhapdiem")
            Dim wb = h.App.ActiveWorkbook
            Assert.Equal("nhapdiem.xlsx", wb.Name)
            Assert.Equal(1, h.OpenBooks)
            Assert.Equal("TH", wb.ActiveSheet.Name)
            Dim data As Excel.Worksheet = wb.Sheets("DU LIEU")
            ' SBDs from C4:C6 fill A2:A4, and scores from G fill C2:C4. The blank G5 leaves C3
            ' empty.
            Assert.Equal({"001", "002", "003", 8.0, Nothing, 6.5}, {data.Range("A2").Value, data.Range("A3").Value, data.Range("A4").Value, data.Range("C2").Value, data.Range("C3").Value, data.Range("C4").Value})
        End Using
    End Sub

    ''' <summary>
    ''' Numbering B2:B30 with an empty room count puts 24 rows in each room. B2 to B25 get P.1, B26
    ''' to B30 get P.2, and B31 is left alone.
    ''' </summary>
    <Fact>
    Public Sub ExamRoomsOfTwentyFour() ' G1
        Using h As New Harness()
            h.Click("btn_danhso_phongthi")
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_danh_so_phongthi)(), "btn_danhso", {("txt_cot_danh_so", "B"), ("txt_dong_batdau", "2"), ("txt_dong_ketthuc", "30"), ("txt_sophong", "")})
            Assert.Equal({"P.1", "P.1", "P.2", "P.2", Nothing}, h.Values(1, "B2", "B25", "B26", "B30", "B31"))
        End Using
    End Sub

    ''' <summary>A DanhsachPDK file: from row 5, names in D, source E, class in AI.</summary>
    Private Shared Function Registrations() As String
        ' Row order here is An, Bình, Chi. Classes put Bình and Chi in 12A1 and An in 12A2. Only
        ' An's row carries a BO value.
        Return Harness.MakeBook("DanhsachPDK.xlsx", ("DS", {"A5", 1, "D5", "An", "E5", "x3", "AI5", "12A2", "BO5", "bo",
                                                           "A6", 2, "D6", "Bình", "E6", "x2", "AI6", "12A1",
                                                           "A7", 3, "D7", "Chi", "E7", "x1", "AI7", "12A1"}))
    End Function

    ''' <summary>
    ''' Reads the first three extracted names of the template from C3:C5.
    ''' </summary>
    Private Shared Function Names(h As Harness) As Object()
        Return h.Values("THONGTINCB", "C3", "C4", "C5")
    End Function

    <Fact>
    Public Sub RegistrationsSortedByClass() ' G2
        Dim source = Registrations()
        Using h As New Harness(Harness.MakeBook("MAU NHAP TN.xlsx", ("THONGTINCB", {"A1", "Mẫu"})))
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click("btn_trichxuat_DanhsachPDK_xeptheolop")
            ' With no file chosen, the template stays empty.
            Assert.Null(h.Value("THONGTINCB", "C3"))
            h.App.FileChooser = Function(title, multi) {source}
            h.Click("btn_trichxuat_DanhsachPDK_xeptheolop")
            ' Both 12A1 rows come before 12A2. Within 12A1, Chi (source row 7) precedes Bình (row
            ' 6).
            Assert.Equal({"Chi", "Bình", "An"}, Names(h))
            ' The first output row has its class in E and its source in D. BO of An's row lands in
            ' AC5, the third output row.
            Assert.Equal({"12A1", "x1", "bo"}, h.Values("THONGTINCB", "E3", "D3", "AC5"))
            Assert.Equal(Excel.XlHAlign.xlHAlignCenter, h.Book.Sheets("THONGTINCB").Range("D3").HorizontalAlignment)
            Assert.Equal(1, h.OpenBooks)
            Assert.StartsWith("Đã hoàn tất trích xuất", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationsSortedByTheListNumber() ' G3
        Dim source = Registrations()
        ' Target rows 3 to 5 carry list numbers 3, 1 and 2 in B. These decide the order of the
        ' extracted names.
        Using h As New Harness(Harness.MakeBook("MAU NHAP TN.xlsx", ("THONGTINCB", {"B3", 3, "B4", 1, "B5", 2})))
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click("btn_trichxuat_danhsach_PDK")
            h.App.FileChooser = Function(title, multi) {source}
            h.Click("btn_trichxuat_danhsach_PDK")
            Assert.Equal({"Bình", "Chi", "An"}, Names(h))
            Assert.Equal(1, h.OpenBooks)
            ' A second extraction with a two-row source rewrites C3:C4 from the new file.
            Dim shorter = Harness.MakeBook("DanhsachPDK2.xlsx", ("DS", {"A5", 1, "D5", "Dũng", "A6", 2, "D6", "Em"}))
            h.App.FileChooser = Function(title, multi) {shorter}
            h.Click("btn_trichxuat_danhsach_PDK")
            Assert.Equal({"Dũng", "Em"}, h.Values("THONGTINCB", "C3", "C4"))
        End Using
    End Sub

    ''' <summary>Runs a layout button on a two-sheet book, then reads the saved file.</summary>
    Private Shared Function Layout(button As String) As XLWorkbook
        ' Both sheets get the same cells: a title, an STT header in row 7 and a first data row 9.
        Dim cells As Object() = {"A1", "x", "A7", "STT", "A9", 1}
        Dim book = Harness.MakeBook(button & ".xlsx", ("12B1", cells), ("12B2", cells))
        Using h As New Harness(book)
            h.Click(button)
            ' ClosedXML reads the file from disk, so the button's changes must be saved before the
            ' harness is disposed.
            h.Book.Save()
        End Using
        Return New XLWorkbook(book)
    End Function

    <Fact>
    Public Sub LayoutMD1OnEverySheet() ' G4
        Using wb = Layout("btn_xuli_md1")
            Dim ws = wb.Worksheet(2)
            ' The second sheet is laid out too. Column D becomes 35 wide, header row 7 is 55 high
            ' and data row 9 is 20 high.
            Assert.Equal({35.0, 55.0, 20.0}, {ws.Column("D").Width, ws.Row(7).Height, ws.Row(9).Height})
            ' K2 gets the class title built from the sheet name.
            Assert.Equal("LỚP 12B2", ws.Cell("K2").GetString())
            ' The printout is fitted to a single page.
            Assert.Equal({1, 1}, {ws.PageSetup.PagesTall, ws.PageSetup.PagesWide})
        End Using
    End Sub

    <Fact>
    Public Sub LayoutMD2OnTheFirstSheet() ' G5
        Using wb = Layout("btn_xuli_md2")
            Assert.Equal({40.0, 30.0}, {wb.Worksheet(1).Column("D").Width, wb.Worksheet(1).Row(7).Height})
            ' Only the first sheet changes, so the second keeps its default width for D.
            Assert.NotEqual(40.0, wb.Worksheet(2).Column("D").Width)
        End Using
    End Sub

    <Fact>
    Public Sub LayoutMD6PortraitOnEverySheet() ' G6
        Using wb = Layout("btn_xuli_MD6")
            Dim ws = wb.Worksheet(2)
            Assert.Equal({30.0, 55.0}, {ws.Column("D").Width, ws.Row(7).Height})
            ' MD6 sets every sheet to portrait, checked here on the second sheet.
            Assert.Equal(XLPageOrientation.Portrait, ws.PageSetup.PageOrientation)
        End Using
    End Sub

    <Fact>
    Public Sub SummaryColumnsTrimmed() ' G7
        Dim cells As New List(Of Object)
        ' Each of columns A to Z gets its letter in row 1, "bỏ" in row 2 and letter plus 3 in row
        ' 3.
        For c = 1 To 26
            Dim letter = XLHelper.GetColumnLetterFromNumber(c)
            cells.AddRange({letter & "1", letter, letter & "2", "bỏ", letter & "3", letter & "3"})
        Next
        Using h As New Harness(Harness.MakeBook("tonghop.xlsx", ("Diem", cells.ToArray())))
            ' Answering No leaves the sheet untouched, including its name.
            h.Click("Button1", DialogResult.No)
            Assert.Equal("Diem", h.Book.Sheets(1).Name)
            h.Click("Button1", DialogResult.Yes)
            Assert.Equal("Sheet1", h.Book.Sheets(1).Name)
            ' After Yes, the sheet is renamed Sheet1. Columns are reordered, with D ahead of C and
            ' F in E. P1 and Q1 are relabelled HL and HK, and nothing remains from S onward.
            Assert.Equal({"A", "B", "D", "C", "F", "N", "T", "HL", "HK", "Z", Nothing}, h.Values(1, "A1", "B1", "C1", "D1", "E1", "L1", "M1", "P1", "Q1", "R1", "S1"))
            ' The "bỏ" row is removed, so old row 3 moves up to row 2 under the new column order.
            Assert.Equal({"D3", "C3", "F3", "Y3"}, h.Values(1, "C2", "D2", "E2", "Q2"))
        End Using
    End Sub

    ''' <summary>A Sheet1 of scores E2:P3 for two students, 1…12 and 21…32.</summary>
    Private Shared Function Scores(name As String) As String
        ' Columns E to P take 1 to 12 for the first student and 21 to 32 for the second.
        Dim cells As New List(Of Object)
        For c = 0 To 11
            Dim letter = XLHelper.GetColumnLetterFromNumber(5 + c)
            cells.AddRange({letter & "2", c + 1, letter & "3", c + 21})
        Next
        Return Harness.MakeBook(name, ("Sheet1", cells.Concat({"A2", "An", "A3", "Bình"}).ToArray()))
    End Function

    ''' <summary>
    ''' Runs a merge button on the chosen files; each source column goes to every third column from
    ''' the first, and a second file's rows go below the first's.
    ''' </summary>
    Private Shared Sub CheckMerge(button As String, first As String, ParamArray files As String())
        ' Each name becomes a freshly built scores file, which the chooser returns in this order.
        Dim chosen = files.Select(AddressOf Scores).ToArray()
        Using h As New Harness()
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click(button)
            ' With no file chosen, nothing is written to the first target column.
            Assert.Null(h.Value(1, first & "2"))
            h.App.FileChooser = Function(title, multi) chosen
            h.Click(button)
            Dim firstCol = XLHelper.GetColumnNumberFromLetter(first)
            ' Source column i lands at firstCol + 3*i. For first E (5), source F (2) goes to H
            ' (8), and the last source column goes to firstCol + 33.
            Dim got = Enumerable.Range(0, 12).Select(Function(i) h.Value(1, XLHelper.GetColumnLetterFromNumber(firstCol + 3 * i) & "2")).ToArray()
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(i) CObj(CDbl(i))).ToArray(), got)
            Assert.Equal(32.0, h.Value(1, XLHelper.GetColumnLetterFromNumber(firstCol + 33) & "3"))
            ' The column right after the first is left for another term, so it stays empty.
            Assert.Null(h.Value(1, XLHelper.GetColumnLetterFromNumber(firstCol + 1) & "2"))
            ' The second file's two students follow in rows 4 and 5.
            If chosen.Length > 1 Then Assert.Equal({1.0, 32.0}, {h.Value(1, first & "4"), h.Value(1, XLHelper.GetColumnLetterFromNumber(firstCol + 33) & "5")})
            Assert.Equal(1, h.OpenBooks)
        End Using
    End Sub

    <Fact>
    Public Sub CopyScoresByTheTagInTheFileName() ' G8
        ' The HK1, HK2 or CN tag in the file name picks the start column: E, F or G.
        CheckMerge("btn_copy_diem_hk2", "E", "Diem 12A1 HK1.xls")
        CheckMerge("btn_copy_diem_hk2", "F", "Diem 12A1 HK2.xls")
        CheckMerge("btn_copy_diem_hk2", "G", "Diem 12A1 CN.xls")
    End Sub

    <Fact>
    Public Sub MergeFirstTerm() ' G9
        ' First-term scores start in E, and both files' rows are stacked.
        CheckMerge("btn_ghepdiem_hk1", "E", "hk1.xlsx", "hk1-b.xlsx")
    End Sub

    <Fact>
    Public Sub MergeSecondTerm() ' G10
        ' Second-term scores start in F.
        CheckMerge("btn_ghepdiem_hk2", "F", "hk2.xlsx", "hk2-b.xlsx")
    End Sub

    <Fact>
    Public Sub MergeWholeYear() ' G11
        ' Whole-year scores start in G.
        CheckMerge("btn_ghepdiem_cn", "G", "cn.xlsx", "cn-b.xlsx")
    End Sub
End Class
