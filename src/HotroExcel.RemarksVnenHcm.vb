' Fills student comment cells in every sheet of the active workbook by looking up each row's
' numeric score in a range table read from mauNX.xlsx. Each handler asks for confirmation, opens
' the table workbook, and finds the table's end by scanning column A from row 2. It then walks
' each sheet from a fixed start row until column A is empty. A score matches a table row when it
' lies between that row's columns A and B inclusive. GetRandom is an independent helper.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel

Partial Public Class HotroExcel
    Inherits RibbonBase

    ''' <summary>
    ''' VNEN layout: data rows start at 8, the score is in J, and a match copies table columns C and
    ''' D into E and F.
    ''' </summary>
    Private Sub btn_nhanxet_VNEN_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles btn_nhanxet_VNEN.Click

        Dim apps As Application = Nothing
        Dim wb As Workbook = Nothing
        Dim ws As Worksheet = Nothing
        Dim wbNX As Workbook = Nothing
        Dim wsNX As Worksheet = Nothing

        apps = Globals.ThisAddIn.Application


        Dim i, lastrow1, lastrow2, nxRow, row As Integer
        Dim value As String
        Dim traloi, msg, style, title As String
        msg = "Chương trình sẽ nhập nhận xét HS tự động cho các file excel đang mở. Bạn có muốn tiếp tục?"
        ' vbDefaultButton2 makes No the default, so pressing Enter cancels without touching any
        ' sheet.
        style = vbYesNo + vbCritical + vbDefaultButton2
        title = "Thông báo"

        traloi = MsgBox(msg, style, title)
        If traloi = vbYes Then

            wb = apps.ActiveWorkbook

            ' The path is joined with no separator, so GetAppDataPath must return a folder path
            ' ending in one.
            wbNX = apps.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")
            apps.ActiveWindow.WindowState = XlWindowState.xlMinimized
            wsNX = wbNX.Worksheets("Sheet1")

            nxRow = 2
            ' An empty cell reads as Nothing, which VB treats as equal to "", so the scan stops at
            ' the first blank cell.
            value = wsNX.Range("A" & nxRow).Value
            Do While Not (value = "")
                nxRow = nxRow + 1
                value = wsNX.Range("A" & nxRow).Value
            Loop
            ' This is the first empty row, not the last filled one. For example, with A2 to A5
            ' filled it is 6, so the lookup also visits that blank row, and the IsNumeric checks
            ' make it match nothing.
            lastrow1 = nxRow

            For i = 1 To wb.Sheets.Count
                ws = wb.Sheets(i)
                row = 8
                value = ws.Range("A" & row).Value
                Do While Not (value = "")
                    row = row + 1
                    value = ws.Range("A" & row).Value
                Loop
                ' This is the last row from 8 down before an empty column A. The loop below runs up
                ' to and including it.
                lastrow2 = row - 1

                For row = 8 To lastrow2
                    ' From here on, a failing read or comparison is skipped and the next statement
                    ' runs; a failing If condition would run its body, so only numbers are compared.
                    On Error Resume Next
                    ' Rows with no score in column J, or text there, get no comment.
                    If IsNumeric(ws.Range("J" & row).Value) Then
                        For nxRow = 2 To lastrow1

                            ' The loop never exits early, so when ranges overlap, the last
                            ' matching table row wins. AndAlso means the score is compared only
                            ' against numeric bounds.
                            If IsNumeric(wsNX.Range("A" & nxRow).Value) AndAlso IsNumeric(wsNX.Range("B" & nxRow).Value) AndAlso (ws.Range("J" & row).Value >= wsNX.Range("A" & nxRow).Value And ws.Range("J" & row).Value <= wsNX.Range("B" & nxRow).Value) Then
                                ws.Range("E" & row).Value = wsNX.Range("C" & nxRow).Value
                                ws.Range("F" & row).Value = wsNX.Range("D" & nxRow).Value
                            End If
                        Next
                    End If
                Next

            Next
            ' The table workbook is only read, and it is closed here after every sheet is
            ' processed.
            wbNX.Close()
            MsgBox("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", MsgBoxStyle.OkOnly, "Thông báo")
        End If


    End Sub

    ''' <summary>
    ''' HCM layout: data rows start at 7, the score is in F, and a match copies only table column C
    ''' into I.
    ''' </summary>
    Private Sub btn_nhanxet_HCM_Click(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles btn_nhanxet_HCM.Click

        Dim apps As Application = Nothing
        Dim wb As Workbook = Nothing
        Dim ws As Worksheet = Nothing
        Dim wbNX As Workbook = Nothing
        Dim wsNX As Worksheet = Nothing

        apps = Globals.ThisAddIn.Application


        Dim i, lastrow1, lastrow2, nxRow, row As Integer
        Dim value As String
        Dim traloi, msg, style, title As String
        msg = "Chương trình sẽ nhập nhận xét HS tự động cho các file excel đang mở. Bạn có muốn tiếp tục?"
        style = vbYesNo + vbCritical + vbDefaultButton2
        title = "Thông báo"

        traloi = MsgBox(msg, style, title)
        If traloi = vbYes Then

            wb = apps.ActiveWorkbook

            wbNX = apps.Workbooks.Open(GetAppDataPath() & "mauNX.xlsx")
            apps.ActiveWindow.WindowState = XlWindowState.xlMinimized
            wsNX = wbNX.Worksheets("Sheet1")

            nxRow = 2
            value = wsNX.Range("A" & nxRow).Value
            Do While Not (value = "")
                nxRow = nxRow + 1
                value = wsNX.Range("A" & nxRow).Value
            Loop
            lastrow1 = nxRow

            For i = 1 To wb.Sheets.Count
                ws = wb.Sheets(i)
                row = 7
                value = ws.Range("A" & row).Value
                Do While Not (value = "")
                    row = row + 1
                    value = ws.Range("A" & row).Value
                Loop
                ' This is the last filled row from 7 down; if A7 is empty, it is 6 and the loop
                ' below does not run.
                lastrow2 = row - 1

                For row = 7 To lastrow2
                    ' This has the same skip-on-error behaviour as the VNEN handler, which is why
                    ' only numeric scores reach the comparison.
                    On Error Resume Next
                    If IsNumeric(ws.Range("F" & row).Value) Then
                        For nxRow = 2 To lastrow1

                            If IsNumeric(wsNX.Range("A" & nxRow).Value) AndAlso IsNumeric(wsNX.Range("B" & nxRow).Value) AndAlso (ws.Range("F" & row).Value >= wsNX.Range("A" & nxRow).Value And ws.Range("F" & row).Value <= wsNX.Range("B" & nxRow).Value) Then
                                ws.Range("I" & row).Value = wsNX.Range("C" & nxRow).Value
                            End If
                        Next
                    End If
                Next

            Next
            wbNX.Close()
            MsgBox("Chương trình hoàn tất. Thầy cô hãy kiểm tra lại nhé.", MsgBoxStyle.OkOnly, "Thông báo")
        End If
    End Sub

    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
        ' Static keeps one Random between calls, so rapid calls do not reseed. Max is exclusive:
        ' GetRandom(1, 10) returns 1 through 9.
        Static Generator As System.Random = New System.Random()
        Return Generator.Next(Min, Max)
    End Function
End Class
