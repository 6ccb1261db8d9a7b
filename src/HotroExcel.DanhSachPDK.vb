' Two ribbon button handlers. Each asks for a workbook, copies column blocks from its first sheet
' into the THONGTINCB sheet of the active workbook, centres a fixed block there and sorts the
' copied rows. Source rows start at row 5 and end at the last filled cell of column A; they land
' from row 3 down. The handlers differ only in the sort: the first sorts on column B, the second
' on column E and then D. Both then save and close the chosen workbook and show a message.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows.Forms


Imports System.Data
Imports System.Data.OleDb
Imports System.Management


Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class HotroExcel
    Inherits RibbonBase

    Private Sub btn_trichxuat_danhsach_PDK_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_trichxuat_danhsach_PDK.Click
        Dim AppExcel As Excel.Application = Nothing
        AppExcel = Globals.ThisAddIn.Application
        Dim ActiveBook As Excel.Workbook = AppExcel.ActiveWorkbook

        ' The active workbook must have a sheet with this name, or the lookup fails before any
        ' file is asked for.
        Dim ws_THONGTINCB As Excel.Worksheet = ActiveBook.Sheets("THONGTINCB")

        Dim wb_DSPDK As Excel.Workbook
        Dim ws_DSPDK As Excel.Worksheet


        Dim sourceFileName As String = ""
        sourceFileName = AppExcel.GetOpenFilename(,, "Chọn file DanhsachPDK.xls")
        ' GetOpenFilename returns False on cancel, and then nothing is done.
        If sourceFileName = "False" Then Exit Sub
        wb_DSPDK = AppExcel.Workbooks.Open(sourceFileName)

        ' Only the first sheet of the chosen workbook is read, whatever its name.
        ws_DSPDK = wb_DSPDK.Sheets(1)
        Dim lngLast As Integer
        ' Jumps up from the bottom row of column A to the last non-empty cell. Rows 5..lngLast
        ' land at rows 3..lngLast-2 on THONGTINCB; for example, lngLast = 104 puts 100 rows in
        ' rows 3..102.
        lngLast = ws_DSPDK.Range("A" & ws_DSPDK.Rows.Count).End(Excel.XlDirection.xlUp).Row

        ' The blocks are laid side by side from C to AC: D:E to C:D, AI to E, F:J to F:J, L to K,
        ' O to L, Q:S to M:O, U:V to P:Q, AM to R, the nine columns AT:BB to S:AA, and BN:BO to
        ' AB:AC. Column B is not written here.
        ws_DSPDK.Range("D5:E" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("C3"))
        ws_DSPDK.Range("AI5:AI" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("E3"))
        ws_DSPDK.Range("F5:J" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("F3"))
        ws_DSPDK.Range("L5:L" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("K3"))
        ws_DSPDK.Range("O5:O" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("L3"))
        ws_DSPDK.Range("Q5:S" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("M3"))
        ws_DSPDK.Range("U5:V" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("P3"))
        ws_DSPDK.Range("AM5:AM" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("R3"))
        ws_DSPDK.Range("AT5:BB" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("S3"))
        ws_DSPDK.Range("BN5:BO" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("AB3"))


        ' This fixed block is formatted whatever the row count, so it covers at most rows 3..2881.
        ws_THONGTINCB.Range("D3:AH2881").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        ws_THONGTINCB.Range("D3:AH2881").VerticalAlignment = Excel.XlHAlign.xlHAlignCenter

        ' Fields of an earlier sort stay on the sheet until cleared, and would be applied first.
        ws_THONGTINCB.Sort.SortFields.Clear()
        With ws_THONGTINCB.Sort
            ' The key ends at lngLast-2, the last row filled by the copies above, so it matches
            ' the sort range.
            .SortFields.Add(Key:=ws_THONGTINCB.Range("B3:B" & lngLast - 2),
                       Order:=Excel.XlSortOrder.xlAscending)
            ' The range starts at column B, so whole rows from B to AH move together with their
            ' key in B.
            .SetRange(ws_THONGTINCB.Range("B3:AH" & lngLast - 2))
            .Header = Excel.XlYesNoGuess.xlNo
            .SortMethod = Excel.XlSortMethod.xlPinYin
            .Apply()
        End With
        ' Saving first leaves no unsaved changes, so Close does not prompt.
        wb_DSPDK.Save()
        wb_DSPDK.Close()

        ' Brings THONGTINCB into view once the source workbook is closed.
        ActiveBook.Sheets("THONGTINCB").Select
        MsgBox("Đã hoàn tất trích xuất thông tin từ file DanhsachPDK.xls, thầy cô hãy kiểm tra lại", MsgBoxStyle.OkOnly, "Thông báo")
 
    End Sub

    ''' <summary>
    ''' Same steps as the handler above, apart from the sort, so any change to the column mapping
    ''' must be made in both.
    ''' </summary>
    Private Sub btn_trichxuat_DanhsachPDK_xeptheolop_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btn_trichxuat_DanhsachPDK_xeptheolop.Click
        Dim AppExcel As Excel.Application = Nothing
        AppExcel = Globals.ThisAddIn.Application
        Dim ActiveBook As Excel.Workbook = AppExcel.ActiveWorkbook

        Dim ws_THONGTINCB As Excel.Worksheet = ActiveBook.Sheets("THONGTINCB")

        Dim wb_DSPDK As Excel.Workbook
        Dim ws_DSPDK As Excel.Worksheet


        Dim sourceFileName As String = ""
        sourceFileName = AppExcel.GetOpenFilename(,, "Chọn file DanhsachPDK.xls")
        ' GetOpenFilename returns False on cancel, and then nothing is done.
        If sourceFileName = "False" Then Exit Sub
        wb_DSPDK = AppExcel.Workbooks.Open(sourceFileName)

        ws_DSPDK = wb_DSPDK.Sheets(1)
        Dim lngLast As Integer
        ' Same last-row rule as above: THONGTINCB rows 3..lngLast-2 hold the copied data.
        lngLast = ws_DSPDK.Range("A" & ws_DSPDK.Rows.Count).End(Excel.XlDirection.xlUp).Row

        ws_DSPDK.Range("D5:E" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("C3"))
        ws_DSPDK.Range("AI5:AI" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("E3"))
        ws_DSPDK.Range("F5:J" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("F3"))
        ws_DSPDK.Range("L5:L" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("K3"))
        ws_DSPDK.Range("O5:O" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("L3"))
        ws_DSPDK.Range("Q5:S" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("M3"))
        ws_DSPDK.Range("U5:V" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("P3"))
        ws_DSPDK.Range("AM5:AM" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("R3"))
        ws_DSPDK.Range("AT5:BB" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("S3"))
        ws_DSPDK.Range("BN5:BO" & lngLast).Copy(Destination:=ws_THONGTINCB.Range("AB3"))

        ws_THONGTINCB.Range("D3:AH2881").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
        ws_THONGTINCB.Range("D3:AH2881").VerticalAlignment = Excel.XlHAlign.xlHAlignCenter

        ' Range.Sort takes its keys directly, so no sort fields stored on the sheet are used here.
        With ws_THONGTINCB.Range("B3:AH" & lngLast - 2)
            ' Columns are counted from B, so Columns(4) is E (copied from AI) and Columns(3) is D.
            ' Row 3 is sorted as data, as in the button above.
            .Sort(key1:=.Columns(4), order1:=Excel.XlSortOrder.xlAscending, key2:=.Columns(3), Type:=Type.Missing,
            order2:=Excel.XlSortOrder.xlAscending, key3:=Type.Missing, order3:=Excel.XlSortOrder.xlAscending,
            header:=Excel.XlYesNoGuess.xlNo, OrderCustom:=Type.Missing, MatchCase:=Type.Missing,
            orientation:=Excel.XlSortOrientation.xlSortColumns, SortMethod:=Excel.XlSortMethod.xlPinYin)
        End With

        ' As above, saving before Close avoids the unsaved-changes prompt.
        wb_DSPDK.Save()
        wb_DSPDK.Close()

        ActiveBook.Sheets("THONGTINCB").Select
        MsgBox("Đã hoàn tất trích xuất thông tin từ file DanhsachPDK.xls, thầy cô hãy kiểm tra lại", MsgBoxStyle.OkOnly, "Thông báo")
 
    End Sub 
End Class
