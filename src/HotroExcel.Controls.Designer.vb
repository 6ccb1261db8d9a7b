Partial Class HotroExcel
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents btn_nhap_NXHS As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_tacgia As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_nhanxet_VnEdu As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_nhanxet_HCM As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton1 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_nhanxet_VNEN As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_unprotect_sheet As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton2 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents SplitButton4 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_nhanxet_csdl_hungyen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_nhanxet_csdl_PhuTho As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_nxsmas_tieuhoc_monkhac As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_nx_smas_th As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_nx_thcs_thpt_tuyy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Btn_tao_botest As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_xoadongtrong As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_Tim_Min As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_merge_sheets As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_tach_hoten As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_tool_tonghop As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_color_blank As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_loc_in As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_tachdiem_Zipgrade As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_banquyen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_link_w2pp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_link_htropp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_help As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_DA_Tohop_TNMaker As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_smarttest_to_nhapdiem As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_suamau_nx As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_hoa_anh As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_xuli_md1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_xuli_md2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_xuli_MD6 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btn_ts10 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_xuatTS10_online As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
