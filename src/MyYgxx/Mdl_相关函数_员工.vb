Imports System.Data.OleDb
Imports lanrinia.MyProg

Namespace MyYgxx
    ''' <summary>
    ''' 员工、用户组权限与登录的相关函数。
    ''' 员工信息(工号,姓名,学历=部门,用户组,密码,有效,联系电话,入职日期,简介) holds the operators;
    ''' 员工新用户组(名称,权限) holds one row per right of a user group; 员工仓库, 员工供应商 and
    ''' 员工客户 hold an operator's warehouse, supplier-category and customer-region scopes, where
    ''' '所有' means every one.
    ''' </summary>
    Public Module Mdl_相关函数_员工

        ''' <summary>
        ''' Rights that limit an operator instead of allowing something: the administrator group is
        ''' given every right except these.
        ''' </summary>
        Public ReadOnly Ygqx_Limit_List As String() = {"登录时隐藏此工号", "禁看所有单价金额", "更改商品_仅限修改价格与供应商", "更改商品_仅限修改组装关系"}

#Region "数据库"
        Private Function Yg_Cmd(ByVal sql As String, ByVal vals() As Object) As OleDbCommand
            Dim cn As OleDbConnection = Nothing
            CNmain.Get_Oledb(cn)
            Dim cmd As New OleDbCommand(sql, cn)
            For Each v As Object In vals
                Dim para As New OleDbParameter("?", If(TypeOf v Is Boolean, OleDbType.Boolean, If(TypeOf v Is Date, OleDbType.Date, OleDbType.VarWChar)))
                para.Value = If(v Is Nothing, "", v)
                cmd.Parameters.Add(para)
            Next
            Return cmd
        End Function

        ''' <summary>Runs a select with "?" parameters and returns its rows.</summary>
        Public Function Yg_Query(ByVal sql As String, ByVal ParamArray vals() As Object) As DataTable
            Dim dt As New DataTable
            Using rd As OleDbDataReader = Yg_Cmd(sql, vals).ExecuteReader()
                dt.Load(rd)
            End Using
            Return dt
        End Function

        ''' <summary>Runs an insert, update or delete with "?" parameters.</summary>
        Public Sub Yg_Exec(ByVal sql As String, ByVal ParamArray vals() As Object)
            Yg_Cmd(sql, vals).ExecuteNonQuery()
        End Sub

        Private Function Col_To_Arr(ByVal dt As DataTable, ByVal col As String) As String()
            Dim L As New List(Of String)
            For Each r As DataRow In dt.Rows
                L.Add(OC_DbFiledVal_Ret_StrVal(r(col)))
            Next
            Return L.ToArray
        End Function
#End Region

#Region "权限"
        ''' <summary>
        ''' Does the operator (the current one when gh is "") hold the right Qx_Name? With Prompt_Flag
        ''' the operator is told when not.
        ''' </summary>
        Public Function OC_Check_Ygqx(ByVal Qx_Name As String, Optional ByVal Prompt_Flag As Boolean = False, Optional ByVal gh As String = "") As Boolean
            Dim qx() As String
            If gh = "" Then
                If OC_Curr_Gh_Qx Is Nothing Then OC_Curr_Gh_Qx = OC_Read_Ygqx("")
                qx = OC_Curr_Gh_Qx
            Else
                qx = OC_Read_Ygqx(gh)
            End If
            If Check_arr_samp_strval(qx, Qx_Name) Then Return True
            If Prompt_Flag Then MessageBox.Show("权限不够:您没有【" & Qx_Name & "】的权限！", "提示")
            Return False
        End Function

        ''' <summary>
        ''' The rights of the operator gh (the current one when gh is ""), read from the user group
        ''' the operator belongs to. An unknown operator has none.
        ''' </summary>
        Public Function OC_Read_Ygqx(ByVal gh As String) As String()
            If gh = "" Then gh = OC_Curr_Gh
            If gh = "" Then Return New String() {}
            Try
                Dim dt = Yg_Query("select 用户组 from 员工信息 where 工号=?", gh)
                If dt.Rows.Count = 0 Then Return New String() {}
                Return Get_QX_From_usergroupName(OC_DbFiledVal_Ret_StrVal(dt.Rows(0)("用户组")))
            Catch ex As Exception
                MessageBox.Show("读取员工权限出错！" & vbCrLf & ex.Message)
                Return New String() {}
            End Try
        End Function

        ''' <summary>The rights of a user group (权限组).</summary>
        Public Function Get_QX_From_usergroupName(ByVal UserGroup As String) As String()
            If UserGroup = "" Then Return New String() {}
            Try
                Return Col_To_Arr(Yg_Query("select 权限 from 员工新用户组 where 名称=?", UserGroup), "权限")
            Catch ex As Exception
                MessageBox.Show("读取用户组权限出错！" & vbCrLf & ex.Message)
                Return New String() {}
            End Try
        End Function

        ''' <summary>
        ''' Every right the program checks: the general ones, then each document type's own.
        ''' </summary>
        Public Function Get_ALL_Qx_List() As String()
            Dim L As New List(Of String)(New String() {
                "系统设置", "打印设置", "表格设置", "系统日志_查看", "结帐", "打印、导出", "录入单据时制单日期允许更改",
                "查看进货价", "禁看所有单价金额", "登录时隐藏此工号", "登录微信小程序",
                "增加商品", "更改商品", "更改商品_仅限修改价格与供应商", "更改商品_仅限修改组装关系", "删除商品", "导出商品", "导出产品", "查看商品库存", "管理产品辅助信息",
                "查看客户", "增加客户", "更改客户", "删除客户", "导入客户", "导出客户",
                "查看供应商", "增加供应商", "更改供应商", "删除供应商", "导入供应商", "导出供应商", "管理客户供应商的辅助信息", "管理结算方式",
                "采购付款", "采购付款_查看", "销售收款", "销售收款_查看", "工资单_查看",
                "工序物料查看", "工序物料数量增加", "工序物料损耗", "销售出库单_序列号管理",
                "报表_产品库存汇总表\明细表", "报表_产品销售汇总表\明细表", "报表_客户销售汇总表\明细表", "报表_供应商供货汇总表\明细表",
                "报表_供应商应付帐簿/往来明细", "报表_客户应收帐簿/往来明细", "报表_外加工产品统计表\明细表", "报表_单据状态表", "报表_业务进度表"})
            Dim Dj() As String = {"采购询价", "采购合同", "采购订单", "采购到货单", "采购验收", "采购入库单", "销售报价", "销售合同", "销售订单", "销售出库单",
                "领料出库单", "形态转换单", "报损单", "报废单", "盘点单", "转仓单", "调价单", "外加工出库单", "外加工到货单", "外加工验收单", "外加工入库单",
                "委托外加工单", "生产任务单", "生产到货单", "生产验收单", "生产入库单", "生产流程表", "其它入库", "其它出库", "借入", "借出", "借入还回", "借出还回",
                "其它收入", "费用支出", "预收款单", "收款单", "预付款单", "付款单"}
            Dim Hz() As String = {"_查看单据", "_存为待审核单", "_存为正式单", "_待审核单_更改", "_待审核单_删除", "_正式单_作废",
                "_正式单_修改备注", "_正式单_修改单据状态", "_正式单_更改到款状态和开票信息", "_正式单_更改物流信息"}
            For Each d In Dj
                For Each h In Hz
                    L.Add(d & h)
                Next
            Next
            Return L.ToArray
        End Function

        Private Function Scope_List(ByVal sql As String, ByVal col As String, ByVal gh As String) As String()
            Try
                Dim arr = Col_To_Arr(Yg_Query(sql, gh), col)
                If arr.Length = 0 Then Return Nothing
                Return arr
            Catch ex As Exception
                MessageBox.Show("读取员工权限范围出错！" & vbCrLf & ex.Message)
                Return Nothing
            End Try
        End Function

        ''' <summary>The warehouses the operator may use; Nothing when none.</summary>
        Public Function CKQX_get_cklist_From_gh(ByVal gh As String) As String()
            Return Scope_List("select 仓库 from 员工仓库 where 工号=? and 仓库<>'所有'", "仓库", gh)
        End Function

        ''' <summary>The supplier categories the operator may use; Nothing when none.</summary>
        Public Function GysQX_get_LBlist_From_gh(ByVal gh As String) As String()
            Return Scope_List("select 类别 from 员工供应商 where 工号=? and 类别<>'所有'", "类别", gh)
        End Function

        ''' <summary>The customer regions the operator may use; Nothing when none.</summary>
        Public Function KHQX_get_DQlist_From_gh(ByVal gh As String) As String()
            Return Scope_List("select 地区 from 员工客户 where 工号=? and 地区<>'所有'", "地区", gh)
        End Function

        Public Function CKQX_ALL_FLAG_get_From_gh(ByVal gh As String) As Boolean
            Return Scope_List("select 仓库 from 员工仓库 where 工号=? and 仓库='所有'", "仓库", gh) IsNot Nothing
        End Function

        Public Function GysQX_ALL_FLAG_get_From_gh(ByVal gh As String) As Boolean
            Return Scope_List("select 类别 from 员工供应商 where 工号=? and 类别='所有'", "类别", gh) IsNot Nothing
        End Function

        Public Function KHQX_ALL_FLAG_get_From_gh(ByVal gh As String) As Boolean
            Return Scope_List("select 地区 from 员工客户 where 工号=? and 地区='所有'", "地区", gh) IsNot Nothing
        End Function
