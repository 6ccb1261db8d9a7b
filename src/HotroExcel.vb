' Provides the ribbon for an Excel add-in and computes a machine-bound key when the ribbon loads.
' The load handler reads a disk drive serial number through WMI and appends a fixed salt. It
' hashes the result with MD5 into lowercase hex, then reads a stored value from the current user's
' registry. A helper also builds the add-in's per-user application data folder path.
Imports System.Security.Cryptography
Imports System.Text

Partial Public Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Declaring the buttons WithEvents lets Handles clauses anywhere in the partial class bind to
    ''' their Click events.
    ''' </summary>
    Friend WithEvents btn_taikhoan_nganhang_quadevel As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_xeplop_10 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_thongke_mauso As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_copy_diem_hk2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_copy_danhsachchitiet_viettel As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_tomau_hs_chua_loi As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_trich_xuat As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_loc_ho_so_ao As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_to_mau_o_chua_text As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_tim_ho_so_ao As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton3 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_sap_xep_diemXT As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_sap_xep_theo_ten As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_smas_xuli_file_điểm As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_to_mau_tren_8 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton6 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_convert_in_hoa_toan_bo As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_convert_in_hoa_dau_tu As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_convert_in_thuong As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton7 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents SplitButton5 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents SplitButton8 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_ghepdiem_hk1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_ghepdiem_hk2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_ghepdiem_cn As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_danhso_phongthi As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_trichxuat_danhsach_PDK As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_trichxuat_DanhsachPDK_xeptheolop As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_gop_workbook As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_thong_ke_thcs As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_lay_ten_phong_thi As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_LBG_SMAS As Microsoft.Office.Tools.Ribbon.RibbonButton

    ''' <summary>
    ''' The loop overwrites strTemp on every pass, so the result is the serial of the last drive WMI
    ''' enumerates. It returns an empty string when no drive is found.
    ''' </summary>
    Private Function GetDriveSerialNumber() As String
        Dim objMOS As New System.Management.ManagementObjectSearcher("select * from Win32_DiskDrive")
        Dim objMOC As System.Management.ManagementObjectCollection = objMOS.Get()
        Dim objMO As System.Management.ManagementObject
        Dim strTemp As String = ""
        For Each objMO In objMOC
            strTemp = CType(objMO.Item("SerialNumber"), String)

        Next objMO

        Return strTemp

    End Function
    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input with MD5 and returns the raw 16-byte digest.
    ''' </summary>
    Public Function encryptData(ByVal data As String) As Byte()
        Dim md5 As New MD5CryptoServiceProvider
        Dim ue As New UTF8Encoding
        Dim result() As Byte = md5.ComputeHash(ue.GetBytes(data))
        Return result
    End Function
    ''' <summary>
    ''' BitConverter yields text such as "AB-0C-..."; removing the dashes and lowercasing gives
    ''' "ab0c...", which is always 32 hex characters for an MD5 digest.
    ''' </summary>
    Public Function mahoa(ByVal data As String) As String
        Return BitConverter.ToString(encryptData(data)).Replace("-", "").ToLower
    End Function
    Private Sub HotroExcel_Load(sender As Object, e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        Dim key As String = "YOUR_LICENSE_SALT"
        ' The serial comes first and the salt second; reversing that order produces a different
        ' hash for the same machine.
        Dim keyNumber As String = mahoa((GetDriveSerialNumber() & key))
        ' Because Nothing is passed as the default, the result is Nothing when the "Xapp" value is
        ' missing.
        Dim keyRegistry As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Word to PowerPoint\Excel App\", "Xapp", Nothing)
    End Sub
    ''' <summary>
    ''' The trailing backslash lets callers append a file name directly, giving a per-user roaming
    ''' path under AppData.
    ''' </summary>
    Public Function GetAppDataPath() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Ho tro Excel\"
    End Function
End Class
