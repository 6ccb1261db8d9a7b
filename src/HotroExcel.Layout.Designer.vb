Partial Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HotroExcel))
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group_xulidiem = Me.Factory.CreateRibbonGroup
        Me.btn_nx_thcs_thpt_tuyy = Me.Factory.CreateRibbonButton
        Me.SplitButton1 = Me.Factory.CreateRibbonSplitButton
        Me.btn_nhanxet_VnEdu = Me.Factory.CreateRibbonButton
        Me.btn_nhanxet_VNEN = Me.Factory.CreateRibbonButton
        Me.SplitButton2 = Me.Factory.CreateRibbonSplitButton
        Me.btn_nhap_NXHS = Me.Factory.CreateRibbonButton
        Me.btn_nx_smas_th = Me.Factory.CreateRibbonButton
        Me.SplitButton4 = Me.Factory.CreateRibbonSplitButton
        Me.btn_nhanxet_csdl_PhuTho = Me.Factory.CreateRibbonButton
        Me.btn_nhanxet_HCM = Me.Factory.CreateRibbonButton
        Me.btn_nhanxet_csdl_hungyen = Me.Factory.CreateRibbonButton
        Me.btn_suamau_nx = Me.Factory.CreateRibbonButton
        Me.btn_help = Me.Factory.CreateRibbonButton
        Me.group_tienich = Me.Factory.CreateRibbonGroup
        Me.btn_tool_tonghop = Me.Factory.CreateRibbonSplitButton
        Me.btn_color_blank = Me.Factory.CreateRibbonButton
        Me.btn_to_mau_o_chua_text = Me.Factory.CreateRibbonButton
        Me.btn_to_mau_tren_8 = Me.Factory.CreateRibbonButton
        Me.btn_xoadongtrong = Me.Factory.CreateRibbonButton
        Me.btn_tachdiem_Zipgrade = Me.Factory.CreateRibbonButton
        Me.Btn_tao_botest = Me.Factory.CreateRibbonButton
        Me.btn_loc_in = Me.Factory.CreateRibbonButton
        Me.btn_tach_hoten = Me.Factory.CreateRibbonButton
        Me.SplitButton6 = Me.Factory.CreateRibbonSplitButton
        Me.btn_convert_in_hoa_toan_bo = Me.Factory.CreateRibbonButton
        Me.btn_convert_in_hoa_dau_tu = Me.Factory.CreateRibbonButton
        Me.btn_convert_in_thuong = Me.Factory.CreateRibbonButton
        Me.btn_lay_ten_phong_thi = Me.Factory.CreateRibbonButton
        Me.btn_merge_sheets = Me.Factory.CreateRibbonButton
        Me.btn_gop_workbook = Me.Factory.CreateRibbonButton
        Me.btn_hoa_anh = Me.Factory.CreateRibbonButton
        Me.btn_DA_Tohop_TNMaker = Me.Factory.CreateRibbonButton
        Me.SplitButton7 = Me.Factory.CreateRibbonSplitButton
        Me.btn_LBG_SMAS = Me.Factory.CreateRibbonButton
        Me.btn_smas_xuli_file_điểm = Me.Factory.CreateRibbonButton
        Me.btn_Tim_Min = Me.Factory.CreateRibbonButton
        Me.btn_smarttest_to_nhapdiem = Me.Factory.CreateRibbonButton
        Me.SplitButton5 = Me.Factory.CreateRibbonSplitButton
        Me.btn_danhso_phongthi = Me.Factory.CreateRibbonButton
        Me.btn_trichxuat_DanhsachPDK_xeptheolop = Me.Factory.CreateRibbonButton
        Me.btn_trichxuat_danhsach_PDK = Me.Factory.CreateRibbonButton
        Me.btn_xuli_md1 = Me.Factory.CreateRibbonButton
        Me.btn_xuli_md2 = Me.Factory.CreateRibbonButton
        Me.btn_xuli_MD6 = Me.Factory.CreateRibbonButton
        Me.SplitButton8 = Me.Factory.CreateRibbonSplitButton
        Me.Button1 = Me.Factory.CreateRibbonButton
        Me.btn_copy_diem_hk2 = Me.Factory.CreateRibbonButton
        Me.btn_ghepdiem_hk1 = Me.Factory.CreateRibbonButton
        Me.btn_ghepdiem_hk2 = Me.Factory.CreateRibbonButton
        Me.btn_ghepdiem_cn = Me.Factory.CreateRibbonButton
        Me.btn_ts10 = Me.Factory.CreateRibbonSplitButton
        Me.btn_copy_danhsachchitiet_viettel = Me.Factory.CreateRibbonButton
        Me.btn_trich_xuat = Me.Factory.CreateRibbonButton
        Me.btn_thong_ke_thcs = Me.Factory.CreateRibbonButton
        Me.btn_tim_ho_so_ao = Me.Factory.CreateRibbonButton
        Me.btn_loc_ho_so_ao = Me.Factory.CreateRibbonButton
        Me.SplitButton3 = Me.Factory.CreateRibbonSplitButton
        Me.btn_sap_xep_diemXT = Me.Factory.CreateRibbonButton
        Me.btn_sap_xep_theo_ten = Me.Factory.CreateRibbonButton
        Me.btn_tomau_hs_chua_loi = Me.Factory.CreateRibbonButton
        Me.btn_xuatTS10_online = Me.Factory.CreateRibbonButton
        Me.btn_xeplop_10 = Me.Factory.CreateRibbonButton
        Me.btn_thongke_mauso = Me.Factory.CreateRibbonButton
        Me.btn_unprotect_sheet = Me.Factory.CreateRibbonButton
        Me.btn_taikhoan_nganhang_quadevel = Me.Factory.CreateRibbonButton
        Me.Group2 = Me.Factory.CreateRibbonGroup
        Me.btn_link_w2pp = Me.Factory.CreateRibbonButton
        Me.btn_link_htropp = Me.Factory.CreateRibbonButton
        Me.btn_tacgia = Me.Factory.CreateRibbonButton
        Me.btn_banquyen = Me.Factory.CreateRibbonButton
        Me.btn_nxsmas_tieuhoc_monkhac = Me.Factory.CreateRibbonButton
        Me.Tab1.SuspendLayout()
        Me.Group_xulidiem.SuspendLayout()
        Me.group_tienich.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Groups.Add(Me.Group_xulidiem)
        Me.Tab1.Groups.Add(Me.group_tienich)
        Me.Tab1.Groups.Add(Me.Group2)
        Me.Tab1.Label = "Hỗ trợ Excel"
        Me.Tab1.Name = "Tab1"
        '
        'Group_xulidiem
        '
        Me.Group_xulidiem.Items.Add(Me.btn_nx_thcs_thpt_tuyy)
        Me.Group_xulidiem.Items.Add(Me.SplitButton1)
        Me.Group_xulidiem.Items.Add(Me.SplitButton2)
        Me.Group_xulidiem.Items.Add(Me.SplitButton4)
        Me.Group_xulidiem.Items.Add(Me.btn_suamau_nx)
        Me.Group_xulidiem.Items.Add(Me.btn_help)
        Me.Group_xulidiem.Label = "Tạo nhận xét HS"
        Me.Group_xulidiem.Name = "Group_xulidiem"
        '
        'btn_nx_thcs_thpt_tuyy
        '
        Me.btn_nx_thcs_thpt_tuyy.Label = "Nhập nhận xét tự động"
        Me.btn_nx_thcs_thpt_tuyy.Name = "btn_nx_thcs_thpt_tuyy"
        Me.btn_nx_thcs_thpt_tuyy.ScreenTip = "Khởi tạo nhận xét với mẫu excel bất kì có chứa điểm trung bình"
        Me.btn_nx_thcs_thpt_tuyy.SuperTip = "Giữ phím SHIFT và chọn tên các sheet cần khởi tạo nhận xét trước khi bấm nút lện" &
    "h này."
        '
        'SplitButton1
        '
        Me.SplitButton1.Items.Add(Me.btn_nhanxet_VnEdu)
        Me.SplitButton1.Items.Add(Me.btn_nhanxet_VNEN)
        Me.SplitButton1.Label = "Nhập nhận xét VnEdu"
        Me.SplitButton1.Name = "SplitButton1"
        Me.SplitButton1.Visible = False
        '
        'btn_nhanxet_VnEdu
        '
        Me.btn_nhanxet_VnEdu.Label = "Sổ điểm thường"
        Me.btn_nhanxet_VnEdu.Name = "btn_nhanxet_VnEdu"
        Me.btn_nhanxet_VnEdu.ShowImage = True
        '
        'btn_nhanxet_VNEN
        '
        Me.btn_nhanxet_VNEN.Label = "Sổ điểm VNEN"
        Me.btn_nhanxet_VNEN.Name = "btn_nhanxet_VNEN"
        Me.btn_nhanxet_VNEN.ShowImage = True
        '
        'SplitButton2
        '
        Me.SplitButton2.Items.Add(Me.btn_nhap_NXHS)
        Me.SplitButton2.Items.Add(Me.btn_nx_smas_th)
        Me.SplitButton2.Label = "Nhập nhận xét SMAS"
        Me.SplitButton2.Name = "SplitButton2"
        Me.SplitButton2.Visible = False
        '
        'btn_nhap_NXHS
        '
        Me.btn_nhap_NXHS.Label = "Cấp THCS - THPT"
        Me.btn_nhap_NXHS.Name = "btn_nhap_NXHS"
        Me.btn_nhap_NXHS.ShowImage = True
        '
        'btn_nx_smas_th
        '
        Me.btn_nx_smas_th.Label = "Cấp Tiểu học"
        Me.btn_nx_smas_th.Name = "btn_nx_smas_th"
        Me.btn_nx_smas_th.ShowImage = True
        '
        'SplitButton4
        '
        Me.SplitButton4.Items.Add(Me.btn_nhanxet_csdl_PhuTho)
        Me.SplitButton4.Items.Add(Me.btn_nhanxet_HCM)
        Me.SplitButton4.Items.Add(Me.btn_nhanxet_csdl_hungyen)
        Me.SplitButton4.Label = "Nhập nhận xét CSDL"
        Me.SplitButton4.Name = "SplitButton4"
        Me.SplitButton4.Visible = False
        '
        'btn_nhanxet_csdl_PhuTho
        '
        Me.btn_nhanxet_csdl_PhuTho.Label = "CSDL-Hà Nội"
        Me.btn_nhanxet_csdl_PhuTho.Name = "btn_nhanxet_csdl_PhuTho"
        Me.btn_nhanxet_csdl_PhuTho.ShowImage = True
        '
        'btn_nhanxet_HCM
        '
        Me.btn_nhanxet_HCM.Label = "CSDL-HCM"
        Me.btn_nhanxet_HCM.Name = "btn_nhanxet_HCM"
        Me.btn_nhanxet_HCM.ShowImage = True
        '
        'btn_nhanxet_csdl_hungyen
        '
        Me.btn_nhanxet_csdl_hungyen.Label = "CSDL-Hưng Yên"
        Me.btn_nhanxet_csdl_hungyen.Name = "btn_nhanxet_csdl_hungyen"
        Me.btn_nhanxet_csdl_hungyen.ShowImage = True
        '
        'btn_suamau_nx
        '
        Me.btn_suamau_nx.Label = "Sửa mẫu nhận xét"
        Me.btn_suamau_nx.Name = "btn_suamau_nx"
        '
        'btn_help
        '
        Me.btn_help.Label = "Hướng dẫn sử dụng"
        Me.btn_help.Name = "btn_help"
        '
        'group_tienich
        '
        Me.group_tienich.Items.Add(Me.btn_tool_tonghop)
        Me.group_tienich.Items.Add(Me.btn_loc_in)
        Me.group_tienich.Items.Add(Me.btn_tach_hoten)
        Me.group_tienich.Items.Add(Me.SplitButton6)
        Me.group_tienich.Items.Add(Me.btn_lay_ten_phong_thi)
        Me.group_tienich.Items.Add(Me.btn_merge_sheets)
        Me.group_tienich.Items.Add(Me.btn_gop_workbook)
        Me.group_tienich.Items.Add(Me.btn_hoa_anh)
        Me.group_tienich.Items.Add(Me.btn_DA_Tohop_TNMaker)
        Me.group_tienich.Items.Add(Me.SplitButton7)
        Me.group_tienich.Items.Add(Me.SplitButton5)
        Me.group_tienich.Items.Add(Me.btn_ts10)
        Me.group_tienich.Items.Add(Me.btn_thongke_mauso)
        Me.group_tienich.Items.Add(Me.btn_unprotect_sheet)
        Me.group_tienich.Items.Add(Me.btn_taikhoan_nganhang_quadevel)
        Me.group_tienich.Label = "Tiện ích xử lí sheet"
        Me.group_tienich.Name = "group_tienich"
        '
        'btn_tool_tonghop
        '
        Me.btn_tool_tonghop.Image = CType(resources.GetObject("btn_tool_tonghop.Image"), System.Drawing.Image)
        Me.btn_tool_tonghop.Items.Add(Me.btn_color_blank)
        Me.btn_tool_tonghop.Items.Add(Me.btn_to_mau_o_chua_text)
        Me.btn_tool_tonghop.Items.Add(Me.btn_to_mau_tren_8)
        Me.btn_tool_tonghop.Items.Add(Me.btn_xoadongtrong)
        Me.btn_tool_tonghop.Items.Add(Me.btn_tachdiem_Zipgrade)
        Me.btn_tool_tonghop.Items.Add(Me.Btn_tao_botest)
        Me.btn_tool_tonghop.Label = "My Tool"
        Me.btn_tool_tonghop.Name = "btn_tool_tonghop"
        '
        'btn_color_blank
        '
        Me.btn_color_blank.Label = "Tô màu ô trống"
        Me.btn_color_blank.Name = "btn_color_blank"
        Me.btn_color_blank.ScreenTip = "Tô màu vàng cho các ô dữ liệu trống."
        Me.btn_color_blank.ShowImage = True
        '
        'btn_to_mau_o_chua_text
        '
        Me.btn_to_mau_o_chua_text.Label = "Tô màu ô chứa text"
        Me.btn_to_mau_o_chua_text.Name = "btn_to_mau_o_chua_text"
        Me.btn_to_mau_o_chua_text.ShowImage = True
        '
        'btn_to_mau_tren_8
        '
        Me.btn_to_mau_tren_8.Label = "Tô màu điểm >=8"
        Me.btn_to_mau_tren_8.Name = "btn_to_mau_tren_8"
        Me.btn_to_mau_tren_8.ShowImage = True
        '
        'btn_xoadongtrong
        '
        Me.btn_xoadongtrong.Label = "Xóa dòng chứa kí tự"
        Me.btn_xoadongtrong.Name = "btn_xoadongtrong"
        Me.btn_xoadongtrong.ScreenTip = "Xóa các dòng dữ liệu chứa kí tự nào đó."
        Me.btn_xoadongtrong.ShowImage = True
        '
        'btn_tachdiem_Zipgrade
        '
        Me.btn_tachdiem_Zipgrade.Label = "Tách điểm Zipgrade"
        Me.btn_tachdiem_Zipgrade.Name = "btn_tachdiem_Zipgrade"
        Me.btn_tachdiem_Zipgrade.ScreenTip = "Tách điểm 3 môn thành phần khi chấm bài thi tổ hợp 120 câu."
        Me.btn_tachdiem_Zipgrade.ShowImage = True
        '
        'Btn_tao_botest
        '
        Me.Btn_tao_botest.Label = "Tạo test Pascal"
        Me.Btn_tao_botest.Name = "Btn_tao_botest"
        Me.Btn_tao_botest.ShowImage = True
        '
        'btn_loc_in
        '
        Me.btn_loc_in.Label = "Print by Filter"
        Me.btn_loc_in.Name = "btn_loc_in"
        Me.btn_loc_in.ScreenTip = "Lọc và In tự động bảng tính theo cột dữ liệu đang chọn."
        '
        'btn_tach_hoten
        '
        Me.btn_tach_hoten.Label = "Tách Họ Tên"
        Me.btn_tach_hoten.Name = "btn_tach_hoten"
        Me.btn_tach_hoten.ScreenTip = "Chọn vùng danh sách cần tách họ tên để thực hiện thao tác."
        '
        'SplitButton6
        '
        Me.SplitButton6.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton6.Image = CType(resources.GetObject("SplitButton6.Image"), System.Drawing.Image)
        Me.SplitButton6.Items.Add(Me.btn_convert_in_hoa_toan_bo)
        Me.SplitButton6.Items.Add(Me.btn_convert_in_hoa_dau_tu)
        Me.SplitButton6.Items.Add(Me.btn_convert_in_thuong)
        Me.SplitButton6.ItemSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton6.Label = "Chuyển đổi Hoa-Thường"
        Me.SplitButton6.Name = "SplitButton6"
        '
        'btn_convert_in_hoa_toan_bo
        '
        Me.btn_convert_in_hoa_toan_bo.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_convert_in_hoa_toan_bo.Description = "Chuyển toàn bộ text sang chữ In Hoa."
        Me.btn_convert_in_hoa_toan_bo.Label = "In hoa toàn bộ"
        Me.btn_convert_in_hoa_toan_bo.Name = "btn_convert_in_hoa_toan_bo"
        Me.btn_convert_in_hoa_toan_bo.ShowImage = True
        '
        'btn_convert_in_hoa_dau_tu
        '
        Me.btn_convert_in_hoa_dau_tu.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_convert_in_hoa_dau_tu.Description = "Chuyển chữ In hoa kí tự đầu mỗi từ"
        Me.btn_convert_in_hoa_dau_tu.Label = "In hoa kí tự đầu mỗi từ"
        Me.btn_convert_in_hoa_dau_tu.Name = "btn_convert_in_hoa_dau_tu"
        Me.btn_convert_in_hoa_dau_tu.ShowImage = True
        '
        'btn_convert_in_thuong
        '
        Me.btn_convert_in_thuong.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_convert_in_thuong.Description = "Chuyển toàn bộ text sang kí tự in thường."
        Me.btn_convert_in_thuong.Label = "In thường"
        Me.btn_convert_in_thuong.Name = "btn_convert_in_thuong"
        Me.btn_convert_in_thuong.ShowImage = True
        '
        'btn_lay_ten_phong_thi
        '
        Me.btn_lay_ten_phong_thi.Label = "Lấy tên phòng thi"
        Me.btn_lay_ten_phong_thi.Name = "btn_lay_ten_phong_thi"
        Me.btn_lay_ten_phong_thi.ScreenTip = "Lấy tên phòng thi điền vào cột G của file xuất từ SMAS"
        '
        'btn_merge_sheets
        '
        Me.btn_merge_sheets.Label = "Gộp Sheet"
        Me.btn_merge_sheets.Name = "btn_merge_sheets"
        Me.btn_merge_sheets.ScreenTip = "Gộp dữ liệu từ các sheet về một sheet."
        '
        'btn_gop_workbook
        '
        Me.btn_gop_workbook.Label = "Gộp Workbook"
        Me.btn_gop_workbook.Name = "btn_gop_workbook"
        '
        'btn_hoa_anh
        '
        Me.btn_hoa_anh.Label = "Convert to Image"
        Me.btn_hoa_anh.Name = "btn_hoa_anh"
        Me.btn_hoa_anh.ScreenTip = "Chuyển vùng chọn thành dạng ảnh."
        '
        'btn_DA_Tohop_TNMaker
        '
        Me.btn_DA_Tohop_TNMaker.Label = "Ghép ĐA - TN Maker"
        Me.btn_DA_Tohop_TNMaker.Name = "btn_DA_Tohop_TNMaker"
        Me.btn_DA_Tohop_TNMaker.ScreenTip = "Ghép đáp án 3 môn tổ hợp cho phần mềm chấm TN Maker"
        '
        'SplitButton7
        '
        Me.SplitButton7.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton7.Image = CType(resources.GetObject("SplitButton7.Image"), System.Drawing.Image)
        Me.SplitButton7.Items.Add(Me.btn_LBG_SMAS)
        Me.SplitButton7.Items.Add(Me.btn_smas_xuli_file_điểm)
        Me.SplitButton7.Items.Add(Me.btn_Tim_Min)
        Me.SplitButton7.Items.Add(Me.btn_smarttest_to_nhapdiem)
        Me.SplitButton7.ItemSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton7.Label = "Hỗ trợ SMAS"
        Me.SplitButton7.Name = "SplitButton7"
        '
        'btn_LBG_SMAS
        '
        Me.btn_LBG_SMAS.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_LBG_SMAS.Description = "Chương trình tạo tự động tiết PPCT cho tuần tiếp theo để nhập LBG lên SMAS"
        Me.btn_LBG_SMAS.Label = "Tạo tiết PPCT cho LBG SMAS"
        Me.btn_LBG_SMAS.Name = "btn_LBG_SMAS"
        Me.btn_LBG_SMAS.ScreenTip = "Chương trình tạo tự động tiết PPCT cho tuần tiếp theo để nhập LBG lên SMAS"
        Me.btn_LBG_SMAS.ShowImage = True
        '
        'btn_smas_xuli_file_điểm
        '
        Me.btn_smas_xuli_file_điểm.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_smas_xuli_file_điểm.Description = "Xử lí file chấm điểm để nhập lên SMAS"
        Me.btn_smas_xuli_file_điểm.Label = "Chuyển file nhập điểm sang SMAS"
        Me.btn_smas_xuli_file_điểm.Name = "btn_smas_xuli_file_điểm"
        Me.btn_smas_xuli_file_điểm.ScreenTip = "Xử lí file chấm điểm để nhập lên SMAS"
        Me.btn_smas_xuli_file_điểm.ShowImage = True
        '
        'btn_Tim_Min
        '
        Me.btn_Tim_Min.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_Tim_Min.Description = "Tìm điểm nhỏ nhất cho bảng thống kê của file nhập điểm."
        Me.btn_Tim_Min.Label = "Tìm điểm nhỏ nhất"
        Me.btn_Tim_Min.Name = "btn_Tim_Min"
        Me.btn_Tim_Min.ScreenTip = "Tìm điểm nhỏ nhất cho bảng thống kê của SMAS"
        Me.btn_Tim_Min.ShowImage = True
        '
        'btn_smarttest_to_nhapdiem
        '
        Me.btn_smarttest_to_nhapdiem.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_smarttest_to_nhapdiem.Description = "Copy điểm từ file excel xuất ra từ phần mềm chấm SmartTest sang file Nhập điểm." &
    ""
        Me.btn_smarttest_to_nhapdiem.Label = "Copy SmartTest to file Nhập Điểm"
        Me.btn_smarttest_to_nhapdiem.Name = "btn_smarttest_to_nhapdiem"
        Me.btn_smarttest_to_nhapdiem.ShowImage = True
        '
        'SplitButton5
        '
        Me.SplitButton5.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton5.Image = CType(resources.GetObject("SplitButton5.Image"), System.Drawing.Image)
        Me.SplitButton5.Items.Add(Me.btn_danhso_phongthi)
        Me.SplitButton5.Items.Add(Me.btn_trichxuat_DanhsachPDK_xeptheolop)
        Me.SplitButton5.Items.Add(Me.btn_trichxuat_danhsach_PDK)
        Me.SplitButton5.Items.Add(Me.btn_xuli_md1)
        Me.SplitButton5.Items.Add(Me.btn_xuli_md2)
        Me.SplitButton5.Items.Add(Me.btn_xuli_MD6)
        Me.SplitButton5.Items.Add(Me.SplitButton8)
        Me.SplitButton5.ItemSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton5.Label = "Xử lí tốt nghiệp"
        Me.SplitButton5.Name = "SplitButton5"
        '
        'btn_danhso_phongthi
        '
        Me.btn_danhso_phongthi.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_danhso_phongthi.Label = "Đánh số phòng thi"
        Me.btn_danhso_phongthi.Name = "btn_danhso_phongthi"
        Me.btn_danhso_phongthi.ScreenTip = "Đánh số phòng thi"
        Me.btn_danhso_phongthi.ShowImage = True
        Me.btn_danhso_phongthi.SuperTip = "Phòng thi sẽ có dạng P.1, P.2,... Nhập cột cần đánh và dòng bắt đầu để đánh số p" &
    "hòng."
        '
        'btn_trichxuat_DanhsachPDK_xeptheolop
        '
        Me.btn_trichxuat_DanhsachPDK_xeptheolop.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_trichxuat_DanhsachPDK_xeptheolop.Label = "Trích xuất file DanhSachPDK (xếp theo lớp)"
        Me.btn_trichxuat_DanhsachPDK_xeptheolop.Name = "btn_trichxuat_DanhsachPDK_xeptheolop"
        Me.btn_trichxuat_DanhsachPDK_xeptheolop.ShowImage = True
        '
        'btn_trichxuat_danhsach_PDK
        '
        Me.btn_trichxuat_danhsach_PDK.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_trichxuat_danhsach_PDK.Label = "Trích xuất file DanhSachPDK (xếp theo số phiếu)"
        Me.btn_trichxuat_danhsach_PDK.Name = "btn_trichxuat_danhsach_PDK"
        Me.btn_trichxuat_danhsach_PDK.ShowImage = True
        Me.btn_trichxuat_danhsach_PDK.SuperTip = "Mở file MAU NHAP TN.xls chọn nút lệnh và chọn file DanhSachPDK.xls"
        '
        'btn_xuli_md1
        '
        Me.btn_xuli_md1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_xuli_md1.Label = "Xử lí mẫu MD1"
        Me.btn_xuli_md1.Name = "btn_xuli_md1"
        Me.btn_xuli_md1.ShowImage = True
        '
        'btn_xuli_md2
        '
        Me.btn_xuli_md2.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_xuli_md2.Label = "Xử lí mẫu MD2"
        Me.btn_xuli_md2.Name = "btn_xuli_md2"
        Me.btn_xuli_md2.ShowImage = True
        '
        'btn_xuli_MD6
        '
        Me.btn_xuli_MD6.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_xuli_MD6.Label = "Xử lí mẫu MD6"
        Me.btn_xuli_MD6.Name = "btn_xuli_MD6"
        Me.btn_xuli_MD6.ShowImage = True
        '
        'SplitButton8
        '
        Me.SplitButton8.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton8.Description = "Xóa các cột điểm thừa trên file xuất ra từ SMAS. Mở các Sheet TH10, TH11, TH12 " &
    "thực hiện ghép điểm để Vlookup về file đưa lên CSDL."
        Me.SplitButton8.Items.Add(Me.Button1)
        Me.SplitButton8.Items.Add(Me.btn_copy_diem_hk2)
        Me.SplitButton8.Items.Add(Me.btn_ghepdiem_hk1)
        Me.SplitButton8.Items.Add(Me.btn_ghepdiem_hk2)
        Me.SplitButton8.Items.Add(Me.btn_ghepdiem_cn)
        Me.SplitButton8.Label = "Ghép điểm 3 năm cho HS 12"
        Me.SplitButton8.Name = "SplitButton8"
        '
        'Button1
        '
        Me.Button1.Label = "Xóa điểm không dùng trên file tổng hợp"
        Me.Button1.Name = "Button1"
        Me.Button1.ScreenTip = "Xóa điểm không dùng trên file tổng hợp"
        Me.Button1.ShowImage = True
        Me.Button1.SuperTip = "Xóa các cột điểm Tin học, Công nghệ, Thể Dục, GDQP, Nghề, Thi đua trên file bảng đ" &
    "iểm tổng hợp"
        '
        'btn_copy_diem_hk2
        '
        Me.btn_copy_diem_hk2.Description = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các" &
    " cột thừa để kết nối."
        Me.btn_copy_diem_hk2.Label = "Ghép điểm HK1, HK2, CN"
        Me.btn_copy_diem_hk2.Name = "btn_copy_diem_hk2"
        Me.btn_copy_diem_hk2.ScreenTip = "Ghép điểm từ file HK1,2,CN về file LAYDIEMHOCBA3NAM.xls"
        Me.btn_copy_diem_hk2.ShowImage = True
        Me.btn_copy_diem_hk2.SuperTip = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các " &
    "cột thừa để kết nối."
        '
        'btn_ghepdiem_hk1
        '
        Me.btn_ghepdiem_hk1.Description = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các" &
    " cột thừa để kết nối."
        Me.btn_ghepdiem_hk1.Label = "Ghép điểm HK1"
        Me.btn_ghepdiem_hk1.Name = "btn_ghepdiem_hk1"
        Me.btn_ghepdiem_hk1.ShowImage = True
        Me.btn_ghepdiem_hk1.SuperTip = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các " &
    "cột thừa để kết nối."
        '
        'btn_ghepdiem_hk2
        '
        Me.btn_ghepdiem_hk2.Description = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các" &
    " cột thừa để kết nối."
        Me.btn_ghepdiem_hk2.Label = "Ghép điểm HK2"
        Me.btn_ghepdiem_hk2.Name = "btn_ghepdiem_hk2"
        Me.btn_ghepdiem_hk2.ScreenTip = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các " &
    "cột thừa để kết nối."
        Me.btn_ghepdiem_hk2.ShowImage = True
        '
        'btn_ghepdiem_cn
        '
        Me.btn_ghepdiem_cn.Description = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các" &
    " cột thừa để kết nối."
        Me.btn_ghepdiem_cn.Label = "Ghép điểm CN"
        Me.btn_ghepdiem_cn.Name = "btn_ghepdiem_cn"
        Me.btn_ghepdiem_cn.ScreenTip = "Chọn Sheet TH10, TH11, TH12 sau đó mở file chứa điểm trung bình đã xử lí xóa các " &
    "cột thừa để kết nối."
        Me.btn_ghepdiem_cn.ShowImage = True
        '
        'btn_ts10
        '
        Me.btn_ts10.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_ts10.Image = CType(resources.GetObject("btn_ts10.Image"), System.Drawing.Image)
        Me.btn_ts10.Items.Add(Me.btn_copy_danhsachchitiet_viettel)
        Me.btn_ts10.Items.Add(Me.btn_trich_xuat)
        Me.btn_ts10.Items.Add(Me.btn_thong_ke_thcs)
        Me.btn_ts10.Items.Add(Me.btn_tim_ho_so_ao)
        Me.btn_ts10.Items.Add(Me.btn_loc_ho_so_ao)
        Me.btn_ts10.Items.Add(Me.SplitButton3)
        Me.btn_ts10.Items.Add(Me.btn_tomau_hs_chua_loi)
        Me.btn_ts10.Items.Add(Me.btn_xuatTS10_online)
        Me.btn_ts10.Items.Add(Me.btn_xeplop_10)
        Me.btn_ts10.Label = "Xử lí Tuyển sinh 10"
        Me.btn_ts10.Name = "btn_ts10"
        '
        'btn_copy_danhsachchitiet_viettel
        '
        Me.btn_copy_danhsachchitiet_viettel.Label = "Trích xuất file du-lieu-ho-so.xls"
        Me.btn_copy_danhsachchitiet_viettel.Name = "btn_copy_danhsachchitiet_viettel"
        Me.btn_copy_danhsachchitiet_viettel.ScreenTip = "Hướng dẫn"
        Me.btn_copy_danhsachchitiet_viettel.ShowImage = True
        Me.btn_copy_danhsachchitiet_viettel.SuperTip = "Mở file DANH SACH TUYEN SINH 10.XLS rồi chọn Trích xuất danh sách Viettel, chọn đế" &
    "n file du-lieu-ho-so.xls đã xuất ra từ phần XUẤT BÁO CÁO của hệ thống quản lý đăn" &
    "g kí dự thi."
        '
        'btn_trich_xuat
        '
        Me.btn_trich_xuat.Label = "Trích xuất file danh-sach-ho-so.xls"
        Me.btn_trich_xuat.Name = "btn_trich_xuat"
        Me.btn_trich_xuat.ScreenTip = "Hướng dẫn"
        Me.btn_trich_xuat.ShowImage = True
        Me.btn_trich_xuat.SuperTip = "Mở file DANH SACH TUYEN SINH 10.xls, chọn Trích xuất trạng thái hồ sơ, chọn đến " &
    "file Danh-sach-ho-so.xls đã xuất ra từ nút XUẤT EXCEL của hệ thống quản lí tuyển " &
    "sinh."
        '
        'btn_thong_ke_thcs
        '
        Me.btn_thong_ke_thcs.Label = "Thống kê số lượng đăng ký"
        Me.btn_thong_ke_thcs.Name = "btn_thong_ke_thcs"
        Me.btn_thong_ke_thcs.ShowImage = True
        Me.btn_thong_ke_thcs.SuperTip = "Thống kê số lượng đăng ký xét tuyển theo các trường THCS"
        '
        'btn_tim_ho_so_ao
        '
        Me.btn_tim_ho_so_ao.Label = "Lọc hồ sơ trùng"
        Me.btn_tim_ho_so_ao.Name = "btn_tim_ho_so_ao"
        Me.btn_tim_ho_so_ao.ShowImage = True
        '
        'btn_loc_ho_so_ao
        '
        Me.btn_loc_ho_so_ao.Label = "Lọc hồ sơ chính thức"
        Me.btn_loc_ho_so_ao.Name = "btn_loc_ho_so_ao"
        Me.btn_loc_ho_so_ao.ShowImage = True
        '
        'SplitButton3
        '
        Me.SplitButton3.Items.Add(Me.btn_sap_xep_diemXT)
        Me.SplitButton3.Items.Add(Me.btn_sap_xep_theo_ten)
        Me.SplitButton3.Label = "Sắp xếp danh sách"
        Me.SplitButton3.Name = "SplitButton3"
        '
        'btn_sap_xep_diemXT
        '
        Me.btn_sap_xep_diemXT.Label = "Sắp xếp theo điểm XT"
        Me.btn_sap_xep_diemXT.Name = "btn_sap_xep_diemXT"
        Me.btn_sap_xep_diemXT.ShowImage = True
        '
        'btn_sap_xep_theo_ten
        '
        Me.btn_sap_xep_theo_ten.Label = "Sắp xếp theo họ tên"
        Me.btn_sap_xep_theo_ten.Name = "btn_sap_xep_theo_ten"
        Me.btn_sap_xep_theo_ten.ShowImage = True
        '
        'btn_tomau_hs_chua_loi
        '
        Me.btn_tomau_hs_chua_loi.Label = "Tô màu HS chứa lỗi"
        Me.btn_tomau_hs_chua_loi.Name = "btn_tomau_hs_chua_loi"
        Me.btn_tomau_hs_chua_loi.ShowImage = True
        '
        'btn_xuatTS10_online
        '
        Me.btn_xuatTS10_online.Enabled = False
        Me.btn_xuatTS10_online.Label = "Xuất TS Online"
        Me.btn_xuatTS10_online.Name = "btn_xuatTS10_online"
        Me.btn_xuatTS10_online.ScreenTip = "Chuyển dữ liệu từ excel sang mẫu để nhập online"
        Me.btn_xuatTS10_online.ShowImage = True
        '
        'btn_xeplop_10
        '
        Me.btn_xeplop_10.Label = "Xếp lớp 10"
        Me.btn_xeplop_10.Name = "btn_xeplop_10"
        Me.btn_xeplop_10.ShowImage = True
        '
        'btn_thongke_mauso
        '
        Me.btn_thongke_mauso.Label = "Thống kê điểm (mẫu Sở)"
        Me.btn_thongke_mauso.Name = "btn_thongke_mauso"
        '
        'btn_unprotect_sheet
        '
        Me.btn_unprotect_sheet.Label = "Unprotect Sheet"
        Me.btn_unprotect_sheet.Name = "btn_unprotect_sheet"
        Me.btn_unprotect_sheet.ScreenTip = "Mở khóa bảo vệ cho bảng tính đang chọn."
        Me.btn_unprotect_sheet.ShowImage = True
        '
        'btn_taikhoan_nganhang_quadevel
        '
        Me.btn_taikhoan_nganhang_quadevel.Label = "STK TĐN"
        Me.btn_taikhoan_nganhang_quadevel.Name = "btn_taikhoan_nganhang_quadevel"
        Me.btn_taikhoan_nganhang_quadevel.ScreenTip = "Chèn STK Agribank vào ô đang chọn."
        Me.btn_taikhoan_nganhang_quadevel.Visible = False
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.btn_link_w2pp)
        Me.Group2.Items.Add(Me.btn_link_htropp)
        Me.Group2.Items.Add(Me.btn_tacgia)
        Me.Group2.Items.Add(Me.btn_banquyen)
        Me.Group2.Label = "Info"
        Me.Group2.Name = "Group2"
        '
        'btn_link_w2pp
        '
        Me.btn_link_w2pp.Label = "Tool Word to PowerPoint"
        Me.btn_link_w2pp.Name = "btn_link_w2pp"
        '
        'btn_link_htropp
        '
        Me.btn_link_htropp.Label = "Tool Hỗ trợ PowerPoint"
        Me.btn_link_htropp.Name = "btn_link_htropp"
        '
        'btn_tacgia
        '
        Me.btn_tacgia.Label = "Thông tin tác giả"
        Me.btn_tacgia.Name = "btn_tacgia"
        '
        'btn_banquyen
        '
        Me.btn_banquyen.Label = "Đăng kí bản quyền"
        Me.btn_banquyen.Name = "btn_banquyen"
        '
        'btn_nxsmas_tieuhoc_monkhac
        '
        Me.btn_nxsmas_tieuhoc_monkhac.Label = "Cấp tiểu học"
        Me.btn_nxsmas_tieuhoc_monkhac.Name = "btn_nxsmas_tieuhoc_monkhac"
        Me.btn_nxsmas_tieuhoc_monkhac.ShowImage = True
        '
        'HotroExcel
        '
        Me.Name = "HotroExcel"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group_xulidiem.ResumeLayout(False)
        Me.Group_xulidiem.PerformLayout()
        Me.group_tienich.ResumeLayout(False)
        Me.group_tienich.PerformLayout()
        Me.Group2.ResumeLayout(False)
        Me.Group2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
