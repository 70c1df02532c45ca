Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工

Partial Public Class FrmDOC
    Inherits System.Windows.Forms.Form

    ''' <summary>True once a product was added, changed or deleted in this window.</summary>
    Public Chg_Add_Del_Flag As Boolean = False
    ''' <summary>
    ''' Working copies behind the grids. Load_Grids rebuilds every one of them for each product, the
    ''' grid edits change only these tables, and Write_xx_To_SP reads them back into SP when the
    ''' product is added or changed. Nothing in them reaches the database before that.
    ''' </summary>
    Private Dt_Kc, Dt_Khjg, Dt_Gysjg, Dt_Zzqd, Dt_Scgx, Dt_Jjgz As DataTable

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal or
    ''' DataTable.Select filter, e.g. a'b becomes a''b. Appending "" turns Nothing into an empty
    ''' string first.
    ''' </summary>
    Private Shared Function Q(ByVal s As String) As String
        Return Replace(s & "", "'", "''")
    End Function

    ''' <summary>
    ''' Runs a query through CNmain and copies the reader into a detached DataTable. On any error
    ''' the message is shown and the table is still returned, empty or holding whatever rows had
    ''' loaded, so callers can bind it without a null check. The reader is closed in Finally on both
    ''' paths.
    ''' </summary>
    Private Shared Function Dt_From_Sql(ByVal Sql As String) As DataTable
        Dim rd As OleDbDataReader = Nothing
        Dim T As New DataTable
        Try
            CNmain.RunSql(Sql, rd)
            T.Load(rd)
            ' Rows loaded here are edited in the window, so the reader's schema limits are dropped.
            T.PrimaryKey = Nothing
            T.Constraints.Clear()
            For Each c As DataColumn In T.Columns
                c.ReadOnly = False : c.AllowDBNull = True : c.MaxLength = -1
            Next
        Catch ex As Exception
            MessageBox.Show("读取数据失败！" & vbCrLf & ex.Message)
        Finally
            If Not IsNothing(rd) Then rd.Close()
        End Try
        Return T
    End Function

    ''' <summary>
    ''' Builds an empty table from column specs. A spec holding a colon gives a Decimal column named
    ''' by the part before it, e.g. "库存数量:D" gives Decimal 库存数量. Any other spec gives a String
    ''' column.
    ''' </summary>
    Private Shared Function New_Table(ByVal ParamArray Cols() As String) As DataTable
        Dim T As New DataTable
        For Each c As String In Cols
            Dim nm() As String = c.Split(":"c)
            T.Columns.Add(nm(0), IIf(nm.Length > 1, GetType(Decimal), GetType(String)))
        Next
        Return T
    End Function

    ''' <summary>
    ''' The Tag check makes a repeat call do nothing, so the prompt label is added at most once per
    ''' page.
    ''' </summary>
    Private Sub TabPage_hide(ByVal Tp As TabPage, ByVal Prompt_Text As String)
        ' The page stays in the tab strip but shows only the reason why its content is hidden.
        If Tp.Tag IsNot Nothing AndAlso Tp.Tag.ToString = "hide" Then Exit Sub
        For Each c As Control In Tp.Controls
            c.Visible = False
        Next
        Tp.Controls.Add(New Label With {.Text = Prompt_Text, .AutoSize = True, .ForeColor = Color.Red, .Location = New Point(20, 20)})
        Tp.Tag = "hide"
    End Sub

    ''' <summary>
    ''' The process-flow and piece-wage grids are editable only while the work state is 新增 or 更改.
    ''' The stock grid also needs LOA_Int_qcjz_flag to equal 1.
    ''' </summary>
    Private Sub pandgvfzcxb_Set_Display(ByVal Disp_Flag As Boolean)
        PanLeft.Visible = Disp_Flag
        Dim Edit_Flag As Boolean = (Work_State_str = "新增" Or Work_State_str = "更改")
        DgvScgxlc.ReadOnly = Not Edit_Flag
        DgvJJGZ.ReadOnly = Not Edit_Flag
        DGVkcsl.ReadOnly = Not (Edit_Flag And LOA_Int_qcjz_flag = 1)
    End Sub

    '辅助查询表：按类别或条件列出产品
    Private Sub Disp_DGVFZB(ByVal Lb As String, ByVal Where_Str As String)
        Dim W As String = Where_Str
        If W = "" Then W = IIf(Lb = "", "1=1", "[类别] in (" & OC_Get_lb_Son(Lb, Item_Type) & ")")
        DGVfzb.DataSource = Dt_From_Sql("select 产品编号,产品名称,规格型号,单位 from 产品信息 where " & W & " order by 产品编号")
    End Sub

    '默认值
    Private Sub Load_Spdefault(ByVal Load_Defautl_Val_Flag As Boolean)
        ' The current category is saved before SP_Init and Disp_Spxx overwrite the combo box. That
        ' way a call with False can put it back, leaving the cleared form on the same category.
        Dim Old_Lb As String = CmbLb.Text
        SP.SP_Init(SP.Spxx)
        Disp_Spxx()
        If Load_Defautl_Val_Flag = False Then CmbLb.Text = Old_Lb
        ' An empty code makes every grid query match nothing, so the grids come back empty, apart
        ' from the stock grid, which still lists each configured warehouse at zero.
        Load_Grids("")
    End Sub

    ''' <summary>
    ''' Loads product Cpbh into the form. When SP_Read fails and Clear_Val_Flag is False, the form
    ''' is left exactly as it was. With True, the form is reset to SP_Init's defaults and shown.
    ''' </summary>
    Public Sub Load_Spxx(ByVal Cpbh As String, ByVal Clear_Val_Flag As Boolean)
        If SP.SP_Read(Cpbh, True) = False Then
            If Clear_Val_Flag = False Then Exit Sub
            SP.SP_Init(SP.Spxx)
        End If
        ' LbSou_Spbh keeps the code the product was loaded under. BtnChg_Click compares it with
        ' TxtCpbh to spot a renamed code, and passes it as the old key to SP_Chg.
        LbSou_Spbh.Text = SP.Spxx.Cpbh
        Disp_Spxx()
        Load_Grids(SP.Spxx.Cpbh)
        UC_imglist1.init(SP.Spxx.Cpbh, "商品")
        txtjqs.Text = SP.Get_Sp_Jqs(SP.Spxx.Cpbh).ToString(OC_format_Num)
    End Sub

    ''' <summary>
    ''' Copies every field of SP.Spxx into its control. Prices use the LOA_Str_dj_xsd format, so the
    ''' shown text can be rounded compared with the stored value.
    ''' </summary>
    Private Sub Disp_Spxx()
        With SP.Spxx
            TxtCpbh.Text = .Cpbh
            TxtFzbh1.Text = .Fzbh1
            txtFzbh2.Text = .Fzbh2
            Txtcpmc.Text = .Cpmc
            TxtGgxh.Text = .Ggxh
            CmbLb.Text = .Lb
            cmbcz.Text = .Cz
            cmbpp.Text = .Pp
            Cmbcd.Text = .Cd
            Cmbhjh.Text = .Hjh
            CmbDw.Text = .Dw
            Cmbdw2.Text = .Dw2
            TxtDw2Hsl.Text = .Dw2_Hs.ToString
            Txtjhj.Text = .Jhj.ToString(LOA_Str_dj_xsd)
            Txtxsj.Text = .Xsj.ToString(LOA_Str_dj_xsd)
            txtwjgdj.Text = .Wjgdj.ToString(LOA_Str_dj_xsd)
            Txtcbj.Text = .Cbj.ToString(LOA_Str_dj_xsd)
            txtzhjhj.Text = .Zhjhj.ToString(LOA_Str_dj_xsd)
            txtdpzl.Text = .Dpzl.ToString
            Txtkcsx.Text = .KcSx.ToString
            Txtkcxx.Text = .KcXx.ToString
            TxtXql.Text = .Xql.ToString
            txtwjgs.Text = .wjgs.ToString
            Chkstop_flag.Checked = .Stop_Flag
            ChkWjg_Flag.Checked = .Wjg_Flag
            Txtspjj.Text = .SPjj
            txtChgSj.Text = .Zhchgsj
            txtZhjhsj.Text = .Zhjhsj
            txtCreatSj.Text = .Creatsj
            cmbqtsx.Text = .Qtsx
            cmbzjlb.Text = .zjlb
            Uc_Gys1.SetMc(.GYS)
            txtbzq.Text = .Bzq
            ' The date picker moves only when the text parses as a date. The raw text is still
            ' copied to txtScrq on the next line.
            If IsDate(.Scrq_str) Then DTPscrq.Value = CDate(.Scrq_str)
            txtScrq.Text = .Scrq_str
            lbdqrq.Text = .Dqrq_str
            cmbscgy1.Text = .Gy1 : cmbscgy2.Text = .Gy2 : cmbscgy3.Text = .Gy3 : cmbscgy4.Text = .Gy4 : cmbscgy5.Text = .Gy5
        End With
        ' The open-order totals belong to the previous product. They are cleared here and refilled
        ' only by the three Look buttons.
        TxtSL_Cgdd.Text = "" : TxtSL_xsdd.Text = "" : TxtSL_Scrw.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds every detail grid for one product, all filtered by the quoted code C. Existing
    ''' table objects are replaced, not cleared, so the grids rebind to fresh tables.
    ''' </summary>
    Private Sub Load_Grids(ByVal Cpbh As String)
        Dim C As String = Q(Cpbh)
        ' Stock rows follow the configured warehouse list, not the database. Each non-empty name
        ' in SysVal_Ck_Info gets one row, with 0 when the product has no record there. Warehouses
        ' missing from the list are not shown.
        Dt_Kc = New_Table("仓库", "库存数量:D", "报损数:D")
        Dim T As DataTable = Dt_From_Sql("select 仓库,数量,报损数 from [仓库] where 产品编号='" & C & "'")
        For Each Ck As String In If(SysVal_Ck_Info, New String() {})
            If Ck Is Nothing OrElse Ck = "" Then Continue For
            Dim r() As DataRow = T.Select("仓库='" & Q(Ck) & "'")
            Dt_Kc.Rows.Add(Ck, If(r.Length > 0, OC_DbFiledVal_Ret_DecimalVal(r(0)("数量")), 0D), If(r.Length > 0, OC_DbFiledVal_Ret_DecimalVal(r(0)("报损数")), 0D))
        Next
        DGVkcsl.DataSource = Dt_Kc
        ' Only the stock-quantity column stays editable. The warehouse name and the loss count
        ' can't be changed here.
        If DGVkcsl.Columns.Count > 0 Then DGVkcsl.Columns("仓库").ReadOnly = True : DGVkcsl.Columns("报损数").ReadOnly = True

        ' Column 0 is aliased to 客户编号. Jyjg_From_Table reads the unit code by position from that
        ' first column, and Khjg_Edit finds rows by the alias.
        Dt_Khjg = Dt_From_Sql("select 记忆价格.单位编号 as 客户编号,客户信息.客户,记忆价格.单价,记忆价格.税率,记忆价格.备注,记忆价格.数量,记忆价格.日期 from 记忆价格 left join 客户信息 on 记忆价格.单位编号=客户信息.客户编号 where 记忆价格.产品编号='" & C & "' and 记忆价格.单位类型='客户'")
        DGVkhjg.DataSource = Dt_Khjg
        Dt_Gysjg = Dt_From_Sql("select 记忆价格.单位编号 as 供应商编号,供应商信息.供应商,记忆价格.单价,记忆价格.税率,记忆价格.备注,记忆价格.数量,记忆价格.日期 from 记忆价格 left join 供应商信息 on 记忆价格.单位编号=供应商信息.供应商编号 where 记忆价格.产品编号='" & C & "' and 记忆价格.单位类型='供应商'")
        DGVgysjg.DataSource = Dt_Gysjg

        Dt_Zzqd = frmDOC_Zzsq.Load_Zzqd_Table(Cpbh)
        Dgvzzqd.DataSource = Dt_Zzqd

        Dt_Scgx = New_Table("生产工序", "备注")
        ' Rows are copied into a New_Table table instead of binding the query result directly.
        ' Null fields therefore become empty strings, and the price column is Decimal.
        For Each r As DataRow In Dt_From_Sql("select 生产工序,备注 from 产品生产工序流程表 where 产品编号='" & C & "'").Rows
            Dt_Scgx.Rows.Add(r("生产工序").ToString, r("备注").ToString)
        Next
        DgvScgxlc.DataSource = Dt_Scgx
        Dt_Jjgz = New_Table("生产工序", "单价:D", "备注")
        For Each r As DataRow In Dt_From_Sql("select 生产工序,单价,备注 from 产品工序单价 where 产品编号='" & C & "'").Rows
            Dt_Jjgz.Rows.Add(r("生产工序").ToString, OC_DbFiledVal_Ret_DecimalVal(r("单价")), r("备注").ToString)
        Next
        DgvJJGZ.DataSource = Dt_Jjgz

        ' The four name/path box pairs are blanked first, so a product with fewer documents shows
        ' no leftovers from the previous product.
        Dim Doc_Name() As TextBox = {TxtDoc_Name1, TxtDoc_Name2, TxtDoc_Name3, TxtDoc_Name4}
        Dim Doc_Path() As TextBox = {TxtDoc_Path1, TxtDoc_Path2, TxtDoc_Path3, TxtDoc_Path4}
        For i As Integer = 0 To 3 : Doc_Name(i).Text = "" : Doc_Path(i).Text = "" : Next
        Dim n As Integer = 0
        For Each r As DataRow In Dt_From_Sql("select 名称,路径 from 产品文档路径表 where 产品编号='" & C & "'").Rows
            ' At most four document rows are shown, one per box pair. Any further rows are
            ' skipped.
            If n > 3 Then Exit For
            Doc_Name(n).Text = r("名称").ToString : Doc_Path(n).Text = r("路径").ToString : n += 1
        Next
        Load_Spxx_dgvpc(Cpbh)
        Load_Xlh(Cpbh)
    End Sub

    ''' <summary>
    ''' Batch rows are bound straight from the query, sorted by warehouse, then batch.
    ''' </summary>
    Private Sub Load_Spxx_dgvpc(ByVal Cpbh As String)
        DgvPC.DataSource = Dt_From_Sql("select 仓库,批次,数量,生产日期,到期日期 from 产品批次表 where 产品编号='" & Q(Cpbh) & "' order by 仓库,批次")
    End Sub

    Private Sub Load_Xlh(ByVal Cpbh As String)
        ' TOP takes the whole-number value of nudxlh_rec_num. A non-empty txtxlh adds a contains
        ' match, e.g. 12 matches A12B.
        Dim Sql As String = "select top " & CInt(nudxlh_rec_num.Value) & " 序列号,单据编号 from 序列号清单 where 产品编号='" & Q(Cpbh) & "'"
        If txtxlh.Text <> "" Then Sql &= " and 序列号 like '%" & Q(txtxlh.Text) & "%'"
        DGVXLH.DataSource = Dt_From_Sql(Sql & " order by 序列号")
    End Sub

    ''' <summary>
    ''' Numeric text is converted with Val, anything else gives 0, e.g. "12.5" gives 12.5 and "abc"
    ''' gives 0.
    ''' </summary>
    Private Shared Function Dec(ByVal s As String) As Decimal
        Return IIf(IsNumeric(s), Val(s), 0)
    End Function

    '将界面内容写入 SP，供增加、更改使用
    Private Sub Write_xx_To_SP()
        ' One timestamp for the whole save. It fills the date of any price row that has none.
        Dim Rq As String = Now.ToString(OC_format_DateTime)
        With SP.Spxx
            .Cpbh = OC_Str_Rules(TxtCpbh.Text)
            .Fzbh1 = OC_Str_Rules(TxtFzbh1.Text)
            .Fzbh2 = OC_Str_Rules(txtFzbh2.Text)
            .Cpmc = OC_Str_Rules(Txtcpmc.Text)
            .Ggxh = OC_Str_Rules(TxtGgxh.Text)
            .Lb = OC_Str_Rules(CmbLb.Text)
            .Cz = OC_Str_Rules(cmbcz.Text)
            .Pp = OC_Str_Rules(cmbpp.Text)
            .Cd = OC_Str_Rules(Cmbcd.Text)
            .Hjh = OC_Str_Rules(Cmbhjh.Text)
            .Dw = OC_Str_Rules(CmbDw.Text)
            .Dw2 = OC_Str_Rules(Cmbdw2.Text)
            ' Without a second unit the conversion factor is forced to 1, whatever TxtDw2Hsl
            ' holds.
            .Dw2_Hs = IIf(.Dw2 = "", 1, Dec(TxtDw2Hsl.Text))
            .Jhj = Dec(Txtjhj.Text)
            .Xsj = Dec(Txtxsj.Text)
            .Wjgdj = Dec(txtwjgdj.Text)
            .Cbj = Dec(Txtcbj.Text)
            .Dpzl = Dec(txtdpzl.Text)
            .KcSx = Dec(Txtkcsx.Text)
            .KcXx = Dec(Txtkcxx.Text)
            .Stop_Flag = Chkstop_flag.Checked
            .Wjg_Flag = ChkWjg_Flag.Checked
            ' The assembly flag is derived from the list, not shown on the form: any row in
            ' Dt_Zzqd sets it.
            .Zzsp_Flag = Dt_Zzqd.Rows.Count > 0
            .SPjj = Txtspjj.Text
            .Qtsx = OC_Str_Rules(cmbqtsx.Text)
            .zjlb = OC_Str_Rules(cmbzjlb.Text)
            .GYS = Uc_Gys1.Getmc
            .Bzq = txtbzq.Text
            .Scrq_str = txtScrq.Text
            ' The expiry date is recomputed from the shelf-life and production-date text on every
            ' save. The lbdqrq label is not read back.
            .Dqrq_str = cmp_dqrq_from_scrqANDbzq(txtbzq.Text, txtScrq.Text)
            .Gy1 = cmbscgy1.Text : .Gy2 = cmbscgy2.Text : .Gy3 = cmbscgy3.Text : .Gy4 = cmbscgy4.Text : .Gy5 = cmbscgy5.Text
            ' The picture page stores pictures itself; 图片路径 follows its first picture so that
            ' SP_Chg keeps it and SP_Add copies it to a product saved as new.
            If LbSou_Spbh.Text <> "" Then .Pic_Path_Filename = cpbh_set_picpath_to_cpxx(LbSou_Spbh.Text)
        End With
        Dim Cpbh As String = SP.Spxx.Cpbh
        ' The array always has at least one element. With no rows, element 0 stays with an empty
        ' Cpbh, which is how an empty list looks here. The same pattern is used for Scgx, GxJjDj
        ' and in Jyjg_From_Table.
        ReDim SP.KcTable(Math.Max(Dt_Kc.Rows.Count - 1, 0))
        SP.KcTable(0).Cpbh = ""
        For i As Integer = 0 To Dt_Kc.Rows.Count - 1
            SP.KcTable(i).Cpbh = Cpbh
            SP.KcTable(i).Ckname = Dt_Kc.Rows(i)("仓库").ToString
            SP.KcTable(i).Sl = OC_DbFiledVal_Ret_DecimalVal(Dt_Kc.Rows(i)("库存数量"))
        Next
        SP.Xsjg = Jyjg_From_Table(Dt_Khjg, "客户", Cpbh, Rq)
        SP.Jhjg = Jyjg_From_Table(Dt_Gysjg, "供应商", Cpbh, Rq)
        ' Documents start as Nothing and grow one element per filled pair. With all four pairs
        ' blank, Doc_Path stays Nothing.
        SP.Doc_Path = Nothing
        Dim Doc_Name() As TextBox = {TxtDoc_Name1, TxtDoc_Name2, TxtDoc_Name3, TxtDoc_Name4}
        Dim Doc_Path() As TextBox = {TxtDoc_Path1, TxtDoc_Path2, TxtDoc_Path3, TxtDoc_Path4}
        Dim n As Integer = -1
        For i As Integer = 0 To 3
            ' A pair is skipped only when both boxes are blank. A name without a path, or a path
            ' without a name, is still saved.
            If Doc_Name(i).Text = "" And Doc_Path(i).Text = "" Then Continue For
            n += 1
            ReDim Preserve SP.Doc_Path(n)
            SP.Doc_Path(n).Cpbh = Cpbh : SP.Doc_Path(n).Name = Doc_Name(i).Text : SP.Doc_Path(n).Path = Doc_Path(i).Text
        Next
        ReDim SP.Scgx(0) : SP.Scgx(0).Cpbh = ""
        n = -1
        ' Rows with a blank process name are dropped, and Sort numbers only the kept rows in grid
        ' order. For example, rows 切割, blank, 焊接 give Sort 0 and 1, so Move_Row changes the saved
        ' order.
        For Each r As DataRow In Dt_Scgx.Rows
            If r("生产工序").ToString = "" Then Continue For
            n += 1
            ReDim Preserve SP.Scgx(n)
            SP.Scgx(n).Cpbh = Cpbh : SP.Scgx(n).Name = r("生产工序").ToString : SP.Scgx(n).Bz = r("备注").ToString : SP.Scgx(n).Sort = n
        Next
        ReDim SP.GxJjDj(0) : SP.GxJjDj(0).Cpbh = ""
        n = -1
        For Each r As DataRow In Dt_Jjgz.Rows
            If r("生产工序").ToString = "" Then Continue For
            n += 1
            ReDim Preserve SP.GxJjDj(n)
            SP.GxJjDj(n).Cpbh = Cpbh : SP.GxJjDj(n).Scgx = r("生产工序").ToString
            SP.GxJjDj(n).Dj = OC_DbFiledVal_Ret_DecimalVal(r("单价")) : SP.GxJjDj(n).Bz = r("备注").ToString
        Next
        SP.Zzqd = frmDOC_Zzsq.Zzqd_From_Table(Dt_Zzqd, Cpbh)
    End Sub

    ''' <summary>
    ''' Turns a price grid table into price records for one unit type. The quantity is always 0, and
    ''' a blank date takes Rq. The unit code comes from column 0 by position, so the query's column
    ''' order matters.
    ''' </summary>
    Private Shared Function Jyjg_From_Table(ByVal T As DataTable, ByVal Dwlx As String, ByVal Cpbh As String, ByVal Rq As String) As Class_SP._Jyjg()
        Dim J(Math.Max(T.Rows.Count - 1, 0)) As Class_SP._Jyjg
        J(0).Cpbh = ""
        For i As Integer = 0 To T.Rows.Count - 1
            J(i).Cpbh = Cpbh
            J(i).Dwlx = Dwlx
            J(i).Dwlx_Dwbh = T.Rows(i)(0).ToString
            J(i).Dj = OC_DbFiledVal_Ret_DecimalVal(T.Rows(i)("单价"))
            J(i).SuiLi = OC_DbFiledVal_Ret_DecimalVal(T.Rows(i)("税率"))
            J(i).Bz = T.Rows(i)("备注").ToString
            J(i).Sl = 0
            J(i).Rq_Str = IIf(T.Rows(i)("日期").ToString = "", Rq, T.Rows(i)("日期").ToString)
        Next
        Return J
    End Function

