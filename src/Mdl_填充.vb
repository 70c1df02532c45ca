' Holds module-wide caches of lookup lists and fills WinForms ComboBoxes from them. SysVal_read
' loads each cache, either all caches at once (empty argument) or one group by name; most come
' from Read_info_RetTOarr, and the customer, supplier and employee records come from helper
' classes and modules. The Fill_ methods then clear a combo, copy a cache into it, and sometimes
' add an "all" or blank entry and preset Text. Some fillers skip the caches and query the database
' through CNmain.RunSql. Fill_Gyslb and Fill_Ck narrow their lists by the current employee's
' permissions.
Imports lanrinia.MyProg.Mdl_公共子程序

Module Mdl_填充
    ''' <summary>
    ''' Holds the 其它属性 list loaded by SysVal_read and shown by Fill_Qtsx.
    ''' </summary>
    Public SysVal_Qtsx_name() As String
    Public SysVal_Jsfs_name() As String '结算方式
    Public SysVal_WLGS_name() As String '物流公司
    Public SysVal_fplx_name() As String '发票类型
    Public SysVal_zjlb_name() As String '质检类别
    ''' <summary>
    ''' SysVal_read builds this from three settings lists in this order: pay-raising items,
    ''' pay-lowering items, then record-only items. Fill_GzjsItem shows only the names.
    ''' </summary>
    Public SysVal_GzjsItem() As _GzjsItem '工资结算项目

    ''' <summary>
    ''' Procmode holds the sign SysVal_read gives each item: 1 for 增加工资的项目, -1 for 减少工资的项目 and 0 for
    ''' 只录入不计算的工资项目.
    ''' </summary>
    Structure _GzjsItem
        Dim Name As String
        Dim Procmode As Integer
    End Structure

    ''' <summary>
    ''' Fill_Ck uses this as the full warehouse list when no per-employee narrowing applies.
    ''' </summary>
    Public SysVal_Ck_Info() As String '仓库
    ''' <summary>
    ''' Holds the 单据状态 values that Fill_DjState lists.
    ''' </summary>
    Public SysVal_DjState_Info() As String
    Public SysVal_Bm_name() As String '部门
    Public SysVal_Dw_name() As String '产品单位
    Public SysVal_Hjh_name() As String '货架号
    Public SysVal_Cd_name() As String '产品产地
    Public SysVal_Pp_name() As String '产品品牌
    Public SysVal_Xydj_name() As String '信用等级
    Public SysVal_Jyfw_name() As String '经营范围
    Public SysVal_Hkjsfs_name() As String '货款结算方式
    Public SysVal_Fhfs_name() As String '发货方式

    Public SysVal_Ywdjbz_name() As String '业务单据的备注
    Public SysVal_cpzt_name() As String '产品状态
    Public SysVal_cpcz_name() As String '产品材质
    Public SysVal_scgy_name() As String '生产工艺
    Public SysVal_scgx_name() As String '生产工序
    '供应商类别选择
    Public SysVal_Splb_name() As String
    ''' <summary>
    ''' SysVal_read fills this from the 供应商类别 entry. The array declared just above is filled from
    ''' 产品类别, despite the comment over it.
    ''' </summary>
    Public SysVal_Gyslb_name() As String
    Public SysVal_Khlb_name() As String '客户类别到系统值
    Public SysVal_Srlb_name() As String '收入类别
    Public SysVal_Fylb_name() As String '费用类别
    ''' <summary>
    ''' SysVal_read fills these three arrays whole from the employee, customer and supplier helpers,
    ''' not element by element from Read_info_RetTOarr.
    ''' </summary>
    Public SysVal_Yginfo() As comboboxYG.Struct_YG
    Public SysVal_Khinfo() As ComboboxBhMc.Struct_BhMc
    Public SysVal_Gysinfo() As ComboboxBhMc.Struct_BhMc

    ''' <summary>
    ''' Business-type lists for other stock-in, other stock-out, sales and purchase documents. Each
    ''' is listed by its Fill_ method, optionally after a leading 所有 entry.
    ''' </summary>
    Public SysVal_qtrktype_name() As String
    Public SysVal_qtcktype_name() As String
    Public SysVal_xstype_name() As String
    Public SysVal_cgtype_name() As String

#Region "填充单元格"
    ''' <summary>
    ''' Each plain filler clears the combo first, so calling it again replaces the items instead of
    ''' duplicating them. It then copies the cache from index 0 to GetUpperBound(0), which throws if
    ''' SysVal_read has not yet loaded that array.
    ''' </summary>
    Public Sub Fill_fplx(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_fplx_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_fplx_name(k))
        Next
    End Sub
    Public Sub Fill_zjlb(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_zjlb_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_zjlb_name(k))
        Next
    End Sub

    Public Sub Fill_Qtsx(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Qtsx_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Qtsx_name(k))
        Next
    End Sub
    ''' <summary>
    ''' Fixed two-choice list with no cache behind it; 记忆价格 is the first entry.
    ''' </summary>
    Public Sub Fill_JgType(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        cmb.Items.Add("记忆价格")
        cmb.Items.Add("不记忆")
    End Sub
    ' ..............................
    '物流公司
    ' ..............................
    Public Sub Fill_WLGS(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_WLGS_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_WLGS_name(k))
        Next
    End Sub
    ''' <summary>
    ''' 所有未完成 is appended after the stored states, so with three stored states it lands at index 3.
    ''' </summary>
    Public Sub Fill_DjState(ByRef cmb As ComboBox, Optional ByVal Add_AllNoWc_Flag As Boolean = False)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_DjState_Info.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_DjState_Info(k))
        Next
        If Add_AllNoWc_Flag Then
            cmb.Items.Add("所有未完成")
        End If
    End Sub
    ''' <summary>
    ''' Text is assigned only after the three fixed items exist, and default_val is written as
    ''' given.
    ''' </summary>
    Public Sub Fill_SendState(ByRef cmb As ComboBox, Optional ByVal default_val As String = "所有")
        cmb.Items.Clear()
        cmb.Items.Add("所有")
        cmb.Items.Add("已接收")
        cmb.Items.Add("未接收")
        cmb.Text = default_val
    End Sub
    ''' <summary>
    ''' ALL_Emp_Zt_Flag puts a blank entry at index 0 ahead of the three fixed stages.
    ''' Add_AllNoWc_Flag appends 所有未完成 at the end, so with both flags set the list has five entries.
    ''' </summary>
    Public Sub Fill_Sczt(ByRef cmb As ComboBox, ByVal ALL_Emp_Zt_Flag As Boolean, Optional ByVal Add_AllNoWc_Flag As Boolean = False)
        cmb.Items.Clear()
        If ALL_Emp_Zt_Flag Then
            cmb.Items.Add("")
        End If
        cmb.Items.Add("待生产")
        cmb.Items.Add("生产中")
        cmb.Items.Add("已完成")
        If Add_AllNoWc_Flag Then
            cmb.Items.Add("所有未完成")
        End If
    End Sub
    ' ..............................
    '货品单位
    ' ..............................
    Public Sub Fill_Dw(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Dw_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Dw_name(k))
        Next
    End Sub
    ' ..............................
    '产地
    ' ..............................
    Public Sub Fill_Cd(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Cd_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Cd_name(k))
        Next
    End Sub
    ' ..............................
    '销售业务类型
    ' ..............................
    Public Sub Fill_xstype(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Dim k As Integer
        For k = 0 To SysVal_xstype_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_xstype_name(k))
        Next
    End Sub
    ' ..............................
    '采购业务类型
    ' ..............................
    Public Sub Fill_cgtype(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Dim k As Integer
        For k = 0 To SysVal_cgtype_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_cgtype_name(k))
        Next
    End Sub
    ' ..............................
    '其它出库业务类型
    ' ..............................
    Public Sub Fill_qtcktype(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Dim k As Integer
        For k = 0 To SysVal_qtcktype_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_qtcktype_name(k))
        Next
    End Sub
    ' ..............................
    '其它入库业务类型
    ' ..............................
    Public Sub Fill_qtrktype(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Dim k As Integer
        For k = 0 To SysVal_qtrktype_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_qtrktype_name(k))
        Next
    End Sub
    ' ..............................
    '部门所有员工
    ' ..............................
    Public Sub Fill_Bm(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Dim k As Integer
        For k = 0 To SysVal_Bm_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Bm_name(k))
        Next
        ' Text is set to 所有 after filling, whether or not Add_ALL_Flag added that entry.
        cmb.Text = "所有"
    End Sub
    ' ..............................
    '品牌
    ' ..............................
    Public Sub Fill_Pp(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Pp_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Pp_name(k))
        Next
    End Sub
    ' ..............................
    '货架号
    ' ..............................
    Public Sub Fill_Hjh(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Hjh_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Hjh_name(k))
        Next
    End Sub
    ' ..............................
    '信用等级
    ' ..............................
    Public Sub Fill_Xydj(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Xydj_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Xydj_name(k))
        Next
    End Sub
    ' ..............................
    '经营范围
    ' ..............................
    Public Sub Fill_Jyfw(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Jyfw_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Jyfw_name(k))
        Next
    End Sub
    ' ..............................
    '货款结算方式
    ' ..............................
    Public Sub Fill_Hkjsfs(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Hkjsfs_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Hkjsfs_name(k))
        Next
    End Sub
    ' ..............................
    '发货方式
    ' ..............................
    Public Sub Fill_Fhfs(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Fhfs_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Fhfs_name(k))
        Next
    End Sub
    ' ..............................
    '业务单据的备注信息
    ' ..............................
    Public Sub Fill_Ywdjbz(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Ywdjbz_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Ywdjbz_name(k))
        Next
    End Sub
    ' ..............................
    '商品类别
    ' ..............................
    Public Sub Fill_Splb(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Splb_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Splb_name(k))
        Next
    End Sub
    ' ..............................
    '客户类别
    ' ..............................
    Public Sub Fill_Khlb(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Khlb_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Khlb_name(k))
        Next
    End Sub
    ' ..............................
    '供应商类别
    ' ..............................
    Public Sub Fill_Gyslb(ByRef cmb As ComboBox)
        ' The list depends on the current employee's supplier-category permission. With the
        ' all-categories flag it is the full cached list behind a blank first entry; otherwise it
        ' is the categories returned for OC_Curr_Gh.
        Dim b() As String = Nothing
        Dim n As Integer
        cmb.Items.Clear()

        If OC_Curr_Gh_Gysqx_ALL_Flag Then
            b = SysVal_Gyslb_name
            cmb.Items.Add("")
        Else
            b = MyYgxx.Mdl_相关函数_员工.GysQX_get_LBlist_From_gh(OC_Curr_Gh)
        End If

        ' If the permission lookup returns Nothing, the combo stays empty and Text is not set.
        ' Otherwise item 0 becomes the Text: a blank for the full list, or the first permitted
        ' category for a restricted employee.
        If Not IsNothing(b) Then
            For n = 0 To b.GetUpperBound(0)
                cmb.Items.Add(b(n))
            Next
            cmb.Text = cmb.Items(0)
        End If

    End Sub
    Public Sub Fill_Srlb(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Srlb_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Srlb_name(k))
        Next
    End Sub
    Public Sub Fill_Fylb(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Fylb_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Fylb_name(k))
        Next
    End Sub
    ''' <summary>
    ''' Lists the Gh field of each cached employee record. Fill_Ygxm lists the Xm field in the same
    ''' order, so index k refers to the same record in both combos.
    ''' </summary>
    Public Sub Fill_Yggh(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Yginfo.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Yginfo(k).Gh)
        Next
    End Sub
    Public Sub Fill_Ygxm(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_Yginfo.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_Yginfo(k).Xm)
        Next
    End Sub
    Public Sub Fill_cpzt(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_cpzt_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_cpzt_name(k))
        Next
    End Sub

    Public Sub Fill_cpcz(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_cpcz_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_cpcz_name(k))
        Next
    End Sub
    ' ..............................
    '生产工艺
    ' ..............................
    Public Sub Fill_scgy(ByRef cmb As ComboBox)
        cmb.Items.Clear()
        Dim k As Integer
        For k = 0 To SysVal_scgy_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_scgy_name(k))
        Next
    End Sub

    ' ..............................
    '生产工序单元格
    ' ..............................
    Public Sub Fill_scgx(ByRef cmb As ComboBox, Optional ByVal ALL_Gx_Flag As Boolean = False)
        cmb.Items.Clear()
        If ALL_Gx_Flag Then
            cmb.Items.Add("所有工序")
        End If
        Dim k As Integer
        For k = 0 To SysVal_scgx_name.GetUpperBound(0) Step 1
            cmb.Items.Add(SysVal_scgx_name(k))
        Next
    End Sub
    ''' <summary>
    ''' Lists the processes recorded for one product in 产品工序单价. It falls back to the full cached
    ''' process list when cpbh is empty or the product has no rows there.
    ''' </summary>
    Public Sub Fill_scgx_jjgx(ByRef cmb As ComboBox, ByVal cpbh As String)
        If cpbh = "" Then
            Fill_scgx(cmb, False)
            Exit Sub
        End If
        Dim rs As OleDb.OleDbDataReader = Nothing
        ' Single quotes in the product code are doubled so it stays inside the quoted SQL literal;
        ' for example, A'1 is sent as 'A''1'.
        CNmain.RunSql("select 生产工序 from 产品工序单价 where 产品编号='" & Replace(cpbh, "'", "''") & "'", rs)
        If rs.HasRows Then
            ' The clear happens only in this branch because the fallback Fill_scgx clears the
            ' combo itself.
            cmb.Items.Clear()
            Do While rs.Read
                cmb.Items.Add(rs("生产工序"))
            Loop
        Else
            Fill_scgx(cmb, False)
        End If
        ' The reader is closed after both the found path and the fallback path.
        rs.Close()
    End Sub
