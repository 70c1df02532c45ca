' Handles a product's opening stock and copies product data between Access databases. SP_Set_QCSL
' writes one opening-balance row per product and warehouse into 库存动态表 and keeps the stock quantity
' in step. SP_Add_To_Out writes the current Spxx record and its category into another open
' database. 导入mdb_读取商品信息与类别与单据 reads a chosen .mdb file into the shared Spxx_From_In_Struct and
' Dj_Copyinfo arrays and the caller's SPLB array, so those arrays hold data only after a
' successful call.
Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyRunTimes.Mdl_加密
Partial Public Class Class_SP


    ''' <summary>
    ''' 设置产品期初数量
    ''' </summary>
    Public Function SP_Set_QCSL(ByVal Cpbh As String, ByVal CkName As String, ByVal QCSL As Decimal, ByVal Add_New_Sp_Flag As Boolean) As Boolean
        Dim Dtr As OleDb.OleDbDataReader = Nothing
        Try
            Dim Kcdtbrow As New _Kcdtb

            ' Looks for an existing opening-balance row for this product and warehouse so that its
            ' document number is reused instead of a second number being created.
            CNmain.RunSql("select 单据编号 from 库存动态表 where 产品编号='" & Replace(Cpbh, "'", "''") &
                       "' and 仓库='" & Replace(CkName, "'", "''") & "' and 单据编号 like 'QCJZ_%'", Dtr)
            If Dtr.HasRows Then
                Dtr.Read()
                Kcdtbrow.Djbh = Dtr("单据编号")
            Else
                ' No earlier row exists, so the number is built from the product and warehouse,
                ' e.g. Cpbh "A01" in warehouse "主仓" gives "QCJZ_A01主仓".
                Kcdtbrow.Djbh = "QCJZ_" + Cpbh + CkName
            End If

            Kcdtbrow.Ywlx = "期初建帐"
            Kcdtbrow.Dwlx = ""
            Kcdtbrow.Dwlx_dwbh = ""
            Kcdtbrow.Dwlx_dwmc = ""
            Kcdtbrow.Rq = Now
            Kcdtbrow.Ck = CkName
            Kcdtbrow.Cpbh = Cpbh

            Kcdtbrow.Sl = QCSL
            ' The price comes from the product's current 成本单价, so amount and cost are worked out
            ' from it, e.g. 10 units at 2.5 give Je = Cbje = 25.
            Kcdtbrow.Dj = SP_Read_Val(Cpbh, "成本单价")
            Kcdtbrow.Je = Kcdtbrow.Sl * Kcdtbrow.Dj
            Kcdtbrow.Cbdj = Kcdtbrow.Dj
            Kcdtbrow.Cbje = Kcdtbrow.Je


            Kcdtbrow.Gh = OC_Curr_Gh
            Kcdtbrow.Jqbh = OC_Curr_jqbh
            Kcdtbrow.PC = ""
            ' For an existing product the old opening row is removed and its quantity taken back
            ' out of stock before the new row is added, so re-setting the quantity replaces it
            ' instead of adding to it. A new product has no such row, so this step is skipped.
            If Not Add_New_Sp_Flag Then kcdtb_del_And_DecKcSL(Kcdtbrow.Djbh, Kcdtbrow.Ywlx)
            kcdtb_add_And_AddKcSL(Kcdtbrow)
            Return True
        Catch ex As Exception
            MessageBox.Show("产品设置期初数量有误！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Dtr stays Nothing if RunSql threw before filling it, hence the check.
            If Not IsNothing(Dtr) Then Dtr.Close()
        End Try
    End Function

   
    ''' <summary>
    ''' Checks the current Spxx record with Check_info, then inserts its category and its product
    ''' row into the target database. Returns False without writing if the check fails, or after
    ''' showing a message if an insert throws.
    ''' </summary>
    Private Function SP_Add_To_Out(ByRef CncopyDB As MyDB) As Boolean
        Dim _Return As Boolean

        '添加数据库表 时验证
        If Not Check_info() Then Return False

        Try

            '处理类别
            SqlStr = "insert into 类别 " &
                "(顺序,类别,类别层次,项目) values " &
                "(0,'" & Replace(Spxx.Lb, "'", "''") &
                "',1,'商品')"
            CncopyDB.RunSql(SqlStr)

            '处理产品信息
            SqlStr = "insert into [产品信息] " &
             "(产品编号,辅助编号1,辅助编号2,产品名称,拼音编号,规格型号,类别,材质,品牌,产地,货架号,产品状态,单位,单位2,单位2_换算"
            SqlStr += ",进货价,销售价,外加工单价,成本单价,最后进货价,单品重量,数量,库存上限,库存下限,报损数,需求数,欠缺数,可领数,组装,使用,停用,外加工产品"
            SqlStr += ",图片路径,产品简介,最后变更时间,最后进货时间,建档时间,其它属性,质检类别,供应商,外加工数,保质期,最低采购量"
            SqlStr += ") Values ("

            ' Text values have single quotes doubled so they stay inside their SQL literals.
            ' Numeric and Boolean fields are joined in as their plain string form with no quotes.
            SqlStr += "'" & Replace(Spxx.Cpbh, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Fzbh1, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Fzbh2, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Cpmc, "'", "''") & "'"
            ' The pinyin code is worked out again from the product name and not taken from
            ' Spxx.Cpmc_Py.
            SqlStr += ",'" & MyProg.Mdl_公共子程序.Get_Py(Spxx.Cpmc) & "'"
            SqlStr += ",'" & Replace(Spxx.Ggxh, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Lb, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Cz, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Pp, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Cd, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Hjh, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Cpzt, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Dw, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.Dw2, "'", "''") & "'"
            SqlStr += "," & Spxx.Dw2_Hs
            SqlStr += "," & Spxx.Jhj
            SqlStr += "," & Spxx.Xsj
            SqlStr += "," & Spxx.Wjgdj
            SqlStr += "," & Spxx.Cbj
            SqlStr += "," & Spxx.Zhjhj
            SqlStr += "," & Spxx.Dpzl
            SqlStr += "," & Spxx.Kcsl
            SqlStr += "," & Spxx.KcSx
            SqlStr += "," & Spxx.KcXx
            SqlStr += "," & Spxx.Bsl
            SqlStr += "," & Spxx.Xql
            SqlStr += "," & Spxx.Qql
            SqlStr += "," & Spxx.Kll
            SqlStr += "," & Spxx.Zzsp_Flag
            SqlStr += "," & Spxx.Use_Flag
            SqlStr += "," & Spxx.Stop_Flag
            SqlStr += "," & Spxx.Wjg_Flag
            SqlStr += ",'" & Replace(Spxx.Pic_Path_Filename, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.SPjj, "'", "''") & "'"
            ' Times are written as quoted strings from ToString.
            SqlStr += ",'" & Spxx.Zhchgsj.ToString & "'"
            SqlStr += ",'" & Spxx.Zhjhsj.ToString & "'"
            SqlStr += ",'" & Spxx.Creatsj.ToString & "'"
            SqlStr += ",'" & Replace(Spxx.Qtsx, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.zjlb, "'", "''") & "'"
            SqlStr += ",'" & Replace(Spxx.GYS, "'", "''") & "'"
            SqlStr += "," & Spxx.wjgs
            SqlStr += ",'" & Replace(Spxx.Bzq, "'", "''") & "'"
            SqlStr += "," & Spxx.MinCgSL

            SqlStr += ")"
            CncopyDB.RunSql(SqlStr.ToString)

            _Return = True
        Catch ex As Exception
            MsgBox("增加失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            _Return = False
        End Try
        Return _Return
    End Function
     
    ''' <summary>
    ''' Asks for an .mdb file and the import options, then loads products, distinct categories and
    ''' document lines from it. Returns the number of products read, or -1 if a dialog is cancelled,
    ''' the product table is empty or an error occurs. SPLB, Ret_FGSP_Flag and the shared arrays are
    ''' set only along the success path.
    ''' </summary>
    Private Function 导入mdb_读取商品信息与类别与单据(ByRef SPLB() As String, ByRef Ret_FGSP_Flag As Boolean, ByRef In_Have_Dj_Flag As Boolean) As Integer
        ' The form gets the extra "产品与单据_复制与导入" argument only when documents are also being
        ' imported, and an empty string otherwise.
        Dim FrmMdb As New FrmFrom_Select_file(IIf(In_Have_Dj_Flag, "产品与单据_复制与导入", ""))
        FrmMdb.Find_File_Type = "Mdb文件|*.mdb"
        FrmMdb.LBmain.Text = "选择要导入的Mdb文件"
        FrmMdb.LBfile.Text = "MDB文件:"
        FrmMdb.Text = FrmMdb.LBmain.Text
        If FrmMdb.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return -1
        Dim Mdb_Filename As String = FrmMdb.TxtPath_Filename.Text

        Dim SP_count As Integer = -1, sp_Dr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim mdbconn As New MyDB
        Try

            Dim Frm_Option As New frmdoc_in_out_item_select
            If Frm_Option.ShowDialog() = DialogResult.Cancel Then
                Return -1
            End If

            mdbconn.OpenDb("access", Mdb_Filename, "admin", Mdb_Pass, "")

            If Not IsNothing(sp_Dr) Then sp_Dr.Close()

            mdbconn.RunSql("select * from [产品信息] ", sp_Dr)
            ' An empty product table ends the import here, so categories and documents are not
            ' read either. The Finally block still closes the reader and the connection.
            If Not sp_Dr.HasRows Then Return -1

            While sp_Dr.Read
                SP_count += 1

                ' The array grows by one element for each row, and SP_Init resets the new element
                ' before its fields are filled.
                ReDim Preserve Spxx_From_In_Struct(SP_count)
                SP_Init(Spxx_From_In_Struct(SP_count))
                Spxx_From_In_Struct(SP_count).Cpbh = OC_DbFiledVal_Ret_StrVal(sp_Dr("产品编号"))
                Spxx_From_In_Struct(SP_count).Fzbh1 = OC_DbFiledVal_Ret_StrVal(sp_Dr("辅助编号1"))
                Spxx_From_In_Struct(SP_count).Fzbh2 = OC_DbFiledVal_Ret_StrVal(sp_Dr("辅助编号2"))
                Spxx_From_In_Struct(SP_count).Cpmc = OC_DbFiledVal_Ret_StrVal(sp_Dr("产品名称"))
                Spxx_From_In_Struct(SP_count).Cpmc_Py = OC_DbFiledVal_Ret_StrVal(sp_Dr("拼音编号"))
                Spxx_From_In_Struct(SP_count).ggxh = OC_DbFiledVal_Ret_StrVal(sp_Dr("规格型号"))
                Spxx_From_In_Struct(SP_count).Lb = OC_DbFiledVal_Ret_StrVal(sp_Dr("类别"))
                Spxx_From_In_Struct(SP_count).Cz = OC_DbFiledVal_Ret_StrVal(sp_Dr("材质"))
                Spxx_From_In_Struct(SP_count).Pp = OC_DbFiledVal_Ret_StrVal(sp_Dr("品牌"))
                Spxx_From_In_Struct(SP_count).Cd = OC_DbFiledVal_Ret_StrVal(sp_Dr("产地"))
                Spxx_From_In_Struct(SP_count).Hjh = OC_DbFiledVal_Ret_StrVal(sp_Dr("货架号"))
                Spxx_From_In_Struct(SP_count).Cpzt = OC_DbFiledVal_Ret_StrVal(sp_Dr("产品状态"))
                Spxx_From_In_Struct(SP_count).Dw = OC_DbFiledVal_Ret_StrVal(sp_Dr("单位"))
                Spxx_From_In_Struct(SP_count).Dw2 = OC_DbFiledVal_Ret_StrVal(sp_Dr("单位2"))
                Spxx_From_In_Struct(SP_count).Dw2_Hs = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("单位2_换算"))
                Spxx_From_In_Struct(SP_count).Jhj = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("进货价"))
                Spxx_From_In_Struct(SP_count).Xsj = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("销售价"))
                Spxx_From_In_Struct(SP_count).Wjgdj = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("外加工单价"))
                Spxx_From_In_Struct(SP_count).Cbj = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("成本单价"))
                Spxx_From_In_Struct(SP_count).Zhjhj = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("最后进货价"))
                Spxx_From_In_Struct(SP_count).Dpzl = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("单品重量"))
                Spxx_From_In_Struct(SP_count).Kcsl = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("数量"))
                Spxx_From_In_Struct(SP_count).KcSx = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("库存上限"))
                Spxx_From_In_Struct(SP_count).KcXx = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("库存下限"))
                Spxx_From_In_Struct(SP_count).Bsl = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("报损数"))
                Spxx_From_In_Struct(SP_count).Xql = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("需求数"))
                Spxx_From_In_Struct(SP_count).Qql = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("欠缺数"))
                Spxx_From_In_Struct(SP_count).Kll = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("可领数"))
                Spxx_From_In_Struct(SP_count).wjgs = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("外加工数"))
                ' 组装 is read as a number and turned into a Boolean, so any non-zero value means
                ' True.
                Spxx_From_In_Struct(SP_count).Zzsp_Flag = Convert.ToBoolean(OC_DbFiledVal_Ret_DecimalVal(sp_Dr("组装")))
                ' The state flags, timestamps, supplier, shelf life and minimum purchase quantity
                ' are not copied from the file and start out as False, empty or zero. 外加工数 is read
                ' above and then set to 0 here.
                Spxx_From_In_Struct(SP_count).Use_Flag = False
                Spxx_From_In_Struct(SP_count).Stop_Flag = False
                Spxx_From_In_Struct(SP_count).Wjg_Flag = False
                Spxx_From_In_Struct(SP_count).Pic_Path_Filename = OC_DbFiledVal_Ret_StrVal(sp_Dr("图片路径"))
                Spxx_From_In_Struct(SP_count).SPjj = OC_DbFiledVal_Ret_StrVal(sp_Dr("产品简介"))
                Spxx_From_In_Struct(SP_count).Zhchgsj = ""
                Spxx_From_In_Struct(SP_count).Zhjhsj = ""
                Spxx_From_In_Struct(SP_count).Creatsj = ""
                Spxx_From_In_Struct(SP_count).Qtsx = OC_DbFiledVal_Ret_StrVal(sp_Dr("其它属性"))
                Spxx_From_In_Struct(SP_count).zjlb = OC_DbFiledVal_Ret_StrVal(sp_Dr("质检类别"))
                Spxx_From_In_Struct(SP_count).GYS = ""
                Spxx_From_In_Struct(SP_count).wjgs = 0
                Spxx_From_In_Struct(SP_count).Bzq = ""
                Spxx_From_In_Struct(SP_count).MinCgSL = Nothing

                ' Each price the user left unchecked is cleared to Nothing, which is 0 for these
                ' numeric fields. An unchecked shelf number is cleared to an empty string.
                If Not Frm_Option.chkjhj.Checked Then Spxx_From_In_Struct(SP_count).Jhj = Nothing
                If Not Frm_Option.chkxsj.Checked Then Spxx_From_In_Struct(SP_count).Xsj = Nothing
                If Not Frm_Option.chkzhjhj.Checked Then Spxx_From_In_Struct(SP_count).Zhjhj = Nothing
                If Not Frm_Option.chkcbdj.Checked Then Spxx_From_In_Struct(SP_count).Cbj = Nothing
                If Not Frm_Option.chkhjh.Checked Then Spxx_From_In_Struct(SP_count).Hjh = ""
            End While
            Ret_FGSP_Flag = Frm_Option.chkfgsp.Checked

            Dim LB_count As Integer = -1
            ' SPLB starts with one empty element. It is set to Nothing when the file has no
            ' categories, and otherwise grows to hold one element per distinct 类别.
            ReDim SPLB(0)
            If Not IsNothing(sp_Dr) Then sp_Dr.Close()
            mdbconn.RunSql("select distinct 类别 from [产品信息] ", sp_Dr)
            If Not sp_Dr.HasRows Then
                SPLB = Nothing
            End If
            While sp_Dr.Read
                LB_count += 1
                ReDim Preserve SPLB(LB_count)
                SPLB(LB_count) = OC_DbFiledVal_Ret_StrVal(sp_Dr("类别"))
            End While

            Dim Dj_Count As Integer = -1
            ' Document lines are read in id order. Lines with an empty 产品编号 are skipped, so
            ' Dj_Count can be less than the number of rows. If the table has no rows, Dj_Copyinfo
            ' becomes Nothing.
            ReDim Dj_Copyinfo(0)
            If Not IsNothing(sp_Dr) Then sp_Dr.Close()
            mdbconn.RunSql("select * from [单据] order by id", sp_Dr)
            If Not sp_Dr.HasRows Then
                Dj_Copyinfo = Nothing
            End If
            While sp_Dr.Read
                If OC_DbFiledVal_Ret_StrVal(sp_Dr("产品编号")) <> "" Then
                    Dj_Count += 1
                    ReDim Preserve Dj_Copyinfo(Dj_Count)
                    Dj_Copyinfo(Dj_Count).Cpbh = OC_DbFiledVal_Ret_StrVal(sp_Dr("产品编号"))
                    Dj_Copyinfo(Dj_Count).SL = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("数量"))
                    Dj_Copyinfo(Dj_Count).Dj = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("单价"))
                    Dj_Copyinfo(Dj_Count).SuiLi = OC_DbFiledVal_Ret_DecimalVal(sp_Dr("折扣"))
                    Dj_Copyinfo(Dj_Count).Bz = OC_DbFiledVal_Ret_StrVal(sp_Dr("备注"))
                End If
            End While

            ' SP_count starts at -1 and goes up once per product row, so adding 1 gives the number
            ' of products read, e.g. 3 rows give 3.
            Return SP_count + 1
        Catch ex As Exception
            MsgBox("读取导入mdb文件的商品信息出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return -1
        Finally
            ' The reader is closed before the connection, and this runs on every exit after the
            ' file dialog, including the early -1 returns.
            If Not IsNothing(sp_Dr) Then sp_Dr.Close()
            mdbconn.Close()
        End Try

    End Function


End Class
