' The host example, a stand-in for Excel itself: it opens the .xlsx files named on its command line
' (else a new workbook), loads the add-in (ThisAddIn's Startup, then its ribbon with Load) and shows
' one window: the ribbon's tab, groups and controls (a click raises Click), a Name Box that selects
' a range, the open workbooks and their sheets (Ctrl-click selects several), the active sheet's
' cells as text, and Save. Closing it raises Shutdown.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Module Host
    <STAThread>
    Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim app As New Excel.Application()
        For Each file In args
            app.Workbooks.Open(file)
        Next
        If args.Length = 0 Then app.Workbooks.Add()
        Dim addin As New Ho_tro_Excel.ThisAddIn(New Microsoft.Office.Tools.Excel.ApplicationFactory(), app)
        addin.OnStartup()
        Dim ribbons = addin.CreateRibbonObjects()
        For Each ribbon In ribbons
            ribbon.PerformLoad()
        Next
        Application.Run(New HostWindow(app, ribbons))
        addin.OnShutdown()
    End Sub
End Module

Class HostWindow
    Inherits Form
    Private ReadOnly app As Excel.Application
    Private ReadOnly books As New ListBox With {.Dock = DockStyle.Top, .Height = 80}
    Private ReadOnly sheets As New ListBox With {.Dock = DockStyle.Fill, .SelectionMode = SelectionMode.MultiExtended}
    Private ReadOnly nameBox As New TextBox With {.Width = 120}
    ''' <summary>
    ''' The grid is read-only and shows text only, where Excel lets the user type into cells. Here
    ''' the book changes only through ribbon clicks, the Name Box and Save.
    ''' </summary>
    Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Private filling As Boolean

    Sub New(app As Excel.Application, ribbons As RibbonBase())
        Me.app = app
        Text = "Excel (host example)"
        Size = New Size(1100, 700)
        Dim left As New Panel With {.Dock = DockStyle.Left, .Width = 200}
        left.Controls.Add(sheets)
        left.Controls.Add(books)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        Dim save As New Button With {.Text = "Save"}
        bar.Controls.AddRange({New Label With {.Text = "Name Box", .AutoSize = True}, nameBox, save})
        Controls.Add(grid)
        Controls.Add(left)
        Controls.Add(bar)
        Dim tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 170}
        For Each ribbon In ribbons
            For Each ribbonTab In ribbon.Tabs
                Dim page As New TabPage(ribbonTab.Label)
                Dim groups As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
                For Each group In ribbonTab.Groups
                    ' A strip per seven controls, so that wide groups wrap onto the next line.
                    Dim strip As ToolStrip = Nothing
                    For i = 0 To group.Items.Count - 1
                        If i Mod 7 = 0 Then
                            strip = New ToolStrip With {.Dock = DockStyle.None, .AutoSize = True, .GripStyle = ToolStripGripStyle.Hidden, .Visible = group.Visible}
                            If i = 0 Then strip.Items.Add(New ToolStripLabel(group.Label & ":") With {.Font = New Font(strip.Font, FontStyle.Bold)})
                            groups.Controls.Add(strip)
                        End If
                        strip.Items.Add(Item(group.Items(i), False))
                    Next
                Next
                page.Controls.Add(groups)
                tabs.TabPages.Add(page)
            Next
        Next
        Controls.Add(tabs)
        AddHandler books.SelectedIndexChanged, Sub() If Not filling AndAlso books.SelectedIndex >= 0 Then Book(books.SelectedIndex).Activate() : ShowSheet()
        AddHandler sheets.SelectedIndexChanged, AddressOf SheetsChosen
        AddHandler nameBox.KeyDown, AddressOf NameBoxKey
        AddHandler save.Click, AddressOf SaveBook
        AddHandler Activated, Sub() ShowSheet()
        ShowSheet()
    End Sub

    ''' <summary>A ribbon control as a strip item; split buttons carry their items.</summary>
    Private Function Item(control As RibbonControl, inMenu As Boolean) As ToolStripItem
        Dim result As ToolStripItem
        Dim split = TryCast(control, RibbonSplitButton)
        If split IsNot Nothing AndAlso Not inMenu Then
            Dim button As New ToolStripSplitButton(split.Label)
            AddHandler button.ButtonClick, Sub() Run(split)
            For Each child In split.Items
                button.DropDownItems.Add(Item(child, True))
            Next
            result = button
        ElseIf inMenu Then
            Dim menu As New ToolStripMenuItem(control.Label)
            If split IsNot Nothing Then
                For Each child In split.Items
                    menu.DropDownItems.Add(Item(child, True))
                Next
            End If
            AddHandler menu.Click, Sub() Run(DirectCast(control, RibbonButton))
            result = menu
        Else
            result = New ToolStripButton(control.Label)
            AddHandler result.Click, Sub() Run(DirectCast(control, RibbonButton))
        End If
        result.Name = control.Name
        result.ToolTipText = control.ScreenTip
        result.Visible = control.Visible
        result.Enabled = control.Enabled
        Return result
    End Function

    Private Sub Run(button As RibbonButton)
        Try
            button.PerformClick()
        Catch ex As Exception
            MessageBox.Show(ex.Message, button.Label, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ShowSheet()
    End Sub

    Private Function Book(index As Integer) As Excel.Workbook
        Return app.Workbooks.Cast(Of Excel.Workbook)().ElementAt(index)
    End Function

    ''' <summary>A click activates a sheet; Ctrl-click adds the others to the selected sheets.</summary>
    Private Sub SheetsChosen(sender As Object, e As EventArgs)
        If filling OrElse sheets.SelectedIndices.Count = 0 Then Return
        Dim wb = app.ActiveWorkbook
        Dim active As Excel.Worksheet = wb.ActiveSheet
        Dim chosen = sheets.SelectedIndices.Cast(Of Integer)().Select(Function(i) DirectCast(wb.Sheets(i + 1), Excel.Worksheet)).ToList()
        If chosen.Count = 1 OrElse Not chosen.Contains(active) Then chosen(0).Select()
        For Each ws In chosen.Skip(1)
            ws.Select(False)
        Next
        ShowSheet()
    End Sub

    Private Sub NameBoxKey(sender As Object, e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter Then Return
        Try
            Dim ws As Excel.Worksheet = app.ActiveWorkbook.ActiveSheet
            ws.Range(nameBox.Text).Select()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Name Box")
        End Try
    End Sub

    ''' <summary>Saves the active workbook to its file; a new one asks for a name.</summary>
    Private Sub SaveBook(sender As Object, e As EventArgs)
        Dim wb = app.ActiveWorkbook
        If wb.FullName = "" Then
            ' The dialog offers only .xlsx, where Excel's Save As offers other formats too.
            Using dialog As New SaveFileDialog With {.Filter = "Excel (*.xlsx)|*.xlsx", .FileName = wb.Name & ".xlsx"}
                If dialog.ShowDialog() <> DialogResult.OK Then Return
                wb.FullName = dialog.FileName
            End Using
        End If
        wb.Save()
        ShowSheet()
    End Sub

    ''' <summary>Lists the workbooks and sheets and shows the active sheet's used cells as text.</summary>
    Private Sub ShowSheet()
        filling = True
        books.Items.Clear()
        sheets.Items.Clear()
        grid.Columns.Clear()
        Dim wb = app.ActiveWorkbook
        For Each b As Excel.Workbook In app.Workbooks
            books.Items.Add(b.Name)
        Next
        If wb IsNot Nothing Then
            books.SelectedItem = wb.Name
            Dim selected = app.ActiveWindow.SelectedSheets.Cast(Of Excel.Worksheet)().ToList()
            For Each ws As Excel.Worksheet In wb.Sheets
                Dim i = sheets.Items.Add(ws.Name)
                If selected.Contains(ws) Then sheets.SetSelected(i, True)
            Next
            Dim sheet As Excel.Worksheet = wb.ActiveSheet
            Dim used As Excel.Range = sheet.UsedRange
            ' Unlike Excel, the grid always starts at A1 and stops at row 500 and column 60. The
            ' last row comes from the used block's size: B3:D7 has Count 15 over 3 columns, so 3 +
            ' 5 − 1 = 7.
            Dim lastRow = Math.Min(used.Row + used.Count \ used.Columns.Count - 1, 500)
            For c = 1 To Math.Min(used.Column + used.Columns.Count - 1, 60)
                grid.Columns.Add("c" & c, ClosedXML.Excel.XLHelper.GetColumnLetterFromNumber(c))
            Next
            For r = 1 To lastRow
                Dim values = Enumerable.Range(1, grid.Columns.Count).Select(Function(c) CObj(sheet.Cells(r, c).Text)).ToArray()
                grid.Rows(grid.Rows.Add(values)).HeaderCell.Value = CStr(r)
            Next
        End If
        filling = False
    End Sub
End Class
