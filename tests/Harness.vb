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
        Addin = New Ho_tro_Excel.ThisAddIn(New Microsoft.Office.Tools.Excel.ApplicationFactory(), App)
        Addin.OnStartup()
        Ribbon = Addin.CreateRibbonObjects()(0)
        Ribbon.PerformLoad()
        Answerer.Start()
    End Sub

    ''' <summary>Writes a workbook of sheets (name, rows of values; "=..." is a formula) to the test folder.</summary>
    Public Shared Function Book(name As String, ParamArray sheets As (Sheet As String, Rows As Object()())()) As String
        Directory.CreateDirectory(Folder)
        Dim path = IO.Path.Combine(Folder, name)
        Using wb As New XLWorkbook()
            For Each s In sheets
                Dim ws = wb.AddWorksheet(s.Sheet)
                For r = 0 To s.Rows.Length - 1
                    For c = 0 To s.Rows(r).Length - 1
                        Dim v = s.Rows(r)(c)
                        If v Is Nothing Then Continue For
                        If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                            ws.Cell(r + 1, c + 1).FormulaA1 = CStr(v).Substring(1)
                        ElseIf TypeOf v Is String Then
                            ws.Cell(r + 1, c + 1).Value = CStr(v)
                        Else
                            ws.Cell(r + 1, c + 1).Value = CDbl(v)
                        End If
                    Next
                Next
            Next
            wb.SaveAs(path)
        End Using
        Return path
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
            form.Controls.Find(f.Name, True)(0).Text = f.Text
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
