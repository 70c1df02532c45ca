' Lists every assembled product together with the parts it is built from, and shows the list in a
' grid that can be printed, exported, sorted and opened for product details. Find_sp takes the
' filter from the search control and reads each distinct assembled product. For each one it runs a
' second query for that product's parts and appends them under it, then adds a blank separator
' row. The DataTable is then handed to CLass_Dgv for display, column permissions are applied, and
' the parent rows are painted yellow and bold. The print, settings and view actions all work on
' whatever DGV currently holds.
Imports System.Data.OleDb
Imports lanrinia.MyProg
Public Class frmreport_cp_by_zz
    ''' <summary>
    ''' The same instance is given Dt and DGV in Find_sp and later receives the header-click column
    ''' indexes, so those clicks act on the most recently loaded results.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Replaced with a new table on every query, so the previous results and columns are dropped
    ''' before the grid is refilled.
    ''' </summary>
    Private Dt As New DataTable
    Private Sub BtnPrn_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrn.Click
        '1.打印和导出------------------()
        Dim frmprndgv As New frmprndgv(Me.DGV, Get_Tab_Dgv_Name, "产品被组装使用情况", "")
        '2.检查窗体是否已经加载
        If frmprndgv IsNot Nothing AndAlso frmprndgv.IsDisposed = False Then
        Else
            ' Returns without showing anything if the print form is Nothing or already disposed.
            Exit Sub
        End If
        '3. 打开
        frmprndgv.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmprndgv.Dispose()
        '4.完毕
        Exit Sub
    End Sub
    Private Sub BtnFind_Click(sender As System.Object, e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub
    ''' <summary>
    ''' 查询
    ''' </summary>
    ''' <remarks></remarks>
    Sub Find_sp()
        ' Nested readers build the table in display order: one parent row, then that parent's part
        ' rows, then an empty row, repeated for each assembled product.
        Dim SQLstr_cp As String = ""
        Dim i As Integer
        Dim Rdb1 As OleDb.OleDbDataReader = Nothing
        Dim Rdb1Sub As OleDb.OleDbDataReader = Nothing
        Dim R1 As DataRow
        ' The Finally block restores the default cursor whether the query succeeds or fails.
        Me.Cursor = Cursors.WaitCursor
        Try
            '商品
            Dt = New DataTable
            Dt.Columns.Add("序号", GetType(Integer))
            Dt.Columns.Add("产品编号", GetType(String))
            Dt.Columns.Add("产品名称", GetType(String))
            Dt.Columns.Add("规格型号", GetType(String))
            Dt.Columns.Add("单位", GetType(String))
            ' Left empty on parent rows; on part rows it holds 组装数量, the quantity of that part
            ' used in one assembly.
            Dt.Columns.Add("组装率", GetType(Decimal))

            Dt.Columns.Add("销售价", GetType(Decimal))
            Dt.Columns.Add("进货价", GetType(Decimal))
            Dt.Columns.Add("成本单价", GetType(Decimal))
            Dt.Columns.Add("库存数", GetType(Decimal))
            Dt.Columns.Add("金额", GetType(Decimal))
            Dt.Columns.Add("报损数", GetType(Decimal))
            Dt.Columns.Add("库存下限", GetType(Decimal))
            Dt.Columns.Add("库存上限", GetType(Decimal))
            Dt.Columns.Add("需求数", GetType(Decimal))

            Dt.Columns.Add("供应商", GetType(String))
            Dt.Columns.Add("货架号", GetType(String))
            Dt.Columns.Add("产地", GetType(String))
            Dt.Columns.Add("品牌", GetType(String))
            Dt.Columns.Add("材质", GetType(String))
            Dt.Columns.Add("其它属性", GetType(String))
            Dt.Columns.Add("辅助编号1", GetType(String))
            Dt.Columns.Add("辅助编号2", GetType(String))

            Dt.Columns.Add("产品简介", GetType(String))
            Dt.Columns.Add("停用", GetType(Boolean))
            ' True only on parent rows; the highlighting loop after binding depends on this flag.
            Dt.Columns.Add("被组装", GetType(Boolean))
            Dim sqlstr_prod As String
            Dim SqlstrZzcp As String
            SqlstrZzcp = ""

            '查找组装产品记录
            sqlstr_prod = ""
            ' An empty filter leaves the query unrestricted, so every product that appears as
            ' 组装产品编号 is listed.
            SQLstr_cp = Me.UC_find_windows_sp1.Get_SQLstr()
            SqlstrZzcp = "select distinct 组装产品编号 from 产品组装表 "
            If SQLstr_cp <> "" Then
                ' Keeps only assembled products whose own 产品信息 record matches the user's filter
                ' conditions.
                SqlstrZzcp += " where 组装产品编号 in (select 产品编号 from 产品信息 where (" & SQLstr_cp & "))"
            End If

            ' The left join starts from the distinct codes. A code with no 产品信息 record still
            ' returns a row, with empty product columns, and zzcp.组装产品编号 is selected so the parts
            ' query still has a code to use.
            SqlstrZzcp = "select cp.*, zzcp.组装产品编号  from (" & SqlstrZzcp & ") as zzcp left join 产品信息 as cp on zzcp.组装产品编号=cp.产品编号"
            '1.把产品找出来
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            If IsNothing(Rdb1) = False Then Rdb1.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlstrZzcp, Rdb1)

            ' Parents are numbered across the whole table, while parts restart at 1 under each
            ' parent. For example, two parents with 2 and 3 parts give 1,1,2,blank,2,1,2,3,blank.
            i = 0
            Do While Rdb1.Read
                i += 1
                R1 = Dt.NewRow
                R1.Item("序号") = i
                R1.Item("产品编号") = Rdb1.Item("产品编号")
                R1.Item("产品名称") = Rdb1.Item("产品名称")
                R1.Item("规格型号") = Rdb1.Item("规格型号")
                R1.Item("单位") = Rdb1.Item("单位")
                R1.Item("组装率") = System.DBNull.Value

                R1.Item("销售价") = Rdb1.Item("销售价")
                R1.Item("进货价") = Rdb1.Item("进货价")
                R1.Item("成本单价") = Rdb1.Item("成本单价")
                R1.Item("库存数") = Rdb1.Item("数量")
                ' Stock value is quantity times unit cost. For example, 数量 10 and 成本单价 2.5 give
                ' 25.
                R1.Item("金额") = OC_DbFiledVal_Ret_DecimalVal(Rdb1.Item("数量")) * OC_DbFiledVal_Ret_DecimalVal(Rdb1.Item("成本单价"))

                R1.Item("库存下限") = Rdb1.Item("库存下限")
                R1.Item("库存上限") = Rdb1.Item("库存上限")
                R1.Item("需求数") = Rdb1.Item("需求数")
                R1.Item("报损数") = Rdb1.Item("报损数")

                R1.Item("供应商") = Rdb1.Item("供应商")
                R1.Item("货架号") = Rdb1.Item("货架号")
                R1.Item("产地") = Rdb1.Item("产地")
                R1.Item("品牌") = Rdb1.Item("品牌")
                R1.Item("材质") = Rdb1.Item("材质")
                R1.Item("其它属性") = Rdb1.Item("其它属性")
                R1.Item("辅助编号1") = Rdb1.Item("辅助编号1")
                R1.Item("辅助编号2") = Rdb1.Item("辅助编号2")
                R1.Item("产品简介") = Rdb1.Item("产品简介")
                R1.Item("停用") = Rdb1.Item("停用")
                R1.Item("被组装") = True
                Dt.Rows.Add(R1)

                '再查找组成的零件情况
                SqlstrZzcp = "select cp.*,zz.组装数量 from 产品组装表 as zz left join 产品信息 as cp on zz.产品编号=cp.产品编号 where zz.组装产品编号='" & Replace(Rdb1.Item("组装产品编号").ToString, "'", "''") & "'"
                ' The previous parent's parts reader is closed before the variable is reused for
                ' the next parent.
                If IsNothing(Rdb1Sub) = False Then Rdb1Sub.Close()
                Mdl_数据库相关.CNmain.RunSql(SqlstrZzcp, Rdb1Sub)
                Dim j As Integer
                j = 0
                Do While Rdb1Sub.Read
                    j += 1
                    R1 = Dt.NewRow
                    R1.Item("序号") = j
                    R1.Item("产品编号") = Rdb1Sub.Item("产品编号")
                    R1.Item("产品名称") = Rdb1Sub.Item("产品名称")
                    R1.Item("规格型号") = Rdb1Sub.Item("规格型号")
                    R1.Item("单位") = Rdb1Sub.Item("单位")


                    ' The part's quantity per assembly goes into the 组装率 column.
                    R1.Item("组装率") = Rdb1Sub.Item("组装数量")
                    R1.Item("销售价") = Rdb1Sub.Item("销售价")
                    R1.Item("进货价") = Rdb1Sub.Item("进货价")
                    R1.Item("成本单价") = Rdb1Sub.Item("成本单价")
                    R1.Item("库存数") = Rdb1Sub.Item("数量")
                    R1.Item("金额") = OC_DbFiledVal_Ret_DecimalVal(Rdb1Sub.Item("数量")) * OC_DbFiledVal_Ret_DecimalVal(Rdb1Sub.Item("成本单价"))

                    R1.Item("库存下限") = Rdb1Sub.Item("库存下限")
                    R1.Item("库存上限") = Rdb1Sub.Item("库存上限")
                    R1.Item("需求数") = Rdb1Sub.Item("需求数")
                    R1.Item("报损数") = Rdb1Sub.Item("报损数")

                    R1.Item("供应商") = Rdb1Sub.Item("供应商")
                    R1.Item("货架号") = Rdb1Sub.Item("货架号")
                    R1.Item("产地") = Rdb1Sub.Item("产地")
                    R1.Item("品牌") = Rdb1Sub.Item("品牌")
                    R1.Item("材质") = Rdb1Sub.Item("材质")
                    R1.Item("其它属性") = Rdb1Sub.Item("其它属性")
                    R1.Item("辅助编号1") = Rdb1Sub.Item("辅助编号1")
                    R1.Item("辅助编号2") = Rdb1Sub.Item("辅助编号2")
                    R1.Item("产品简介") = Rdb1Sub.Item("产品简介")
                    R1.Item("停用") = Rdb1Sub.Item("停用")
                    R1.Item("被组装") = False
                    Dt.Rows.Add(R1)
                Loop

                ' Every column in this separator row is left unset, so it shows as a blank gap
                ' between product groups.
                R1 = Dt.NewRow : Dt.Rows.Add(R1)
            Loop
            '把仓库和产品信息放入表格
            CLass_Dgv.T_Dt = Me.Dt
            CLass_Dgv.T_Dgv = Me.DGV
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_Sumcol_hjcols = {}
            ' Numbering is off because 序号 has already been filled with the parent and part
            ' sequence.
            CLass_Dgv.T_Add_NO = False '是否增加序号
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Get_Tab_Dgv_Name()
            CLass_Dgv.OC_Dt_To_Dgv()
            ' Permissions are applied after OC_Dt_To_Dgv because they act on grid columns, which
            ' exist only after binding.
            Check_Qx()

            '把被组装的产品放入黄色背景
            For i = 0 To DGV.Rows.Count - 1
                If OC_DbFiledVal_Ret_BooleanVal(DGV.Rows(i).Cells("被组装").Value) = True Then
                    Me.DGV.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                    Dim cellStyle As Font = New Font("宋体", 9.0F, FontStyle.Bold)
                    Me.DGV.Rows(i).DefaultCellStyle.Font = cellStyle
                End If
            Next

            Exit Sub
        Catch ex As Exception
            ' Any failure while querying or binding shows its message; reader cleanup still runs
            ' in Finally.
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally

            ' The inner reader is closed before the outer one, and each is closed only if it was
            ' opened.
            If IsNothing(Rdb1Sub) = False Then Rdb1Sub.Close()
            If IsNothing(Rdb1) = False Then Rdb1.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    Private Sub Check_Qx()
        ' Passes two lists of column names to Set_DGV_YgQx: cost and amount columns first, then
        ' the stock quantity column.
        Set_DGV_YgQx(Me.DGV, {"进货价", "成本单价", "最后进货价", "金额"}, {"库存数"})
    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' Only the clicked column's index is passed on; CLass_Dgv handles it using the grid it was
        ' given in Find_sp.
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub Btnclose_Click(sender As System.Object, e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As System.Object, e As System.EventArgs) Handles BtnDgvSet.Click
        '1.实例化
        Dim frmDgvMenu As New frmDgvMenu(Me, Me.DGV, Get_Tab_Dgv_Name, Nothing, Nothing)
        ' Opens the settings menu at the mouse cursor's position.
        frmDgvMenu.Left = MousePosition.X : frmDgvMenu.Top = MousePosition.Y
        frmDgvMenu.ShowDialog()
        frmDgvMenu.Dispose()
        ' Permissions are applied again once the dialog closes, on the grid as it then stands.
        Check_Qx()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        ' The key is the form name, a dot, then the grid name; a form frmreport_cp_by_zz with grid
        ' DGV gives frmreport_cp_by_zz.DGV. Printing and the settings menu both receive this key.
        Get_Tab_Dgv_Name = Me.Name & "." & Me.DGV.Name
    End Function

    ''' <summary>
    ''' The view button and a double-click on the grid both open the selected product.
    ''' </summary>
    Private Sub btnlooksp_Click(sender As System.Object, e As System.EventArgs) Handles btnlooksp.Click, DGV.DoubleClick
        look_Doc()
    End Sub
    ''' <summary>
    ''' 查看产品信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub look_Doc()
        ' Without a current row there is no product code to read, so the user is prompted instead.
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim zzcp_bh As String = ""
        zzcp_bh = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
        ' Blank separator rows have no product code, so selecting one and asking to view it does
        ' nothing.
        If zzcp_bh = "" Then
            Exit Sub
        End If
        Dim Class_SP As New Class_SP
        Class_SP.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub my_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The search control is filled when the form loads, before any query reads its filter.
        Fill_Uc_Find_windows_Sp(Me.UC_find_windows_sp1)
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        ' Only a right-button release is passed on, together with the screen position of the
        ' mouse.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
        Exit Sub
    End Sub

End Class