#Region "按钮"
    ''' <summary>
    ''' Adds the form's content as a new product. The Finally block restores the cursor and focus
    ''' even when SP_Add fails and Exit Sub leaves early.
    ''' </summary>
    Private Sub BtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAdd.Click
        Try
            Cursor = Cursors.WaitCursor
            Write_xx_To_SP()
            If SP.SP_Add("新增") = False Then Exit Sub
            Chg_Add_Del_Flag = True
            ' The typed code is captured before Clear_Val or Load_Spxx changes the box, so it can
            ' be incremented for the next entry.
            Dim Old_Bh As String = TxtCpbh.Text
            ' With the Save_xx menu item checked, the saved product is reloaded and stays on
            ' screen. Otherwise the form is cleared while keeping its category.
            If Save_xx_ToolStripMenuItem.Checked = False Then Clear_Val(False) Else Load_Spxx(SP.Spxx.Cpbh, True)
            If bh_Add_1_ToolStripMenuItem.Checked Then TxtCpbh.Text = OC_Bh_Add_1(Old_Bh)
        Finally
            Cursor = Cursors.Default
            TxtCpbh.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Saves edits to the loaded product. A differing code in TxtCpbh renames the product after a
    ''' Yes/No confirmation, because SP_Chg is given the old code from LbSou_Spbh.
    ''' </summary>
    Private Sub BtnChg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnChg.Click
        If LbSou_Spbh.Text = "" Then MsgBox("您还没有选择要修改的商品！", MsgBoxStyle.Information) : Exit Sub
        If LbSou_Spbh.Text <> TxtCpbh.Text Then
            If MessageBox.Show("您确认要将原编号:" & LbSou_Spbh.Text & " 变更为新编号:" & TxtCpbh.Text & " 吗？", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If
        Try
            Cursor = Cursors.WaitCursor
            Write_xx_To_SP()
            If SP.SP_Chg(LbSou_Spbh.Text, "更改") = False Then Exit Sub
            Chg_Add_Del_Flag = True
            ' Reloading under the saved code refreshes LbSou_Spbh, so a following change uses the
            ' new code as its key.
            Load_Spxx(SP.Spxx.Cpbh, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDel.Click
        ' Deletion uses the code in the text box, which can differ from the product that was
        ' loaded.
        If TxtCpbh.Text = "" Then MsgBox("请先选取一个商品！") : Exit Sub
        If MsgBox("您确认要删除商品:" & TxtCpbh.Text & " 吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If SP.SP_Del(New String() {TxtCpbh.Text}) Then
            MsgBox("商品已被删除！")
            Chg_Add_Del_Flag = True
            Clear_Val(False)
        End If
    End Sub

    Private Sub BtnCls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCls.Click
        Clear_Val(True)
    End Sub

    Private Sub Btnclose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnHelp.Click, btnhelp_jjgz.Click, btnhelp_pc.Click, btnhelp_scgx.Click, btnhelp_xlh.Click, btnhelp_xql.Click, btnhelp_zzqd.Click
        Show_Help("产品资料")
    End Sub

    Private Sub BtnSelect_spbh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSelect_cpbh.Click
        Dim Bh() As String = Select_cpbh("单选", TxtCpbh.Text)
        If Bh Is Nothing OrElse Bh.Length = 0 Then Exit Sub
        Load_Spxx(Bh(0), False)
    End Sub

    ''' <summary>
    ''' Lets the user pick a category in a read-only tree. The combo box is refilled afterwards, and
    ''' the chosen or previous text is kept only when it appears in SysVal_Splb_name. Otherwise the
    ''' box is blanked.
    ''' </summary>
    Private Sub BtnLb_GEt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLb_GEt.Click
        Dim frmsel As New frmlb(True)
        If frmsel Is Nothing OrElse frmsel.IsDisposed Then Exit Sub
        frmsel.Set_Item_Type = Item_Type
        frmsel.Allow_Edit = False
        Dim Sel_Text As String = CmbLb.Text
        If frmsel.ShowDialog() = DialogResult.OK Then Sel_Text = frmsel.Get_SelectNode_Text
        CmbLb.fill_data(Item_Type, True)
        CmbLb.Text = IIf(Check_arr_samp_strval(Mdl_填充.SysVal_Splb_name, Sel_Text), Sel_Text, "")
        frmsel.Dispose()
    End Sub

    ''' <summary>
    ''' An empty result from Select_info means nothing was picked, and the combo box keeps its text.
    ''' </summary>
    Private Sub Select_Info_To(ByVal Cmb As ComboBox, ByVal InfoType As String)
        Dim re As String = Select_info(InfoType)
        If re <> "" Then Cmb.Text = re
    End Sub
    Private Sub btnselectdw_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnselectdw.Click
        Select_Info_To(CmbDw, "产品单位")
    End Sub
    Private Sub btnselectcd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnselectcd.Click
        Select_Info_To(Cmbcd, "产品产地")
    End Sub
    Private Sub btnselectpp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnselectpp.Click
        Select_Info_To(cmbpp, "产品品牌")
    End Sub
    Private Sub btnselectcz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnselectcz.Click
        Select_Info_To(cmbcz, "产品材质")
    End Sub
    Private Sub btnselecthjh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnselecthjh.Click
        Select_Info_To(Cmbhjh, "货架号")
    End Sub
    ''' <summary>
    ''' The combo box is refilled and set only on OK. Cancel leaves it untouched.
    ''' </summary>
    Private Sub Btnselect_qtsx_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnselect_qtsx.Click
        Dim frmsel As New frmlb(True)
        frmsel.Set_Item_Type = "其它属性"
        frmsel.Allow_Edit = False
        If frmsel.ShowDialog() = DialogResult.OK Then
            cmbqtsx.fill_data("其它属性", True)
            cmbqtsx.Text = frmsel.Get_SelectNode_Text
        End If
        frmsel.Dispose()
    End Sub

    Private Sub btnDOC_Set_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDOC_Set.Click
        ContextMenuStrip1.Show(btnDOC_Set, 0, btnDOC_Set.Height)
    End Sub
    ''' <summary>
    ''' Shared by both option items; each click flips the clicked item's check mark.
    ''' </summary>
    Private Sub Menu_Check_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Save_xx_ToolStripMenuItem.Click, bh_Add_1_ToolStripMenuItem.Click
        With CType(sender, ToolStripMenuItem)
            .Checked = Not .Checked
        End With
    End Sub
    Private Sub 获取商品新的编号ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 获取商品新的编号ToolStripMenuItem.Click
        TxtCpbh.Text = SP.Get_SP_New_SPBH(CmbLb.Text)
    End Sub
    Private Sub 自动生成新的商品编号ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 自动生成新的商品编号ToolStripMenuItem.Click
        自动生成新的商品编号ToolStripMenuItem.Checked = Not 自动生成新的商品编号ToolStripMenuItem.Checked
        ' The choice is stored as 1 or 0 and written through write_gsxx_simp_para, so it persists
        ' beyond this window.
        LOC_Int_Doc_Select_LB_Auto_Get_Spbh = IIf(自动生成新的商品编号ToolStripMenuItem.Checked, 1, 0)
        write_gsxx_simp_para("选择类别自动获取新商品编号", LOC_Int_Doc_Select_LB_Auto_Get_Spbh.ToString)
    End Sub

    Private Sub CmbLb_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbLb.SelectedValueChanged
        ' The left list follows the category only while it is visible and not locked.
        If Chkfzb_Lock.Checked = False And PanLeft.Visible Then Disp_DGVFZB(CmbLb.Text, "")
        ' A new code is fetched only while the product name is empty. Switching the category of a
        ' product that already has a name leaves its code alone.
        If 自动生成新的商品编号ToolStripMenuItem.Checked And Txtcpmc.Text = "" And CmbLb.Text <> "" Then TxtCpbh.Text = SP.Get_SP_New_SPBH(CmbLb.Text)
    End Sub
    Private Sub Chkfzb_Lock_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Chkfzb_Lock.CheckedChanged
        If Chkfzb_Lock.Checked = False Then Disp_DGVFZB(CmbLb.Text, "")
    End Sub
    Private Sub DGVfzb_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles DGVfzb.DoubleClick
        If DGVfzb.CurrentRow Is Nothing Then Exit Sub
        ' False leaves the form unchanged if the listed code can no longer be read.
        Load_Spxx(DGVfzb.CurrentRow.Cells("产品编号").Value.ToString, False)
    End Sub

    Private Sub Dgv_Set(ByVal Dgv As DataGridView)
        ' The grid settings window opens at the mouse position.
        Dim FRM As New frmDgvMenu(Me, Dgv, "", Nothing, Nothing)
        FRM.Left = MousePosition.X
        FRM.Top = MousePosition.Y
        FRM.ShowDialog()
        FRM.Dispose()
    End Sub
    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDgvSet.Click
        Dgv_Set(DGVfzb)
    End Sub
    Private Sub BtnDgvzzqdSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDgvzzqdSet.Click
        Dgv_Set(Dgvzzqd)
    End Sub

    Private Sub Prn_Dgv(ByVal Dgv As DataGridView, ByVal Title As String)
        ' The grid's key is the form name plus the grid name, and the title joins the product
        ' code, product name and the section title.
        Dim F As New frmprndgv(Dgv, Me.Name & "." & Dgv.Name, TxtCpbh.Text & " " & Txtcpmc.Text & "-" & Title, "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.ShowDialog() : F.Dispose()
    End Sub
    Private Sub BtnZzqd_Prn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnZzqd_Prn.Click
        Prn_Dgv(Dgvzzqd, "组装清单")
    End Sub
    Private Sub BtnPC_Prn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPC_Prn.Click
        Prn_Dgv(DgvPC, "批次")
    End Sub
    Private Sub BtnScgxlc_Prn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnScgxlc_Prn.Click
        Prn_Dgv(DgvScgxlc, "生产流程")
    End Sub
    Private Sub BtnJJGZ_Prn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnJJGZ_Prn.Click
        Prn_Dgv(DgvJJGZ, "计件工资")
    End Sub
#End Region

#Region "组装清单、库存、需求"
    Private Sub BtnZzqd_Set_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnZzqd_Set.Click
        ' The assembly editor works on the current table. Dt_Zzqd is replaced only on OK, so
        ' Cancel keeps the earlier list.
        Dim F As New frmDOC_Zzsq("商品档案", TxtCpbh.Text)
        F.Set_Zzqd_Table(Dt_Zzqd)
        If F.ShowDialog() = DialogResult.OK Then
            Dt_Zzqd = F.Get_Zzqd_Table
            Dgvzzqd.DataSource = Dt_Zzqd
        End If
        F.Dispose()
    End Sub
    Private Sub btncmp_zzcp_kzzs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btncmp_zzcp_kzzs.Click
        SP.CMP_CP_KCSL_Allow_ZZSL(LbSou_Spbh.Text)
    End Sub

    ''' <summary>
    ''' Only the stock-quantity column is checked. Blank is allowed, and non-numeric text cancels
    ''' validation so the cell keeps focus.
    ''' </summary>
    Private Sub DGVkcsl_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles DGVkcsl.CellValidating
        If DGVkcsl.Columns(e.ColumnIndex).Name <> "库存数量" Then Exit Sub
        If e.FormattedValue.ToString <> "" AndAlso Not IsNumeric(e.FormattedValue) Then
            MsgBox("要求录入数字！", MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The cost price is written at once through SP_Chg_CBJ, apart from Add and Change. The box
    ''' shows the new price only when that call succeeds.
    ''' </summary>
    Private Sub BtnChg_Cbdj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnChg_Cbdj.Click
        If LbSou_Spbh.Text = "" Then MsgBox("请先选取一个商品！") : Exit Sub
        Dim s As String = InputBox("请录入新的成本单价:", "修改成本单价", Txtcbj.Text)
        If s = "" Then Exit Sub
        If Not IsNumeric(s) Then MsgBox("要求录入数字！") : Exit Sub
        If SP.SP_Chg_CBJ(LbSou_Spbh.Text, CDec(s)) Then Txtcbj.Text = CDec(s).ToString(LOA_Str_dj_xsd)
    End Sub

    Private Sub BtnChg_xql_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnChg_xql.Click
        If LbSou_Spbh.Text = "" Then MsgBox("请先选取一个商品！") : Exit Sub
        Dim s As String = InputBox("请录入新的需求数:", "修改需求数", TxtXql.Text)
        If s = "" Then Exit Sub
        If Not IsNumeric(s) Then MsgBox("要求录入数字！") : Exit Sub
        Dim Bd As MyDJ.Mdl_金额_收款单_付款单._DJStruct_XqlBdb
        Bd.Bz = "商品档案修改需求数"
        Bd.Cpbh = LbSou_Spbh.Text
        Bd.Djbh = "" : Bd.Scrwd_Djbh = "" : Bd.Ywlx = ""
        Bd.Rq = Now
        ' Only the difference is recorded, e.g. old 10 and new 15 give +5. A zero difference skips
        ' Xql_Add because of AndAlso, and the box updates only after a successful add.
        Bd.SL = CDec(s) - Dec(TxtXql.Text)
        Bd.Gh = OC_Curr_Gh
        If Bd.SL <> 0 AndAlso MyDJ.Mdl_金额_收款单_付款单.Xql_Add(Bd) Then TxtXql.Text = CDec(s).ToString
    End Sub

    ''' <summary>
    ''' Sums the open quantity of one business type for the loaded product. Each detail row adds its
    ''' quantity minus Done_Col, and rows already done are left out by the 数量&gt;Done_Col condition.
    ''' For example, ordered 10 and received 4 adds 6.
    ''' </summary>
    Private Function Sum_Wwc(ByVal Ywlx As String, ByVal Done_Col As String) As Decimal
        Dim v As Object = CNmain.GetOneData("select sum(数量-" & Done_Col & ") from 业务单据明细 where 业务类型='" & Ywlx & "' and 产品编号='" & Q(LbSou_Spbh.Text) & "' and 数量>" & Done_Col)
        Return OC_DbFiledVal_Ret_DecimalVal(v)
    End Function
    Private Sub BtnSL_Cgdd_Look_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSL_Cgdd_Look.Click
        TxtSL_Cgdd.Text = Sum_Wwc("采购订单", "已入库数量").ToString
    End Sub
    Private Sub BtnSL_Xsdd_Look_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSL_Xsdd_Look.Click
        TxtSL_xsdd.Text = Sum_Wwc("销售订单", "已出库数量").ToString
    End Sub
    Private Sub BtnSL_Scrw_Look_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSL_Scrw_Look.Click
        TxtSL_Scrw.Text = Sum_Wwc("生产任务单", "已入库数量").ToString
    End Sub
    Private Sub BtnSL_Cgdd_mx_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSL_Cgdd_mx.Click
        MainWindow_Menu.Menu_采购订单查询()
    End Sub
    Private Sub BtnSL_Xsdd_mx_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSL_Xsdd_mx.Click
        MainWindow_Menu.Menu_销售订单查询()
    End Sub
    Private Sub btnlookjqsmx_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnlookjqsmx.Click
        MainWindow_Menu.Menu_产品借取数统计表()
    End Sub
    Private Sub btnlookxqlbdmxb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnlookxqlbdmxb.Click
        MainWindow_Menu.Menu_产品需求量变动表()
    End Sub
#End Region

#Region "客户价、供应商价"
    ''' <summary>
    ''' Row -1 adds a customer price and any other value edits that row of Dt_Khjg. The duplicate
    ''' check skips the edited row itself, and on a clash the dialog is disposed before leaving.
    ''' Changes stay in the table until the next add or change.
    ''' </summary>
    Private Sub Khjg_Edit(ByVal Row As Integer)
        Dim F As New frmDoc_khjg
        F.Set_Cur_Dgv_row = Row
        If Row >= 0 Then
            Dim r As DataRow = Dt_Khjg.Rows(Row)
            F.Write_val(r("客户编号").ToString, r("客户").ToString, OC_DbFiledVal_Ret_DecimalVal(r("单价")), OC_DbFiledVal_Ret_DecimalVal(r("税率")), r("备注").ToString)
        End If
        If F.ShowDialog() = DialogResult.OK Then
            Dim Bh As String = F.Uc_kh1.GetBh
            For Each r As DataRow In Dt_Khjg.Rows
                If r("客户编号").ToString = Bh AndAlso Dt_Khjg.Rows.IndexOf(r) <> Row Then MsgBox("此客户的价格已存在！") : F.Dispose() : Exit Sub
            Next
            ' An existing row is edited in place. A new row is added only after all its fields are
            ' set.
            Dim nr As DataRow = If(Row >= 0, Dt_Khjg.Rows(Row), Dt_Khjg.NewRow)
            nr("客户编号") = Bh : nr("客户") = F.Uc_kh1.Getmc
            nr("单价") = Dec(F.Txtdj.Text) : nr("税率") = Dec(F.txtsuili.Text) : nr("备注") = F.CmbBz.Text
            If Row < 0 Then Dt_Khjg.Rows.Add(nr)
        End If
        F.Dispose()
    End Sub
    Private Sub Btnkhjg_add_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnkhjg_add.Click
        Khjg_Edit(-1)
    End Sub
    Private Sub Btnkhjg_chg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnkhjg_chg.Click, DGVkhjg.DoubleClick
        If DGVkhjg.CurrentRow IsNot Nothing Then Khjg_Edit(DGVkhjg.CurrentRow.Index)
    End Sub
    Private Sub Btnkhjg_del_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnkhjg_del.Click
        If DGVkhjg.CurrentRow IsNot Nothing Then Dt_Khjg.Rows.RemoveAt(DGVkhjg.CurrentRow.Index)
    End Sub
    Private Sub Btnkhjg_cls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnkhjg_cls.Click
        If MsgBox("您确认要删除全部客户价格吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Dt_Khjg.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Same flow as Khjg_Edit for supplier prices: -1 adds, and a supplier code may appear only
    ''' once in Dt_Gysjg.
    ''' </summary>
    Private Sub Gysjg_Edit(ByVal Row As Integer)
        Dim F As New frmDoc_gysjg
        F.Set_Cur_Dgv_row = Row
        If Row >= 0 Then
            Dim r As DataRow = Dt_Gysjg.Rows(Row)
            F.Write_val(r("供应商编号").ToString, r("供应商").ToString, OC_DbFiledVal_Ret_DecimalVal(r("单价")), OC_DbFiledVal_Ret_DecimalVal(r("税率")), r("备注").ToString)
        End If
        If F.ShowDialog() = DialogResult.OK Then
            Dim Bh As String = F.Uc_Gys1.GetBh
            For Each r As DataRow In Dt_Gysjg.Rows
                If r("供应商编号").ToString = Bh AndAlso Dt_Gysjg.Rows.IndexOf(r) <> Row Then MsgBox("此供应商的价格已存在！") : F.Dispose() : Exit Sub
            Next
            Dim nr As DataRow = If(Row >= 0, Dt_Gysjg.Rows(Row), Dt_Gysjg.NewRow)
            nr("供应商编号") = Bh : nr("供应商") = F.Uc_Gys1.Getmc
            nr("单价") = Dec(F.Txtdj.Text) : nr("税率") = Dec(F.txtsuili.Text) : nr("备注") = F.CmbBz.Text
            If Row < 0 Then Dt_Gysjg.Rows.Add(nr)
        End If
        F.Dispose()
    End Sub
    Private Sub Btngysjg_add_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btngysjg_add.Click
        Gysjg_Edit(-1)
    End Sub
    Private Sub Btngysjg_chg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btngysjg_chg.Click, DGVgysjg.DoubleClick
        If DGVgysjg.CurrentRow IsNot Nothing Then Gysjg_Edit(DGVgysjg.CurrentRow.Index)
    End Sub
    Private Sub Btngysjg_del_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btngysjg_del.Click
        If DGVgysjg.CurrentRow IsNot Nothing Then Dt_Gysjg.Rows.RemoveAt(DGVgysjg.CurrentRow.Index)
    End Sub
    Private Sub Btngysjg_cls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btngysjg_cls.Click
        If MsgBox("您确认要删除全部供应商价格吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Dt_Gysjg.Rows.Clear()
    End Sub
#End Region

#Region "生产流程、计件工资"
    ''' <summary>
    ''' Swaps field values between the current row and the one Step_n away instead of moving DataRow
    ''' objects. The selection then follows the moved values. For example, row 2 with -1 swaps rows
    ''' 2 and 1, and moves past either end do nothing.
    ''' </summary>
    Private Sub Move_Row(ByVal Dgv As DataGridView, ByVal T As DataTable, ByVal Step_n As Integer)
        If Dgv.CurrentRow Is Nothing Then Exit Sub
        Dim i As Integer = Dgv.CurrentRow.Index, j As Integer = i + Step_n
        If j < 0 Or j >= T.Rows.Count Then Exit Sub
        Dim v() As Object = T.Rows(i).ItemArray
        T.Rows(i).ItemArray = T.Rows(j).ItemArray
        T.Rows(j).ItemArray = v
        Dgv.CurrentCell = Dgv.Rows(j).Cells(Dgv.CurrentCell.ColumnIndex)
    End Sub
    Private Sub BtnScgxlc_moveup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnScgxlc_moveup.Click
        Move_Row(DgvScgxlc, Dt_Scgx, -1)
    End Sub
    Private Sub BtnScgxlc_movedown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnScgxlc_movedown.Click
        Move_Row(DgvScgxlc, Dt_Scgx, 1)
    End Sub
    Private Sub BtnJJGZ_moveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnJJGZ_moveUp.Click
        Move_Row(DgvJJGZ, Dt_Jjgz, -1)
    End Sub
    Private Sub BtnJJGZ_moveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnJJGZ_moveDown.Click
        Move_Row(DgvJJGZ, Dt_Jjgz, 1)
    End Sub
    ''' <summary>
    ''' Appends each named process from the piece-wage table that the flow table lacks, with an
    ''' empty remark. Existing rows and their order are kept.
    ''' </summary>
    Private Sub BtnScgxlc_in_from_jjgz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnScgxlc_in_from_jjgz.Click
        For Each r As DataRow In Dt_Jjgz.Rows
            If r("生产工序").ToString <> "" AndAlso Dt_Scgx.Select("生产工序='" & Q(r("生产工序").ToString) & "'").Length = 0 Then Dt_Scgx.Rows.Add(r("生产工序"), "")
        Next
    End Sub
    ''' <summary>
    ''' Appends each named flow process missing from the piece-wage table, with price 0 and an empty
    ''' remark.
    ''' </summary>
    Private Sub BtnJJGZ_in_from_scgxlc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnJJGZ_in_from_scgxlc.Click
        For Each r As DataRow In Dt_Scgx.Rows
            If r("生产工序").ToString <> "" AndAlso Dt_Jjgz.Select("生产工序='" & Q(r("生产工序").ToString) & "'").Length = 0 Then Dt_Jjgz.Rows.Add(r("生产工序"), 0D, "")
        Next
    End Sub
    Private Sub DgvScgxlc_CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DgvScgxlc.CellLeave
        CmbScgx.Visible = False
    End Sub
    Private Sub DgvJJGZ_CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DgvJJGZ.CellLeave
        CmbJjgz_Scgx.Visible = False
    End Sub
    ''' <summary>
    ''' Only the unit-price column is checked. Blank passes, and non-numeric text cancels
    ''' validation.
    ''' </summary>
    Private Sub DgvJJGZ_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles DgvJJGZ.CellValidating
        If DgvJJGZ.Columns(e.ColumnIndex).Name <> "单价" Then Exit Sub
        If e.FormattedValue.ToString <> "" AndAlso Not IsNumeric(e.FormattedValue) Then
            MsgBox("要求录入数字！", MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "批次、序列号、文档"
    Private Sub BtnPC_ChgName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPC_ChgName.Click
        If DgvPC.CurrentRow Is Nothing Then MessageBox.Show("请先选择一个批次！") : Exit Sub
        Dim Pc As String = DgvPC.CurrentRow.Cells("批次").Value.ToString
        Dim NewPc As String = InputBox("请录入新的批次名称:", "更改批次名称", Pc)
        ' An empty answer or an unchanged name does nothing. On success the batch grid is reloaded
        ' for the code in TxtCpbh.
        If NewPc = "" Or NewPc = Pc Then Exit Sub
        If SP.PC_Chg_Name(TxtCpbh.Text, DgvPC.CurrentRow.Cells("仓库").Value.ToString, Pc, NewPc) Then Load_Spxx_dgvpc(TxtCpbh.Text)
    End Sub
    Private Sub BtnPc_HB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPc_HB.Click
        If LbSou_Spbh.Text = "" Then MessageBox.Show("请先选取一个商品！") : Exit Sub
        Dim F As New frmDoc_Pc_HB
        If DgvPC.CurrentRow IsNot Nothing Then F.txtpc1.Text = DgvPC.CurrentRow.Cells("批次").Value.ToString
        ' The first batch is prefilled from the selected row. Nothing runs unless the dialog
        ' returns OK with a new name.
        If F.ShowDialog() = DialogResult.OK AndAlso F.txtpcNew.Text <> "" Then
            ' Both batches take the new name; PC_SampName_HB then adds up rows of the same name.
            CNmain.RunSql("update 产品批次表 set 批次='" & Q(F.txtpcNew.Text) & "' where 产品编号='" & Q(LbSou_Spbh.Text) & "' and 批次 in ('" & Q(F.txtpc1.Text) & "','" & Q(F.txtpc2.Text) & "')")
            SP.PC_SampName_HB(LbSou_Spbh.Text)
            Load_Spxx_dgvpc(LbSou_Spbh.Text)
        End If
        F.Dispose()
    End Sub
    Private Sub btnxlh_find_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnxlh_find.Click
        Load_Xlh(LbSou_Spbh.Text)
    End Sub
    Private Sub BtnXlh_look_dj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnXlh_look_dj.Click
        If DGVXLH.CurrentRow Is Nothing Then Exit Sub
        Dim Djbh As String = DGVXLH.CurrentRow.Cells("单据编号").Value.ToString
        ' The document's business type is looked up by its number, because Ywdj_Look_DJ needs both
        ' to open it.
        Dim Ywlx As String = OC_DbFiledVal_Ret_StrVal(CNmain.GetOneData("select 业务类型 from 业务单据 where 单据编号='" & Q(Djbh) & "'"))
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Djbh, Ywlx)
    End Sub

    ''' <summary>
    ''' Sets the path from the chosen file. The name is filled, without the extension, only when it
    ''' is blank, e.g. spec.pdf gives spec.
    ''' </summary>
    Private Sub Doc_Select(ByVal TxtName As TextBox, ByVal TxtPath As TextBox)
        Using F As New OpenFileDialog
            If F.ShowDialog() <> DialogResult.OK Then Exit Sub
            TxtPath.Text = F.FileName
            If TxtName.Text = "" Then TxtName.Text = IO.Path.GetFileNameWithoutExtension(F.FileName)
        End Using
    End Sub
    Private Sub Doc_Open(ByVal TxtPath As TextBox)
        Try
            ' Opens the path with the program the system associates with it. Any failure, such as
            ' a blank or missing path, is shown as a message.
            Process.Start(TxtPath.Text)
        Catch ex As Exception
            MessageBox.Show("打开文件失败！" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub BtnDoc_Select1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Select1.Click
        Doc_Select(TxtDoc_Name1, TxtDoc_Path1)
    End Sub
    Private Sub BtnDoc_Select2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Select2.Click
        Doc_Select(TxtDoc_Name2, TxtDoc_Path2)
    End Sub
    Private Sub BtnDoc_Select3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Select3.Click
        Doc_Select(TxtDoc_Name3, TxtDoc_Path3)
    End Sub
    Private Sub BtnDoc_Select4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Select4.Click
        Doc_Select(TxtDoc_Name4, TxtDoc_Path4)
    End Sub
    Private Sub BtnDoc_Open1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Open1.Click
        Doc_Open(TxtDoc_Path1)
    End Sub
    Private Sub BtnDoc_Open2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Open2.Click
        Doc_Open(TxtDoc_Path2)
    End Sub
    Private Sub BtnDoc_Open3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Open3.Click
        Doc_Open(TxtDoc_Path3)
    End Sub
    Private Sub BtnDoc_Open4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDoc_Open4.Click
        Doc_Open(TxtDoc_Path4)
    End Sub
#End Region

#Region "录入框"
    Private Sub TxtCpbh_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtCpbh.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On Enter the code is normalised by OC_Str_Rules before loading. An unknown code
            ' leaves the form as it was, so a new product can be typed under it.
            TxtCpbh.Text = OC_Str_Rules(TxtCpbh.Text)
            Load_Spxx(TxtCpbh.Text, False)
        End If
        ' Every key, Enter included, is then passed to Proc_Cmb_Key, like the other input controls
        ' below.
        Proc_Cmb_Key(Me, sender, e)
    End Sub

    Private Sub focusmove_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ChkWjg_Flag.KeyDown, Chkfzb_Lock.KeyDown, Chkstop_flag.KeyDown, CmbDw.KeyDown, CmbLb.KeyDown, Cmbcd.KeyDown, Cmbhjh.KeyDown, TxtFzbh1.KeyDown, TxtGgxh.KeyDown, Txtcbj.KeyDown, Txtcpmc.KeyDown, Txtjhj.KeyDown, Txtkcsx.KeyDown, Txtkcxx.KeyDown, Txtxsj.KeyDown, cmbcz.KeyDown, cmbpp.KeyDown, cmbqtsx.KeyDown, cmbscgy1.KeyDown, cmbscgy2.KeyDown, cmbscgy3.KeyDown, cmbscgy4.KeyDown, cmbscgy5.KeyDown, cmbzjlb.KeyDown, txtFzbh2.KeyDown, txtdpzl.KeyDown, txtwjgdj.KeyDown, txtzhjhj.KeyDown
        Proc_Cmb_Key(Me, sender, e)
    End Sub

    Private Sub Txtkcsx_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Txtkcsx.Validated
        ' Text that is not a number is reported and reset to 0, so Dec later reads a valid value.
        If Txtkcsx.Text <> "" AndAlso Not IsNumeric(Txtkcsx.Text) Then MsgBox("库存上限录入有误！", MsgBoxStyle.Critical) : Txtkcsx.Text = "0"
    End Sub
    Private Sub cmbzjlb_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbzjlb.Validated
        cmbzjlb.Text = OC_Str_Rules(cmbzjlb.Text)
    End Sub

    Private Sub Txtspjj_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Txtspjj.MouseUp
        If e.Button = MouseButtons.Right Then ContextMenuStrip_richtextbox.Show(Txtspjj, e.Location)
    End Sub
    Private Sub richtextbox_复制ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles richtextbox_复制ToolStripMenuItem.Click
        Txtspjj.Copy()
    End Sub
    Private Sub richtextbox_剪切ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles richtextbox_剪切ToolStripMenuItem.Click
        Txtspjj.Cut()
    End Sub
    Private Sub richtextbox_粘贴ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles richtextbox_粘贴ToolStripMenuItem.Click
        Txtspjj.Paste()
    End Sub

    Private Sub Timelivdog_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timelivdog.Tick
        ' Keeps the shared data connection in use while the window stays open.
        Try
            ' The 1=0 condition makes the count return 0 without reading any product rows. Errors
            ' are swallowed, so a failed query shows nothing from the timer.
            CNmain.GetOneData("select count(*) from 产品信息 where 1=0")
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