#End Region

#Region "登录"
        ''' <summary>
        ''' True when gh is an operator with a user group, not marked 有效=False, and Pass is the
        ''' operator's password.
        ''' </summary>
        Public Function OC_Check_Yg_Pass(ByVal gh As String, ByVal Pass As String) As Boolean
            If gh = "" Then Return False
            Try
                Dim dt = Yg_Query("select 密码,有效,用户组 from 员工信息 where 工号=?", gh)
                If dt.Rows.Count = 0 Then Return False
                If Not IsDBNull(dt.Rows(0)("有效")) AndAlso OC_DbFiledVal_Ret_DecimalVal(dt.Rows(0)("有效")) = 0 Then Return False
                If OC_DbFiledVal_Ret_StrVal(dt.Rows(0)("用户组")) = "" Then Return False
                Return OC_DbFiledVal_Ret_StrVal(dt.Rows(0)("密码")) = Pass
            Catch ex As Exception
                MessageBox.Show("读取员工信息出错！" & vbCrLf & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Makes gh the current operator: its rights and scopes are read, and the entry is logged.
        ''' </summary>
        Public Sub OC_Set_Curr_Gh(ByVal gh As String)
            OC_Curr_Gh = gh
            OC_Curr_Gh_Qx = OC_Read_Ygqx(gh)
            OC_Curr_Gh_Khqx_ALL_Flag = KHQX_ALL_FLAG_get_From_gh(gh)
            OC_Curr_Gh_Ckqx_ALL_Flag = CKQX_ALL_FLAG_get_From_gh(gh)
            OC_Curr_Gh_Gysqx_ALL_Flag = GysQX_ALL_FLAG_get_From_gh(gh)
            Sysrec_Add(Now, gh, "进入系统")
        End Sub
#End Region

#Region "员工信息"
        ''' <summary>Every operator, for the operator combos.</summary>
        Public Function Get_ygxx_To_structYg() As comboboxYG.Struct_YG()
            Dim L As New List(Of comboboxYG.Struct_YG)
            Try
                For Each r As DataRow In Yg_Query("select 工号,姓名,学历,用户组,密码 from 员工信息 order by 工号").Rows
                    Dim yg As New comboboxYG.Struct_YG
                    yg.Gh = OC_DbFiledVal_Ret_StrVal(r("工号"))
                    yg.Xm = OC_DbFiledVal_Ret_StrVal(r("姓名"))
                    yg.Bm = OC_DbFiledVal_Ret_StrVal(r("学历"))
                    yg.Usergroup = OC_DbFiledVal_Ret_StrVal(r("用户组"))
                    yg.Pass = OC_DbFiledVal_Ret_StrVal(r("密码"))
                    L.Add(yg)
                Next
            Catch ex As Exception
                MessageBox.Show("读取员工信息出错！" & vbCrLf & ex.Message)
            End Try
            Return L.ToArray
        End Function

        Private Function Yg_Field(ByVal sql As String, ByVal val As String) As String
            If val = "" Then Return ""
            Try
                Dim dt = Yg_Query(sql, val)
                If dt.Rows.Count = 0 Then Return ""
                Return OC_DbFiledVal_Ret_StrVal(dt.Rows(0)(0))
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Function Check_Gh_Exist(ByVal gh As String) As Boolean
            If gh = "" Then Return False
            Try
                Return Yg_Query("select 工号 from 员工信息 where 工号=?", gh).Rows.Count > 0
            Catch ex As Exception
                MessageBox.Show("读取员工信息出错！" & vbCrLf & ex.Message)
                Return False
            End Try
        End Function

        Public Function OC_Get_Ygname_From_Gh(ByVal gh As String) As String
            Return Yg_Field("select 姓名 from 员工信息 where 工号=?", gh)
        End Function

        Public Function OC_Get_YgLxDh_From_Xm(ByVal xm As String) As String
            Return Yg_Field("select 联系电话 from 员工信息 where 姓名=?", xm)
        End Function

        Public Function OC_Get_Yg_UserGroup(ByVal gh As String) As String
            Return Yg_Field("select 用户组 from 员工信息 where 工号=?", gh)
        End Function

        ''' <summary>Picks one operator from the staff list; returns gh when the pick is cancelled.</summary>
        Public Function Select_gh(ByVal gh As String) As String
            Dim frm As New FrmYgxx_Find("单选")
            Try
                If frm.ShowDialog() = DialogResult.OK Then Return frm.Select_gh
                Return gh
            Finally
                frm.Dispose()
            End Try
        End Function

        ''' <summary>Picks one operator from the staff list; returns the name, or xm when cancelled.</summary>
        Public Function Select_XM(ByVal xm As String) As String
            Dim frm As New FrmYgxx_Find("单选")
            Try
                If frm.ShowDialog() = DialogResult.OK Then Return frm.Select_xm
                Return xm
            Finally
                frm.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Imports operators from an Excel file (columns 工号, 姓名, 部门, 用户组, 联系电话, 入职日期,
        ''' 简介, 密码). An existing 工号 is skipped. Each new operator may use every warehouse,
        ''' supplier and customer. Returns the count imported, or -1.
        ''' </summary>
        Public Function 从文件导入员工(ByVal Prompt_Flag As Boolean) As Integer
            Dim Finds As New FrmFrom_Select_file("")
            Finds.Find_File_Type = "Excel文件|*.xls;*.xlsx"
            Finds.LBmain.Text = "选择要导入的Excel文件"
            Finds.LBfile.Text = "Excel文件:"
            Finds.Text = Finds.LBmain.Text
            Finds.Look_Find_PathFilename = Con_员工信息格式范例文件
            If Finds.ShowDialog <> DialogResult.OK Then Return -1
            Dim n As Integer = 0
            Try
                Dim dt As DataTable = ReadExcelToDatatable(Finds.TxtPath_Filename.Text)
                If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                    MessageBox.Show("没能读取到员工，导入失败！")
                    Return -1
                End If
                If MessageBox.Show("共从导入文件中读取到:" & dt.Rows.Count & " 个员工资料，您确认要导入吗？" & vbCrLf & vbCrLf & "注:如果导入的工号已存在将不会再导入也不会更新！", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Return -1
                Dim Cell = Function(r As DataRow, c As String) If(dt.Columns.Contains(c), OC_DbFiledVal_Ret_StrVal(r(c)).Trim, "")
                Dim Bm = Read_info_RetTOarr("部门")
                For Each r As DataRow In dt.Rows
                    Dim gh = Cell(r, "工号")
                    If gh = "" OrElse Cell(r, "姓名") = "" OrElse Check_Gh_Exist(gh) Then Continue For
                    Dim rq As Date = Today
                    If IsDate(Cell(r, "入职日期")) Then rq = CDate(Cell(r, "入职日期"))
                    Yg_Exec("insert into 员工信息 (工号,姓名,学历,用户组,联系电话,入职日期,简介,密码,有效) values (?,?,?,?,?,?,?,?,?)",
                            gh, Cell(r, "姓名"), Cell(r, "部门"), Cell(r, "用户组"), Cell(r, "联系电话"), rq, Cell(r, "简介"), Cell(r, "密码"), True)
                    Yg_Exec("insert into 员工仓库 (工号,仓库) values (?,'所有')", gh)
                    Yg_Exec("insert into 员工供应商 (工号,类别) values (?,'所有')", gh)
                    Yg_Exec("insert into 员工客户 (工号,国别,省份,地区) values (?,'所有','所有','所有')", gh)
                    If Cell(r, "部门") <> "" AndAlso Not Check_arr_samp_strval(Bm, Cell(r, "部门")) Then
                        Yg_Exec("insert into 类别 (顺序,类别,类别层次,项目) values (10000,?,1,'部门')", Cell(r, "部门"))
                        Bm = Read_info_RetTOarr("部门")
                    End If
                    n += 1
                Next
                If Prompt_Flag Then MessageBox.Show("导入操作完成，共读取到" & dt.Rows.Count & " 个员工，导入成功了 " & n & " 个员工!")
                Return n
            Catch ex As Exception
                MessageBox.Show("导入员工信息有误！" & vbCrLf & ex.Message)
                Return -1
            End Try
        End Function
#End Region
    End Module
End Namespace
