' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): the application, its
' workbooks, windows and sheets, kept over ClosedXML so that workbooks are real .xlsx files and
' formulas are computed. Only the members that the add-in calls are here.
Imports System.IO
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Friend ReadOnly Books As New List(Of Workbook)
        ''' <summary>The open workbooks, the most recently active last.</summary>
        Friend ReadOnly Recent As New List(Of Workbook)
        ''' <summary>What Copy() or Cut() left for Paste, PasteSpecial and Insert.</summary>
        Friend Clip As ClipData
        ''' <summary>What CopyPicture() left for Worksheet.Paste.</summary>
        Friend Picture As Byte()

        ''' <summary>
        ''' The file dialog behind GetOpenFilename: given the title and MultiSelect, it returns the
        ''' chosen paths, or Nothing on cancel. A test may replace it.
        ''' </summary>
        Public Property FileChooser As Func(Of String, Boolean, String()) = AddressOf ShowFileDialog

        Public Property ScreenUpdating As Boolean = True
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks(Me)
            End Get
        End Property

        Friend ReadOnly Property ActiveBook As Workbook
            Get
                Return Recent.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return ActiveBook
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return New Window(ActiveBook)
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return ActiveBook.ActiveSheet.ActiveCellRange
            End Get
        End Property

        Public ReadOnly Property Selection As Object
            Get
                Return ActiveBook.ActiveSheet.SelectedRange
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveBook.ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property Columns(Optional index As Object = Nothing) As Range
            Get
                Return ActiveBook.ActiveSheet.Columns(index)
            End Get
        End Property

        ''' <summary>False on cancel; else a path, or with MultiSelect a 1-based array of paths.</summary>
        Public Function GetOpenFilename(Optional FileFilter As Object = Nothing, Optional FilterIndex As Object = Nothing,
                                        Optional Title As Object = Nothing, Optional ButtonText As Object = Nothing,
                                        Optional MultiSelect As Object = False) As Object
            Dim multi As Boolean = CBool(MultiSelect)
            Dim paths = FileChooser(CStr(Title), multi)
            If paths Is Nothing OrElse paths.Length = 0 Then Return False
            If Not multi Then Return paths(0)
            Dim result = Array.CreateInstance(GetType(Object), {paths.Length}, {1})
            For i = 0 To paths.Length - 1
                result.SetValue(paths(i), i + 1)
            Next
            Return result
        End Function

        Private Shared Function ShowFileDialog(title As String, multi As Boolean) As String()
            Using dialog As New System.Windows.Forms.OpenFileDialog With {.Title = title, .Multiselect = multi,
                    .Filter = "Excel (*.xlsx;*.xls)|*.xlsx;*.xls|*.*|*.*"}
                If dialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return Nothing
                Return dialog.FileNames
            End Using
        End Function
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly app As Application

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ''' <summary>Loads an .xlsx and makes it the active workbook, its first sheet active.</summary>
        Public Function Open(Filename As Object) As Workbook
            Dim path As String = CStr(Filename)
            If IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            path = IO.Path.GetFullPath(path)
            Dim book = app.Books.Find(Function(b) b.FullName = path)
            ' Read from memory, so a workbook whose name ends in .xls still opens and its file stays free.
            If book Is Nothing Then book = New Workbook(app, New XLWorkbook(New MemoryStream(File.ReadAllBytes(path))), path)
            book.Activate()
            Return book
        End Function

        ''' <summary>A new workbook with one sheet "Sheet1", made active.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim xl As New XLWorkbook()
            xl.Worksheets.Add("Sheet1")
            Dim book As New Workbook(app, xl, "")
            book.Activate()
            Return book
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return app.Books.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private Shared newCount As Integer
        Friend ReadOnly App As Application
        Friend ReadOnly Book As XLWorkbook
        Private ReadOnly wrappers As New Dictionary(Of IXLWorksheet, Worksheet)
        Private active As Worksheet
        ''' <summary>The selected sheets; the active one is always among them.</summary>
        Friend ReadOnly SelectedSheets As New List(Of Worksheet)
        Friend WindowState As XlWindowState = XlWindowState.xlNormal
        Private untitled As String

        Friend Sub New(app As Application, book As XLWorkbook, path As String)
            Me.App = app
            Me.Book = book
            FullName = path
            If path = "" Then
                newCount += 1
                untitled = "Book" & newCount
            End If
            app.Books.Add(Me)
            active = Wrap(book.Worksheets.First())
            SelectedSheets.Add(active)
        End Sub

        ''' <summary>The file path, "" while the workbook has never been saved.</summary>
        Public Property FullName As String

        Public ReadOnly Property Name As String
            Get
                Return If(FullName = "", untitled, IO.Path.GetFileName(FullName))
            End Get
        End Property

        Friend Function Wrap(sheet As IXLWorksheet) As Worksheet
            Dim ws As Worksheet = Nothing
            If Not wrappers.TryGetValue(sheet, ws) Then
                ws = New Worksheet(Me, sheet)
                wrappers(sheet) = ws
            End If
            Return ws
        End Function

        Friend Function SheetList() As List(Of Worksheet)
            Return Book.Worksheets.OrderBy(Function(s) s.Position).Select(Function(s) Wrap(s)).ToList()
        End Function

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return active
            End Get
        End Property

        Friend Sub SetActive(ws As Worksheet, replaceSelection As Boolean)
            If replaceSelection Then
                active = ws
                SelectedSheets.Clear()
                SelectedSheets.Add(ws)
            ElseIf Not SelectedSheets.Contains(ws) Then
                SelectedSheets.Add(ws)
            End If
        End Sub

        Friend Sub Forget(ws As Worksheet)
            wrappers.Remove(ws.Sheet)
            SelectedSheets.Remove(ws)
            If active Is ws Then SetActive(SheetList().First(), True)
        End Sub

        Public Sub Activate()
            App.Recent.Remove(Me)
            App.Recent.Add(Me)
        End Sub

        ''' <summary>Saves to its file; one never saved goes to the Documents folder under its name.</summary>
        Public Sub Save()
            If FullName = "" Then FullName = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Name & ".xlsx")
            Dim stream As New MemoryStream() ' ClosedXML reads a later save from it, so it stays open
            Book.SaveAs(stream)
            File.WriteAllBytes(FullName, stream.ToArray())
        End Sub

        ''' <summary>Closes without saving unless SaveChanges is True; the one active before it becomes active.</summary>
        Public Sub Close(Optional SaveChanges As Object = False)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
            App.Books.Remove(Me)
            App.Recent.Remove(Me)
            Book.Dispose()
        End Sub
    End Class

    Public Class Window
        Private ReadOnly book As Workbook

        Friend Sub New(book As Workbook)
            Me.book = book
        End Sub

        Public Property WindowState As XlWindowState
            Get
                Return book.WindowState
            End Get
            Set(value As XlWindowState)
                book.WindowState = value
            End Set
        End Property

        Public ReadOnly Property SelectedSheets As Sheets
            Get
                Return New Sheets(book, book.SelectedSheets.ToList())
            End Get
        End Property
    End Class

    ''' <summary>A workbook's sheets (or, from a window, its selected sheets), by 1-based index or name.</summary>
    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly book As Workbook
        Private ReadOnly chosen As List(Of Worksheet)

        Friend Sub New(book As Workbook, chosen As List(Of Worksheet))
            Me.book = book
            Me.chosen = chosen
        End Sub

        Private Function List() As List(Of Worksheet)
            Return If(chosen, book.SheetList())
        End Function

        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim found = List().Find(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If found Is Nothing Then Throw New ArgumentException("No sheet named " & CStr(Index))
                    Return found
                End If
                Return List()(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        ''' <summary>A new sheet before the active one, made active.</summary>
        Public Function Add() As Worksheet
            Dim n = book.Book.Worksheets.Count + 1
            While book.Book.Worksheets.Contains("Sheet" & n)
                n += 1
            End While
            Dim ws = book.Wrap(book.Book.Worksheets.Add("Sheet" & n, book.ActiveSheet.Sheet.Position))
            ws.Activate()
            Return ws
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function
    End Class

    Public Class WorksheetFunction
        ''' <summary>Each letter that follows a non-letter is capitalised, every other one lowered.</summary>
        Public Function Proper(Arg1 As Object) As String
            Dim text = If(Arg1 Is Nothing, "", CStr(Arg1)).ToCharArray()
            Dim afterLetter = False
            For i = 0 To text.Length - 1
                text(i) = If(afterLetter, Char.ToLower(text(i)), Char.ToUpper(text(i)))
                afterLetter = Char.IsLetter(text(i))
            Next
            Return New String(text)
        End Function
    End Class
End Namespace
