' Shows how much of each product is held as qualified stock at production processes. It can show
' one summed quantity per product for the chosen processes, or a cross-table with one column per
' process. The user picks processes in UC_Select_gx1 and can filter by product code and name. find
' then runs Find_sp_cp or Find_sp_gx, depending on which option button is checked. Both rebuild
' the shared Dt and SqlStr fields and pass the result to CLass_Dgv, which fills DGV. The process
' selection is saved on close and restored on load, and the context menus open product maintenance
' or other workshop logistics windows in MainWindow_Menu.
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Imports lanrinia.MainWindow_Menu

Public Class frmreport_gxwl_find
    ''' <summary>
    ''' Created with the form and placed into panmenu by the Load handler.
    ''' </summary>
    Dim UClefttree As New UC_LeftTree
    ''' <summary>
    ''' Both query modes reuse this one helper and set its T_ properties before OC_Dt_To_Dgv. A
    ''' property a mode does not reassign keeps the value left by the previous query.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV

    Dim SqlStr As New System.Text.StringBuilder
    Dim Dt As New DataTable
    Dim Item_Type As String = "产品类别" '产品类别/产品名称 
    ''' <summary>
    ''' Ret_sp fills this with exactly one product code (the current row's) before setting
    ''' DialogResult to OK.
    ''' </summary>
    Public Select_SP_2() As String
    ''' <summary>
    ''' Used only by the product-summary mode: the label column for the total row, and the columns
    ''' that row totals.
    ''' </summary>
    Dim Sumcol_Text = "产品名称"
    Dim Sumcol_hjcols() As String = {"合格数量"}
    Dim Cur_Find_Type As String = "sql"

    ''' <summary>
    ''' Runs designer initialisation, then checks the "工序物料查看" permission. When the check fails, the
    ''' form closes itself inside its own constructor, so the caller gets back an instance that is
    ''' already closed.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '读操作员权限设置

        If Not lanrinia.MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工序物料查看", True, "") Then
            Me.Close()
            Exit Sub

        End If


    End Sub

    ''' <summary>
    ''' Saves the process picker's selection so the next Load can restore it. Nothing and "" are
    ''' both replaced by "所有工序", so the stored value is never empty.
    ''' </summary>
    Private Sub frmreport_gxwl_find_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'save last selected gxlist 
        Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist = UC_Select_gx1.Get_Select_GX_To_save_use_str
        If IsNothing(Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist) Then
            Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist = "所有工序"
        End If
        If Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist = "" Then
            Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist = "所有工序"
        End If


        ' Persists the selection under this parameter name in addition to the in-memory global
        ' read by Load.
        Call write_gsxx_simp_para("车间在线物流管理_物料查询_选择工序", Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist)
    End Sub

    ''' <summary>
    ''' Order matters here: Init_Val must fill DGVgx before Rows(0) is read. The first row is ticked
    ''' as a default, and then the selection saved by FormClosed is applied on top of it.
    ''' </summary>
    Private Sub frmadd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TxtCpbh.Text = ""
        Txtcpmc.Text = ""


        UC_Select_gx1.Init_Val("", True)
        UC_Select_gx1.DGVgx.Rows(0).Cells("选择").Value = True

        UC_Select_gx1.dgvgx_Set_GXName_select(Mdl_全局变量.LOC_Str_gxwl_select_disp_gxlist)

        Load_UCleftTree(UClefttree, panmenu)


    End Sub

    '记录dgv的焦点状态 便于执行菜单的时候 使用 比如取消等按钮的使用
    Dim Dgv_Select_Focust_Flag As Boolean = False
    Private Sub DGV_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.GotFocus

        Dgv_Select_Focust_Flag = True

    End Sub

    Private Sub DGV_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.LostFocus

        Dgv_Select_Focust_Flag = False

    End Sub

    ''' <summary>
    ''' Export to spreadsheet is enabled only when the user holds the "导出商品" permission. The print
    ''' form is disposed after the modal call returns.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Dim mDgvPrn = New frmprndgv(Me.DGV, Me.Name & "." & Me.DGV.Name, "工序物料数量", "")
        If IsNothing(mDgvPrn) OrElse mDgvPrn.IsDisposed Then Exit Sub
        mDgvPrn.btnoutxls.Enabled = OC_Check_Ygqx("导出商品", False, "")
        mDgvPrn.ShowDialog()
        mDgvPrn.Dispose()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Call find()

    End Sub

    ''' <summary>
    ''' If neither option button is checked, nothing is queried.
    ''' </summary>
    Private Sub find()
        If optgx.Checked = True Then Call Find_sp_gx() '按照工序查询
        If optcp.Checked = True Then Call Find_sp_cp() '按照产品查询
    End Sub

    ''' <summary>
    ''' Builds a single SQL statement that left-joins 产品信息 to a per-product sum of 合格数量 from 工序物料库存表
    ''' over the selected processes. It then fills DGV with a row number column, a select column and
    ''' a total row.
    ''' </summary>
    Private Sub Find_sp_cp()
        Dim FindSql As String = ""
        Dim Sql_gx As String

        SqlStr = New System.Text.StringBuilder
        ' The returned text goes straight into an IN (...) list, so it must already be formatted
        ' as SQL string literals. The special value "所有工序" means no process filter.
        Sql_gx = UC_Select_gx1.Get_Select_GX_To_Str

        If Sql_gx = "" Then
            MessageBox.Show("请先选择一个工序！")
            Exit Sub

        Else

            SqlStr.Append("select 产品信息.[产品编号],[产品名称],[规格型号],[类别],[单位] ,gx.[合格数量]   ")
            Dim sql_gx_sum As String = ""

            '这里统计 每个工序的合格数之和 然后=0的工序 不显示在列表
            sql_gx_sum = "select 产品编号,sum(合格数量) as 合格数量  from 工序物料库存表 "
            ' With "所有工序" there is no WHERE clause, so the sum covers every process. Example:
            ' product P with 5 at process A and -5 at process B sums to 0 and is hidden.
            If Sql_gx <> "" And Sql_gx <> "所有工序" Then
                sql_gx_sum = sql_gx_sum & " where 工序 in (" & Sql_gx & ") "
            End If
            sql_gx_sum = sql_gx_sum & "group by 产品编号"

            SqlStr.Append(" from [产品信息] left join (" & sql_gx_sum & ") gx on 产品信息.产品编号=gx.产品编号  ")
            ' Products with no stock rows get NULL from the left join. NULL<>0 is not true, so
            ' those products are dropped along with products whose sum is exactly 0.
            SqlStr.Append(" where (gx.合格数量<>0   ) ")

            If TxtCpbh.Text <> "" Then
                ' Single quotes are doubled so the typed text stays inside the literal; for
                ' example, O'Ring becomes O''Ring.
                SqlStr.Append(" and [产品信息].产品编号 like '%" & Replace(TxtCpbh.Text, "'", "''") & "%'")
            End If

            If Txtcpmc.Text <> "" Then
                SqlStr.Append(" and [产品信息].产品名称 like '%" & Replace(Txtcpmc.Text, "'", "''") & "%'")
            End If

            SqlStr.Append(" order by [产品信息].[产品编号] ")

            Dim SqlReader As OleDb.OleDbDataReader = Nothing
            Cursor = Cursors.WaitCursor
            Try

                Prompt_Proc_Disp("软件正在处理，请稍等。。。")
                ' Lets the prompt window paint before the blocking query runs.
                Application.DoEvents()


                '读总的产品数量
                CNmain.RunSql(SqlStr.ToString, SqlReader)

                '查询数据库 得到DataReader
                Dim Dt_temp As New DataTable
                Dt = New DataTable

                '填充 Dt
                CLass_Dgv.T_Dt = Dt
                CLass_Dgv.T_SQLreader = SqlReader
                ' Drains the reader into the fresh Dt. Everything after this works on Dt rather
                ' than on the reader.
                CLass_Dgv.OC_SQLreader_fill_DT()

                CLass_Dgv.T_Dgv = Me.DGV
                CLass_Dgv.T_Sumcol_Text = Sumcol_Text
                CLass_Dgv.T_Sumcol_hjcols = Me.Sumcol_hjcols

                ' The row number and select columns are added, then the total row, before
                ' OC_Dt_To_Dgv pushes Dt to the grid. The table name includes optcp, so this
                ' mode's grid layout key differs from the process mode's key.
                CLass_Dgv.T_Add_NO = True
                CLass_Dgv.T_RowHeadersVisible = True
                CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name & "." & Me.optcp.Name
                CLass_Dgv.OC_Dt_Add_No()


                CLass_Dgv.T_Add_Select = True
                CLass_Dgv.OC_Dt_Add_Select()

                CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")

                CLass_Dgv.OC_Dt_To_Dgv()

                Call Check_Qx()

                'set DGV first-visible index 

                If DGV.Rows.Count > 0 Then
                    DGV.Focus()

                End If
                ' Relies on a column named 选取 existing once the grid is filled; if it is missing,
                ' the lookup throws and the Catch shows the error.
                DGV.Columns("选取").Visible = DGV.MultiSelect

                Me.DGV.ClearSpanInfo()

            Catch ex As Exception
                MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Finally

                ' Runs on success and on error alike, so the prompt window, the reader and the
                ' wait cursor are always released.
                Prompt_Proc_Close()   '关闭提示窗体

                If Not IsNothing(SqlReader) Then
                    SqlReader.Close()
                End If
                Cursor = Cursors.Default

            End Try


        End If

    End Sub
    ''' <summary>
    ''' Builds a cross-table. Dt has 序号, five product fields, one decimal column per selected
    ''' process, and 总计合格数. Each product with nonzero stock at any process gets a second grouped
    ''' query, and only processes that have a column are written and totalled. Example: P holds A=3,
    ''' B=2, C=4 and A,B are selected, so A=3, B=2, total 5, and C is ignored. Products stocked only
    ''' at unselected processes still appear, with a total of 0.
    ''' </summary>
    Private Sub Find_sp_gx()
        Dim dgvRowBackColor As System.Drawing.Color = Color.LightSteelBlue
        Dim SqlReader As OleDb.OleDbDataReader = Nothing
        Dim SqlReader_i As OleDb.OleDbDataReader = Nothing
        Dim FindSql As String = ""
        Dim Sql_gx() As String
        Dim sum As Decimal
        Dim i As Integer

        Try

            SqlStr = New System.Text.StringBuilder
            ' Returns Nothing when no process is ticked, and the method stops here with a message.
            Sql_gx = UC_Select_gx1.Get_Select_GX_To_Arr

            If Sql_gx Is Nothing Then
                MessageBox.Show("请先选择一个工序！")
                Exit Sub
            End If

            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Application.DoEvents()


            '当工序选择只有一道工序 并且该工序是"所有工序"的时候
            If Sql_gx.GetUpperBound(0) = 0 Then
                If Sql_gx(0) = "所有工序" Then
                    ReDim Sql_gx(SysVal_scgx_name.GetUpperBound(0))
                    Sql_gx = SysVal_scgx_name
                End If
            End If

            Me.Cursor = Cursors.WaitCursor

            Dt = New DataTable
            Dt.Columns.Add("序号", GetType(Integer))
            Dt.Columns.Add("产品编号", GetType(String))
            Dt.Columns.Add("产品名称", GetType(String))
            Dt.Columns.Add("规格型号", GetType(String))
            Dt.Columns.Add("类别", GetType(String))
            Dt.Columns.Add("单位", GetType(String))

            For i = 0 To Sql_gx.GetUpperBound(0)
                ' Surrounding single quotes are stripped so column names match the 工序 values
                ' returned by the database, e.g. 'A' becomes A. Two identical names, or a name
                ' equal to a fixed column such as 单位, make Columns.Add throw, and the Catch
                ' reports the error.
                Sql_gx(i) = Sql_gx(i).Trim("'")
                Dt.Columns.Add(Sql_gx(i), GetType(Decimal))
            Next
            Dt.Columns.Add("总计合格数", GetType(Decimal))

            FindSql = ""

            Dim row As DataRow
            Dim sumcol As Decimal
            Dim row_i As Integer = -1

            'read user select selected protype  row by row
            FindSql = "select  产品编号,产品名称,规格型号,类别,单位  from 产品信息  where 产品编号 in ("
            'in scgxwl stock must >0 这样 只要上游那道工序已经出料 下游还没领料 下游在工序领料查询里面 就不会看到这个产品  避免操作多余信息

            'first add product in All gx having protype 
            FindSql = FindSql & "select 产品编号 from 工序物料库存表 where 合格数量<>0   "

            ' This subquery is not limited to the selected processes; the per-process loop below
            ' applies that limit.
            FindSql = FindSql & " ) "

            ''添加 查询条件
            If TxtCpbh.Text <> "" Then
                FindSql = FindSql & " and [产品信息].产品编号 like '%" & Replace(TxtCpbh.Text, "'", "''") & "%'"
            End If

            If Txtcpmc.Text <> "" Then
                FindSql = FindSql & " and [产品信息].产品名称 like '%" & Replace(Txtcpmc.Text, "'", "''") & "%'"
            End If

            FindSql = FindSql & " order by 产品编号"

            If Not IsNothing(SqlReader) Then
                SqlReader.Close()
            End If

            '在这一步得到符合条件的商品ID值
            CNmain.RunSql(FindSql.ToString, SqlReader)
            While SqlReader.Read

                row = Dt.NewRow
                ' The new row is not added until the end of the loop, so numbering starts at 1.
                row.Item("序号") = Dt.Rows.Count + 1
                row.Item("产品编号") = SqlReader.Item("产品编号")
                row.Item("产品名称") = SqlReader.Item("产品名称")
                row.Item("规格型号") = SqlReader.Item("规格型号")
                row.Item("类别") = SqlReader.Item("类别")
                row.Item("单位") = SqlReader.Item("单位")
                sum = 0
                sumcol = 0


                FindSql = "select 工序,sum(合格数量) as 合格数量  from 工序物料库存表 "
                ' The product code is quoted with doubled single quotes, as in the text filters.
                FindSql = FindSql & " where 产品编号 ='" & Replace(SqlReader.Item("产品编号").ToString, "'", "''") & "'"
                FindSql = FindSql & "group by 工序"

                If Not IsNothing(SqlReader_i) Then
                    SqlReader_i.Close()
                End If

                CNmain.RunSql(FindSql.ToString, SqlReader_i)
                While SqlReader_i.Read
                    ' Processes without a column in Dt are skipped, so neither their cells nor the
                    ' total include them.
                    If Not Check_Dt_ColName_Exist_Flag(Dt, SqlReader_i.Item("工序")) Then
                    Else
                        row.Item(SqlReader_i.Item("工序")) = SqlReader_i.Item("合格数量")
                        sum = sum + OC_DbFiledVal_Ret_DecimalVal(SqlReader_i.Item("合格数量"))
                    End If

                End While

                ' Process cells with no matching stock row stay DBNull rather than 0, while the
                ' total is always set.
                row.Item("总计合格数") = sum
                Dt.Rows.Add(row)
            End While

            CLass_Dgv.T_Dt = Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = ""
            ' No total row in this mode: the label and the totalled columns are both empty.
            CLass_Dgv.T_Sumcol_hjcols = {}
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & Me.DGV.Name & "." & Me.optgx.Name

            CLass_Dgv.T_Add_Select = True

            CLass_Dgv.OC_Dt_To_Dgv()

            Call Check_Qx()
            'set DGV first-visible index 

            If DGV.Rows.Count > 0 Then
                DGV.Focus()

            End If

            ' Starting at index 6 assumes the grid columns follow Dt's order, with 0–5 being the
            ' fixed columns. That leaves the process columns and 总计合格数 to be formatted as numbers.
            For col_i = 6 To DGV.Columns.Count - 1
                DGV.Columns(col_i).DefaultCellStyle.Format = OC_format_Num
                DGV.Columns(col_i).Width = 100
                DGV.Columns(col_i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DGV.Columns(col_i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            Next

            '隐藏数量=0的列
            '======================================================= 
            If chkhidegx0.Checked = True Then
                ' A column stays visible only if some cell is greater than 0, so columns that are
                ' all empty, all zero or only negative are hidden. Example: a column holding -2
                ' and 0 is hidden. The 总计合格数 column goes through the same test.
                For col_i = 6 To DGV.Columns.Count - 1
                    Dim sum2_flag As Boolean = False
                    For row_i = 0 To DGV.Rows.Count - 1
                        If OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(row_i).Cells(col_i).Value) > 0 Then
                            sum2_flag = True
                            Exit For
                        End If
                    Next
                    If sum2_flag = False Then DGV.Columns(col_i).Visible = False
                Next
            End If

            '======================================================= 

        Catch ex As Exception
            MsgBox("查询失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ' Leaving here still runs the Finally block, so both readers and the prompt window are
            ' closed.
            Exit Sub


        Finally

            Prompt_Proc_Close()   '关闭提示窗体

            If Not IsNothing(SqlReader) Then
                SqlReader.Close()
            End If

            If Not IsNothing(SqlReader_i) Then
                SqlReader_i.Close()
            End If

            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Applies the user's column permissions through Set_DGV_YgQx. It is called after every grid
    ''' rebuild and after the grid settings menu, because both can reset the columns.
    ''' </summary>
    Private Sub Check_Qx()
        '此处开始职员权限设置
        Dim LockColFmEnd() As String = {"进货价", "最后进货价", "成本单价"}
        Dim UnLockCol() As String = {"库存数", "报损数", "库存小计"}

        Call Set_DGV_YgQx(DGV, LockColFmEnd, UnLockCol)

    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the current row's 产品编号 into Select_SP_2 and sets DialogResult to OK, which closes the
    ''' form when it is shown modally.
    ''' </summary>
    Private Sub Ret_sp()

        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先选择表格中的商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        ReDim Select_SP_2(0)
        Select_SP_2(0) = DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        ' The settings key includes the active option's name, so each mode keeps its own grid
        ' settings.
        Dim MenuFrm As New frmDgvMenu(Me, DGV, Me.Name & DGV.Name & IIf(optgx.Checked, optgx.Name, optcp.Name), Nothing, Nothing)
        If IsNothing(MenuFrm) OrElse MenuFrm.IsDisposed Then Exit Sub
        MenuFrm.Left = MousePosition.X
        MenuFrm.Top = MousePosition.Y
        MenuFrm.ShowDialog()
        MenuFrm.Dispose()

        Call Check_Qx()
    End Sub

    ''' <summary>
    ''' Both option buttons share this handler. Switching mode raises it on the button being cleared
    ''' and on the one being set, so find runs twice. The Visible check skips queries while the form
    ''' is still loading.
    ''' </summary>
    Private Sub optgx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optgx.CheckedChanged, optcp.CheckedChanged
        If Me.Visible = False Then Exit Sub

        Call find()
    End Sub
    '查看商品信息菜单
    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click

        Call Look_Doc()

    End Sub

    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", vbInformation)
            Exit Sub

        End If

        Dim SPid As String = ""

        SPid = DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString
        ' A row whose 产品编号 cell holds the text 工序 is treated as not a product.
        If SPid = "工序" Then
            MsgBox("请先在表格中选中商品！", vbInformation)
            Exit Sub
        End If

        Dim Class_sp_gl = New Class_SP
        Class_sp_gl.OPEN_window_SP_Look(SPid)

    End Sub

    '增加产品菜单
    Private Sub 增加产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 增加产品ToolStripMenuItem.Click
        Dim Class_sp_gl = New Class_SP
        Class_sp_gl.OPEN_window_SP_Add()

    End Sub
    '删除产品菜单
    Private Sub 删除产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品ToolStripMenuItem.Click
        If MsgBox("您确认要删除这些选中的商品吗？", vbYesNo) = MsgBoxResult.No Then Exit Sub

        Dim Class_sp_gl = New Class_SP
        Dim refind_flag As Boolean = False
        '根据选中的行取查询商品的ID  准备删除
        Dim SPid() As String = {}
        Dim Row_i As Integer = -1

        ' Walks backward because RemoveAt shifts the indexes of later rows. Codes are collected
        ' and rows removed from the grid only, and the database delete and requery follow.
        For i = DGV.Rows.Count - 1 To 0 Step -1
            If DGV.Rows(i).Selected = True Then
                If DGV.Rows(i).Cells("产品编号").Value.ToString = "工序" Then
                    Continue For
                Else
                    Row_i = Row_i + 1
                    ReDim Preserve SPid(Row_i)
                    SPid(Row_i) = DGV.Rows(i).Cells("产品编号").Value.ToString
                    DGV.Rows.RemoveAt(i)  '这个行只在dgv移除
                    refind_flag = True
                End If

            End If
        Next
        Cursor = Cursors.WaitCursor
        Call Class_sp_gl.SP_Del(SPid) '删除数据库信息
        ' Requeries with the current mode so the grid matches the database after the delete.
        Call find()
        Cursor = Cursors.Default

        If refind_flag = True Then
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
        Else
            MsgBox("您还没有选中商品，请点击表格选择商品", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub Btngxwl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btngxwl.Click
        ContextMenuStrip_gx.Show(MousePosition.X, MousePosition.Y)


    End Sub

    Private Sub Btncp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btncp.Click
        ' Product actions are blocked in product-summary mode and offered only in the process
        ' mode.
        If optcp.Checked = True Then
            MessageBox.Show("在产品统计模式下不可以操作!" & vbCrLf & vbCrLf & _
                            "请先选择统计方式:【按工序统计】")
            Exit Sub
        Else
            ContextMenuStrip_sp.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

    Private Sub Btnreport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnreport.Click
        ContextMenuStrip_report.Show(MousePosition.X, MousePosition.Y)

    End Sub


    ''' <summary>
    ''' The stock-movement menu items below hand off to MainWindow_Menu; the grid is not refreshed
    ''' afterwards and needs another find to show the new quantities.
    ''' </summary>
    Private Sub 从仓库领料到工序ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从仓库领料到工序ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_领料出库()
    End Sub

    Private Sub 从工序退回仓库ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从工序退回仓库ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_领料出库退货()
    End Sub


    Private Sub 从工序入库到仓库ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从工序入库到仓库ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_生产入库()
    End Sub

    Private Sub 从仓库退回工序ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从仓库退回工序ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_生产入库退货()
    End Sub


    Private Sub 工序物流进出汇总ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工序物流进出汇总ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_工序物流进出汇总()

    End Sub
    Private Sub 工序物流进出明细ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工序物流进出明细ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_工序物流进出明细()

    End Sub

    Private Sub 工序物料流转ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工序物料流转ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_工序物料流转()
    End Sub

    Private Sub 工序物料损耗ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工序物料损耗ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_工序物料损耗()
    End Sub


    Private Sub 工序物料数量增加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工序物料数量增加ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_工序物料数量增加()
    End Sub

    Private Sub 工序物料形态转换ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 工序物料形态转换ToolStripMenuItem.Click
        Call lanrinia.MainWindow_Menu.Menu_工序物料形态转换()
    End Sub
    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Call Show_Help("车间在线物料管理")
    End Sub
    '右键菜单
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' Only the right button opens the grid's context handling, at the current screen mouse
        ' position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub
End Class
