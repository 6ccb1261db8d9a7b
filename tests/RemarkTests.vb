Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>R1–R9: remarks from the templates, each job from its ribbon control.</summary>
Public Class RemarkTests
    ''' <summary>
    ''' Five scores, one of them not a number. Remarks lines up with them by position, and its
    ''' Nothing means the absent student's remark cell must stay empty.
    ''' </summary>
    Private Shared ReadOnly Scores As Object() = {3, 5.5, "vắng", 7, 9}
    Private Shared ReadOnly Remarks As Object() = {"Cần cố gắng nhiều hơn.", "Có tiến bộ, cần cố gắng thêm.", Nothing, "Học khá, chăm chỉ.", "Học tốt, tích cực phát biểu."}

    ''' <summary>Numbered students from a row, with a value each in a column (Nothing leaves it blank).</summary>
    Friend Shared Function Students(firstRow As Integer, column As String, values As Object()) As Object()
        ' Builds the flat address/value list that MakeBook expects. For example, values {3, 5.5}
        ' from row 7 in column AA give A7, 1, AA7, 3, A8, 2, AA8, 5.5, and a Nothing value writes
        ' only the student number.
        Dim cells As New List(Of Object)
        For i = 0 To values.Length - 1
            cells.AddRange({"A" & (firstRow + i), i + 1})
            If values(i) IsNot Nothing Then cells.AddRange({column & (firstRow + i), values(i)})
        Next
        Return cells.ToArray()
    End Function

    ''' <summary>
    ''' Reads one cell per score from firstRow downward, so the result always has Scores.Length
    ''' entries to compare with Remarks.
    ''' </summary>
    Private Shared Function Column(h As Harness, sheet As Object, col As String, firstRow As Integer) As Object()
        Return Enumerable.Range(firstRow, Scores.Length).Select(Function(r) h.Value(sheet, col & r)).ToArray()
    End Function

    ''' <summary>No leaves the book as it was; Yes writes the template's remark for each score.</summary>
    Private Shared Sub CheckImport(button As String, firstRow As Integer, scoreCol As String, remarkCol As String)
        ' Both sheets hold the same students, so the remarks must reach the second sheet as well
        ' as the active one.
        Using h As New Harness(Harness.MakeBook(button & ".xlsx", ("Lop 6A", Students(firstRow, scoreCol, Scores)), ("Lop 6B", Students(firstRow, scoreCol, Scores))))
            ' Answering No to the first dialog must leave every remark cell empty. Yes then runs
            ' the import.
            h.Click(button, DialogResult.No)
            Assert.All(Column(h, 1, remarkCol, firstRow), Sub(v) Assert.Null(v))
            h.Click(button, DialogResult.Yes)
            Assert.Equal(Remarks, Column(h, 1, remarkCol, firstRow))
            Assert.Equal(Remarks, Column(h, 2, remarkCol, firstRow))
            Assert.Equal("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", h.Shown.Last())
            ' OpenBooks counts every workbook in the application, so a count of one means nothing
            ' opened during the import is left open.
            Assert.Equal(1, h.OpenBooks)
        End Using
    End Sub

    <Fact>
    Public Sub SmasSecondaryFillsAEFromAA() ' R4, whose last template band counts too
        CheckImport("btn_nhap_NXHS", 7, "AA", "AE")
    End Sub

    <Fact>
    Public Sub CsdlPhuThoFillsFFromE() ' R6
        CheckImport("btn_nhanxet_csdl_PhuTho", 8, "E", "F")
    End Sub

    <Fact>
    Public Sub CsdlHungYenIsTheSameImport() ' R8
        CheckImport("btn_nhanxet_csdl_hungyen", 8, "E", "F")
    End Sub

    <Fact>
    Public Sub CsdlHcmFillsIFromF() ' R7
        CheckImport("btn_nhanxet_HCM", 7, "F", "I")
    End Sub

    <Fact>
    Public Sub VnEduUsesTheColumnsItsHeaderNames() ' R2, the grade book active among two
        ' Sheet 2 keeps scores in J and names its remark column with a header in K6, while sheet 1
        ' has scores in K. Remarks are expected in L on sheet 1 and in K on sheet 2, so the output
        ' column is found per sheet.
        Dim moved = Students(8, "J", Scores).Concat({"K6", "Nhận xét"}).ToArray()
        Using h As New Harness(Harness.MakeBook("vnedu.xlsx", ("Lop 6A", Students(8, "K", Scores)), ("Lop 6B", moved)), Harness.MakeBook("other.xlsx", ("S", {"K8", 9})))
            ' The second book opened last would otherwise be active. The last assert checks that
            ' the grade book is still active afterwards.
            h.Book.Activate()
            h.Click("btn_nhanxet_VnEdu", DialogResult.Yes)
            Assert.Equal(Remarks, Column(h, 1, "L", 8))
            Assert.Equal(Remarks, Column(h, 2, "K", 8))
            Assert.Same(h.Book, h.App.ActiveWorkbook)
        End Using
    End Sub

    <Fact>
    Public Sub VnenFillsBothRemarks() ' R3
        Using h As New Harness(Harness.MakeBook("vnen.xlsx", ("Lop 6A", Students(8, "J", Scores))))
            h.Click("btn_nhanxet_VNEN", DialogResult.Yes)
            Assert.Equal(Remarks, Column(h, 1, "E", 8))
            ' A completion level goes in F beside the remark in E, again leaving the absent
            ' student's row blank.
            Assert.Equal({"Chưa hoàn thành", "Hoàn thành", Nothing, "Hoàn thành tốt", "Hoàn thành xuất sắc"}, Column(h, 1, "F", 8))
        End Using
    End Sub

    <Fact>
    Public Sub TuyYWritesOnTheSelectedSheetsInEachMode() ' R1
        Dim book = Harness.MakeBook("tuyy.xlsx", ("A", Students(5, "D", Scores)), ("B", Students(5, "D", {8, 10, Nothing, 5, 1})),
                                    ("C", Students(5, "D", {"H", "T", Nothing, "C", "H"})), ("D", Students(5, "D", Scores)))
        Using h As New Harness(book)
            ' First student row, score column and remark column. These fields are reused for each
            ' sheet below.
            Dim fields = {("txtbox_hs_fisrt", "5"), ("txtbox_dtb", "D"), ("txtbox_nx", "E")}
            ' Sheets A and D are grouped as the selection while B stays out. The asserts check
            ' that writing reaches every selected sheet and no other.
            h.Book.Sheets("A").Select()
            h.Book.Sheets("D").Select(False)
            h.Click("btn_nx_thcs_thpt_tuyy")
            ' An empty score column is refused with a prompt, and nothing is written.
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_THCS_THPT)(), "btn_nx", {("txtbox_hs_fisrt", "5"), ("txtbox_dtb", ""), ("txtbox_nx", "E")}, DialogResult.Yes)
            Assert.StartsWith("Thầy (cô) hãy nhập", h.Shown.Last())
            Assert.All(Column(h, "A", "E", 5), Sub(v) Assert.Null(v))
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_THCS_THPT)(), "btn_nx", fields, DialogResult.Yes)
            Assert.Equal({"Chưa đạt yêu cầu.", "Đạt yêu cầu.", Nothing, "Khá.", "Giỏi."}, Column(h, "A", "E", 5))
            Assert.Equal(Column(h, "A", "E", 5), Column(h, "D", "E", 5))
            Assert.All(Column(h, "B", "E", 5), Sub(v) Assert.Null(v))

            h.Book.Sheets("B").Select()
            h.Click("btn_nx_thcs_thpt_tuyy")
            ' Ticking the by-score box gives sheet B a different set of remarks.
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_THCS_THPT)(), "btn_nx", fields.Append(("cbox_nxtieuhoc_by_diem", "True")).ToArray(), DialogResult.Yes)
            Assert.Equal({"Em học tốt.", "Em học rất tốt.", Nothing, "Em hoàn thành bài.", "Em cần cố gắng hơn."}, Column(h, "B", "E", 5))

            h.Book.Sheets("C").Select()
            h.Click("btn_nx_thcs_thpt_tuyy")
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_THCS_THPT)(), "btn_nx", fields.Append(("cbox_nxtieuhoc_by_danhgia", "True")).ToArray(), DialogResult.Yes)
            ' In the by-rating mode, the first two codes each accept any of three phrasings, so
            ' only membership is checked. The fourth code has one expected text.
            Dim written = Column(h, "C", "E", 5)
            Assert.Contains(CStr(written(0)), {"Hoàn thành tốt môn học.", "Nắm vững kiến thức môn học.", "Tích cực học môn học."})
            Assert.Contains(CStr(written(1)), {"Hoàn thành môn học.", "Biết làm bài môn học.", "Có cố gắng môn học."})
            Assert.Null(written(2))
            Assert.Equal("Cần cố gắng hơn môn học.", written(3))
            Assert.Equal(1, h.OpenBooks)
        End Using
    End Sub

    <Fact>
    Public Sub SmasPrimaryByGradeOrByLevel() ' R5
        ' Number scores sit in G and letter codes in E. Row 13 has neither, to match the absent
        ' student.
        Dim book = Harness.MakeBook("smas.xlsx", ("Lop 1A", Students(11, "G", {10, 7, "vắng", 4}).Concat({"E11", "H", "E12", "T", "E14", "C"}).ToArray()))
        Using h As New Harness(book)
            h.Click("btn_nx_smas_th")
            ' With no subject chosen the form refuses, and only the test book is open.
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_SMAS_TH)(), "btn_nhanxet", {}, DialogResult.Yes)
            Assert.Equal("Thầy (cô) hãy chọn môn học.", h.Shown.Last())
            Assert.Equal(1, h.OpenBooks)
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_SMAS_TH)(), "btn_nhanxet", {("combo_monhoc", "Toán")}, DialogResult.Yes)
            ' The Toán subject is graded from the scores in G, and its remarks land in H.
            Assert.Equal({"Học tốt môn Toán.", "Học khá môn Toán.", Nothing, "Cần cố gắng môn Toán."}, Enumerable.Range(11, 4).Select(Function(r) h.Value(1, "H" & r)).ToArray())
            h.Click("btn_nx_smas_th")
            ' Đạo Đức is graded from the codes in E instead, with remarks in F. The H and T codes
            ' each accept any of three texts.
            h.Fill(h.Form(Of Ho_tro_Excel.Frm_SMAS_TH)(), "btn_nhanxet", {("combo_monhoc", "Đạo Đức")}, DialogResult.Yes)
            Assert.Contains(CStr(h.Value(1, "F11")), {"Hoàn thành tốt môn Đạo đức.", "Nắm vững kiến thức môn Đạo đức.", "Tích cực học môn Đạo đức."})
            Assert.Contains(CStr(h.Value(1, "F12")), {"Hoàn thành môn Đạo đức.", "Biết làm bài môn Đạo đức.", "Có cố gắng môn Đạo đức."})
            Assert.Null(h.Value(1, "F13"))
            Assert.Equal("Cần cố gắng hơn môn Đạo đức.", h.Value(1, "F14"))
        End Using
    End Sub

    <Fact>
    Public Sub EditTemplateOpensItMaximized() ' R9
        Using h As New Harness()
            h.Click("btn_suamau_nx")
            ' The template copied into the per-user folder by the Harness static constructor must
            ' be the active book, maximized, after exactly one message.
            Assert.Equal("mauNX.xlsx", h.App.ActiveWorkbook.Name)
            Assert.Equal(Excel.XlWindowState.xlMaximized, h.App.ActiveWindow.WindowState)
            Assert.StartsWith("Thầy (cô) chỉnh sửa nhận xét", h.Shown.Single())
        End Using
    End Sub
End Class
