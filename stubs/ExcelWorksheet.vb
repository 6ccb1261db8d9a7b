' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): a worksheet over a ClosedXML
' sheet, with its selection, page setup, sort object, filter and the printer. Printing is a device:
' PrintOut writes the visible rows to a text file beside the workbook instead.
Imports System.IO
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel
    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As IXLWorksheet
        Friend SelectedRange As Range
        Friend ActiveCellRange As Range
        Friend ReadOnly Conditions As New List(Of UniqueValues)
        Private sorter As Sort

        Friend Sub New(book As Workbook, sheet As IXLWorksheet)
            Me.Book = book
            Me.Sheet = sheet
            SelectedRange = New Range(Me, 1, 1, 1, 1)
            ActiveCellRange = SelectedRange
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property

        ''' <summary>
        ''' "A1", "A1:C9", "B:B", "2:2"; with Cell2 the block between the two. It is an Object, as
        ''' Excel's is, so that a late-bound "ws.Range(a) = v" sets the cells' value.
        ''' </summary>
        Public Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Object
            Set(value As Object)
                DirectCast(Range(Cell1, Cell2), Range).Value = value
            End Set
            Get
                Dim first = If(TypeOf Cell1 Is Range, DirectCast(Cell1, Range), Excel.Range.Parse(Me, CStr(Cell1)))
                If Cell2 Is Nothing Then Return first
                Dim second = If(TypeOf Cell2 Is Range, DirectCast(Cell2, Range), Excel.Range.Parse(Me, CStr(Cell2)))
                Return New Range(Me, first.R1, first.C1, second.R2, second.C2)
            End Get
        End Property

        ''' <summary>Every cell, or the cell at a row and a column given by number or letter.</summary>
        Public ReadOnly Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Range
            Get
                If RowIndex Is Nothing Then Return New Range(Me, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxColumn)
                Dim col = If(TypeOf ColumnIndex Is String, XLHelper.GetColumnNumberFromLetter(CStr(ColumnIndex)), CInt(ColumnIndex))
                Return New Range(Me, CInt(RowIndex), col, CInt(RowIndex), col)
            End Get
        End Property

        Public ReadOnly Property Rows(Optional index As Object = Nothing) As Range
            Get
                If index Is Nothing Then Return New Range(Me, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxColumn, RangeKind.Rows)
                Return New Range(Me, CInt(index), 1, CInt(index), Excel.Range.MaxColumn, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns(Optional index As Object = Nothing) As Range
            Get
                If index Is Nothing Then Return New Range(Me, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxColumn, RangeKind.Columns)
                Dim col = If(TypeOf index Is String, XLHelper.GetColumnNumberFromLetter(CStr(index)), CInt(index))
                Return New Range(Me, 1, col, Excel.Range.MaxRow, col, RangeKind.Columns)
            End Get
        End Property

        ''' <summary>The block from the first to the last cell that holds something (A1 when empty).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim used = Sheet.RangeUsed(XLCellsUsedOptions.Contents)
                If used Is Nothing Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, used.FirstRow().RowNumber(), used.FirstColumn().ColumnNumber(),
                                 used.LastRow().RowNumber(), used.LastColumn().ColumnNumber())
            End Get
        End Property

        ''' <summary>Selects the sheet; with Replace False it joins the sheets already selected.</summary>
        Public Sub [Select](Optional Replace As Object = True)
            Book.SetActive(Me, Replace Is Nothing OrElse CBool(Replace))
            Book.Activate()
        End Sub

        Public Sub Activate()
            [Select]()
        End Sub

        Public Sub Delete()
            Book.Forget(Me)
            Sheet.Delete()
        End Sub

        ''' <summary>Pastes the picture that CopyPicture copied at the active cell.</summary>
        Public Sub Paste(Optional Destination As Object = Nothing, Optional Link As Object = Nothing)
            If Book.App.Picture Is Nothing Then Return
            Using stream As New MemoryStream(Book.App.Picture)
                Sheet.AddPicture(stream).MoveTo(Sheet.Cell(ActiveCellRange.R1, ActiveCellRange.C1))
            End Using
        End Sub

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Sheet.PageSetup)
            End Get
        End Property

        Public ReadOnly Property Sort As Sort
            Get
                If sorter Is Nothing Then sorter = New Sort(Me)
                Return sorter
            End Get
        End Property

        ''' <summary>Setting False removes the filter and shows every row again.</summary>
        Public WriteOnly Property AutoFilterMode As Boolean
            Set(value As Boolean)
                If Not value Then Sheet.Rows().Unhide()
            End Set
        End Property

        ''' <summary>Prints the rows that are visible to "book.print.txt" beside the workbook, a block per copy.</summary>
        Public Sub PrintOut(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = 1,
                            Optional Preview As Object = Nothing, Optional ActivePrinter As Object = Nothing,
                            Optional PrintToFile As Object = Nothing, Optional Collate As Object = Nothing)
            Dim used = UsedRange
            Dim lines As New List(Of String) From {"== " & Name & " =="}
            For r = used.R1 To used.R2
                If Sheet.Row(r).IsHidden Then Continue For
                lines.Add(String.Join(vbTab, Enumerable.Range(used.C1, used.C2 - used.C1 + 1).Select(Function(c) Sheet.Cell(r, c).GetFormattedString())))
            Next
            Dim folder = If(Book.FullName = "", Path.GetTempPath(), Path.GetDirectoryName(Book.FullName))
            For copy = 1 To If(Copies Is Nothing, 1, CInt(Copies))
                File.AppendAllLines(Path.Combine(folder, Path.GetFileNameWithoutExtension(Book.Name) & ".print.txt"), lines)
            Next
        End Sub

        Public Sub Unprotect(Optional Password As Object = Nothing)
            Sheet.Unprotect()
        End Sub
    End Class

    Public Class PageSetup
        Private ReadOnly setup As IXLPageSetup

        Friend Sub New(setup As IXLPageSetup)
            Me.setup = setup
        End Sub

        ''' <summary>A percentage, or False to let FitToPagesTall and FitToPagesWide decide.</summary>
        Public WriteOnly Property Zoom As Object
            Set(value As Object)
                If Not TypeOf value Is Boolean Then setup.Scale = CInt(value)
            End Set
        End Property

        Public WriteOnly Property FitToPagesTall As Integer
            Set(value As Integer)
                setup.PagesTall = value
            End Set
        End Property

        Public WriteOnly Property FitToPagesWide As Integer
            Set(value As Integer)
                setup.PagesWide = value
            End Set
        End Property

        Public WriteOnly Property Orientation As XlPageOrientation
            Set(value As XlPageOrientation)
                setup.PageOrientation = If(value = XlPageOrientation.xlLandscape, ClosedXML.Excel.XLPageOrientation.Landscape, ClosedXML.Excel.XLPageOrientation.Portrait)
            End Set
        End Property
    End Class

    ''' <summary>The sheet's sort object: its fields stay until cleared.</summary>
    Public Class Sort
        Private ReadOnly ws As Worksheet
        Private target As Range
        Public ReadOnly Property SortFields As New SortFields
        Public Property Header As XlYesNoGuess = XlYesNoGuess.xlNo
        Public Property SortMethod As XlSortMethod

        Friend Sub New(ws As Worksheet)
            Me.ws = ws
        End Sub

        Public Sub SetRange(Rng As Range)
            target = Rng
        End Sub

        ''' <summary>As Excel's, it fails when a key lies outside the range it sorts.</summary>
        Public Sub Apply()
            If SortFields.Keys.Any(Function(k) k.Key.R1 < target.R1 OrElse k.Key.R2 > target.R2 OrElse k.Key.C1 < target.C1 OrElse k.Key.C1 > target.C2) Then
                Throw New InvalidOperationException("The sort reference is not valid.")
            End If
            target.SortRows(SortFields.Keys.Select(Function(k) (k.Key.C1, k.Order = XlSortOrder.xlDescending)).ToList(), Header)
        End Sub
    End Class

    Public Class SortFields
        Friend ReadOnly Keys As New List(Of (Key As Range, Order As XlSortOrder))

        Public Sub Clear()
            Keys.Clear()
        End Sub

        Public Sub Add(Key As Range, Optional SortOn As Object = Nothing, Optional Order As Object = XlSortOrder.xlAscending)
            Keys.Add((Key, CType(CInt(Order), XlSortOrder)))
        End Sub
    End Class
End Namespace
