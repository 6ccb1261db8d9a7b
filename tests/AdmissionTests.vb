Imports ClosedXML.Excel
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>T1–T10: grade-10 admission lists, each from its ribbon control.</summary>
Public Class AdmissionTests
    ''' <summary>
    ''' Excel colour numbers pack red + green×256 + blue×65536, so Yellow is full red plus full
    ''' green, and NoFill is white, the value expected for cells left without a fill.
    ''' </summary>
    Private Const Yellow = 65535
    Private Const NoFill = 16777215

    <Fact>
    Public Sub ViettelDetailsCopiedAndChecked() ' T1
        Dim work = Harness.MakeBook("ts10.xlsx", ("Danh sach chi tiet", {"A1", "STT", "A2", 1, "AD2", "=Z2+AA2", "AG2", "=V2*2", "AW2", "=AG2+1", "AI2", "=IF(Z2>7,""giỏi"","""")"}))
        Dim source = Harness.MakeBook("du-lieu-ho-so.xlsx", ("Sheet1", {
            "BP1", "Tổng điểm trung bình lớp 6",
            "A3", 1, "B3", "HS01", "D3", "An", "E3", 0, "F3", "2009", "G3", "Lớp 9A", "N3", "THCS A", "X3", "Y", "Z3", "Y", "BP3", 7.5, "AW3", 8, "AX3", 1, "AY3", 1,
            "A4", 2, "B4", "HS02", "D4", "Bình", "E4", 1, "F4", "2009", "G4", "Lớp 9B", "J4", "j", "K4", "k", "L4", "l", "N4", "THCS B", "R4", "r", "S4", "s", "U4", "u", "BP4", 6, "AW4", 7, "AX4", 2, "AY4", 3,
            "X4", "N", "Y4", "a", "Z4", "b", "AA4", "c", "AB4", "d", "AC4", "e", "AD4", "f", "AE4", "g"}))
        Using h As New Harness(work)
            ' A chooser that returns Nothing acts as a cancelled file choice, and the click must
            ' then leave the sheet untouched, which the next line checks on B2.
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click("btn_copy_danhsachchitiet_viettel")
            Assert.Null(h.Value("Danh sach chi tiet", "B2"))
            h.App.FileChooser = Function(title, multi) {source}
            h.Click("btn_copy_danhsachchitiet_viettel")
            Const S = "Danh sach chi tiet"
            ' The source's E column reaches D as a word: 0 in E3 gives "Nữ" for the first student
            ' and 1 in E4 gives "Nam" for the second. V expects the BP values 7.5 and 6, and Z2
            ' expects 8, the source's AW3.
            Assert.Equal({"HS01", "An", "Nữ", "Nam", 7.5, 6.0, 8.0}, h.Values(S, "B2", "C2", "D2", "D3", "V2", "V3", "Z2"))
            ' The work sheet's formulas are expected to carry onto the copied rows: AG2 = V2*2 =
            ' 7.5×2 = 15, AW2 = AG2+1 = 16, and AG3 = 6×2 = 12. AD2 = Z2+AA2 gives 9, and an empty
            ' A4 shows that only the two source students are written.
            Assert.Equal({1.0, 1.0, 9.0, 15.0, 16.0, Nothing}, h.Values(S, "A2", "A3", "AD2", "AG2", "AW2", "A4"))
            Assert.Equal(12.0, h.Value(S, "AG3"))
            ' Yellow is expected on the first student's G, N, C and AI cells but not on the
            ' second's N, C or AI. AI2's formula gives "giỏi" there because Z2 is 8, above 7.
            Assert.Equal({Yellow, Yellow, NoFill, Yellow, Yellow, NoFill, NoFill}, h.Fills(S, "G2", "N2", "N3", "C2", "AI2", "C3", "AI3"))
            Assert.Equal(9.0, h.Book.Sheets(S).Range("A1").Font.Size)
            ' Only the work book stays open, so the chosen source book must be closed after the
            ' copy.
            Assert.Equal(1, h.OpenBooks)
            Assert.StartsWith("Đã trích xuất dữ liệu xong", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub StatusListCopiedWithItsKey() ' T2
        ' The old contents ("x" in G2 and G5, and B4 and H4 in row 4) are expected to be empty
        ' after the extract, both on the new rows and below them.
        Dim work = Harness.MakeBook("ts10.xlsx", ("Danh sach chi tiet", {"A1", "x"}), ("Trang thai HS", {"A2", 1, "G2", "x", "G5", "x", "B4", "M09", "H4", "Chờ"}))
        Dim source = Harness.MakeBook("danh-sach-ho-so.xlsx", ("Sheet1", {"B2", 1, "G2", "M01", "H2", "An", "Q2", "0101", "F2", "9A", "L2", "Chờ", "B3", 2, "G3", "M02", "H3", "Bình", "Q3", "0202", "L3", "Duyệt"}))
        Using h As New Harness(work)
            h.App.FileChooser = Function(title, multi) Nothing
            h.Click("btn_trich_xuat")
            Assert.Null(h.Value("Trang thai HS", "G2"))
            h.App.FileChooser = Function(title, multi) {source}
            h.Click("btn_trich_xuat")
            Const S = "Trang thai HS"
            ' Source columns land as G→B, H→C, Q→D, F→E and L→H. F joins name and number, for
            ' example "An" & "0101" = "An0101".
            Assert.Equal({"M01", "An", "0101", "9A", "An0101", Nothing, "Chờ"}, h.Values(S, "B2", "C2", "D2", "E2", "F2", "G2", "H2"))
            ' A3 repeats the 1 of A2 and F3 becomes "Bình0202". Afterwards the "Danh sach chi
            ' tiet" sheet is expected to be the active one.
            Assert.Equal({1.0, "Bình0202", "Duyệt", Nothing, Nothing, Nothing}, h.Values(S, "A3", "F3", "H3", "G5", "B4", "H4"))
            Assert.Equal("Danh sach chi tiet", h.Book.ActiveSheet.Name)
            Assert.Equal("Đã trích xuất trạng thái xong.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub SchoolStatisticsWithTotals() ' T3
        Dim data As Object() = {"A1", "STT", "I1", "Trường", "A2", 1, "I2", "THCS B", "AV2", 2, "A3", 2, "I3", "THCS A", "AV3", 1, "A4", 3, "I4", "THCS B", "AV4", 1, "A5", 4, "I5", "THCS C", "AV5", 1}
        Dim stats As Object() = {"A10", "TT", "A11", 1, "C11", "=COUNTIF('Danh sach chi tiet'!$I$2:$I$100,B11)", "H11", "=C11*10", "I11", "=C11*10"}
        Using h As New Harness(Harness.MakeBook("thongke.xlsx", ("Danh sach chi tiet", data), ("THONG KE", stats)))
            h.Click("btn_thong_ke_thcs")
            Const S = "THONG KE"
            Assert.Equal({"THCS A", "THCS B", "THCS C", "Tổng Cộng"}, h.Values(S, "B11", "B12", "B13", "B14"))
            Assert.Equal({1.0, 2.0, 3.0}, h.Values(S, "A11", "A12", "A13"))
            Assert.Equal({1.0, 2.0, 1.0, 4.0, 20.0, 10.0}, h.Values(S, "C11", "C12", "C13", "C14", "H14", "I14"))
            Dim total As Excel.Range = h.Book.Sheets(S).Range("B14")
            Assert.True(total.Font.Bold)
            Assert.Equal(1, h.Book.Sheets(S).Range("O14").Borders.LineStyle)
            Assert.Equal(Excel.XlHAlign.xlHAlignCenter, h.Book.Sheets(S).Range("C14").HorizontalAlignment)
            ' The detail sheet is expected sorted by school, then by AV ascending. The two THCS B
            ' rows (AV 2 and 1) end in rows 3 and 4 as 1, then 2.
            Assert.Equal({"THCS A", "THCS B", "THCS B", 1.0, 2.0}, h.Values("Danh sach chi tiet", "I2", "I3", "I4", "AV3", "AV4"))
            Assert.StartsWith("Đã thực hiện thống kê", h.Shown.Last())
            ' Renaming the last school leaves two schools. The total then moves up to row 13, and
            ' both the old label and the count in row 14 must be cleared.
            h.Book.Sheets("Danh sach chi tiet").Range("I5").Value = "THCS A"
            h.Click("btn_thong_ke_thcs")
            Assert.Equal({"THCS A", "THCS B", "Tổng Cộng", Nothing, Nothing}, h.Values(S, "B11", "B12", "B13", "B14", "C14"))
        End Using
    End Sub

    <Fact>
    Public Sub DuplicateRecordsMarkedAndFiltered() ' T4
        ' F2 holds the key formula C2&D2. An01 occurs twice (M4 and M1), while Bình02 and Chi03
        ' occur once each.
        Dim status As Object() = {"A1", "STT", "B1", "Mã", "F1", "Khóa", "G1", "Trùng", "A2", 1, "F2", "=C2&D2",
                                  "B2", "M4", "C2", "An", "D2", "01", "B3", "M2", "C3", "Bình", "D3", "02", "B4", "M1", "C4", "An", "D4", "01", "B5", "M3", "C5", "Chi", "D5", "03"}
        Using h As New Harness(Harness.MakeBook("trung.xlsx", ("Trang thai HS", status)))
            h.Click("btn_tim_ho_so_ao")
            Const S = "Trang thai HS"
            ' After the run the rows are ordered by key, with the two An01 rows ordered by code,
            ' M1 before M4. The key formula is expected to be filled down, giving An01 in F3 and
            ' Chi03 in F5.
            Assert.Equal({"M1", "M4", "M2", "M3"}, h.Values(S, "B2", "B3", "B4", "B5"))
            Assert.Equal({"x", "x", Nothing, Nothing}, h.Values(S, "G2", "G3", "G4", "G5"))
            Assert.Equal({"An01", "Chi03"}, h.Values(S, "F3", "F5"))
            ' The x marks sit on the two duplicate rows, 2 and 3, while rows 4 and 5 (Bình02 and
            ' Chi03) are expected hidden.
            Assert.Equal({4, 5}, h.HiddenRows(S, 6))
            ' The conditional format is read back from the saved file with ClosedXML, so the run
            ' must save the book and leave exactly one duplicate rule.
            Using wb As New XLWorkbook(h.Book.FullName)
                Assert.Equal(XLConditionalFormatType.IsDuplicate, wb.Worksheet(S).ConditionalFormats.Single().ConditionalFormatType)
            End Using
            Assert.Equal("Công việc hoàn tất.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub OfficialRecordsFilteredByStatus() ' T5
        Using h As New Harness(Harness.MakeBook("chinhthuc.xlsx", ("DS", {"A1", "STT", "AR1", "Trạng thái", "A2", 1, "AR2", "Chờ xét duyệt", "A3", 2, "AR3", "Bị từ chối",
                                                                         "A4", 3, "AR4", "Hồ sơ đã được xét duyệt", "A5", 4, "AR5", "Hồ sơ đã bị hủy duyệt"})))
            h.Click("btn_loc_ho_so_ao")
            ' Of the four statuses in AR, only row 3, "Bị từ chối", is expected to be hidden.
            Assert.Equal({3}, h.HiddenRows("DS", 6))
            Assert.StartsWith("Đã lọc bỏ hồ sơ", h.Shown.Last())
        End Using
    End Sub

    Private Shared Function SortBook() As String
        Return Harness.MakeBook("sapxep.xlsx", ("Danh sach chi tiet", {"A1", "Tên", "Y1", "UT", "AG1", "Điểm", "AV1", "Ban", "AW1", "TB",
            "A2", "An", "AG2", 20, "Y2", 1, "AV2", "B", "AW2", 7,
            "A3", "Bình", "AG3", 25, "Y3", 0, "AV3", "A", "AW3", 8,
            "A4", "Chi", "AG4", 20, "Y4", 2, "AV4", "A", "AW4", 6,
            "A5", "Dũng", "AG5", 18, "Y5", 2, "AV5", "B", "AW5", 9}))
    End Function

    <Fact>
    Public Sub SortByAdmissionScore() ' T6
        Using h As New Harness(SortBook())
            h.Click("btn_sap_xep_diemXT")
            ' Sorting AG descending puts Bình (25) first and Dũng (18) last. Chi and An both have
            ' 20, and Chi, expected first, has Y 2 against An's 1.
            Assert.Equal({"Tên", "Bình", "Chi", "An", "Dũng"}, h.Values("Danh sach chi tiet", "A1", "A2", "A3", "A4", "A5"))
            Assert.Equal("Công việc hoàn tất.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub SortByStreamThenScore() ' T7
        Using h As New Harness(SortBook())
            h.Click("btn_sap_xep_theo_ten")
            ' Rows group by AV, stream A before B. Within each stream the row with the larger Y
            ' comes first (Chi 2 over Bình 0, Dũng 2 over An 1), even where its AG is lower.
            Assert.Equal({"Tên", "Chi", "Bình", "Dũng", "An"}, h.Values("Danh sach chi tiet", "A1", "A2", "A3", "A4", "A5"))
        End Using
    End Sub

    <Fact>
    Public Sub StudentsWithErrorsColoured() ' T8
        Using h As New Harness(Harness.MakeBook("loi.xlsx", ("DS", {"A1", "STT", "A2", 1, "B2", "An", "AF2", "sai ngày sinh", "A3", 2, "B3", "Bình"})))
            h.Book.Sheets(1).Range("D3").Interior.Color = Yellow
            ' D3's yellow is set before the click, so the test can see that fills on a row without
            ' an error are cleared.
            h.Click("btn_tomau_hs_chua_loi")
            ' Row 2 has text in AF, so B, C and AF turn yellow while AE stays unfilled.
            Assert.Equal({Yellow, Yellow, Yellow, NoFill}, h.Fills(1, "B2", "C2", "AF2", "AE2"))
            Assert.Equal({NoFill, NoFill}, h.Fills(1, "B3", "D3"))
            Assert.Equal("Đã tô màu HS có lỗi xong.", h.Shown.Last())
        End Using
    End Sub

    <Fact>
    Public Sub OnlineExportMapsCodes() ' T9, disabled on the ribbon
        Dim phieu As Object() = {"A8", "=1+1", "P8", "THCS Nguyễn Huệ", "F8", "Nam", "N8", "ck", "E8", "Kinh", "T8", "TB", "R8", "r", "B8", "b",
                                 "A9", 3, "P9", "Trường khác", "F9", "Nữ", "N9", "XY", "E9", "Ê Đê", "AG9", "cũ"}
        Using h As New Harness(Harness.MakeBook("online.xlsx", ("THEO SO PHIEU", phieu), ("TS ONLINE", {"AG3", "cũ"})))
            ' The control is disabled on the ribbon, yet the harness still clicks it so that the
            ' export is tested.
            Assert.False(h.Control("btn_xuatTS10_online").Enabled)
            h.Click("btn_xuatTS10_online")
            Const S = "TS ONLINE"
            Assert.Equal({2.0, "THCS Nguyễn Huệ - Huyện Cư M'gar", "NHU", 1.0, "Cuôr Knia", "Kinh (Việt)", "B", "AN", "TDN", "r", "b"}, h.Values(S, "A2", "B2", "AG2", "I2", "Z2", "T2", "M2", "K2", "AH2", "AL2", "AK2"))
            ' An unlisted school ("Trường khác") and the code XY are kept as written, and AG3
            ' keeps "cũ".
            Assert.Equal({3.0, "Trường khác", "cũ", 0.0, "XY", "THPT ZalraVio - Huyện Buôn Đôn"}, h.Values(S, "A3", "B3", "AG3", "I3", "Z3", "AF3"))
            Assert.False(h.Book.Sheets(S).Range("A2").HasFormula)
            Assert.Equal(S, h.Book.ActiveSheet.Name)
        End Using
    End Sub

    <Fact>
    Public Sub ClassesGivenInTurn() ' T10
        Using h As New Harness()
            h.Click("btn_xeplop_10")
            Dim form = h.Form(Of Ho_tro_Excel.Frm_xeplop)()
            ' The fields set column C, rows 2 to 6 and class name 10A, but leave the class count
            ' blank, so the first submit is refused.
            Dim fields = {("txt_cot", "C"), ("txt_dong_batdau", "2"), ("txt_dong_ketthuc", "6"), ("txt_tenlop", "10A"), ("txt_solop", "")}
            h.Fill(form, "btn_xeplop", fields)
            Assert.Equal("Thầy (cô) hãy nhập số lớp.", h.Shown.Last())
            Assert.Null(h.Value(1, "C2"))
            h.Fill(form, "btn_xeplop", {("txt_solop", "3")})
            ' With 3 classes, row r gets 10A((r − 2) mod 3 + 1): 10A1, 10A2, 10A3, then 10A1 and
            ' 10A2 again. C1 and C7, outside the rows, stay empty.
            Assert.Equal({Nothing, "10A1", "10A2", "10A3", "10A1", "10A2", Nothing}, h.Values(1, "C1", "C2", "C3", "C4", "C5", "C6", "C7"))
        End Using
    End Sub
End Class