#End Region

#Region "选择定值菜单"
    ''' <summary>
    ''' Read_Val_Name picks which cache to reload. An empty name reloads every group in the order
    ''' below; a specific name reloads only the block whose condition mentions it. Each block
    ''' replaces its array with a freshly sized one, so the next Fill_ call shows the new values.
    ''' </summary>
    Public Sub SysVal_read(Optional ByVal Read_Val_Name As String = "")
        Dim k As Integer
        Dim rs() As String
        '客户信息结构
        If Read_Val_Name = "客户" Or Read_Val_Name = "" Then
            ' Customer and supplier caches are taken whole from methods of temporary Class_Kh and
            ' Class_GYS instances, which are released right after.
            Dim t_Kh As New Class_Kh
            SysVal_Khinfo = t_Kh.Get_Khxx_To_structBhMc(True)
            t_Kh = Nothing
        End If

        '供应商信息结构
        If Read_Val_Name = "供应商" Or Read_Val_Name = "" Then
            Dim t_gys As New Class_GYS
            SysVal_Gysinfo = t_gys.Get_gysxx_To_structBhMc()
            t_gys = Nothing
        End If

        '员工工资结算项目
        If Read_Val_Name = "增加工资的项目" Or Read_Val_Name = "减少工资的项目" Or Read_Val_Name = "只录入不计算的工资项目" Or _
            Read_Val_Name = "工资结算项目" Or Read_Val_Name = "" Then
            ' Any of the four wage names reloads all three wage lists together, because the array
            ' is rebuilt from the raise list and the other two lists are appended after it.
            rs = Read_info_RetTOarr("增加工资的项目") '大于0
            ' ReDim without Preserve discards the previous items, so the array restarts with the
            ' raise items.
            ReDim SysVal_GzjsItem(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_GzjsItem(k).Name = rs(k)
                SysVal_GzjsItem(k).Procmode = 1
            Next
            rs = Read_info_RetTOarr("减少工资的项目") '小于0
            ' n is the first free index. With three raise items (indices 0 to 2), n is 3; two
            ' lowering items then make the new upper bound 3 + 1 = 4, filling indices 3 and 4.
            ' ReDim Preserve keeps the raise items already stored.
            Dim n As Integer = SysVal_GzjsItem.GetUpperBound(0) + 1
            ReDim Preserve SysVal_GzjsItem(n + rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_GzjsItem(n + k).Name = rs(k)
                SysVal_GzjsItem(n + k).Procmode = -1
            Next
            rs = Read_info_RetTOarr("只录入不计算的工资项目")
            ' The record-only list is appended only when its first entry is non-empty; otherwise
            ' the array ends with the lowering items.
            If rs(0) <> "" Then
                n = SysVal_GzjsItem.GetUpperBound(0) + 1
                ReDim Preserve SysVal_GzjsItem(n + rs.GetUpperBound(0))
                For k = 0 To rs.GetUpperBound(0) Step 1
                    SysVal_GzjsItem(n + k).Name = rs(k)
                    SysVal_GzjsItem(n + k).Procmode = 0
                Next
            End If
        End If

        '物流公司
        If Read_Val_Name = "物流公司" Or Read_Val_Name = "" Then
            ' The remaining list blocks share one pattern: fetch the named list, size the cache to
            ' its upper bound, then copy element by element.
            rs = Read_info_RetTOarr("物流公司")
            ReDim SysVal_WLGS_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_WLGS_name(k) = rs(k)
            Next
        End If

        '发票类型
        If Read_Val_Name = "发票类型" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("发票类型")
            ReDim SysVal_fplx_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_fplx_name(k) = rs(k)
            Next
        End If

        '质检类别
        If Read_Val_Name = "质检类别" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("质检类别")
            ReDim SysVal_zjlb_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_zjlb_name(k) = rs(k)
            Next
        End If

        '单据状态
        If Read_Val_Name = "单据状态" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("单据状态")
            ReDim SysVal_DjState_Info(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_DjState_Info(k) = rs(k)
            Next
        End If

        '销售业务类型
        If Read_Val_Name = "销售业务类型" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("销售业务类型")
            ReDim SysVal_xstype_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_xstype_name(k) = rs(k)
            Next
        End If
        '采购业务类型
        If Read_Val_Name = "采购业务类型" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("采购业务类型")
            ReDim SysVal_cgtype_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_cgtype_name(k) = rs(k)
            Next
        End If

        '其它出库业务类型
        If Read_Val_Name = "其它出库业务类型" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("其它出库业务类型")
            ReDim SysVal_qtcktype_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_qtcktype_name(k) = rs(k)
            Next
        End If
        '其它入库业务类型
        If Read_Val_Name = "其它入库业务类型" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("其它入库业务类型")
            ReDim SysVal_qtrktype_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_qtrktype_name(k) = rs(k)
            Next
        End If

        '结算方式
        If Read_Val_Name = "结算方式" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("结算方式")
            ReDim SysVal_Jsfs_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Jsfs_name(k) = rs(k)
            Next
        End If

        '员工信息
        If Read_Val_Name = "员工" Or Read_Val_Name = "" Then
            ' Employee records come whole from the employee helper module rather than from
            ' Read_info_RetTOarr.
            SysVal_Yginfo = MyYgxx.Mdl_相关函数_员工.Get_ygxx_To_structYg()
        End If

        '仓库
        If Read_Val_Name = "仓库" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("仓库")
            ReDim SysVal_Ck_Info(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Ck_Info(k) = rs(k)
            Next
        End If

        '货品单位
        If Read_Val_Name = "产品单位" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("产品单位")
            ReDim SysVal_Dw_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Dw_name(k) = rs(k)
            Next
        End If
        '货架号
        If Read_Val_Name = "货架号" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("货架号")
            ReDim SysVal_Hjh_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Hjh_name(k) = rs(k)
            Next
        End If

        '产品产地
        If Read_Val_Name = "产品产地" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("产品产地")
            ReDim SysVal_Cd_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Cd_name(k) = rs(k)
            Next
        End If
        '部门
        If Read_Val_Name = "部门" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("部门")
            ReDim SysVal_Bm_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Bm_name(k) = rs(k)
            Next
        End If
        '产品品牌
        If Read_Val_Name = "产品品牌" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("产品品牌")
            ReDim SysVal_Pp_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Pp_name(k) = rs(k)
            Next
        End If
        '信用等级
        If Read_Val_Name = "信用等级" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("信用等级")
            ReDim SysVal_Xydj_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Xydj_name(k) = rs(k)
            Next
        End If
        '经营范围
        If Read_Val_Name = "经营范围" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("经营范围")
            ReDim SysVal_Jyfw_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Jyfw_name(k) = rs(k)
            Next
        End If
        '货款结算方式
        If Read_Val_Name = "货款结算方式" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("货款结算方式")
            ReDim SysVal_Hkjsfs_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Hkjsfs_name(k) = rs(k)
            Next
        End If
        '发货方式
        If Read_Val_Name = "发货方式" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("发货方式")
            ReDim SysVal_Fhfs_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Fhfs_name(k) = rs(k)
            Next
        End If
        '业务单据的备注信息
        If Read_Val_Name = "业务单据的备注" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("业务单据的备注")
            ReDim SysVal_Ywdjbz_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Ywdjbz_name(k) = rs(k)
            Next
        End If

        '产品类别
        If Read_Val_Name = "产品类别" Or Read_Val_Name = "" Then
            ' The 产品类别 entry fills SysVal_Splb_name, which Fill_Splb lists.
            rs = Read_info_RetTOarr("产品类别")
            ReDim SysVal_Splb_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Splb_name(k) = rs(k)
            Next
        End If
        '客户类别
        If Read_Val_Name = "客户类别" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("客户类别")
            ReDim SysVal_Khlb_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Khlb_name(k) = rs(k)
            Next
        End If
        '供应商类别
        If Read_Val_Name = "供应商类别" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("供应商类别")
            ReDim SysVal_Gyslb_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Gyslb_name(k) = rs(k)
            Next
        End If
        '收入
        If Read_Val_Name = "收入" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("收入")
            ReDim SysVal_Srlb_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Srlb_name(k) = rs(k)
            Next
        End If
        '费用 
        If Read_Val_Name = "费用" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("费用")
            ReDim SysVal_Fylb_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Fylb_name(k) = rs(k)
            Next
        End If
        '------------其它属性
        If Read_Val_Name = "其它属性" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("其它属性")
            ReDim SysVal_Qtsx_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_Qtsx_name(k) = rs(k)
            Next
        End If
        '产品状态
        If Read_Val_Name = "产品状态" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("产品状态")
            ReDim SysVal_cpzt_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_cpzt_name(k) = rs(k)
            Next
        End If
        '产品材质
        If Read_Val_Name = "产品材质" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("产品材质")
            ReDim SysVal_cpcz_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_cpcz_name(k) = rs(k)
            Next
        End If
        '生产工艺
        If Read_Val_Name = "生产工艺" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("生产工艺")
            ReDim SysVal_scgy_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_scgy_name(k) = rs(k)
            Next
        End If

        '生产工序
        If Read_Val_Name = "生产工序" Or Read_Val_Name = "" Then
            rs = Read_info_RetTOarr("生产工序")
            ReDim SysVal_scgx_name(rs.GetUpperBound(0))
            For k = 0 To rs.GetUpperBound(0) Step 1
                SysVal_scgx_name(k) = rs(k)
            Next
        End If
    End Sub
#End Region
#Region "员工工资结算项目"
    '员工工资结算项目单元格
    Public Sub Fill_GzjsItem(ByRef Cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        ' Only names are listed, so the Procmode sign does not show in the combo. With
        ' Add_ALL_Flag the summary entry is placed first and selected.
        Cmb.Items.Clear()
        Dim k As Integer
        If Add_ALL_Flag = True Then
            Cmb.Items.Add("所有工资结算项目")
        End If
        For k = 0 To SysVal_GzjsItem.GetUpperBound(0) Step 1
            Cmb.Items.Add(SysVal_GzjsItem(k).Name)
        Next
        If Add_ALL_Flag = True Then
            Cmb.Text = "所有工资结算项目"
        End If
    End Sub
#End Region
#Region "其它需要特殊处理的填充单元格 "
    Public Sub Fill_JSFS(ByRef cmbjsfs As ComboBox, ByVal DjType As String, ByVal Add_ALLJSFS_Flag As Boolean)
        Dim i As Integer
        cmbjsfs.Items.Clear()
        ' With Add_ALLJSFS_Flag, 所有结算方式 comes first and is selected after the cached 结算方式 list is
        ' added; otherwise Text is left as it was.
        If Add_ALLJSFS_Flag Then
            cmbjsfs.Items.Add("所有结算方式")
        End If
        For i = 0 To SysVal_Jsfs_name.GetUpperBound(0) Step 1
            cmbjsfs.Items.Add(SysVal_Jsfs_name(i))
        Next
        If Add_ALLJSFS_Flag Then
            cmbjsfs.Text = "所有结算方式"
        End If
    End Sub
    Public Function Check_CMB_Val_Exist(ByRef cmb As ComboBox, ByVal StrVal As String) As Boolean
        ' Compares each item's ToString with StrVal and returns at the first match; an empty combo
        ' returns False.
        Dim k As Integer
        For k = 0 To cmb.Items.Count - 1 Step 1
            If cmb.Items(k).ToString = StrVal Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub Fill_CMB_NOSampVal(ByRef cmb As ComboBox, ByVal StrVal As String)
        ' StrVal is added only when no existing item's text equals it, so repeated calls with the
        ' same value leave a single entry.
        Dim k As Integer
        For k = 0 To cmb.Items.Count - 1 Step 1
            If cmb.Items(k).ToString = StrVal Then
                Exit Sub
            End If
        Next
        cmb.Items.Add(StrVal)
    End Sub

    Public Sub Fill_Ck(ByRef cmbck As ComboBox, ByVal DjType As String, ByVal Add_ALLCK_Flag As Boolean, ByVal Ygqx_Check_Flag As Boolean)
        ' With Ygqx_Check_Flag off, or when the current employee may use every warehouse, the full
        ' cached list is used. Otherwise the list comes from the warehouses returned for
        ' OC_Curr_Gh.
        Dim cknum_list() As String = Nothing
        Dim n As Integer = -1
        Dim i As Integer
        If Ygqx_Check_Flag = False Then
            cknum_list = SysVal_Ck_Info
        Else
            If OC_Curr_Gh_Ckqx_ALL_Flag Then
                cknum_list = SysVal_Ck_Info
            Else
                cknum_list = MyYgxx.Mdl_相关函数_员工.CKQX_get_cklist_From_gh(OC_Curr_Gh)
            End If
        End If
        '仓库的处理
        cmbck.Items.Clear()
        If Not IsNothing(cknum_list) Then
            For i = 0 To cknum_list.GetUpperBound(0) Step 1
                cmbck.Items.Add(cknum_list(i))
            Next
        End If
        ' The all-warehouses entry is added only when requested and the employee's access is not
        ' restricted. For example, with both flags True, restricted access and warehouses X and Y,
        ' X is selected and no 所有仓库 entry appears. The same flags with full access add 所有仓库 and
        ' select it.
        If Add_ALLCK_Flag Then
            If Ygqx_Check_Flag Then
                If Not OC_Curr_Gh_Ckqx_ALL_Flag Then
                    If Not IsNothing(cknum_list) Then cmbck.Text = cknum_list(0)
                    Exit Sub
                End If
            End If
            cmbck.Items.Add("所有仓库")
            cmbck.Text = "所有仓库"
        Else
            ' Without the all entry, the first listed warehouse is selected; a Nothing list leaves
            ' Text unset.
            If Not IsNothing(cknum_list) Then cmbck.Text = cknum_list(0)
        End If

    End Sub
#End Region

#Region "未填充完毕的填充单元格函数"
    Public Sub Fill_UserGroup(ByRef cmb As ComboBox)
        ' Reads distinct group names in name order, passing each value through
        ' OC_DbFiledVal_Ret_StrVal before adding it. A failed query shows a message box instead of
        ' raising, and Finally closes the reader whenever one was returned.
        Dim rs As OleDb.OleDbDataReader = Nothing
        cmb.Items.Clear()
        Try
            CNmain.RunSql("select distinct 名称 from 员工新用户组 order by 名称", rs)
            Do While rs.Read
                cmb.Items.Add(OC_DbFiledVal_Ret_StrVal(rs("名称")))
            Loop
        Catch ex As Exception
            MsgBox("读取用户组出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(rs) Then
                rs.Close()
            End If
        End Try


    End Sub
    Public Sub Fill_gxwl_ywlx(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        ' Fixed list of process-material movement types, followed by 领料出库单 and 生产入库单.
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        cmb.Items.Add("工序物料流出_相同形态")
        cmb.Items.Add("工序物料流出_物料形态转换")
        cmb.Items.Add("工序物料接收_相同形态")
        cmb.Items.Add("工序物料接收_物料形态转换")
        cmb.Items.Add("工序物料数量增加")
        cmb.Items.Add("工序物料损耗")

        cmb.Items.Add("领料出库单")
        cmb.Items.Add("生产入库单")

    End Sub

    '获取所有业务类型
    Public Sub Fill_ALL_ywlx(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        ' A blank entry always comes first, then 所有 when requested, then fixed document types
        ' grouped as purchase, sales, stock adjustment, outsourcing, lending and production.
        With cmb
            .Items.Clear()
            .Items.Add("")
            If Add_ALL_Flag Then .Items.Add("所有")
            .Items.Add("采购询价")
            .Items.Add("采购合同")
            .Items.Add("采购订单")
            .Items.Add("采购到货单")
            .Items.Add("采购验收")
            .Items.Add("采购入库单")

            .Items.Add("销售报价")
            .Items.Add("销售合同")
            .Items.Add("销售订单")
            .Items.Add("销售出库单")
            .Items.Add("领料出库单")

            .Items.Add("报损单")
            .Items.Add("报废单")
            .Items.Add("盘点单")
            .Items.Add("转仓单")
            .Items.Add("调价单")

            .Items.Add("委托外加工单")
            .Items.Add("外加工出库单")
            .Items.Add("外加工到货单")
            .Items.Add("外加工验收单")
            .Items.Add("外加工入库单")

            .Items.Add("借出")
            .Items.Add("借出还回")
            .Items.Add("借入")
            .Items.Add("借入还回")

            .Items.Add("生产到货单")
            .Items.Add("生产验收单")
            .Items.Add("生产入库单")
            .Items.Add("生产任务单")
        End With
    End Sub
#End Region

    Public Sub Fill_PQ_GB(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        ' Reads the level-1 entries of the 片区 project from the 类别 table, ordered by 顺序. Fill_PQ_SF
        ' and Fill_PQ_DQ run the same query for levels 2 and 3. Field values are added exactly as
        ' the reader returns them, without the string conversion that Fill_UserGroup applies.
        Dim PQxm As String = "片区"
        Dim rs As OleDb.OleDbDataReader = Nothing
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Try
            CNmain.RunSql("select [类别]  from [类别] where [项目]='" & PQxm & "' and 类别层次=1 order by [顺序]", rs)
            Do While rs.Read
                cmb.Items.Add(rs("类别"))
            Loop
        Catch ex As Exception
            ' On failure the error goes to a message box, and the combo keeps whatever was added
            ' before it, including the 所有 entry.
            MsgBox("读取" & PQxm & "出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed only if RunSql assigned one.
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Sub
    Public Sub Fill_PQ_SF(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        Dim PQxm As String = "片区"
        Dim rs As OleDb.OleDbDataReader = Nothing
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Try
            ' Same as Fill_PQ_GB except for 类别层次=2.
            CNmain.RunSql("select [类别]  from [类别] where [项目]='" & PQxm & "' and 类别层次=2 order by [顺序]", rs)
            Do While rs.Read
                cmb.Items.Add(rs("类别"))
            Loop
        Catch ex As Exception
            MsgBox("读取" & PQxm & "出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(rs) Then rs.Close()
        End Try

    End Sub

    Public Sub Fill_PQ_DQ(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        Dim PQxm As String = "片区"
        Dim rs As OleDb.OleDbDataReader = Nothing
        cmb.Items.Clear()
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
        End If
        Try
            ' Same as Fill_PQ_GB except for 类别层次=3.
            CNmain.RunSql("select [类别]  from [类别] where [项目]='" & PQxm & "' and 类别层次=3 order by [顺序]", rs)
            Do While rs.Read
                cmb.Items.Add(rs("类别"))
            Loop
        Catch ex As Exception
            MsgBox("读取" & PQxm & "出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not IsNothing(rs) Then rs.Close()
        End Try

    End Sub
    Public Sub Fill_DK_Flag(ByRef cmb As ComboBox, ByVal Add_ALL_Flag As Boolean)
        ' Here 所有 is appended last, after the two payment states, and is selected when requested;
        ' otherwise 未到款 is preselected.
        cmb.Items.Clear()
        cmb.Items.Add("已到款")
        cmb.Items.Add("未到款")
        If Add_ALL_Flag Then
            cmb.Items.Add("所有")
            cmb.Text = "所有"
        Else
            cmb.Text = "未到款"
        End If

    End Sub

End Module
