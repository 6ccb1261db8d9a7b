' Ties activation to a disk drive serial number read through WMI. The serial is shown on load and
' can be saved to a Desktop text file. Activation succeeds only when the typed key equals the
' lowercase hex MD5 of that serial joined with a fixed secret. The key is then stored in the
' current user's registry, so later checks rely on both methods producing the same serial and
' hash.
Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.Win32
Public Class Frm_banquyen

        Public Function GetDriveSerialNumber() As String
            Dim search As New ManagementObjectSearcher("select * from Win32_DiskDrive"), disk As ManagementObject, serialtring As String = ""
            For Each disk In search.Get()
                ' Each pass overwrites the previous value, so with several drives the last one
                ' enumerated wins, and with none the result is an empty string.
                serialtring = disk("SerialNumber")
            Next
            Return serialtring

        End Function
    'END function get ID
    Private Sub Frm_banquyen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtBox_dangky.Text = GetDriveSerialNumber()

    End Sub

    Public Function encryptData(ByVal data As String) As Byte()
        Dim md5 As New MD5CryptoServiceProvider()
        Dim result As Byte()

        Dim textToEncrypt As Byte()
        Dim ue As New System.Text.UTF8Encoding()

        textToEncrypt = ue.GetBytes(data)
        result = md5.ComputeHash(textToEncrypt)

        Return result
    End Function

    Public Function mahoa(ByVal data As String) As String
        ' BitConverter gives "0A-FF"-style text; removing dashes and lowercasing turns bytes 0A,FF
        ' into "0aff", so an MD5 always becomes 32 lowercase hex characters.
        Return BitConverter.ToString(encryptData(data)).Replace("-", "").ToLower
    End Function
    Private Sub btn_xuatfileDK_Click(sender As Object, e As EventArgs) Handles btn_xuatfileDK.Click
        Dim mypath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim filepath As String = mypath & "\MaDK.txt"
        Dim fs As IO.FileStream = IO.File.Create(filepath)
        Dim info As Byte() = New System.Text.UTF8Encoding(True).GetBytes(GetDriveSerialNumber())
        fs.Write(info, 0, info.Length)
        fs.Close()
        MsgBox("Đã tạo file MaDK.txt trên Desktop. Thầy (cô) gửi file này cho tác giả để nhận key kích hoạt nhé.", 0 + 0, "Thông báo")
    End Sub

    Private Sub btn_dangky_Click(sender As Object, e As EventArgs) Handles btn_dangky.Click
        Dim key As RegistryKey
        Dim ma_kichhoat As String
        Dim secretkey As String = "<SECRET_KEY>"
        Dim word_mahoa As String
        ' The secret is appended after the serial, so a key computed on one machine fails on a
        ' drive with a different serial.
        word_mahoa = GetDriveSerialNumber() & secretkey
        ma_kichhoat = mahoa(word_mahoa)
        ' Plain string equality, so an uppercase or space-padded key is rejected.
        If txtBox_banquyen.Text = ma_kichhoat Then
            ' The two subkeys are created before SetValue writes the activation value under them.
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            key.CreateSubKey("Word to PowerPoint")
            key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Word to PowerPoint", True)
            key.CreateSubKey("Excel App")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Word to PowerPoint\Excel App", "Xapp", ma_kichhoat)
            Registry.CurrentUser.Close()
            MsgBox("Đăng kí bản quyền thành công. Bạn hãy khởi động lại Microsoft Excel để hoàn tất.", 0 + 0, "Thông báo")
            Me.Close()
        Else
            MsgBox("Mã kích hoạt không đúng! Vui lòng liên hệ tác giả qua mail tacgia@mail.example hoặc facebook.com/tacgia để được hướng dẫn.")
        End If
    End Sub

    Private Sub btn_dong_frm_Click(sender As Object, e As EventArgs) Handles btn_dong_frm.Click
        Me.Close()
    End Sub
End Class
