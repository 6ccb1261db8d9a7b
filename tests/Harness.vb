' Starts the add-in as the host example does (ThisAddIn, Startup, the ribbon and its Load) on
' workbooks a test makes, clicks ribbon controls, and answers the dialogs that the code shows.
Imports System.IO
Imports ClosedXML.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Harness
    Implements IDisposable
    Public Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "hotro-tests-" & Process.GetCurrentProcess().Id)
    Public ReadOnly App As New Excel.Application()
    Public ReadOnly Ribbon As RibbonBase
    Public ReadOnly Addin As Ho_tro_Excel.ThisAddIn
    ''' <summary>The text of each dialog answered, in order.</summary>
    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly replies As New Queue(Of Object)
    Private WithEvents Answerer As New Timer With {.Interval = 30}

    Shared Sub New()
        ' The per-user folders that the add-in writes to are kept under the test folder.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.Combine(Folder, "Desktop"))
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Dim templates = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Ho tro Excel")
        Directory.CreateDirectory(templates)
        For Each name In {"mauNX.xlsx", "mauNX_tieuhoc.xlsx"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(templates, name), True)
        Next
    End Sub

    ''' <summary>Opens the files (or a new workbook) and loads the add-in.</summary>
    Public Sub New(ParamArray files As String())
        For Each f In files
            App.Workbooks.Open(f)
        Next
        If files.Length = 0 Then App.Workbooks.Add()
        Book = App.Workbooks.Cast(Of Excel.Workbook)().First()
        Addin = New Ho_tro_Excel.ThisAddIn(New Microsoft.Office.Tools.Excel.ApplicationFactory(), App)
        Addin.OnStartup()
        Ribbon = Addin.CreateRibbonObjects()(0)
        Ribbon.PerformLoad()
        Answerer.Start()
    End Sub

    ''' <summary>Writes a workbook to the test folder: per sheet, addresses each followed by a value ("=..." is a formula).</summary>
    Public Shared Function MakeBook(name As String, ParamArray sheets As (Sheet As String, Cells As Object())()) As String
        Directory.CreateDirectory(Folder)
        Dim path = IO.Path.Combine(Folder, name)
        Using wb As New XLWorkbook()
            For Each s In sheets
                Dim ws = wb.AddWorksheet(s.Sheet)
                For i = 0 To s.Cells.Length - 1 Step 2
                    Dim v = s.Cells(i + 1)
                    If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                        ws.Cell(CStr(s.Cells(i))).FormulaA1 = CStr(v).Substring(1)
                    ElseIf TypeOf v Is String Then
                        ws.Cell(CStr(s.Cells(i))).Value = CStr(v)
                    Else
                        ws.Cell(CStr(s.Cells(i))).Value = CDbl(v)
                    End If
                Next
            Next
            Using stream = File.Create(path) ' a stream, so a name ending in .xls is written too
                wb.SaveAs(stream)
            End Using
        End Using
        Return path
    End Function

    ''' <summary>The first workbook opened (or the new one).</summary>
    Public ReadOnly Property Book As Excel.Workbook

    ''' <summary>A cell's value on a sheet of the first workbook.</summary>
    Public Function Value(sheet As Object, address As String) As Object
        Return Book.Sheets(sheet).Range(address).Value
    End Function

    ''' <summary>The fill colours of cells on a sheet of the first workbook (16777215 when none).</summary>
    Public Function Fills(sheet As Object, ParamArray addresses As String()) As Object()
        Return addresses.Select(Function(a) Book.Sheets(sheet).Range(a).Interior.Color).ToArray()
    End Function

    ''' <summary>The rows up to last hidden on a sheet of the first workbook, read back from its saved file.</summary>
    Public Function HiddenRows(sheet As Object, last As Integer) As Integer()
        Book.Save()
        Using wb As New XLWorkbook(Book.FullName)
            Dim ws = If(TypeOf sheet Is String, wb.Worksheet(CStr(sheet)), wb.Worksheet(CInt(sheet)))
            Return Enumerable.Range(1, last).Where(Function(r) ws.Row(r).IsHidden).ToArray()
        End Using
    End Function

    Public ReadOnly Property OpenBooks As Integer
        Get
            Return App.Workbooks.Cast(Of Excel.Workbook)().Count()
        End Get
    End Property

    Public Function Values(sheet As Object, ParamArray addresses As String()) As Object()
        Return addresses.Select(Function(a) Value(sheet, a)).ToArray()
    End Function

    Public Function Control(name As String) As RibbonButton
        Dim all As New List(Of RibbonControl)
        For Each ribbonTab In Ribbon.Tabs
            For Each g In ribbonTab.Groups
                Collect(g.Items, all)
            Next
        Next
        Return DirectCast(all.First(Function(c) c.Name = name), RibbonButton)
    End Function

    Private Shared Sub Collect(items As List(Of RibbonControl), all As List(Of RibbonControl))
        For Each c In items
            all.Add(c)
            If TypeOf c Is RibbonSplitButton Then Collect(DirectCast(c, RibbonSplitButton).Items, all)
        Next
    End Sub

    ''' <summary>Clicks the control as the host does; the replies answer the dialogs it shows, in turn.</summary>
    Public Sub Click(name As String, ParamArray answers As Object())
        Reply(answers)
        Control(name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Queues replies: a DialogResult answers a message box, a String is typed into an input box.
    ''' A dialog with no reply left is answered OK.
    ''' </summary>
    Public Sub Reply(ParamArray answers As Object())
        For Each a In answers
            replies.Enqueue(a)
        Next
    End Sub

    ''' <summary>The open form of that type, which a click showed.</summary>
    Public Function Form(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>Types into the named boxes of a form and clicks its button; replies answer its dialogs.</summary>
    Public Sub Fill(form As Form, button As String, fields As (Name As String, Text As String)(), ParamArray answers As Object())
        For Each f In fields
            Dim box = form.Controls.Find(f.Name, True)(0)
            If TypeOf box Is CheckBox Then
                DirectCast(box, CheckBox).Checked = CBool(f.Text)
            ElseIf TypeOf box Is RadioButton Then
                DirectCast(box, RadioButton).Checked = CBool(f.Text)
            ElseIf TypeOf box Is ComboBox Then
                DirectCast(box, ComboBox).SelectedItem = f.Text
            Else
                box.Text = f.Text
            End If
        Next
        Reply(answers)
        DirectCast(form.Controls.Find(button, True)(0), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Sub Answer() Handles Answerer.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse f.GetType().Namespace = "Ho_tro_Excel" Then Continue For
            Shown.Add(DialogText(f))
            Dim reply = If(replies.Count > 0, replies.Dequeue(), DialogResult.OK)
            If TypeOf reply Is String Then
                FindBox(f).Text = CStr(reply)
                f.DialogResult = DialogResult.OK
            Else
                f.DialogResult = DirectCast(reply, DialogResult)
            End If
        Next
    End Sub

    Private Shared Function FindBox(parent As Control) As TextBox
        For Each c As Control In parent.Controls
            Dim box = If(TryCast(c, TextBox), FindBox(c))
            If box IsNot Nothing Then Return box
        Next
        Return Nothing
    End Function

    Private Shared Function DialogText(f As Form) As String
        Dim field = f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).FirstOrDefault(Function(x) x.Name = "msgbox_text")
        Return If(field IsNot Nothing, CStr(field.GetValue(f)), String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Stop()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        For Each b In App.Workbooks.Cast(Of Excel.Workbook)().ToList()
            b.Close(False)
        Next
        Addin.OnShutdown()
    End Sub
End Class
