' Gathers the program's shared labels and global settings in one VB Module, so every member is
' shared and usable from any code in the project without the module name. The structures hold only
' Const strings and act as named groups of Chinese labels for document kinds, working modes,
' document and production states, process-material movements, counterpart kinds and lookup
' categories. The public fields after them hold company details, database and backup settings, the
' current user's permission data, print template names, message settings, display formats and the
' remembered layout of a search window. This file gives only their starting values and never
' reassigns them.
Option Explicit On
Module Mdl_全局变量
    ''' <summary>
    ''' Holds only Const members, so it is never instantiated; each value is compiled into the code
    ''' that uses it, and since the text itself is what gets compared, editing a string changes
    ''' every comparison made against it.
    ''' </summary>
    Public Structure DjWork_State_str
        Public Const Look As String = "查看"
        Public Const NewAdd As String = "新增"
        Public Const Chg As String = "更改"

        Public Const Del As String = "删除"

        Public Const Chg_Dshd As String = "更改待审核单"

        Public Const Chg_Zsd As String = "更改正式单"
        Public Const Chg_Scjd As String = "更改生产进度"
        Public Const Select_Simp As String = "单选"
        Public Const Select_Mult As String = "多选"

        ''' <summary>
        ''' KH and GYS carry the same text as YwDj_DwType.Kh and Gys and Set_info_OR_LB_Val.Info_Kh
        ''' and Info_Gys, and Scgx equals Set_info_OR_LB_Val.Info_Scgx, so a string matched against
        ''' them cannot show which constant it came from.
        ''' </summary>
        Public Const KH As String = "客户"
        Public Const GYS As String = "供应商"
        Public Const Scgx As String = "生产工序"

        Public Const Chg_SjDhRqAndYrkSL As String = "更改实际到货日期和已入库数量"
    End Structure
    Public Structure YwDj_Zt
        Public Const YXDJ As String = "有效"
        Public Const ZFDJ As String = "作废"
    End Structure
    ''' <summary>
    ''' NewAdd here holds different text from DjWork_State_str.NewAdd, so only the structure name
    ''' written before it decides which value is used.
    ''' </summary>
    Public Structure DjSczt
        Public Const NewAdd As String = "待生产"
        Public Const SCing As String = "生产中"
        Public Const Already_End As String = "已完成"
    End Structure
    ''' <summary>
    ''' The values come in pairs: an outflow and a receive entry for material keeping its form, and
    ''' another outflow and receive pair for a form conversion, besides the loss and increase
    ''' entries.
    ''' </summary>
    Public Structure Gxwl_ywlx
        Public Const sh As String = "工序物料损耗"
        Public Const add As String = "工序物料数量增加"
        Public Const lc As String = "工序物料流出_相同形态"
        Public Const js As String = "工序物料接收_相同形态"
        Public Const lc_xtzh As String = "工序物料流出_物料形态转换"
        Public Const js_xtzh As String = "工序物料接收_物料形态转换"
    End Structure

    ''' <summary>
    ''' Each value in this group is a distinct text, so the label alone identifies one document
    ''' type.
    ''' </summary>
    Public Structure YwDj_Type
        Public Const Zzqd As String = "组装清单"
        Public Const Zzyl As String = "组装预览"
        Public Const Cgxj As String = "采购询价"
        Public Const Cght As String = "采购合同"
        Public Const Cgdd As String = "采购订单"
        Public Const Cgys As String = "采购验收"
        Public Const Cgrkd As String = "采购入库单"
        Public Const Cgdhd As String = "采购到货单"
        Public Const Xsbj As String = "销售报价"
        Public Const Xsht As String = "销售合同"
        Public Const Xsdd As String = "销售订单"
        Public Const Xsckd As String = "销售出库单"
        Public Const LLckd As String = "领料出库单"

        Public Const Xtzhd As String = "形态转换单"

        Public Const Bsd As String = "报损单"
        Public Const Bfd As String = "报废单"
        Public Const Pdd As String = "盘点单"
        Public Const Zcd As String = "转仓单"
        Public Const Chtjd As String = "调价单"

        Public Const Wjgckd As String = "外加工出库单"
        Public Const Wjgdhd As String = "外加工到货单"
        Public Const Wjgys As String = "外加工验收单"

        Public Const Scrkdhd As String = "生产到货单"
        Public Const Scrkys As String = "生产验收单"

        Public Const Wjgrkd As String = "外加工入库单"

        Public Const Scrkd As String = "生产入库单"
        Public Const Scrwd As String = "生产任务单"

        Public Const YSkd As String = "预收款单"
        Public Const Skd As String = "收款单"
        Public Const YFkd As String = "预付款单"
        Public Const Fkd As String = "付款单"
        Public Const Qtsr As String = "其它收入"
        Public Const Fyzc As String = "费用支出"
        Public Const Qcjz As String = "期初建帐"
        Public Const GZD As String = "工资单"
        Public Const Wtwjgd As String = "委托外加工单"
        Public Const Jjgz As String = "计件工资"


        ''' <summary>
        ''' These four texts are also written out by hand in Ywdj_jq_ALL, so changing any of them
        ''' needs the same edit there.
        ''' </summary>
        Public Const Jr As String = "借入"
        Public Const Jc As String = "借出"
        Public Const Jrhh As String = "借入还回"
        Public Const Jchh As String = "借出还回"

        Public Const SCLCB As String = "生产流程表"

        Public Const Qtck As String = "其它出库"
        Public Const Qtrk As String = "其它入库"

        Public Const Gxwl As String = "工序物料"

        Public Const SendMessage As String = "推送消息"

    End Structure
    Public Structure YwDj_DwType
        Public Const Kh As String = "客户"
        Public Const Gys As String = "供应商"
        Public Const Gs As String = "公司"

    End Structure
    ''' <summary>
    ''' The values in this group are distinct from each other, but Info_Kh, Info_Gys and Info_Scgx
    ''' equal constants in DjWork_State_str.
    ''' </summary>
    Public Structure Set_info_OR_LB_Val
        Public Const SysRead_Yg As String = "员工"
        Public Const SysRead_Ygxm As String = "员工姓名"
        Public Const SysRead_cp As String = "商品"
        Public Const SysRead_gzjsxm As String = "工资结算项目"
        Public Const LB_Pq As String = "片区"
        Public Const LB_Cp As String = "产品类别"
        Public Const LB_Kh As String = "客户类别"
        Public Const LB_Gys As String = "供应商类别"
        Public Const LB_Sr As String = "收入"
        Public Const LB_Fy As String = "费用"
        Public Const LB_Qtsx As String = "其它属性"
        Public Const Info_Kh As String = "客户"
        Public Const Info_Gys As String = "供应商"
        Public Const Info_Hjh As String = "货架号"
        Public Const Info_Cpdw As String = "产品单位"
        Public Const Info_Cpcd As String = "产品产地"
        Public Const Info_Cppp As String = "产品品牌"
        Public Const Info_Cpzt As String = "产品状态"
        Public Const Info_Cpcz As String = "产品材质"
        Public Const Info_Scgy As String = "生产工艺"
        Public Const Info_Scgx As String = "生产工序"
        Public Const Info_Xydj As String = "信用等级"
        Public Const Info_Jyfw As String = "经营范围"
        Public Const Info_Hkjsfs As String = "货款结算方式"
        Public Const Info_Fhfs As String = "发货方式"
        Public Const Info_Ywdjbz As String = "业务单据的备注"
        Public Const Info_Ck As String = "仓库"
        Public Const Info_Jsfs As String = "结算方式"
        Public Const Info_Djzt As String = "单据状态"
        Public Const Info_Zjgzxm As String = "增加工资的项目"
        Public Const Info_Jsgzxm As String = "减少工资的项目"
        Public Const Info_Inputgzxm As String = "只录入不计算的工资项目"
        Public Const Info_qtck_type As String = "其它出库业务类型"
        Public Const Info_qtrk_type As String = "其它入库业务类型"
        Public Const Info_WLGS As String = "物流公司"
        Public Const Info_xs_type As String = "销售业务类型"
        Public Const Info_cg_type As String = "采购业务类型"
        Public Const Info_FPLX As String = "发票类型"
        Public Const Info_ZJLB As String = "质检类别"
        Public Const Info_bm As String = "部门"

    End Structure

    Public LOC_Str_gsmc As String
    Public LOC_Str_gsdz As String
    Public LOC_Str_gslxr As String
    Public LOC_Str_gsdh As String
    Public LOC_Str_gscz As String
    Public LOC_Str_gssj As String
    Public LOC_Str_gse_mail As String
    Public LOC_Str_gshttp As String
    Public LOC_Str_gszh As String
    Public LOC_Str_gssh As String
    Public LOC_Str_gskhh As String

    Public LOC_Str_DbType As String '0 为单数据库 1为多数据库 

    ''' <summary>
    ''' The trailing As String applies to both names, so LOC_Str_dbpath is a String too; the same VB
    ''' rule types every name in the multi-name declarations further down.
    ''' </summary>
    Public LOC_Str_dbpath, LOC_Str_bakdbpath As String
    Public LOC_Str_SQLServerName As String
    Public LOC_Str_SQLDBname As String
    Public LOC_Str_SQLUsername As String
    Public LOC_Str_SQLPassword As String

    ''' <summary>
    ''' Each name has its own As clause, so the three fields differ in type; the Integer starts at 0
    ''' and the Strings at Nothing.
    ''' </summary>
    Public LOC_Str_bak_mode As String, LOC_Int_Bak_new_del_flag As Integer, LOC_Str_reg_num2 As String
    Public LOC_Int_Bak_new_del_day As Integer = 10
    Public LOC_Int_Bak_auto_mode As Integer = 0
    Public LOC_Int_Bak_auto_time As Integer = 360
    Public LOC_Int_Dgv_Row_Num As Integer = 50


    ''' <summary>
    ''' Application.StartupPath is read once, when the module's fields are first initialized, and
    ''' gives the folder of the running executable.
    ''' </summary>
    Public LOC_Str_default_File_Path As String = System.Windows.Forms.Application.StartupPath
    Public LOC_Str_default_DOC_FIND_Sort_Main As String
    Public LOC_Str_default_DOC_FIND_Sort_Sec As String

    Public Admin_Flag As Boolean = False

    Public LOC_Int_first_run As Integer
    Public LOC_Int_disptooltip As Integer

    Public OC_Curr_jqbh As String
    Public OC_Curr_Gh As String = ""
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until an array is assigned; reading an element or
    ''' its Length before then throws NullReferenceException.
    ''' </summary>
    Public OC_Curr_Gh_Qx() As String
    Public OC_Curr_Gh_Khqx_ALL_Flag As Boolean = False
    Public OC_Curr_Gh_Ckqx_ALL_Flag As Boolean = False
    Public OC_Curr_Gh_Gysqx_ALL_Flag As Boolean = False

    ''' <summary>
    ''' The four borrowing labels as single-quoted texts joined by commas, the shape of a SQL IN
    ''' list; it repeats YwDj_Type.Jc, Jchh, Jr and Jrhh literally instead of building from those
    ''' constants.
    ''' </summary>
    Public Ywdj_jq_ALL As String = "'借出','借出还回','借入','借入还回'"

    Public LOA_Int_xskcbztx, LOA_Int_Cpmcxttx As Integer
    Public LOA_Str_dj_xsd, LOA_Str_softcode, LOA_Str_reg_num As String

    Public LOA_Int_qcjz_flag As Integer = 0
    Public LOA_Int_Dw2_Use_Flag As Integer = 0

    Public LOA_Int_SuiLi_Use_Cg_Flag As Integer = 0
    Public LOA_Int_SuiLi_Use_Xs_Flag As Integer = 0
    Public LOA_Int_ZK_Use_Cg_Flag As Integer = 0
    Public LOA_Int_ZK_Use_Xs_Flag As Integer = 0

    Public LOA_Int_PC_Use_Flag As Integer = 0
    Public LOA_Int_PC_Use_fill_sl As Integer = 0
    ''' <summary>
    ''' .NET custom number formats: "0.0000" always shows four decimals (0.125 gives 0.1250), "0.00"
    ''' two, and "0.00%" multiplies by 100 first (0.125 gives 12.50%).
    ''' </summary>
    Public OC_format_ZK_Xsd As String = "0.0000"
    Public OC_format_ZK_Xsd_PrnPos As String = "0.00"
    Public OC_format_ZK_Xsd_Per As String = "0.00%"
    ''' <summary>
    ''' Capital MM is the month and lowercase mm the minutes; HH is the 24-hour clock, so 3:05 pm
    ''' shows as 15:05:00.
    ''' </summary>
    Public OC_format_DateTime As String = "yyyy-MM-dd HH:mm:ss"
    Public OC_format_Date As String = "yyyy-MM-dd"
    ''' <summary>
    ''' Each # is an optional digit, so up to eight decimals are kept and trailing zeros dropped:
    ''' 2.50 gives 2.5 and 3 gives 3.
    ''' </summary>
    Public OC_format_Num As String = "0.########"
    Public OC_format_HSL_Xsd As String = "0.########"

    ''' <summary>
    ''' Pads to at least six digits, so 42 gives 000042; a longer number such as 1234567 is printed
    ''' in full, not cut.
    ''' </summary>
    Public OC_format_Lsh As String = "000000"
    Public ColName_num As Integer = 0
    ''' <summary>
    ''' The number in brackets is the highest index, so each of these four parallel String arrays
    ''' has 1001 slots, 0 to 1000, and any index above 1000 throws IndexOutOfRangeException.
    ''' </summary>
    Public ColName(1000), ColName_Alig(1000), ColName_format(1000), ColName_width(1000) As String
    ''' <summary>
    ''' Print template file names, one per document type, each starting as an empty string rather
    ''' than Nothing.
    ''' </summary>
    Public LOC_Str_PrnFile_Cgdd As String = "", LOC_Str_PrnFile_Cght As String = "", LOC_Str_PrnFile_Cgxj As String = "", LOC_Str_PrnFile_Cgrkd As String = "", LOC_Str_PrnFile_Cgys As String = "", LOC_Str_PrnFile_Cgdhd As String = "", LOC_Str_PrnFile_Bsd As String = "", LOC_Str_PrnFile_Bfd As String = "", LOC_Str_PrnFile_Chtjd As String = "", LOC_Str_PrnFile_LLckd As String = "", LOC_Str_PrnFile_xtzhd As String = ""
    Public LOC_Str_PrnFile_Pdd As String = "", LOC_Str_PrnFile_Scrkd As String = "", LOC_Str_PrnFile_Scrwd As String = "", LOC_Str_PrnFile_Sclcb As String = "", LOC_Str_PrnFile_Wjgckd As String = "", LOC_Str_PrnFile_Wjgrkd As String = "", LOC_Str_PrnFile_Xsbj As String = "", LOC_Str_PrnFile_Xsckd As String = ""
    Public LOC_Str_PrnFile_Xsdd As String = "", LOC_Str_PrnFile_Xsht As String = "", LOC_Str_PrnFile_Zcd As String = "", LOC_Str_PrnFile_Report As String = "", LOC_Str_PrnFile_Cpbq As String = "", LOC_Str_PrnFile_Qtsr As String = "", LOC_Str_PrnFile_Fyzc As String = "", LOC_Str_PrnFile_Skd As String = "", LOC_Str_PrnFile_Fkd As String = "", LOC_Str_PrnFile_Wtwjgd As String = "", LOC_Str_PrnFile_JC As String = "", LOC_Str_PrnFile_JCHH As String = "", LOC_Str_PrnFile_JR As String = "", LOC_Str_PrnFile_JRHH As String = "", LOC_Str_PrnFile_khbq As String = "", LOC_Str_PrnFile_qtck As String = "", LOC_Str_PrnFile_qtrk As String = ""
    Public LOC_Int_Prn_Emp_Row As Integer = 1
    Public LOC_Int_LookNextDj_New_Window_Open As Integer = 1
    Public LOC_Str_PrnFile_wjgdhd As String = "", LOC_Str_PrnFile_wjgys As String = ""
    Public LOC_Str_PrnFile_scrkdhd As String = "", LOC_Str_PrnFile_scrkys As String = ""
    Public LOC_Int_Ywdj_Save_ZSD_Kcsl_Re_Fill As Integer = 1

    Public LOA_Str_Soft_Open_Prompt_Text As String = ""


    Public LOC_Int_Doc_Select_LB_Auto_Get_Spbh As Integer = 0


    Public LOC_Int_Doc_Find_Py As Integer = 0
    Public LOC_Int_Doc_Find_Ggxh As Integer = 0

    Public LOC_Int_SoftStart_Tx_Kcbj As Integer = 1

    Public LOC_Int_Tx_Dsh_software_start As Integer = 0
    Public LOC_Int_TX_Dsh_disp_Noshqx_ywdj As Integer = 0
    Public LOC_Int_TX_Dsh_auto_refert As Integer = 0
    Public LOC_Int_TX_Dsh_auto_refert_minute As Integer = 0

    Public LOC_Int_TX_jhrq_ywdj_software_start As Integer = 0
    Public LOC_Int_TX_jhrq_ywdj_day As Integer = 3
    Public LOC_Int_TX_jhrq_cp_software_start As Integer = 0
    Public LOC_Int_TX_jhrq_cp_day As Integer = 3

    Public LOC_Int_Report_StartDay_BeforeNum As Integer = 10

    Public LOA_Int_Djbh_Rq_From1_Start As Integer = 0
    Public LOC_Int_Kcbj_nodisp_kcsl_0 As Integer = 1
    Public LOC_Int_Kcbj_nodisp_kcxx_0 As Integer = 1
    Public LOC_Int_Kcbj_nodisp_noqq As Integer = 1

    Public LOA_Int_ywdj_SH_Check_DD_State As Integer = 1
    Public LOA_Int_ywdj_SH_Check_DD_SL As Integer = 1

    Public LOA_Int_cgdd_wc_update_dhdysd_wc As Integer = 1
    Public LOA_Int_Cgdd_djsh_auto_creat_newdj As Integer = 1
    ''' <summary>
    ''' Starts with the text of YwDj_Type.Cgdhd; that constant is fixed at compile time, but this
    ''' field is an ordinary variable and can be given another document type at run time.
    ''' </summary>
    Public LOA_Str_Cgdd_djsh_auto_creat_newdj_name As String = YwDj_Type.Cgdhd

    Public LOA_Int_Cgdhd_djsh_auto_creat_cgysd As Integer = 1
    Public LOA_Int_wjgdhd_djsh_auto_creat_wjgysd As Integer = 1

    Public LOA_Int_wjgysd_djsh_auto_creat_wjgrkd As Integer = 1

    Public LOA_Int_scrkdhd_djsh_auto_creat_scrkysd As Integer = 1
    Public LOA_Int_scrkysd_djsh_auto_creat_scrkd As Integer = 1


    Public LOA_Int_Cgysd_djsh_auto_creat_cgrkd As Integer = 1
    Public LOA_Int_Cgdd_samp_scrwd_cp_check As Integer = 0
    Public LOC_Str_Prn_JE_Xsd As String = "0.00"

    Public LOC_Str_Prn_DJ_Xsd As String = ""
    Public LOC_Str_Prn_ZK_Xsd As String = ""

    ''' <summary>
    ''' Message settings, one per document type, each starting as an empty string rather than
    ''' Nothing.
    ''' </summary>
    Public LOA_Str_sendmessage_Cgxj As String = "", LOA_Str_sendmessage_Cght As String = "", LOA_Str_sendmessage_Cgdd As String = "", LOA_Str_sendmessage_Cgdhd As String = "", LOA_Str_sendmessage_Cgys As String = "", LOA_Str_sendmessage_Cgrkd As String = "", LOA_Str_sendmessage_Xsbj As String = "", LOA_Str_sendmessage_Xsht As String = ""
    Public LOA_Str_sendmessage_Xsdd As String = "", LOA_Str_sendmessage_Xsckd As String = "", LOA_Str_sendmessage_LLckd As String = "", LOA_Str_sendmessage_Bsd As String = "", LOA_Str_sendmessage_Bfd As String = "", LOA_Str_sendmessage_Pdd As String = "", LOA_Str_sendmessage_Zcd As String = "", LOA_Str_sendmessage_Chtjd As String = "", LOA_Str_sendmessage_Wtwjgd As String = "", LOA_Str_sendmessage_Wjgckd As String = ""
    Public LOA_Str_sendmessage_wjgdhd As String = "", LOA_Str_sendmessage_wjgys As String = "", LOA_Str_sendmessage_Wjgrkd As String = "", LOA_Str_sendmessage_JC As String = "", LOA_Str_sendmessage_JCHH As String = "", LOA_Str_sendmessage_JR As String = "", LOA_Str_sendmessage_JRHH As String = "", LOA_Str_sendmessage_scrkdhd As String = "", LOA_Str_sendmessage_scrkys As String = "", LOA_Str_sendmessage_Scrkd As String = "", LOA_Str_sendmessage_Scrwd As String = ""
    Public LOA_Str_sendmessage_Xtzhd As String = "", LOA_Str_sendmessage_SCLCB As String = "", LOA_Str_sendmessage_Qtsr As String = "", LOA_Str_sendmessage_Fyzc As String = "", LOA_Str_sendmessage_Qtrk As String = "", LOA_Str_sendmessage_Qtck As String = ""

    Public LOC_Int_doc_windows_size_width, LOC_Int_doc_windows_size_height As Integer

    Public LOC_Str_gxwl_select_disp_gxlist As String = "所有工序"
    Public LOA_Str_state_cgdd_set_newadd As String = "", LOA_Str_state_cgdd_set_cgrkd_bfrk As String = "", LOA_Str_state_cgdd_set_cgrkd_qbrk As String = ""
    Public LOA_Str_state_scrwd_set_newadd As String = "", LOA_Str_state_scrwd_set_cgdd_sh As String = "", LOA_Str_state_scrwd_set_cgdd_qbrk As String = "", LOA_Str_state_scrwd_set_zcd_dsh As String = ""
    Public LOA_Str_state_scrwd_set_zcd_sh As String = "", LOA_Str_state_scrwd_set_llckd_sh As String = "", LOA_Str_state_scrwd_set_scrkd_bfrk As String = "", LOA_Str_state_scrwd_set_scrkd_qbrk As String = ""
    Public LOA_Str_state_xsdd_set_newadd As String = "", LOA_Str_state_xsdd_set_scrwd_sh As String = "", LOA_Str_state_xsdd_set_scrwd_bfrk As String = "", LOA_Str_state_xsdd_set_scrwd_qbrk As String = ""
    Public LOA_Str_state_xsdd_set_xsckd_bfck As String = "", LOA_Str_state_xsdd_set_xsckd_qbck As String = ""
    Public LOA_Int_sqjc_comput_mode As Integer = 0

    Public LOA_Int_ywdj_xs_cg_allow_sl_xy0 As Integer = 0

    Public LOC_str_scjhb_hide_colname As String = ""

    Public LOA_int_zzyl_zz_or_zzxs_not_edit As Integer = 0
    Public LOA_int_cgrk_sh_update_cp_gys As Integer = 0
    ''' <summary>
    ''' New runs once at module initialization, so all code shares this single DataTable; rows added
    ''' or cleared through any reference are seen through every other.
    ''' </summary>
    Public doc_find_dt As New DataTable
    ''' <summary>
    ''' Starts at -1, which no valid row index takes, so it cannot be mistaken for a stored row.
    ''' </summary>
    Public doc_find_rowIndex As Integer = -1
    Public doc_find_tree_width As Integer = -1
    Public doc_find_tree_expand_nodes_num As Integer = -1
    ''' <summary>
    ''' Explicitly Nothing while doc_find_tree_expand_nodes_num is -1, so code reading the names
    ''' must allow for the array not existing yet.
    ''' </summary>
    Public doc_find_tree_expand_nodes_name() As String = Nothing
    Public doc_find_tree_top_node_name As String = ""

    Public doc_find_window_postion_x As Integer = -1
    Public doc_find_window_postion_y As Integer = -1
    Public doc_find_window_width As Integer = -1
    Public doc_find_window_heigh As Integer = -1


    Public LOC_int_doc_find_dt_save As Integer = 0

    Public Close_Window_Prompt_Flag As Boolean = True

    ''' <summary>
    ''' A Structure is a value type: assigning one or reading it from a List copies all six fields,
    ''' so a changed copy must be written back to change the stored item.
    ''' </summary>
    Public Structure _Temp_Table_YyZZS
        Public cpbh As String
        Public yyzzsl As Decimal
        Public hjzzsl As Decimal
        Public qqs As Decimal
        Public zz_flag As Boolean
        Public zzsl As Decimal
    End Structure

End Module
