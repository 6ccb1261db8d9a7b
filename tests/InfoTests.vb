Imports System.IO

''' <summary>I3–I4: the author's contact and the registration form (I1, I2 end in the browser).</summary>
Public Class InfoTests
    ''' <summary>
    ''' Clicks the author button, then reads the text of every control on the form it opens. Closing
    ''' through the form's own button must dispose it.
    ''' </summary>
    <Fact>
    Public Sub AuthorContactShownAndClosed() ' I3
        Using h As New Harness()
            h.Click("btn_tacgia")
            Dim form = h.Form(Of Ho_tro_Excel.Frm_tacgia)()
            Dim shown = String.Join(" ", form.Controls.Cast(Of Control)().Select(Function(c) c.Text))
            Assert.Contains("tacgia@mail.example", shown)
            Assert.Contains("facebook.com/tacgia", shown)
            h.Fill(form, "btn_close", {})
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationExportsTheCodeAndRefusesAWrongKey() ' I4
        Using h As New Harness()
            h.Click("btn_banquyen")
            Dim form = h.Form(Of Ho_tro_Excel.Frm_banquyen)()
            Dim code = form.Controls.Find("txtBox_dangky", True)(0).Text
            Dim serial As String = ""
            ' The expected code is the SerialNumber of the last disk the WMI query returns,
            ' because each pass of the loop overwrites it. The form's box must show that same
            ' value.
            For Each disk In New System.Management.ManagementObjectSearcher("select * from Win32_DiskDrive").Get()
                serial = disk("SerialNumber")
            Next
            Assert.Equal(serial, code)
            h.Fill(form, "btn_xuatfileDK", {})
            Assert.Equal(code, File.ReadAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "MaDK.txt")))
            Assert.StartsWith("Đã tạo file MaDK.txt", h.Shown.Last())
            ' Both an empty key and a 32-character one get the same refusal, and the form stays
            ' open for another try.
            For Each wrong In {"", "0123456789abcdef0123456789abcdef"}
                h.Fill(form, "btn_dangky", {("txtBox_banquyen", wrong)})
                Assert.StartsWith("Mã kích hoạt không đúng!", h.Shown.Last())
            Next
            Assert.False(form.IsDisposed)
        End Using
    End Sub
End Class
