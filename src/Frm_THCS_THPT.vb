Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.MsgBoxStyle
Public Class Frm_THCS_THPT

    Function GetAppDataPath() As String
        ' Ends with a backslash, so file names are appended directly.
        Return System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Ho tro Excel\"
    End Function
    Private Sub btn_nx_Click(sender As Object, e As EventArgs) Handles btn_nx.Click
        Dim tx As Integer
        Dim tx_rowsend As Integer
        Dim capnx As Integer
        Dim adr_tim_nx As Integer
        Dim cmth As String
        Dim rd_cert As Integer
        Dim xlapp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Workbook = Nothing
        Dim ws As Worksheet = Nothing
        Dim NXwb As Workbook = Nothing
        Dim NXsheet As Worksheet = Nothing
        Dim rd As New Random

        xlapp = Globals.ThisAddIn.Application
        ' The first row must be a number and both columns letters, such as 7, D and E, and at most
        ' one box may be ticked; otherwise the cells read below are not the ones meant.
        If Not IsNumeric(txtbox_hs_fisrt.Text) Or txtbox_dtb.Text = "" Or txtbox_dtb.Text Like "*[!A-Za-z]*" Or txtbox_nx.Text = "" Or
            txtbox_nx.Text Like "*[!A-Za-z]*" Or (cbox_nxtieuhoc_by_diem.Checked And cbox_nxtieuhoc_by_danhgia.Checked) Then
            MsgBox("Thầy (cô) hãy nhập dòng đầu bằng số, cột điểm và cột nhận xét bằng chữ cái, và chọn nhiều nhất một ô.", vbOKOnly, "Thông báo")
            Exit Sub
        End If
        Dim permit_msg As String = "Các sheet đang chọn phải có số cột điểm TX giống nhau. Thầy (cô) có muốn tiếp tục?"
        Dim permit_stl As String = vbYesNo Or vbCritical Or vbDefaultButton2
        Dim permit_title As String = "Thông báo"
        Dim permit As String = MsgBox(permit_msg, permit_stl, permit_title)

        If permit = vbYes Then

            wb = xlapp.ActiveWorkbook

            ' The three modes are mutually exclusive; both boxes ticked was refused above.
            If cbox_nxtieuhoc_by_danhgia.Checked = False And cbox_nxtieuhoc_by_diem.Checked = False Then
                NXwb = xlapp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")
                NXsheet = NXwb.Worksheets("nxtrunghoc")
                xlapp.ActiveWindow.WindowState = XlWindowState.xlMinimized
                ' Opening the template makes it the active window. Reactivating the user's
                ' workbook makes ActiveWindow.SelectedSheets refer to the sheets the user
                ' selected.
                wb.Activate()

                'Tìm Row cuối của Sheet "nxtrunghoc"
                capnx = NXsheet.Range("A" & NXsheet.Rows.Count).End(XlDirection.xlUp).Row - 1


                For Each ws In xlapp.ActiveWindow.SelectedSheets 'duyệt qua từng sheet chọn
                    tx = txtbox_hs_fisrt.Text
                    cmth = ws.Range("A" & tx).Value 'cmth: cột mã thông hiệu (kiểm tra xem là coi đã hết danh sách học sinh hay chưa)
                    ' Column A is scanned down to its first empty cell; tx ends on that empty row,
                    ' which is below the list and is not visited.
                    Do While cmth <> ""
                        'Based on Row of first student'name (txtbox_hs_fisrt.Text) in excel file
                        'count total number of student base on first student'name
                        tx = tx + 1
                        cmth = ws.Range("A" & tx).Value
                    Loop
                    tx_rowsend = tx - 1

                    For tx = txtbox_hs_fisrt.Text To tx_rowsend     'Duyệt qua từng dòng dữ liệu trong sheet, tính từ "tx"
                        'Tìm row tương ứng trong mauNX.xlsx
                        On Error Resume Next
                        ' Only numbers are compared: an error in an If condition would run its body
                        ' under Resume Next, so a note such as "vắng" gets no comment.
                        If IsNumeric(ws.Range(txtbox_dtb.Text & tx).Value) Then
                            ' capnx is the last used row minus one, so rows 2 to capnx+1 cover
                            ' every template row below the header. For example, last row 12 gives
                            ' capnx 11, and rows 2 to 12 are scanned.
                            For adr_tim_nx = 2 To capnx + 1
                                ' There is no Exit For, so when score ranges overlap, the last
                                ' matching template row is the one written.
                                If IsNumeric(NXsheet.Range("A" & adr_tim_nx).Value) AndAlso IsNumeric(NXsheet.Range("B" & adr_tim_nx).Value) AndAlso (ws.Range(txtbox_dtb.Text & tx).Value >= NXsheet.Range("A" & adr_tim_nx).Value And ws.Range(txtbox_dtb.Text & tx).Value <= NXsheet.Range("B" & adr_tim_nx).Value) Then
                                    ws.Range(txtbox_nx.Text & tx).Value = NXsheet.Range("C" & adr_tim_nx).Value      'Nhập nhận xét vào sheet đang chọn
                                End If
                            Next
                        End If
                    Next

                Next

            End If


            If cbox_nxtieuhoc_by_diem.Checked = True And cbox_nxtieuhoc_by_danhgia.Checked = False Then

                NXwb = xlapp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")
                NXsheet = NXwb.Worksheets("nxtieuhoc_diem")
                xlapp.ActiveWindow.WindowState = XlWindowState.xlMinimized
                wb.Activate()

                'Tìm Row cuối của Sheet "nxtieuhoc_diem"
                capnx = NXsheet.Range("A" & NXsheet.Rows.Count).End(XlDirection.xlUp).Row - 1


                For Each ws In xlapp.ActiveWindow.SelectedSheets 'duyệt qua từng sheet chọn
                    tx = txtbox_hs_fisrt.Text
                    cmth = ws.Range("A" & tx).Value 'cmth: cột mã thông hiệu (kiểm tra xem là coi đã hết danh sách học sinh hay chưa)
                    Do While cmth <> ""
                        'Based on Row of first student'name (txtbox_hs_fisrt.Text) in excel file
                        'count total number of student base on first student'name
                        tx = tx + 1
                        cmth = ws.Range("A" & tx).Value
                    Loop
                    tx_rowsend = tx - 1

                    For tx = txtbox_hs_fisrt.Text To tx_rowsend     'Duyệt qua từng dòng dữ liệu trong sheet, tính từ "tx"
                        'Tìm row tương ứng trong mauNX.xlsx
                        On Error Resume Next
                        If IsNumeric(ws.Range(txtbox_dtb.Text & tx).Value) Then
                            For adr_tim_nx = 2 To capnx + 1
                                If IsNumeric(NXsheet.Range("A" & adr_tim_nx).Value) AndAlso ws.Range(txtbox_dtb.Text & tx).Value = NXsheet.Range("A" & adr_tim_nx).Value Then
                                    ws.Range(txtbox_nx.Text & tx).Value = NXsheet.Range("B" & adr_tim_nx).Value      'Nhập nhận xét vào sheet đang chọn
                                End If
                            Next
                        End If
                    Next
                Next

            End If     'Kết thúc coi điểm số bên tiểu học

            If cbox_nxtieuhoc_by_danhgia.Checked = True And cbox_nxtieuhoc_by_diem.Checked = False Then

                NXwb = xlapp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")
                NXsheet = NXwb.Worksheets("nxtieuhoc_danhgia")
                xlapp.ActiveWindow.WindowState = XlWindowState.xlMinimized
                wb.Activate()

                For Each ws In xlapp.ActiveWindow.SelectedSheets 'duyệt qua từng sheet chọn
                    tx = txtbox_hs_fisrt.Text
                    cmth = ws.Range("A" & tx).Value 'cmth: cột mã thông hiệu (kiểm tra xem là coi đã hết danh sách học sinh hay chưa)
                    Do While cmth <> ""
                        'Based on Row of first student'name (txtbox_hs_fisrt.Text) in excel file
                        'count total number of student base on first student'name
                        tx = tx + 1
                        cmth = ws.Range("A" & tx).Value
                    Loop
                    ' As in the other two modes, this stops at the last row whose column A is
                    ' non-empty, so the first blank row is not visited.
                    tx_rowsend = tx - 1

                    For tx = txtbox_hs_fisrt.Text To tx_rowsend     'Duyệt qua từng dòng dữ liệu trong sheet, tính từ "tx"
                        rd_cert = 0
                        If ws.Range(txtbox_dtb.Text & tx).Text = "H" Then
                            ' Random.Next excludes its upper bound, so H picks phrase rows 2 to 4,
                            ' T picks rows 6 to 8, and C always picks row 10.
                            rd_cert = rd.Next(2, 5)
                        End If
                        If ws.Range(txtbox_dtb.Text & tx).Text = "T" Then
                            rd_cert = rd.Next(6, 9)
                        End If
                        If ws.Range(txtbox_dtb.Text & tx).Text = "C" Then
                            rd_cert = rd.Next(10, 11)
                        End If
                        ' If the cell is not H, T or C, rd_cert stays 0 and the student gets no
                        ' comment.
                        If rd_cert > 0 Then ws.Range(txtbox_nx.Text & tx).Value = NXsheet.Range("B" & rd_cert).Value
                    Next
                Next

            End If     'Kết thúc coi đánh giá bên tiểu học

            If NXwb IsNot Nothing Then
                NXwb.Close()
            End If
            Me.Close()
            MsgBox("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", vbOKOnly, "Thông báo")

        End If
    End Sub

    Private Sub btn_dongfrm_Click(sender As Object, e As EventArgs) Handles btn_dongfrm.Click
        Me.Close()
    End Sub

End Class
