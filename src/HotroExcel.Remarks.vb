' Ribbon handlers that manage a remark template stored as mauNX.xlsx in the folder from
' GetAppDataPath() and use it to fill remarks into the active workbook. One handler only opens the
' template so the user can edit and save it. The other two open the template and read its rows as
' a lower bound in A, an upper bound in B and remark text in C. For every sheet of the active
' workbook they walk the student rows until column A is blank, and write the matching remark
' beside each numeric score. Then they close the template.
Imports System.Deployment.Application
Imports Microsoft.Office.Tools.Ribbon
Imports System.IO
Imports Microsoft.VisualBasic
Imports Excel = Microsoft.Office.Interop.Excel

Imports System.Management
Imports System.Security.Cryptography

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub btn_suaNX_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs)
        Dim xlapp As Excel.Application = Nothing
        Dim xlbook1 As Excel.Workbook = Nothing

        xlapp = Globals.ThisAddIn.Application
        ' GetAppDataPath() is joined directly to the file name, so it must end with a path
        ' separator. The workbook is left open for the user to edit and save.
        xlbook1 = xlapp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")

        xlapp.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized

        MsgBox("Thầy (cô) chỉnh sửa nhận xét rồi lưu lại file mẫu để sử dụng cho các lần tiếp theo.", vbOKOnly, "Thông báo")

    End Sub

    Private Sub btn_nhap_NXHS_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_nhap_NXHS.Click
        Dim xlapp As Excel.Application = Nothing
        Dim xlbook As Excel.Workbook = Nothing
        Dim xlsheet As Excel.Worksheet = Nothing
        Dim xlbook1 As Excel.Workbook = Nothing
        Dim xlsheet1 As Excel.Worksheet = Nothing
        Dim i, j, k As Integer
        Dim h As String
        Dim x As Integer

        xlapp = Globals.ThisAddIn.Application
        Dim traloi As String
        Dim msg As String
        Dim style As String
        Dim title As String
        msg = "Chương trình sẽ nhập nhận xét HS tự động cho các file excel đang mở. Bạn có muốn tiếp tục?"
        ' No is the default button, so pressing Enter answers No.
        style = vbYesNo + vbCritical + vbDefaultButton2
        title = "Thông báo"

        traloi = MsgBox(msg, style, title)

        If traloi = vbYes Then

            ' The active workbook is captured before the template is opened, because opening the
            ' template makes it the active workbook.
            xlbook = xlapp.ActiveWorkbook

            xlbook1 = xlapp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")

            ' ActiveWindow is now the template's window, so the template is minimized and the
            ' target workbook stays in view.
            xlapp.ActiveWindow.WindowState = Excel.XlWindowState.xlMinimized

            xlsheet1 = xlbook1.Worksheets("Sheet1")
            Dim r As Integer
            Dim stt As String
            ' r is the last filled row in column A minus one, so the loop over k from 2 to r + 1
            ' covers every template row. For example, if the last filled row is 6, then r is 5 and
            ' k runs from 2 to 6.
            r = xlsheet1.Range("A" & xlsheet1.Rows.Count).End(Excel.XlDirection.xlUp).Row - 1
            For x = 1 To xlbook.Sheets.Count
                xlsheet = xlbook.Sheets(x)
                ' Student rows start at row 7. The scan stops at the first blank cell in column A,
                ' and j is the last filled row. If A7 is blank, j is 6 and the loop below does not
                ' run.
                i = 7

                stt = xlsheet.Range("A" & i).Value
                Do While (stt <> "")
                    i += 1
                    stt = xlsheet.Range("A" & i).Value
                Loop
                j = i - 1

                For i = 7 To j
                    ' A failed comparison or assignment skips that statement and the loop goes on;
                    ' this stays in force for the rest of the procedure. A failed If condition
                    ' would run its body, so only numbers are compared.
                    On Error Resume Next
                        If IsNumeric(xlsheet.Range("AA" & i).Value) Then
                            ' The loop never exits early, so when ranges overlap, the last
                            ' matching template row decides the remark.
                            For k = 2 To r + 1
                                ' Both bounds are inclusive. For example, a score of 7 matches a
                                ' row with A = 5 and B = 7. Template rows with a non-numeric bound
                                ' are skipped.
                                If IsNumeric(xlsheet1.Range("A" & k).Value) AndAlso IsNumeric(xlsheet1.Range("B" & k).Value) AndAlso (xlsheet.Range("AA" & i).Value >= xlsheet1.Range("A" & k).Value And xlsheet.Range("AA" & i).Value <= xlsheet1.Range("B" & k).Value) Then
                                    xlsheet.Range("AE" & i).Value = xlsheet1.Range("C" & k).Value
                                End If
                            Next k
                        End If
                Next i
            Next x

            ' Only the template is closed. The filled workbook stays open and unsaved for the user
            ' to check.
            xlbook1.Close()

            MsgBox("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", vbOKOnly, "Thông báo")

        End If

    End Sub

    Private Sub btn_tacgia_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_tacgia.Click
        Dim f1 As Frm_tacgia
        ' The form is shown modeless. Clearing f1 only drops the local reference.
        f1 = New Frm_tacgia
        f1.Show()
        f1 = Nothing
    End Sub

    Private Sub btn_nhanxet_VnEdu_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles btn_nhanxet_VnEdu.Click
        Dim xlapp As Excel.Application = Nothing
        Dim xlbook As Excel.Workbook = Nothing
        Dim xlsheet As Excel.Worksheet = Nothing
        Dim xlbook1 As Excel.Workbook = Nothing
        Dim xlsheet1 As Excel.Worksheet = Nothing
        Dim i, j, k As Integer
        Dim h As String
        Dim x As Integer

        xlapp = Globals.ThisAddIn.Application
        Dim traloi As String
        Dim msg As String
        Dim style As String
        Dim title As String
        msg = "Chương trình sẽ nhập nhận xét HS tự động cho các file excel đang mở. Bạn có muốn tiếp tục?"
        style = vbYesNo + vbCritical + vbDefaultButton2
        title = "Thông báo"
        Dim vnedu As String
        Dim vnedu2 As String
        Dim r As Integer
        Dim stt As String

        traloi = MsgBox(msg, style, title)

        If traloi = vbYes Then
            xlbook = xlapp.ActiveWorkbook

            xlbook1 = xlapp.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")

            xlapp.ActiveWindow.WindowState = Excel.XlWindowState.xlMinimized

            xlsheet1 = xlbook1.Worksheets("Sheet1")
            i = 2
            stt = xlsheet1.Range("A" & i).Value
            Do While (stt <> "")
                i += 1
                stt = xlsheet1.Range("A" & i).Value
            Loop
            ' Unlike the other handler, r stops at the first blank cell in column A from row 2
            ' onward. For example, if A2 to A5 are filled, r is 6. That blank row then fails
            ' IsNumeric in the loop and is skipped.
            r = i
            For x = 1 To xlbook.Sheets.Count

                xlsheet = xlbook.Sheets(x)
                vnedu = "K"
                vnedu2 = "L"
                If xlsheet.Range("J" & 6).Value = "Nhận xét" Then
                    vnedu = "I"
                    vnedu2 = "J"
                End If
                If xlsheet.Range("K" & 6).Value = "Nhận xét" Then
                    vnedu = "J"
                    vnedu2 = "K"
                End If
                ' In these sheets student rows start at row 8 rather than row 7.
                i = 8

                stt = xlsheet.Range("A" & i).Value
                Do While (stt <> "")
                    i += 1
                    stt = xlsheet.Range("A" & i).Value
                Loop
                j = i - 1

                For i = 8 To j
                    On Error Resume Next
                    If IsNumeric(xlsheet.Range(vnedu & i).Value) Then
                        For k = 2 To r
                            If IsNumeric(xlsheet1.Range("A" & k).Value) AndAlso IsNumeric(xlsheet1.Range("B" & k).Value) AndAlso (xlsheet.Range(vnedu & i).Value >= xlsheet1.Range("A" & k).Value And xlsheet.Range(vnedu & i).Value <= xlsheet1.Range("B" & k).Value) Then
                                xlsheet.Range(vnedu2 & i).Value = xlsheet1.Range("C" & k).Value
                            End If
                        Next k
                    End If
                Next i
            Next x

            xlbook1.Close()

            MsgBox("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", vbOKOnly, "Thông báo")

        End If


    End Sub

End Class
