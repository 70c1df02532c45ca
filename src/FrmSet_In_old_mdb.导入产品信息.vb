' Copies every product from an older database into the current one: the current product tables are
' emptied first, then each old product row is read and turned into a product object with its
' stock, price, process, document, assembly and batch lists before being saved. One reused
' Class_SP instance carries each product from reading to saving. A progress row in the grid is
' created after the count query and updated as rows are read. Progress is shown to the user, and
' the call returns False with a message if anything fails.
Imports lanrinia.MyProg

Partial Public Class FrmSet_In_old_mdb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example O'Neil
    ''' becomes O''Neil; Nothing turns into an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Replace("" & value, "'", "''")
    End Function

#Region "导入产品信息"
    ''' <summary>
    ''' Returns True only after every old product has been saved; any exception stops the import and
    ''' returns False, and the products saved before it are not removed here.
    ''' </summary>
    Private Function IN_sp(ByVal olddb As MyDB) As Boolean
        Dim rd As OleDb.OleDbDataReader = Nothing
        Dim rd_kc As OleDb.OleDbDataReader = Nothing
        Dim rd_ktycp As OleDb.OleDbDataReader = Nothing

        Dim _sp As Class_SP

        Dim n As Integer = 0
        Dim sql_lb As String = ""
        Dim Cpbh As String = ""
        Try
            _sp = New Class_SP

            '清空所有产品相关记录
            CNmain.RunSql("delete * from 产品信息")
            CNmain.RunSql("delete * from 仓库")
            CNmain.RunSql("delete * from 记忆价格")
            CNmain.RunSql("delete * from 产品文档路径表")
            CNmain.RunSql("delete * from 产品生产工序流程表")
            CNmain.RunSql("delete * from 产品批次表")
            CNmain.RunSql("delete * from 产品组装表")
            CNmain.RunSql("delete * from 产品工序单价")
            CNmain.RunSql("delete * from 序列号清单")
            CNmain.RunSql("delete * from 序列号清单")




            ' The count only sets the progress total; the reader is closed again before rd is
            ' reused for the product query.
            olddb.RunSql("select count(*) as spnum from 产品信息    ", rd)
            rd.Read()


            ' A row naming the step, with the old product count as total and zero progress, is
            ' added, and the grid's current cell moves to the last row, which the loop below
            ' updates.
            dr = dt.NewRow
            dr("项目") = "导入产品"
            dr("总数") = rd("spnum")
            dr("进度") = 0
            dt.Rows.Add(dr)
            dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(0)

            If Not IsNothing(rd) Then rd.Close()

            sql_lb = "select 类别编号,类别 from 类别 where 项目='产品'"


            ' The left join keeps products whose category code has no match, so they are still
            ' imported with an empty category name; ordering by id keeps the import order stable.
            olddb.RunSql("select  sp.*,lb.类别 as 类别名称 from 产品信息 sp left join (" & sql_lb & ") lb on sp.类别=lb.类别编号  order by sp.id", rd)

            Do While rd.Read
                n = n + 1
                dgv.Rows(dgv.Rows.Count - 1).Cells("进度").Value = n
                ' n / 10 equals Int(n / 10) only for multiples of ten, e.g. 20 gives 2 = 2 but 25
                ' gives 2.5 vs 2, so the form repaints every ten products.
                If n / 10 = Int(n / 10) Then Application.DoEvents()

                ' _sp is reused for every product, so its header goes through SP_Init here and
                ' each child array below is set to Nothing before being refilled.
                _sp.SP_Init(_sp.Spxx)
                _sp.Spxx.Cpbh = OC_DbFiledVal_Ret_StrVal(rd("产品编号"))
                Cpbh = _sp.Spxx.Cpbh


                _sp.Spxx.Cpmc = OC_Str_Rules(OC_DbFiledVal_Ret_StrVal(rd("产品名称")))
                _sp.Spxx.Lb = OC_Str_Rules(OC_DbFiledVal_Ret_StrVal(rd("类别名称")))
                _sp.Spxx.Ggxh = OC_Str_Rules(OC_DbFiledVal_Ret_StrVal(rd("规格型号")))
                _sp.Spxx.Dw = OC_DbFiledVal_Ret_StrVal(rd("单位"))
                _sp.Spxx.Dw2 = OC_DbFiledVal_Ret_StrVal(rd("单位2"))
                _sp.Spxx.Dw2_Hs = OC_DbFiledVal_Ret_DecimalVal(rd("单位2_换算"))

                _sp.Spxx.Jhj = OC_DbFiledVal_Ret_DecimalVal(rd("进货价"))
                _sp.Spxx.Xsj = OC_DbFiledVal_Ret_DecimalVal(rd("销售价"))

                _sp.Spxx.Cpzt = OC_DbFiledVal_Ret_StrVal(rd("产品状态"))
                ' Any non-zero value counts as an assembled product, e.g. 1 or -1.
                _sp.Spxx.Zzsp_Flag = IIf(OC_DbFiledVal_Ret_DecimalVal(rd("组装")) = 0, False, True)
                _sp.Spxx.Cbj = OC_DbFiledVal_Ret_DecimalVal(rd("加权平均价"))
                _sp.Spxx.Zhjhj = OC_DbFiledVal_Ret_DecimalVal(rd("最后进货价"))
                _sp.Spxx.Kcsl = OC_DbFiledVal_Ret_DecimalVal(rd("库存量"))
                _sp.Spxx.Bsl = OC_DbFiledVal_Ret_DecimalVal(rd("报损量"))
                _sp.Spxx.Xql = OC_DbFiledVal_Ret_DecimalVal(rd("需求量"))
                _sp.Spxx.Qql = OC_DbFiledVal_Ret_DecimalVal(rd("欠缺量"))
                _sp.Spxx.Kll = OC_DbFiledVal_Ret_DecimalVal(rd("可领量"))
                _sp.Spxx.Dpzl = OC_DbFiledVal_Ret_DecimalVal(rd("单品重量"))
                _sp.Spxx.Pic_Path_Filename = OC_DbFiledVal_Ret_StrVal(rd("图片路径"))
                _sp.Spxx.SPjj = OC_DbFiledVal_Ret_StrVal(rd("产品简介"))
                _sp.Spxx.Stop_Flag = IIf(OC_DbFiledVal_Ret_DecimalVal(rd("停用")) = 0, False, True)
                _sp.Spxx.KcSx = OC_DbFiledVal_Ret_DecimalVal(rd("库存上限"))
                _sp.Spxx.KcXx = OC_DbFiledVal_Ret_DecimalVal(rd("库存下限"))

                ' Supplier and brand start empty; the brand is filled from the old row further
                ' down.
                _sp.Spxx.GYS = ""
                _sp.Spxx.Pp = ""

                _sp.Spxx.Hjh = OC_Str_Rules(OC_DbFiledVal_Ret_StrVal(rd("货架号")))
                _sp.Spxx.Cz = OC_DbFiledVal_Ret_StrVal(rd("产品材质"))

                _sp.Spxx.Pp = OC_DbFiledVal_Ret_StrVal(rd("产品品牌"))


                ' rd_kc serves every child query in turn, so it is closed before each new query is
                ' opened on it.
                If Not IsNothing(rd_kc) Then rd_kc.Close()
                olddb.RunSql("select * from 仓库 where 产品编号='" & SqlText(rd("产品编号")) & "'", rd_kc)

                ' Rows grow the array one slot at a time: i starts at -1, so the first row gets
                ' index 0 and three rows leave a length of 3; with no rows the array stays
                ' Nothing.
                _sp.KcTable = Nothing
                Dim i As Integer
                i = -1
                Do While (rd_kc.Read())
                    i = i + 1

                    ReDim Preserve _sp.KcTable(i)

                    _sp.KcTable(i).Cpbh = _sp.Spxx.Cpbh
                    _sp.KcTable(i).Ckname = OC_DbFiledVal_Ret_StrVal(rd_kc("仓库"))
                    _sp.KcTable(i).Sl = OC_DbFiledVal_Ret_DecimalVal(rd_kc("数量"))
                    _sp.KcTable(i).Bsl = OC_DbFiledVal_Ret_DecimalVal(rd_kc("报损量"))


                Loop


                If Not IsNothing(rd_kc) Then rd_kc.Close()
                olddb.RunSql("select * from 销售单价 where 产品编号='" & SqlText(rd("产品编号")) & "'", rd_kc)

                _sp.Xsjg = Nothing
                i = -1
                Do While rd_kc.Read()
                    i = i + 1

                    ReDim Preserve _sp.Xsjg(i)

                    _sp.Xsjg(i).Cpbh = _sp.Spxx.Cpbh
                    ' Selling prices are stored as customer-type prices with no date, quantity or
                    ' note.
                    _sp.Xsjg(i).Dwlx = "客户"
                    _sp.Xsjg(i).Dwlx_Dwbh = OC_DbFiledVal_Ret_StrVal(rd_kc("客户编号"))
                    _sp.Xsjg(i).Rq_Str = ""
                    _sp.Xsjg(i).Dj = OC_DbFiledVal_Ret_DecimalVal(rd_kc("单价"))
                    _sp.Xsjg(i).Sl = 0
                    _sp.Xsjg(i).Bz = ""

                Loop


                '保存结算单价
                If Not IsNothing(rd_kc) Then rd_kc.Close()
                olddb.RunSql("select * from 进货单价 where 产品编号='" & SqlText(rd("产品编号")) & "'", rd_kc)

                _sp.Jhjg = Nothing
                i = -1
                Do While rd_kc.Read()
                    i = i + 1

                    ReDim Preserve _sp.Jhjg(i)

                    _sp.Jhjg(i).Cpbh = _sp.Spxx.Cpbh
                    ' Purchase prices reuse the same layout but are marked as supplier-type.
                    _sp.Jhjg(i).Dwlx = "供应商"
                    _sp.Jhjg(i).Dwlx_Dwbh = OC_DbFiledVal_Ret_StrVal(rd_kc("供应商编号"))
                    _sp.Jhjg(i).Rq_Str = ""
                    _sp.Jhjg(i).Dj = OC_DbFiledVal_Ret_DecimalVal(rd_kc("单价"))
                    _sp.Jhjg(i).Sl = 0
                    _sp.Jhjg(i).Bz = ""

                Loop

                '产品工序单价
                If Not IsNothing(rd_kc) Then rd_kc.Close()
                olddb.RunSql("select * from 产品工序单价 where 产品编号='" & SqlText(rd("产品编号")) & "'", rd_kc)

                _sp.GxJjDj = Nothing
                i = -1
                Do While rd_kc.Read()
                    i = i + 1

                    ReDim Preserve _sp.GxJjDj(i)

                    _sp.GxJjDj(i).Cpbh = _sp.Spxx.Cpbh
                    _sp.GxJjDj(i).Scgx = OC_DbFiledVal_Ret_StrVal(rd_kc("工序编号"))
                    _sp.GxJjDj(i).Dj = OC_DbFiledVal_Ret_DecimalVal(rd_kc("单价"))
                    _sp.GxJjDj(i).Bz = ""

                Loop


                '产品文档路径表
                If Not IsNothing(rd_kc) Then rd_kc.Close()
                ' Ordering by 序号 keeps the documents in their old sequence.
                olddb.RunSql("select * from 产品文档路径表 where 产品编号='" & SqlText(rd("产品编号")) & "' order by 序号", rd_kc)
                _sp.Doc_Path = Nothing
                i = -1

                Do While rd_kc.Read()
                    i = i + 1
                    ReDim Preserve _sp.Doc_Path(i)

                    _sp.Doc_Path(i).Cpbh = _sp.Spxx.Cpbh
                    _sp.Doc_Path(i).Name = OC_DbFiledVal_Ret_StrVal(rd_kc("名称"))
                    _sp.Doc_Path(i).Path = OC_DbFiledVal_Ret_StrVal(rd_kc("路径"))


                Loop

                If Not IsNothing(rd_kc) Then rd_kc.Close()
                ' Ordering by id keeps components in the order they were entered.
                olddb.RunSql("select * from 组装信息表 where 产品编号='" & SqlText(rd("产品编号")) & "' order by id", rd_kc)
                _sp.Zzqd = Nothing
                i = -1
                '组装清单
                Do While rd_kc.Read
                    i = i + 1

                    ReDim Preserve _sp.Zzqd(i)

                    _sp.Zzqd(i).Cpbh = _sp.Spxx.Cpbh
                    _sp.Zzqd(i).ZzCpbh = OC_DbFiledVal_Ret_StrVal(rd_kc("组装产品编号"))
                    _sp.Zzqd(i).Sl = OC_DbFiledVal_Ret_DecimalVal(rd_kc("组装数量"))
                    _sp.Zzqd(i).Bz = ""
                    _sp.Zzqd(i).KtyCpbh = ""
                    If Not IsNothing(rd_ktycp) Then rd_ktycp.Close()
                    ' For each component, substitute parts are looked up by finished product and
                    ' component code; only the first by 序号 is kept, and with none KtyCpbh stays
                    ' empty.
                    olddb.RunSql("select 产品编号 from 产品替用关系表 where 成品编号='" & SqlText(rd("产品编号")) & "' and 编号='" & SqlText(rd_kc("组装产品编号")) & "' order by 序号", rd_ktycp)
                    If rd_ktycp.HasRows Then
                        rd_ktycp.Read()
                        _sp.Zzqd(i).KtyCpbh = OC_DbFiledVal_Ret_StrVal(rd_ktycp("产品编号"))
                    End If
                Loop

                '添加批次库存记录
                If Not IsNothing(rd_kc) Then rd_kc.Close()
                olddb.RunSql("select * from 产品批次表 where 产品编号='" & SqlText(rd("产品编号")) & "'", rd_kc)
                _sp.PcTable = Nothing
                i = -1
                Do While rd_kc.Read
                    i = i + 1
                    ReDim Preserve _sp.PcTable(i)
                    _sp.PcTable(i).Cpbh = _sp.Spxx.Cpbh
                    _sp.PcTable(i).Ckname = OC_DbFiledVal_Ret_StrVal(rd_kc("仓库"))
                    _sp.PcTable(i).PC = OC_DbFiledVal_Ret_StrVal(rd_kc("批次"))
                    _sp.PcTable(i).Sl = OC_DbFiledVal_Ret_DecimalVal(rd_kc("库存量"))

                Loop


                ' The product and all the lists gathered above are saved in one call, tagged with
                ' the source label 旧版导入.
                _sp.SP_Add("旧版导入")

            Loop

            Return True
        Catch ex As Exception
            ' Cpbh holds the last product code read, so the message points at the failing product;
            ' it is empty if the failure came before the first product.
            MessageBox.Show("导入产品信息失败！" & vbCrLf & "当前产品编号:" & Cpbh & vbCrLf & ex.Message)
            Return False
        Finally
            ' Readers still open after success or failure are closed here; each is closed only if
            ' it was ever assigned.
            If Not IsNothing(rd) Then rd.Close()
            If Not IsNothing(rd_ktycp) Then rd_ktycp.Close()
            If Not IsNothing(rd_kc) Then rd_kc.Close()


        End Try
    End Function
#End Region
End Class
