' Lets the user view and edit the opening stock quantity and unit cost of each product in one
' chosen warehouse, then save them. The constructor reads the "期初建帐" system parameter and closes
' the form when it is zero. Otherwise it checks the "增加商品" permission. Load fills the finder and
' the warehouse list, then Dgv_init builds the grid columns through CLass_Dgv. Both Find_sp
' (database query) and btnindata_Click (import dialog) hand a Class_MyInData to 导入增加行, which
' rebuilds the grid and adds one row per record. Cell edits recompute row amounts and totals and
' set Chg_Sp_Flag, which Find_sp checks before replacing the grid and BtnSave_Click clears after
' writing.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyYgxx.Mdl_相关函数_员工
Public Class frmsys_qc_sp
    ''' <summary>
    ''' Dgv_init configures this helper with the grid, the column schema and the column-name lists.
    ''' Header clicks and the row renumbering after a delete also go through it.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' DGVCOL_name, DGVCOL_Type, DGVCOL_DispFlag and DGVCOL_Sort are parallel arrays indexed by
    ''' column position and filled by Dgv_init. The name, type and flag arrays are trimmed to the
    ''' last used index, so their upper bound is the column count minus one.
    ''' </summary>
    Dim DGVCOL_name(100) As String ' 列名
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean ' 列是否显示标志
    Dim DGVCOL_Sort(100) As String ' 列排序
    Dim Form_InData As New Class_MyInData
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim SqlStr As New System.Text.StringBuilder
    Dim Dt As New DataTable
    Dim Item_Type As String = "产品类别"
    Private Chg_Sp_Flag As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' The stored parameter is converted to an integer. Zero closes the form at once; any other
        ' value goes on to the permission check.
        LOA_Int_qcjz_flag = OC_DbFiledVal_Ret_IntegetVal(Read_sysinfo_simp_para("期初建帐"))
        If LOA_Int_qcjz_flag = 0 Then
            MessageBox.Show("已经结束期初建帐操作，不可以再录入！")
            Me.Close()
        Else
            ' The second argument is True here, while the export check in BtnPrn_Click passes
            ' False.
            If OC_Check_Ygqx("增加商品", True, "") = False Then
                Me.Close()
            Else
            End If
        End If

    End Sub


    ''' <summary>
    ''' Dgv_init runs last. Its Finally recomputes the totals, so both labels end up showing the
    ''' formatted zero totals of the empty grid.
    ''' </summary>
    Private Sub frmadd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Fill_Ck(cmbck, "", False, True)
        Lbhjje.Text = "0.00"
        LBhjsl.Text = "0"
        Dgv_init()

    End Sub

    ''' <summary>
    ''' Every key press in the finder, whatever the key, runs a full query.
    ''' </summary>
    Private Sub UC_find_windows_sp1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UC_find_windows_sp1.KeyDown
        Find_sp()

    End Sub

    Private Sub UC_find_windows_sp1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UC_find_windows_sp1.Resize
        ' Keeps the panel's bottom edge level with the bottom of the finder control.
        Pan_find.Height = UC_find_windows_sp1.Top + UC_find_windows_sp1.Height
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The table key Me.Name + "." + DGV.Name is the same one Dgv_init gives
        ' CLass_Dgv.T_table_Name.
        Dim Frm = New frmPrnDGV(DGV, Me.Name + "." + DGV.Name, "产品信息", "")
        If Frm Is Nothing OrElse Frm.IsDisposed = True Then
            Exit Sub
        End If
        ' Export from the print window is enabled only when the "导出产品" permission check returns
        ' True.
        Frm.btnoutxls.Enabled = OC_Check_Ygqx("导出产品", False, "")
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp()

    End Sub

    ''' <summary>
    ''' Init_Dgv_flag = True skips the warehouse check. Both calls in this form use the default
    ''' False, so the check always runs from them.
    ''' </summary>
    Private Sub Find_sp(Optional ByVal Init_Dgv_flag As Boolean = False)
        Dim Rd As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            If Init_Dgv_flag = False Then
                If cmbck.Text = "" Then
                    MessageBox.Show("请先选择仓库！")
                    Exit Sub
                End If
            End If
            ' Unsaved edits make the user confirm before the grid is reloaded. Answering No leaves
            ' the grid untouched.
            If Chg_Sp_Flag = True Then
                If MessageBox.Show("当前表格里产品还没有保存，您确认不要保存吗？", "提示保存", MessageBoxButtons.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' The flag is cleared before the query runs, so it stays cleared even when the query
            ' fails.
            Chg_Sp_Flag = False
            Dim Filter_str As String = ""
            SqlStr = New System.Text.StringBuilder
            SqlStr.Append("select 产品信息.[产品编号],仓库.[数量] ,产品信息.[成本单价] ")
            ' Single quotes in the warehouse name are doubled so that the SQL string literal stays
            ' closed.
            SqlStr.Append(" from [产品信息] left join 仓库 on 产品信息.产品编号=仓库.产品编号 where 仓库='" + cmbck.Text.Replace("'", "''") + "'")
            ' The finder returns an SQL condition that is joined with "and"; an empty string adds
            ' no filter.
            Filter_str = UC_find_windows_sp1.Get_SQLstr()
            If Filter_str <> "" Then
                SqlStr.Append(" and " + Filter_str)
            End If
            ' Rows with 停用 true are excluded. Ordering by 产品编号 fixes the order in which the grid
            ' rows appear.
            SqlStr.Append(" and 停用=false")
            SqlStr.Append(" order by [产品信息].[产品编号] ")
            ' RunSql fills Rd by reference; the loop below reads from it.
            CNmain.RunSql(SqlStr.ToString(), Rd)
            Me.Cursor = Cursors.WaitCursor
            Dim T_MyInData As New Class_MyInData
            Do While Rd.Read()
                '0 产品编号
                T_MyInData.IN_Rec_num += 1
                ReDim Preserve T_MyInData.IN_spbh(T_MyInData.IN_Rec_num)
                ReDim Preserve T_MyInData.IN_SL(T_MyInData.IN_Rec_num)
                ReDim Preserve T_MyInData.IN_DJ(T_MyInData.IN_Rec_num)
                T_MyInData.IN_spbh(T_MyInData.IN_Rec_num) = Rd("产品编号")
                T_MyInData.IN_SL(T_MyInData.IN_Rec_num) = Rd("数量")
                T_MyInData.IN_DJ(T_MyInData.IN_Rec_num) = Rd("成本单价")
            Loop
            导入增加行(0, T_MyInData, False)
        Catch ex As Exception
            MsgBox("查询失败！" + vbCrLf + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed in Finally, so it is released after both success and failure.
            ' The cursor is also reset there.
            If Not IsNothing(Rd) Then
                Rd.Close()
            End If
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the permission-based column rules, with 成本单价 and 库存数 as the two exclude lists.
    ''' Dgv_init calls it once the grid is built. BtnDgvSet_Click calls it again after the column
    ''' dialog so the rules apply to the grid that dialog returns.
    ''' </summary>
    Private Sub Check_Qx()
        Dim T_Exclude_Col() As String = {"成本单价"}
        Dim T_Exclude_Col1() As String = {"库存数"}
        Set_DGV_YgQx(DGV, T_Exclude_Col, T_Exclude_Col1)
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产任务单")


    End Sub
    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' Only the three columns that Dgv_init makes editable are validated; any other column exits at
    ''' once.
    ''' </summary>
    Private Sub DGV_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGV.CellValidating
        If DGV.ReadOnly = True Then
            Exit Sub
        End If
        Dim row As Integer = e.RowIndex
        Dim colname As String = DGV.Columns(e.ColumnIndex).Name.ToString
        Select Case colname
            Case "成本单价", "当前仓库库存", "当前仓库库存2"
            Case Else
                Exit Sub
        End Select
        Try
            ' Setting e.Cancel keeps the editor open on the rejected text.
            If IsNumeric(e.FormattedValue.ToString()) = False Then
                e.Cancel = True
                MsgBox("要求录入数字！", vbInformation)
                Exit Sub
            End If
            ' Only an upper limit is checked here; values at or below OC_Max_Val pass.
            If CDec(e.FormattedValue.ToString()) > MyVal.Mdl_全局常量.OC_Max_Val Then
                MsgBox("您录入的数值过大，请检查！")
                e.Cancel = True
                Exit Sub
            End If

            ' The parsed value is written into the cell before validation finishes so that
            ' Re_Cmp_RowVal reads the new value. For example, typing 5 in 当前仓库库存 with 成本单价 2.5
            ' gives 成本金额 12.5.
            DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = CDec(e.FormattedValue.ToString())
            Chg_Sp_Flag = True
            Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name.ToString())
        Catch ex As Exception
            e.Cancel = True
            MsgBox("要求录入数字！", vbInformation)
        Finally
            ' Totals are recomputed even after a rejected entry. This keeps the labels in line
            ' with the cell values now committed.
            Re_Cmp_HjVal()
        End Try

    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdd.Click


        ' Opens the product-add window. This grid is not reloaded afterwards.
        Dim Cls_SP As New Class_SP
        Cls_SP.OPEN_window_SP_Add()

    End Sub
    Private Sub BtnLook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook.Click
        Look_Doc()
    End Sub
    ''' <summary>
    ''' Opens the product view window for the 产品编号 of the current row; with no current row, it only
    ''' shows a message.
    ''' </summary>
    Private Sub Look_Doc()
        If DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中产品！", MsgBoxStyle.Information)

            Exit Sub
        End If
        Dim Cls_SP As New Class_SP
        Cls_SP.OPEN_window_SP_Look(DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString())
    End Sub
    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDel.Click
        If MsgBox("您确认要删除这些选中的产品吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim Dcls As New Class_SP
        Dim Del_flag As Boolean = False
        Dim Spbhs() As String = {}
        Dim ArrayIndex As Integer = -1
        ' The loop starts at Count - 2, so the last grid row is never tested. It walks backward so
        ' that RemoveAt does not shift rows not yet visited.
        For I As Integer = DGV.Rows.Count - 2 To 0 Step -1
            If DGV.Rows(I).Selected = True Then
                ArrayIndex += 1
                ReDim Preserve Spbhs(ArrayIndex)
                Spbhs(ArrayIndex) = DGV.Rows(I).Cells("产品编号").Value.ToString
                DGV.Rows.RemoveAt(I)
                Del_flag = True
            End If
        Next
        ' When no row is selected, the current row is removed instead.
        If Del_flag = False Then
            If DGV.CurrentRow Is Nothing = False Then
                ArrayIndex += 1
                ReDim Preserve Spbhs(ArrayIndex)
                Spbhs(ArrayIndex) = DGV.CurrentRow.Cells("产品编号").Value.ToString
                DGV.Rows.Remove(DGV.CurrentRow)
                Del_flag = True
            End If
        End If
        ' The collected numbers go to SP_Del after their rows are already gone from the grid.
        Dcls.SP_Del(Spbhs)
        ' Renumbers the 序号 column after the removals.
        CLass_Dgv.OC_Dgv_XH_rewrite()
        If Del_flag = True Then
            MsgBox("删除操作完成！", MsgBoxStyle.Information)
        Else
            MsgBox("您还没有选中产品，请点击表格选择产品")

        End If
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click
        Dim Frm = New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        If Frm Is Nothing OrElse Frm.IsDisposed = True Then
            Exit Sub
        End If
        ' The settings dialog opens at the mouse position.
        Frm.Left = Control.MousePosition.X
        Frm.Top = Control.MousePosition.Y
        Frm.ShowDialog()
        Frm.Dispose()
        Check_Qx()
    End Sub

    ''' <summary>
    ''' Each row's 当前仓库库存 is reloaded from Get_SP_KCSL for the newly chosen warehouse. The
    ''' second-unit quantity and 成本金额 are then recomputed. Chg_Sp_Flag is not checked here, so
    ''' edited quantities are replaced without a prompt.
    ''' </summary>
    Private Sub cmbck_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbck.SelectedIndexChanged
        If DGV.Rows.Count > 0 Then
            Dim Dcls As New Class_SP
            For I As Integer = 0 To DGV.Rows.Count - 1
                DGV.Rows(I).Cells("当前仓库库存").Value = Dcls.Get_SP_KCSL(DGV.Rows(I).Cells("产品编号").Value.ToString(), cmbck.Text, 0)
                Re_Cmp_RowVal(I, "当前仓库库存")
            Next
        End If
        Re_Cmp_HjVal()
    End Sub

    Private Sub btnindata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnindata.Click
        Dim T_MyInData As New Class_MyInData
        Dim Frm = New frmIn_Data("期初建帐", T_MyInData)
        ' The dialog opens near the mouse and is pulled up if its bottom would pass the primary
        ' screen. For example, with a screen height of 1080, a form height of 400 and Top 800, H
        ' is 1200, so Top becomes 1080 - 400 - 50 = 630.
        Frm.Left = Control.MousePosition.X
        Frm.Top = Control.MousePosition.Y - 30
        Dim H As Integer = Frm.Top + Frm.Height
        If H > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Frm.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Frm.Height - 50
        End If
        Dim Dlg_Result As Windows.Forms.DialogResult = Frm.ShowDialog()
        Frm.Dispose()
        ' Records are added only when the dialog returns OK. Prompt_Flag True then shows the error
        ' report for records that failed.
        If Dlg_Result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        导入增加行(0, T_MyInData, True)
    End Sub
    ''' <summary>
    ''' Defines the column set, builds an empty typed DataTable from it, lets CLass_Dgv create the
    ''' grid, then sets editing and permissions. The Finally recomputes totals whether or not the
    ''' build succeeded.
    ''' </summary>
    Private Sub Dgv_init()
        Try

            Dim j As New System.Data.DataTable
            ReDim DGVCOL_name(100) : ReDim DGVCOL_Type(100) : ReDim DGVCOL_DispFlag(100)
            Dim i As Integer = 0 '从0开始是因为第1列是设置为序号列，相关函数要专门把　它作为第1列再加到j中

            ' The 16 columns from 序号 to 库存下限 are flagged for display, and the 15 from 需求数 to 图片路径
            ' are not. That makes 31 columns in all, with i ending at 30.
            DGVCOL_name(i) = "序号" : DGVCOL_Type(i) = GetType(System.Int32) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产品编号" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产品名称" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "规格型号" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "类别" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单位" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "当前仓库库存" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "成本单价" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "成本金额" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单位2" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单位2_换算" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "当前仓库库存2" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "单品重量" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "重量小计" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "总库存数" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "库存下限" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = True : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "需求数" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "报损数" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "销售价" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "进货价" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "货架号" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产地" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "品牌" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "材质" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "其它属性" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后进货价" : DGVCOL_Type(i) = GetType(System.Decimal) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "建档时间" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后变更时间" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "最后进货时间" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""
            i += 1
            DGVCOL_name(i) = "产品简介" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            i += 1
            DGVCOL_name(i) = "图片路径" : DGVCOL_Type(i) = GetType(System.String) : DGVCOL_DispFlag(i) = False : DGVCOL_Sort(i) = ""

            ' Trimming to i leaves the three arrays with exactly 31 entries. The loop below and
            ' CLass_Dgv both use that length.
            ReDim Preserve DGVCOL_name(i) : ReDim Preserve DGVCOL_Type(i) : ReDim Preserve DGVCOL_DispFlag(i)
            Dim Dt_sp As New DataTable
            For K As Integer = 0 To DGVCOL_name.GetUpperBound(0)
                ' Each column gets its declared type, so quantity and price columns are Decimal in
                ' the table.
                Dt_sp.Columns.Add(DGVCOL_name(K), DGVCOL_Type(K))
            Next
            ' All these settings are assigned before OC_Dt_To_Dgv, which builds the grid from
            ' them.
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Dt = Dt_sp
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_SQLreader = Nothing
            CLass_Dgv.T_Sumcol_hjcols = New String() {}
            CLass_Dgv.T_Sumcol_Text = ""
            CLass_Dgv.T_table_Name = Me.Name + "." + DGV.Name
            CLass_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
            CLass_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
            CLass_Dgv.OC_Dt_To_Dgv()

            ' The grid itself is editable, but every column except 当前仓库库存, 成本单价 and 当前仓库库存2 is set
            ' read-only. These are the same three names DGV_CellValidating accepts.
            DGV.ReadOnly = False
            For K As Integer = 0 To DGV.Columns.Count - 1
                ' Built-in sorting is turned off on every column; header clicks are passed to
                ' CLass_Dgv instead.
                DGV.Columns(K).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            For K As Integer = 0 To DGV.Columns.Count - 1
                Select Case DGV.Columns(K).Name
                    Case "当前仓库库存", "成本单价", "当前仓库库存2"
                        DGV.Columns(K).ReadOnly = False
                    Case Else
                        DGV.Columns(K).ReadOnly = True
                End Select
            Next
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            Check_Qx()
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" + vbCrLf + ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try

    End Sub
    ReadOnly Property Get_DGVCOL_Name() As String()
        Get
            Return DGVCOL_name
        End Get
    End Property
    ReadOnly Property Get_DGVCOL_DispFlag() As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property
    ''' <summary>
    ''' Sums 当前仓库库存 and 成本金额 over rows with a non-empty 产品编号, skipping non-numeric cells. For
    ''' example, rows (3, 7.5) and (2, 4) give totals of 5 and 11.5.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim T_SumKc As Decimal = 0 '当前仓库库存 合计
            Dim T_Sumcbje As Decimal = 0 '成本金额 合计 
            For I As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString() <> "" Then
                    If IsNumeric(DGV.Rows(I).Cells("当前仓库库存").Value) = True Then
                        T_SumKc += CDec(DGV.Rows(I).Cells("当前仓库库存").Value)
                    End If
                    If IsNumeric(DGV.Rows(I).Cells("成本金额").Value) = True Then
                        T_Sumcbje += CDec(DGV.Rows(I).Cells("成本金额").Value)
                    End If
                End If
            Next
            ' The quantity total uses OC_format_Num, while the amount total uses the
            ' LOA_Str_dj_xsd format.
            LBhjsl.Text = T_SumKc.ToString(Mdl_全局变量.OC_format_Num)
            Lbhjje.Text = T_Sumcbje.ToString(LOA_Str_dj_xsd)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' ChgSouColName picks the direction of conversion. 当前仓库库存 derives 当前仓库库存2, and 当前仓库库存2 derives
    ''' 当前仓库库存. Any other name, such as 成本单价, converts nothing. In every case, 成本金额 is then set to
    ''' 当前仓库库存 × 成本单价, so 10 × 2.5 gives 25.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Dim T_spbh As String = ""
        Dim T_CBJ As Decimal = 0
        Dim T_Dw2 As String = "-987654321"
        Dim T_Dw2hs As String = "-987654321"
        Try
            T_spbh = DGV.Rows(R).Cells("产品编号").Value.ToString()
            '当前仓库库存
            Dim T_KC As Decimal = 0
            Dim T_kc2 As Decimal = 0
            If IsNumeric(DGV.Rows(R).Cells("当前仓库库存").Value.ToString()) = True Then
                T_KC = CDec(DGV.Rows(R).Cells("当前仓库库存").Value.ToString())
            End If
            If IsNumeric(DGV.Rows(R).Cells("当前仓库库存2").Value.ToString()) = True Then
                T_kc2 = CDec(DGV.Rows(R).Cells("当前仓库库存2").Value.ToString())
            End If
            Dim t_dj As Decimal = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) = True Then
                t_dj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString())
            End If

            ' An empty 单位2 is replaced by -987654321 before being passed to the conversion.
            T_Dw2 = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(R).Cells("单位2").Value.ToString())
            If T_Dw2 = "" Then
                T_Dw2 = "-987654321"
            End If
            T_Dw2hs = MyProg.Mdl_公共子程序.OC_DbFiledVal_Ret_StrVal(DGV.Rows(R).Cells("单位2_换算").Value.ToString())
            ' An empty or "0" 单位2_换算 also replaces T_Dw2, not T_Dw2hs, with -987654321. T_Dw2hs is
            ' passed on unchanged.
            If T_Dw2hs = "" Or T_Dw2hs = "0" Then
                T_Dw2 = "-987654321"
            End If

            'T_Dw2, KcBs As Decimal, Dw2hs As String, DecNum As Integer時把T_KC和T_kc2传址后，值发生了变化，所以这里赋值要放后面的地方
            t_dj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) = True Then
                t_dj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString())
            End If

            Select Case ChgSouColName
                Case "当前仓库库存"
                    DGV.Rows(R).Cells("当前仓库库存2").Value = Cmp_DwSL_To_Dw2SL(T_spbh, T_KC, T_Dw2, T_Dw2hs)
                Case "当前仓库库存2"
                    DGV.Rows(R).Cells("当前仓库库存").Value = Cmp_Dw2SL_To_DwSL(T_spbh, T_kc2)
            End Select


            ' Both quantities and the price are read from the cells again because the conversion
            ' above has just written one of the quantity cells.
            T_KC = 0
            If IsNumeric(DGV.Rows(R).Cells("当前仓库库存").Value.ToString()) = True Then
                T_KC = CDec(DGV.Rows(R).Cells("当前仓库库存").Value.ToString())
            End If
            T_kc2 = 0
            If IsNumeric(DGV.Rows(R).Cells("当前仓库库存2").Value.ToString()) = True Then
                T_kc2 = CDec(DGV.Rows(R).Cells("当前仓库库存2").Value.ToString())
            End If
            t_dj = 0
            If IsNumeric(DGV.Rows(R).Cells("成本单价").Value.ToString()) = True Then
                t_dj = CDec(DGV.Rows(R).Cells("成本单价").Value.ToString())
            End If
            ' The amount uses the first-unit quantity; 当前仓库库存2 does not enter it.
            DGV.Rows(R).Cells("成本金额").Value = T_KC * t_dj
            Return True

        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" + vbCrLf + ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one grid row per record, starting at grid row Start_Row, while a progress window is
    ''' shown. Failed records are collected for an optional report. The outer Finally recomputes
    ''' totals on every exit path, including the early return.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Try
            Dim Frm As frmproc_in = Nothing
            Dim I As Integer
            Dim iRow As Integer
            Try

                ' Dgv_init runs before the empty check, so even an empty record set rebuilds the
                ' grid.
                Dgv_init()
                If MyInData.IN_Rec_num = -1 Then
                    Return False
                End If
                ' Moving the current cell and calling EndEdit commits any pending edit before rows
                ' are inserted.
                If Not IsNothing(DGV.CurrentRow) Then
                    DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")

                    DGV.EndEdit()
                End If
                ' The progress window is sized to IN_Rec_num + 1 records. Get_End_Flag is tested
                ' before each record so the user can stop the import, and DoEvents keeps the
                ' window responsive.
                Frm = New frmproc_in(1, MyInData.IN_Rec_num + 1)
                Frm.Show(Me)
                ' Resets the error list so the report covers only this import.
                MyInData.InData_Err_Init()
                iRow = Start_Row
                For I = 0 To MyInData.IN_Rec_num
                    If Frm.Get_End_Flag = True Then
                        Exit For
                    Else
                        Frm.Add_1()
                        Application.DoEvents()
                        ' Past the end, an empty row is appended. If row iRow already holds a
                        ' product, an empty row is inserted there, so existing rows move down
                        ' rather than being overwritten.
                        If iRow > DGV.Rows.Count - 1 Then
                            DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                        End If
                        If DGV.Rows(iRow).Cells("产品编号").Value.ToString() <> "" Then
                            DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, iRow, 1)
                        End If
                        ' When Add_row fails, the record's source text is logged with its 1-based
                        ' number. iRow is not advanced, so the next record reuses the same grid
                        ' row.
                        If DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(I), iRow, "报废单", "") = False Then
                            MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(I), I + 1)

                        Else
                            ' The quantity is always written. 成本单价 is written only when IN_DJ
                            ' differs from -987654321, so for other records the cell keeps
                            ' whatever Add_row set. Recomputing for 当前仓库库存 afterwards also derives
                            ' the second-unit quantity. For example, IN_SL 4 with IN_DJ 3 gives
                            ' 成本金额 12.
                            DGV.Rows(iRow).Cells("当前仓库库存").Value = MyInData.IN_SL(I)
                            If MyInData.IN_DJ(I) <> -987654321 Then
                                DGV.Rows(iRow).Cells("成本单价").Value = MyInData.IN_DJ(I)
                                Re_Cmp_RowVal(iRow, "成本单价")
                            End If
                            Re_Cmp_RowVal(iRow, "当前仓库库存")
                            iRow += 1
                        End If
                    End If
                Next
                If Frm.Visible = True Then Frm.Close()
                ' This keeps the current cell on an existing row when the import stopped past the
                ' end of the grid (a grid filled from empty has no current cell to keep).
                If iRow > DGV.Rows.Count - 1 AndAlso Not IsNothing(DGV.CurrentCell) Then
                    iRow = DGV.Rows.Count - 1
                    DGV.CurrentCell = DGV.Rows(iRow).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
                End If
                ' A stop leaves I at the first record not read, so it steps back one.
                If I > MyInData.IN_Rec_num Then
                    I = MyInData.IN_Rec_num
                Else
                    I = I - 1
                End If
                ' Only btnindata_Click passes True; the query load passes False and gets no
                ' report.
                If Prompt_Flag = True Then
                    MyInData.InData_Err_Disp_Report(I, "")
                End If
                Return True
            Catch ex As Exception
                ' On the error path the progress window is disposed; the normal path above only
                ' closes it if it is still visible.
                If Frm IsNot Nothing Then Frm.Dispose()
                MessageBox.Show("导入记录数据失败!" + vbCrLf + ex.Message)
                Return False
            End Try
        Finally
            Re_Cmp_HjVal()
        End Try

    End Function

    ''' <summary>
    ''' After confirmation, the grid is checked for duplicate 产品编号 values. Then each row's 成本单价 is
    ''' written through SP_Chg_CBJ and its 当前仓库库存 through SP_Set_QCSL for the chosen warehouse.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        If MessageBox.Show("您确认要保存这些期初值吗？", "保存", MessageBoxButtons.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim T_spbh As String = ""
        Dim T_QCDJ As Decimal = 0 '成本单价
        Dim T_Kcsl As Decimal = 0
        Dim T_Cbje As Decimal = 0
        Dim Rd As System.Data.OleDb.OleDbDataReader = Nothing
        Dim Dcls As New Class_SP
        Try

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Each row's number is compared with those stored for earlier rows before its own slot
            ' is filled. With rows A, B, A, row 3 is reported and nothing is saved.
            Dim Spbhs(DGV.Rows.Count - 1) As String '此数组是为了判断产品编号在表格中是否重复
            For I As Integer = 0 To DGV.Rows.Count - 1
                If Check_arr_samp_strval(Spbhs, DGV.Rows(I).Cells("产品编号").Value.ToString()) Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Spbhs(I) = MessageBox.Show("表格第:" + (I + 1).ToString + " 行的产品编号:" + DGV.Rows(I).Cells("产品编号").Value.ToString + " 有重复，请检查！")
                    Exit Sub
                End If
                Spbhs(I) = DGV.Rows(I).Cells("产品编号").Value.ToString()
            Next
            '下面增加、更新库存域内容
            For Each row As DataGridViewRow In DGV.Rows
                T_spbh = row.Cells("产品编号").Value.ToString()
                ' CDec throws on an empty or non-numeric cell. That ends the loop in the Catch
                ' with the failure message.
                T_QCDJ = CDec(row.Cells("成本单价").Value)
                T_Kcsl = CDec(row.Cells("当前仓库库存").Value)
                Dcls.SP_Chg_CBJ(T_spbh, T_QCDJ)
                Dcls.SP_Set_QCSL(T_spbh, cmbck.Text, T_Kcsl, False)
            Next

            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Chg_Sp_Flag is cleared only after every row has been written without an exception.
            Chg_Sp_Flag = False
            MessageBox.Show("保存成功！")
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show("保存失败！" + vbCrLf + ex.Message)
        Finally
            If Not IsNothing(Rd) Then Rd.Close()
        End Try
    End Sub
End Class
