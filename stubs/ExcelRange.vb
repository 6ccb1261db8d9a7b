' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): a range of cells over a
' ClosedXML sheet. Values, formulas, formats, copy and paste, sorting, filters, fills and the
' cell formats behave as Excel's do for what the add-in asks of them.
Imports System.IO
Imports System.Text.RegularExpressions
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel
    Friend Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>Cells taken by Copy() or Cut(), as they were at that moment.</summary>
    Friend Class ClipData
        Friend Source As Range
        Friend IsCut As Boolean
        Friend Cells(,) As CellCopy
    End Class

    Friend Class CellCopy
        Friend FormulaR1C1 As String
        Friend Value As XLCellValue
        Friend Style As IXLStyle
    End Class

    Public Class Range
        Implements IEnumerable
        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxColumn As Integer = 16384
        Friend ReadOnly Ws As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Private ReadOnly kind As RangeKind

        Friend Sub New(ws As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional kind As RangeKind = RangeKind.Cells)
            Me.Ws = ws
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2)
            Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
            Me.kind = kind
        End Sub

        Friend Shared Function Parse(ws As Worksheet, address As String) As Range
            Dim a = address.Replace("$", "").ToUpperInvariant()
            Dim m = Regex.Match(a, "^([A-Z]+):([A-Z]+)$")
            If m.Success Then Return New Range(ws, 1, XLHelper.GetColumnNumberFromLetter(m.Groups(1).Value), MaxRow, XLHelper.GetColumnNumberFromLetter(m.Groups(2).Value), RangeKind.Columns)
            m = Regex.Match(a, "^(\d+):(\d+)$")
            If m.Success Then Return New Range(ws, CInt(m.Groups(1).Value), 1, CInt(m.Groups(2).Value), MaxColumn, RangeKind.Rows)
            Dim parts = a.Split(":"c)
            Dim first = ws.Sheet.Cell(parts(0)).Address
            Dim last = ws.Sheet.Cell(parts(parts.Length - 1)).Address
            Return New Range(ws, first.RowNumber, first.ColumnNumber, last.RowNumber, last.ColumnNumber)
        End Function

        Friend ReadOnly Property XL As IXLRange
            Get
                Return Ws.Sheet.Range(R1, C1, R2, C2)
            End Get
        End Property

        Private ReadOnly Property First As IXLCell
            Get
                Return Ws.Sheet.Cell(R1, C1)
            End Get
        End Property

        ''' <summary>The last row and column to visit: whole rows, columns or sheets stop at the used range.</summary>
        Private ReadOnly Property LastUsedRow As Integer
            Get
                Return If(R2 = MaxRow, Math.Max(R1, Ws.UsedRange.R2), R2)
            End Get
        End Property

        Private ReadOnly Property LastUsedColumn As Integer
            Get
                Return If(C2 = MaxColumn, Math.Max(C1, Ws.UsedRange.C2), C2)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If kind = RangeKind.Rows Then Return R2 - R1 + 1
                If kind = RangeKind.Columns Then Return C2 - C1 + 1
                Return (R2 - R1 + 1) * (C2 - C1 + 1)
            End Get
        End Property

        ''' <summary>The n-th column of the range.</summary>
        Public ReadOnly Property Columns(Optional index As Object = Nothing) As Range
            Get
                If index Is Nothing Then Return New Range(Ws, R1, C1, R2, C2, RangeKind.Columns)
                Return New Range(Ws, R1, C1 + CInt(index) - 1, R2, C1 + CInt(index) - 1)
            End Get
        End Property

        Public Function Offset(Optional RowOffset As Object = 0, Optional ColumnOffset As Object = 0) As Range
            Return New Range(Ws, R1 + CInt(RowOffset), C1 + CInt(ColumnOffset), R2 + CInt(RowOffset), C2 + CInt(ColumnOffset), kind)
        End Function

        ''' <summary>Each cell, row by row.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Excel's For Each over a range from Rows or Columns yields whole rows or columns;
            ' this stub always yields single cells, whatever the range's kind.
            Dim cells As New List(Of Range)
            For r = R1 To LastUsedRow
                For c = C1 To LastUsedColumn
                    cells.Add(New Range(Ws, r, c, r, c))
                Next
            Next
            Return cells.GetEnumerator()
        End Function

        ' ---- values ----

        Friend Shared Function ToObject(v As XLCellValue) As Object
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case XLDataType.TimeSpan : Return v.GetTimeSpan().TotalDays
                Case XLDataType.Error : Return v.ToString()
                Case Else : Return v.GetText()
            End Select
        End Function

        Private Shared Sub SetCell(cell As IXLCell, value As Object)
            If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                cell.Clear(XLClearOptions.Contents)
            ElseIf TypeOf value Is String Then
                Dim s = CStr(value), number As Double
                If s.StartsWith("=") Then
                    cell.FormulaA1 = s.Substring(1)
                ElseIf s.StartsWith("'") Then
                    cell.Value = s.Substring(1)
                ElseIf Double.TryParse(s, Globalization.NumberStyles.Float, Nothing, number) AndAlso Not Double.IsNaN(number) AndAlso Not Double.IsInfinity(number) Then
                    cell.Value = number
                Else
                    cell.Value = s
                End If
            ElseIf TypeOf value Is Boolean Then
                cell.Value = CBool(value)
            ElseIf TypeOf value Is Date Then
                cell.Value = CDate(value)
            Else
                ' An array given as the value reaches CDbl here and throws, while Excel spreads an
                ' array over the range's cells.
                cell.Value = CDbl(value)
            End If
        End Sub

        ''' <summary>
        ''' Nothing for an empty cell, Double, String, Boolean or Date. Setting a string that starts
        ''' with "=" sets a formula (shifted for each cell of a larger range), "'" keeps the rest as
        ''' text, "" empties; one that reads as a number is stored as one, as typed input is; one
        ''' value fills every cell.
        ''' </summary>
        Public Property Value As Object
            Get
                ' For a range of several cells Excel's Value returns a two-dimensional array; this
                ' stub returns only the first cell's value, and an error cell gives its text
                ' rather than an error code.
                Return ToObject(First.Value)
            End Get
            Set(value As Object)
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    If Count > 1 Then XL.Clear(XLClearOptions.Contents) Else First.Clear(XLClearOptions.Contents)
                    Return
                End If
                SetCell(First, value)
                Dim formula = If(First.HasFormula, First.FormulaR1C1, Nothing)
                For r = R1 To R2
                    For c = C1 To C2
                        If r = R1 AndAlso c = C1 Then Continue For
                        If formula IsNot Nothing Then Ws.Sheet.Cell(r, c).FormulaR1C1 = formula Else SetCell(Ws.Sheet.Cell(r, c), value)
                    Next
                Next
            End Set
        End Property

        ''' <summary>What the cell shows, "" when empty.</summary>
        Public ReadOnly Property Text As String
            Get
                Return First.GetFormattedString()
            End Get
        End Property

        Public ReadOnly Property HasFormula As Boolean
            Get
                Return First.HasFormula
            End Get
        End Property

        ''' <summary>From this cell up to the last non-empty cell of the column (row 1 if none).</summary>
        Public Function [End](Direction As XlDirection) As Range
            ' Direction is ignored: the search always runs up the column, as xlUp does in Excel,
            ' where xlDown, xlToLeft and xlToRight move the other ways.
            Dim filled = Ws.Sheet.Column(C1).CellsUsed(XLCellsUsedOptions.Contents).Select(Function(cell) cell.Address.RowNumber).ToList()
            Dim r = R1
            If filled.Contains(r) AndAlso filled.Contains(r - 1) Then
                While filled.Contains(r - 1)
                    r -= 1
                End While
            Else
                r = filled.Where(Function(x) x < R1).DefaultIfEmpty(1).Max()
            End If
            Return New Range(Ws, r, C1, r, C1)
        End Function

        Public Sub [Select]()
            Ws.Select()
            Ws.SelectedRange = Me
            Ws.ActiveCellRange = New Range(Ws, R1, C1, R1, C1)
        End Sub

        ' ---- copy and paste ----

        Private Function Snapshot(isCut As Boolean) As ClipData
            Dim lastRow = LastUsedRow, lastCol = LastUsedColumn
            Dim data As New ClipData With {.Source = New Range(Ws, R1, C1, lastRow, lastCol), .IsCut = isCut}
            ReDim data.Cells(lastRow - R1, lastCol - C1)
            For r = R1 To lastRow
                For c = C1 To lastCol
                    Dim cell = Ws.Sheet.Cell(r, c)
                    data.Cells(r - R1, c - C1) = New CellCopy With {.FormulaR1C1 = If(cell.HasFormula, cell.FormulaR1C1, Nothing), .Value = cell.Value, .Style = cell.Style}
                Next
            Next
            Return data
        End Function

        Private Shared Sub PasteTo(data As ClipData, ws As Worksheet, row As Integer, col As Integer, valuesOnly As Boolean)
            For r = 0 To data.Cells.GetUpperBound(0)
                For c = 0 To data.Cells.GetUpperBound(1)
                    PasteCell(data.Cells(r, c), ws.Sheet.Cell(row + r, col + c), valuesOnly)
                Next
            Next
        End Sub

        Private Shared Sub PasteCell(src As CellCopy, target As IXLCell, valuesOnly As Boolean)
            If Not valuesOnly Then target.Style = src.Style
            If src.FormulaR1C1 IsNot Nothing AndAlso Not valuesOnly Then
                target.FormulaR1C1 = src.FormulaR1C1
            ElseIf src.Value.Type = XLDataType.Blank Then
                target.Clear(XLClearOptions.Contents)
            Else
                target.Value = src.Value
            End If
        End Sub

        ''' <summary>With a destination, values, formulas (shifted) and formats go there; else they wait for a paste.</summary>
        Public Sub Copy(Optional Destination As Object = Nothing)
            Dim data = Snapshot(False)
            If Destination Is Nothing Then
                Ws.Book.App.Clip = data
                Return
            End If
            Dim dest = DirectCast(Destination, Range)
            If data.Cells.Length = 1 Then
                For r = dest.R1 To dest.R2
                    For c = dest.C1 To dest.C2
                        PasteCell(data.Cells(0, 0), dest.Ws.Sheet.Cell(r, c), False)
                    Next
                Next
            Else
                PasteTo(data, dest.Ws, dest.R1, dest.C1, False)
            End If
        End Sub

        Public Sub Cut(Optional Destination As Object = Nothing)
            ' Destination is ignored: Excel's Cut with a destination moves the cells at once,
            ' while here the cells are only held in Clip.
            Ws.Book.App.Clip = Snapshot(True)
        End Sub

        Public Sub PasteSpecial(Optional Paste As XlPasteType = XlPasteType.xlPasteAll, Optional Operation As Object = Nothing,
                                Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing)
            ' Operation, SkipBlanks and Transpose are ignored, and any paste type other than
            ' xlPasteValues pastes everything, unlike Excel, which honours each of them.
            PasteTo(Ws.Book.App.Clip, Ws, R1, C1, Paste = XlPasteType.xlPasteValues)
        End Sub

        ''' <summary>Copies the first row down to the rest of the destination, formulas shifted.</summary>
        Public Sub AutoFill(Destination As Range, Optional Type As Object = Nothing)
            ' Type is ignored and the first row is repeated as it is, so a series Excel would
            ' continue (1 and 2 going on to 3 and 4) is copied instead; Destination's columns are
            ' not used either.
            Dim data = New Range(Ws, R1, C1, R1, C2).Snapshot(False)
            For r = R1 + 1 To Destination.R2
                PasteTo(data, Ws, r, C1, False)
            Next
        End Sub

        ''' <summary>Whole columns or rows are inserted here; after a Cut the cut cells move here instead.</summary>
        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            Dim clip = Ws.Book.App.Clip
            If kind = RangeKind.Columns Then
                If clip IsNot Nothing AndAlso clip.IsCut AndAlso clip.Source.Ws Is Ws Then
                    Dim width = clip.Source.C2 - clip.Source.C1 + 1
                    Ws.Sheet.Column(C1).InsertColumnsBefore(width)
                    PasteTo(clip, Ws, clip.Source.R1, C1, False)
                    Dim moved = If(clip.Source.C1 >= C1, clip.Source.C1 + width, clip.Source.C1)
                    Ws.Sheet.Columns(moved, moved + width - 1).Delete()
                    Ws.Book.App.Clip = Nothing
                Else
                    Ws.Sheet.Column(C1).InsertColumnsBefore(C2 - C1 + 1)
                End If
            Else
                ' Shift and CopyOrigin are ignored and a plain cell range inserts whole rows here,
                ' whereas Excel shifts only the range's own cells down or right.
                Ws.Sheet.Row(R1).InsertRowsAbove(R2 - R1 + 1)
            End If
        End Sub

        Public Sub Delete(Optional Shift As Object = Nothing)
            If kind = RangeKind.Columns Then
                Ws.Sheet.Columns(C1, C2).Delete()
            ElseIf kind = RangeKind.Rows Then
                Ws.Sheet.Rows(R1, R2).Delete()
            Else
                ' Shift is ignored: cells always move up, even where Excel would shift them left
                ' for xlShiftToLeft.
                XL.Delete(XLShiftDeletedCells.ShiftCellsUp)
            End If
        End Sub

        Public Sub Clear()
            XL.Clear()
        End Sub

        Public Sub UnMerge()
            XL.Unmerge()
        End Sub

        ''' <summary>Replaces What inside each cell's contents (any case); a cell left empty is cleared.</summary>
        Public Function Replace(What As Object, Replacement As Object) As Boolean
            Dim found = False
            For Each cell In XL.CellsUsed(XLCellsUsedOptions.Contents).ToList()
                ' Formula cells are skipped, whereas Excel's Replace also changes text inside
                ' formulas.
                If cell.HasFormula Then Continue For
                Dim shown = If(cell.Value.Type = XLDataType.Boolean, cell.Value.GetBoolean().ToString().ToUpperInvariant(), cell.GetString())
                If shown.IndexOf(CStr(What), StringComparison.OrdinalIgnoreCase) < 0 Then Continue For
                found = True
                SetCell(cell, Regex.Replace(shown, Regex.Escape(CStr(What)), CStr(Replacement).Replace("$", "$$"), RegexOptions.IgnoreCase))
            Next
            Return found
        End Function

        ' ---- formats ----

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(XL)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(XL)
            End Get
        End Property

        Private Shared Function Align(value As Object) As XLAlignmentHorizontalValues
            Select Case CInt(value)
                Case XlHAlign.xlHAlignCenter : Return XLAlignmentHorizontalValues.Center
                Case XlHAlign.xlHAlignLeft : Return XLAlignmentHorizontalValues.Left
                Case XlHAlign.xlHAlignRight : Return XLAlignmentHorizontalValues.Right
                Case Else : Return XLAlignmentHorizontalValues.General
            End Select
        End Function

        Public Property HorizontalAlignment As Object
            Get
                ' Any alignment other than centre reads back as 1 (xlGeneral), unlike Excel, which
                ' gives the left or right value that is set.
                Return If(First.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center, XlHAlign.xlHAlignCenter, CObj(1))
            End Get
            Set(value As Object)
                XL.Style.Alignment.Horizontal = Align(value)
            End Set
        End Property

        ''' <summary>Excel's centre (-4108) centres vertically too.</summary>
        Public WriteOnly Property VerticalAlignment As Object
            Set(value As Object)
                XL.Style.Alignment.Vertical = If(CInt(value) = XlHAlign.xlHAlignCenter, XLAlignmentVerticalValues.Center, XLAlignmentVerticalValues.Bottom)
            End Set
        End Property

        Public WriteOnly Property RowHeight As Double
            Set(value As Double)
                For r = R1 To LastUsedRow
                    Ws.Sheet.Row(r).Height = value
                Next
            End Set
        End Property

        Public WriteOnly Property ColumnWidth As Double
            Set(value As Double)
                For c = C1 To C2
                    Ws.Sheet.Column(c).Width = value
                Next
            End Set
        End Property

        ' ---- sort and filter ----

        ''' <summary>Text sorts by the current culture after numbers; empty cells go last either way.</summary>
        Private Shared Function CompareValues(a As XLCellValue, b As XLCellValue) As Integer
            Dim rank = Function(v As XLCellValue) If(v.Type = XLDataType.Number OrElse v.Type = XLDataType.DateTime, 0,
                                                  If(v.Type = XLDataType.Text, 1, If(v.Type = XLDataType.Boolean, 2, 3)))
            If rank(a) <> rank(b) Then Return rank(a).CompareTo(rank(b))
            Select Case a.Type
                Case XLDataType.Number : Return a.GetNumber().CompareTo(b.GetNumber())
                Case XLDataType.DateTime : Return a.GetDateTime().CompareTo(b.GetDateTime())
                Case XLDataType.Text : Return String.Compare(a.GetText(), b.GetText(), StringComparison.CurrentCultureIgnoreCase)
                Case XLDataType.Boolean : Return a.GetBoolean().CompareTo(b.GetBoolean())
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>Reorders whole rows of the range by the key columns in turn.</summary>
        Friend Sub SortRows(keys As List(Of (Column As Integer, Descending As Boolean)), header As XlYesNoGuess)
            Dim top = R1
            If header = XlYesNoGuess.xlYes OrElse (header = XlYesNoGuess.xlGuess AndAlso LooksLikeHeader()) Then top += 1
            Dim bottom = Math.Min(R2, Ws.UsedRange.R2)
            If bottom <= top Then Return
            Dim rows = New Range(Ws, top, C1, bottom, C2).Snapshot(False)
            Dim order = Enumerable.Range(0, bottom - top + 1).ToList()
            Dim keyOf = Function(i As Integer, col As Integer) rows.Cells(i, col - C1).Value
            order.Sort(Function(x, y)
                           For Each k In keys
                               Dim a = keyOf(x, k.Column), b = keyOf(y, k.Column)
                               If a.Type = XLDataType.Blank OrElse b.Type = XLDataType.Blank Then
                                   If a.Type <> b.Type Then Return If(a.Type = XLDataType.Blank, 1, -1)
                                   Continue For
                               End If
                               Dim result = CompareValues(a, b)
                               If result <> 0 Then Return If(k.Descending, -result, result)
                           Next
                           Return x.CompareTo(y)
                       End Function)
            For i = 0 To order.Count - 1
                For c = 0 To C2 - C1
                    PasteCell(rows.Cells(order(i), c), Ws.Sheet.Cell(top + i, C1 + c), False)
                Next
            Next
        End Sub

        ''' <summary>The first row is text (or empty) over a row that holds other kinds of data.</summary>
        Private Function LooksLikeHeader() As Boolean
            Dim firstRow = Enumerable.Range(C1, C2 - C1 + 1).Select(Function(c) Ws.Sheet.Cell(R1, c).Value).ToList()
            Dim nextRow = Enumerable.Range(C1, C2 - C1 + 1).Select(Function(c) Ws.Sheet.Cell(R1 + 1, c).Value).ToList()
            Return firstRow.All(Function(v) v.Type = XLDataType.Text OrElse v.Type = XLDataType.Blank) AndAlso
                   nextRow.Any(Function(v) v.Type <> XLDataType.Text AndAlso v.Type <> XLDataType.Blank)
        End Function

        Public Sub Sort(Optional Key1 As Object = Nothing, Optional Order1 As XlSortOrder = XlSortOrder.xlAscending,
                        Optional Key2 As Object = Nothing, Optional Type As Object = Nothing,
                        Optional Order2 As XlSortOrder = XlSortOrder.xlAscending, Optional Key3 As Object = Nothing,
                        Optional Order3 As XlSortOrder = XlSortOrder.xlAscending, Optional Header As XlYesNoGuess = XlYesNoGuess.xlNo,
                        Optional OrderCustom As Object = Nothing, Optional MatchCase As Object = Nothing,
                        Optional Orientation As Object = Nothing, Optional SortMethod As Object = Nothing)
            Dim keys As New List(Of (Integer, Boolean))
            For Each k In {(Key1, Order1), (Key2, Order2), (Key3, Order3)}
                ' Keys that are not Range objects, such as a range name given as text, are
                ' dropped, though Excel accepts them; Type, OrderCustom, MatchCase, Orientation
                ' and SortMethod are ignored.
                If TypeOf k.Item1 Is Range Then keys.Add((DirectCast(k.Item1, Range).C1, k.Item2 = XlSortOrder.xlDescending))
            Next
            SortRows(keys, Header)
        End Sub

        ''' <summary>
        ''' Filters the sheet's block from this row down: rows whose Field column (counted from the
        ''' block's first column) shows none of the criteria are hidden.
        ''' </summary>
        Public Sub AutoFilter(Optional Field As Object = Nothing, Optional Criteria1 As Object = Nothing,
                              Optional [Operator] As XlAutoFilterOperator = XlAutoFilterOperator.xlAnd,
                              Optional Criteria2 As Object = Nothing, Optional VisibleDropDown As Object = Nothing)
            Dim used = Ws.UsedRange
            Dim col = used.C1 + CInt(Field) - 1
            Dim wanted As New List(Of String)
            If TypeOf Criteria1 Is Array Then
                wanted.AddRange(DirectCast(Criteria1, Array).Cast(Of Object)().Select(Function(o) CStr(o)))
            Else
                wanted.Add(CStr(Criteria1))
            End If
            If [Operator] = XlAutoFilterOperator.xlOr AndAlso Criteria2 IsNot Nothing Then wanted.Add(CStr(Criteria2))
            ' Criteria are matched as whole shown text only, so Excel's comparisons such as ">10"
            ' and wildcards such as "a*" are not applied here; Criteria2 counts only with xlOr,
            ' and VisibleDropDown is ignored.
            wanted = wanted.Select(Function(w) w.TrimStart("="c)).ToList()
            For r = R1 + 1 To used.R2
                Dim shown = Ws.Sheet.Cell(r, col).GetFormattedString()
                Dim keep = wanted.Any(Function(w) String.Equals(w, shown, StringComparison.CurrentCultureIgnoreCase))
                If keep Then Ws.Sheet.Row(r).Unhide() Else Ws.Sheet.Row(r).Hide()
            Next
        End Sub

        Public ReadOnly Property FormatConditions As FormatConditions
            Get
                Return New FormatConditions(Me)
            End Get
        End Property

        ''' <summary>The cells' text drawn as a picture, kept for the sheet's Paste (no renderer is rebuilt).</summary>
        Public Sub CopyPicture(Optional Appearance As Object = Nothing, Optional Format As Object = Nothing)
            Const w = 80, h = 20
            Using bmp As New System.Drawing.Bitmap((C2 - C1 + 1) * w + 1, (R2 - R1 + 1) * h + 1),
                  g = System.Drawing.Graphics.FromImage(bmp),
                  font As New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 9)
                g.Clear(System.Drawing.Color.White)
                For r = R1 To R2
                    For c = C1 To C2
                        Dim box As New System.Drawing.Rectangle((c - C1) * w, (r - R1) * h, w, h)
                        g.DrawRectangle(System.Drawing.Pens.Gray, box)
                        g.DrawString(Ws.Sheet.Cell(r, c).GetFormattedString(), font, System.Drawing.Brushes.Black, box)
                    Next
                Next
                Using stream As New MemoryStream()
                    bmp.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    Ws.Book.App.Picture = stream.ToArray()
                End Using
            End Using
        End Sub

        Friend Sub ClearFill()
            For Each cell In XL.CellsUsed(XLCellsUsedOptions.All)
                cell.Style.Fill.SetPatternType(XLFillPatternValues.None)
            Next
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        ''' <summary>xlPatternNone clears the fill.</summary>
        Public WriteOnly Property Pattern As Object
            Set(value As Object)
                If CInt(value) = XlPattern.xlPatternNone Then
                    rng.ClearFill()
                Else
                    rng.XL.Style.Fill.PatternType = XLFillPatternValues.Solid
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only stored: setting it changes no cell, unlike Excel, where it sets the pattern colour.
        ''' </summary>
        Public Property PatternColorIndex As Object

        ''' <summary>Excel's BGR long: 65535 is yellow; 16777215 (white) when there is no fill.</summary>
        Public Property Color As Object
            Get
                ' Reads the first cell only; Excel gives Null when the range's cells differ in
                ' colour.
                Dim fill = rng.Ws.Sheet.Cell(rng.R1, rng.C1).Style.Fill
                If fill.PatternType = XLFillPatternValues.None OrElse fill.BackgroundColor.ColorType <> XLColorType.Color Then Return 16777215
                Dim c = fill.BackgroundColor.Color
                Return CInt(c.R) + CInt(c.G) * 256 + CInt(c.B) * 65536
            End Get
            Set(value As Object)
                Dim bgr = CInt(value)
                rng.XL.Style.Fill.SetPatternType(XLFillPatternValues.Solid).Fill.SetBackgroundColor(XLColor.FromArgb(bgr And 255, (bgr >> 8) And 255, (bgr >> 16) And 255))
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly rng As IXLRange

        Friend Sub New(rng As IXLRange)
            Me.rng = rng
        End Sub

        Public Property Bold As Boolean
            Get
                ' Reads the first cell only; Excel gives Null when the cells differ.
                Return rng.FirstCell().Style.Font.Bold
            End Get
            Set(value As Boolean)
                rng.Style.Font.Bold = value
            End Set
        End Property

        Public Property Size As Double
            Get
                Return rng.FirstCell().Style.Font.FontSize
            End Get
            Set(value As Double)
                rng.Style.Font.FontSize = value
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly rng As IXLRange

        Friend Sub New(rng As IXLRange)
            Me.rng = rng
        End Sub

        ''' <summary>Any line style draws thin lines around and inside the range; xlNone (-4142) removes them.</summary>
        Public Property LineStyle As Object
            Get
                Return If(rng.FirstCell().Style.Border.TopBorder = XLBorderStyleValues.None, -4142, 1)
            End Get
            Set(value As Object)
                Dim line = If(CInt(value) = -4142, XLBorderStyleValues.None, XLBorderStyleValues.Thin)
                rng.Style.Border.SetOutsideBorder(line).Border.SetInsideBorder(line)
            End Set
        End Property
    End Class

    ''' <summary>The sheet's duplicate/unique conditions, first priority first.</summary>
    Public Class FormatConditions
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        Public Function AddUniqueValues() As UniqueValues
            Dim cond As New UniqueValues(rng)
            rng.Ws.Conditions.Add(cond)
            Return cond
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return rng.Ws.Conditions.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As UniqueValues
            Get
                Return rng.Ws.Conditions(CInt(Index) - 1)
            End Get
        End Property
    End Class

    ''' <summary>A conditional format that marks the unique (or duplicate) values of its range.</summary>
    Public Class UniqueValues
        Private ReadOnly rng As Range
        Private format As IXLConditionalFormat
        Private dupe As XlDupeUnique = XlDupeUnique.xlUnique
        Friend Solid As Boolean

        Friend Sub New(rng As Range)
            Me.rng = rng
            Build()
        End Sub

        Friend Sub Build()
            If format IsNot Nothing Then rng.Ws.Sheet.ConditionalFormats.Remove(Function(f) f Is format)
            Dim style = If(dupe = XlDupeUnique.xlDuplicate, rng.XL.AddConditionalFormat().WhenIsDuplicate(), rng.XL.AddConditionalFormat().WhenIsUnique())
            If Solid Then style.Fill.SetBackgroundColor(XLColor.FromArgb(255, 199, 206))
            format = rng.Ws.Sheet.ConditionalFormats.Last()
        End Sub

        Public Sub SetFirstPriority()
            ' Only the list that Count and Item read is reordered; the ClosedXML conditional
            ' formats on the sheet keep their order, while Excel's SetFirstPriority changes the
            ' rule's priority.
            rng.Ws.Conditions.Remove(Me)
            rng.Ws.Conditions.Insert(0, Me)
        End Sub

        Public WriteOnly Property DupeUnique As XlDupeUnique
            Set(value As XlDupeUnique)
                dupe = value
                Build()
            End Set
        End Property

        Public ReadOnly Property Interior As ConditionInterior
            Get
                Return New ConditionInterior(Me)
            End Get
        End Property
    End Class

    Public Class ConditionInterior
        Private ReadOnly cond As UniqueValues

        Friend Sub New(cond As UniqueValues)
            Me.cond = cond
        End Sub

        Public WriteOnly Property Pattern As Object
            Set(value As Object)
                cond.Solid = CInt(value) <> XlPattern.xlPatternNone
                cond.Build()
            End Set
        End Property
    End Class
End Namespace
