Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx

''' <summary>
''' 产品资料: the product list. In list mode it finds, opens, adds, deletes, imports and exports
''' products; in the select modes it hands the chosen product codes back in Select_SP_2.
''' </summary>
Partial Public Class frmDoc_Find
    ''' <summary>
    ''' CLass_Dgv keeps the last fill's table and settings, which the header-click sort uses.
    ''' </summary>
    Dim CLass_Dgv As New Class_SQLRD_DT_DGV
    Dim Item_Type As String = "产品类别"
    Dim Sumcol_Text As String = "类别"
    Dim Sumcol_hjcols() As String = New String() {"库存数量"}
    ''' <summary>
    ''' Cur_Find_Type remembers how the list was last filled ("sql", "tvlb" or "outform_in_sqlstr"),
    ''' so adding, deleting and changing categories in bulk refill it the same way.
    ''' </summary>
    Dim Cur_Find_Type As String = "sql"
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' Set just before DialogResult becomes OK; the caller reads it after ShowDialog returns.
    ''' </summary>
    Public Select_SP_2() As String

    Public Sub New()
        InitializeComponent()
        ' The import and export permissions are checked once, when the window is built.
        Dim In_Qx As Boolean = Mdl_相关函数_员工.OC_Check_Ygqx("增加商品", False, "")
        Dim Out_Qx As Boolean = Mdl_相关函数_员工.OC_Check_Ygqx("导出商品", False, "")
        从excel文件导入ToolStripMenuItem.Enabled = In_Qx
        从mdb文件导入ToolStripMenuItem.Enabled = In_Qx
        从excel文件导入组装关系ToolStripMenuItem.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("更改商品", False, "")
        导出为mdb文件ToolStripMenuItem.Enabled = Out_Qx
        导出为excel文件ToolStripMenuItem.Enabled = Out_Qx
    End Sub

    ''' <summary>
    ''' "单选", "模糊选择" and "精确选择" pick one product, "多选" ticks several; any other value is the
    ''' list mode with add and delete.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        Select Case _Work_State_str
            ' These three modes choose from the current row through BtnSelect_sp_1, with one
            ' selectable row.
            Case "单选", "模糊选择", "精确选择"
                BtnAdd.Visible = False : BtnDel.Visible = False
                DGV.MultiSelect = False
                BtnSelect_sp_1.Visible = True : BtnSelect_sp_2.Visible = False
            ' Multi-select shows BtnSelect_sp_2, which takes the ticked rows; Find_sp shows the 选取
            ' column only in this mode.
            Case "多选"
                BtnAdd.Visible = False : BtnDel.Visible = False
                DGV.MultiSelect = True
                BtnSelect_sp_1.Visible = False : BtnSelect_sp_2.Visible = True
            ' In list mode both select buttons are hidden, which BtnSelect_sp_1_Click reads as
            ' "open the product". Add and delete follow the operator's permissions.
            Case Else
                BtnAdd.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("增加商品", False, "")
                BtnDel.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("删除商品", False, "")
                BtnSelect_sp_1.Visible = False : BtnSelect_sp_2.Visible = False
        End Select
        Return True
    End Function

    Private Sub my_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The category tree is filled on Load, before any search.
        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
    End Sub

    Private Sub frmDoc_Find_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If UC_find_windows_sp1.Visible Then UC_find_windows_sp1.Focus()
    End Sub

    Private Sub frmDoc_Find_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 AndAlso UC_find_windows_sp1.Visible Then UC_find_windows_sp1.Txtcpbh.Focus()
    End Sub

    Private Sub UC_find_windows_sp1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UC_find_windows_sp1.KeyDown
        ' A key from the search panel runs a fresh search. With more than one grid row the focus
        ' moves to the grid; otherwise it returns to the search field that had it.
        Cur_Find_Type = "sql"
        Find_sp(Cur_Find_Type)
        If DGV.Rows.Count > 1 Then DGV.Focus() : Exit Sub
        If Not IsNothing(UC_find_windows_sp1.Cur_Focus_Object) Then UC_find_windows_sp1.Cur_Focus_Object.Focus()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnFind.Click
        Cur_Find_Type = "sql"
        Find_sp(Cur_Find_Type)
    End Sub

    Private Sub TVLB_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TVLB.DoubleClick
        Cur_Find_Type = "tvlb"
        Find_sp(Cur_Find_Type)
    End Sub

    ''' <summary>
    ''' The caller passes a where body without "where"; with Find_btn_Hide_Flag set, the search
    ''' panel and category tree are hidden and the grid fills the window.
    ''' </summary>
    Public Sub Set_Window_Findsql(ByVal Outform_in_Sqlstr As String, ByVal Find_btn_Hide_Flag As Boolean)
        If Find_btn_Hide_Flag Then
            Pan_find.Visible = False
            PanTv.Visible = False
            Splitter1.Visible = False
        End If
        Cur_Find_Type = "outform_in_sqlstr"
        Find_sp(Cur_Find_Type, Outform_in_Sqlstr)
    End Sub

    ''' <summary>
    ''' Builds the select from a where body chosen by Find_Type, sorts it by the main sort field and
    ''' the optional second one from the settings, and fills the grid through the CLass_Dgv steps.
    ''' </summary>
    Sub Find_sp(ByVal Find_Type As String, Optional ByVal Outform_in_Sqlstr As String = "")
        Dim strwhere As String = ""
        Dim reader As OleDbDataReader = Nothing
        Cursor = Cursors.WaitCursor
        Try
            Dim Sql As String = "select 产品编号,辅助编号1,辅助编号2,产品名称,规格型号,类别,单位,进货价,销售价,成本单价,数量 as 库存数量,库存上限,库存下限" &
                ",品牌,材质,产地,货架号,产品状态,其它属性,质检类别,供应商,单品重量,单位2,单位2_换算,外加工单价,图片路径,停用 from 产品信息"
            ' ToLower makes the type's case irrelevant. "tvlb", and any unknown value, filters by
            ' the tree.
            Select Case Find_Type.ToLower
                Case "sql"
                    strwhere = UC_find_windows_sp1.Get_SQLstr()
                Case "outform_in_sqlstr"
                    strwhere = Outform_in_Sqlstr
                Case Else
                    ' The selected category and all of its sub-categories are matched. With no
                    ' node selected there is no where clause, so every product is listed.
                    If TVLB.SelectedNode IsNot Nothing Then strwhere = " [类别] in (" & OC_Get_lb_Son(TVLB.SelectedNode.Text, Item_Type) & ")"
            End Select
            ' The where body is appended after " where ", so the caller's body must not start with
            ' "where".
            If strwhere <> "" Then Sql &= " where " & strwhere
            Dim Sort As String = LOC_Str_default_DOC_FIND_Sort_Main
            If Sort = "" Then Sort = "产品编号"
            ' Example: main sort "" and second sort "类别" give order by [产品编号],[类别].
            Sql &= " order by [" & Sort & "]" & IIf(LOC_Str_default_DOC_FIND_Sort_Sec <> "", ",[" & LOC_Str_default_DOC_FIND_Sort_Sec & "]", "")
            CNmain.RunSql(Sql, reader)

            ' The order matters: the reader fills a new table, then the select column and the sum
            ' row are added, and the table is bound last. The layout key matches the one
            ' frmDgvMenu and frmprndgv use.
            CLass_Dgv.T_Dt = New DataTable
            CLass_Dgv.T_SQLreader = reader
            CLass_Dgv.T_Dgv = DGV
            CLass_Dgv.T_Sumcol_Text = Sumcol_Text
            CLass_Dgv.T_Sumcol_hjcols = Sumcol_hjcols
            CLass_Dgv.T_Add_NO = True
            CLass_Dgv.T_RowHeadersVisible = True
            CLass_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            CLass_Dgv.OC_SQLreader_fill_DT()
            CLass_Dgv.OC_Dt_Add_Select()
            CLass_Dgv.OC_DT_Add_SumRow("", "", "", "")
            CLass_Dgv.OC_Dt_To_Dgv()
            ' The tick column shows only when the grid allows multi-select, i.e. in "多选" mode.
            DGV.Columns("选取").Visible = DGV.MultiSelect
            Set_DGV_YgQx(DGV, New String() {"进货价", "成本单价"}, New String() {"库存数量"})
        Catch ex As Exception
            MsgBox("查找产品出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The reader is closed after CLass_Dgv has read it, or after a failure.
            If Not IsNothing(reader) Then reader.Close()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub
    Private Sub DGV_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DGV.CellMouseClick
        DgvSelect.DgvSelect.DGV_CellMouseClick(DGV, sender, e)
    End Sub
    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DGV.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' The key is marked handled so the grid keeps its current row, which the select
                ' reads.
                e.Handled = True
                BtnSelect_sp_1_Click(Me, Nothing)
            Case Keys.Space
                DgvSelect.DgvSelect.DGV_KeyDown(DGV, sender, e)
        End Select
    End Sub
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = MouseButtons.Right Then proc_dgv_mouse_right(sender, e, MousePosition, "")
    End Sub

    '当前行与打勾行的产品编号；没有打勾时取当前行
    Private Function Selected_Spbh() As String()
        ' Blank codes and unset (DBNull) ticks are skipped. This only works when the grid has a 选取
        ' column.
        Dim L As New List(Of String)
        If DGV.Columns.Contains("选取") Then
            For Each r As DataGridViewRow In DGV.Rows
                If r.Cells("产品编号").Value.ToString <> "" AndAlso r.Cells("选取").Value IsNot DBNull.Value AndAlso CBool(r.Cells("选取").Value) Then L.Add(r.Cells("产品编号").Value.ToString)
            Next
        End If
        ' With nothing ticked, the current row counts alone; a blank current row gives an empty
        ' array.
        If L.Count = 0 AndAlso DGV.CurrentRow IsNot Nothing AndAlso DGV.CurrentRow.Cells("产品编号").Value.ToString <> "" Then L.Add(DGV.CurrentRow.Cells("产品编号").Value.ToString)
        Return L.ToArray
    End Function

    Private Sub BtnSelect_sp_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSelect_sp_1.Click, DGV.DoubleClick
        ' Double-click comes here too. In list mode it opens the product; in multi-select it takes
        ' the ticked rows; otherwise it takes the current row.
        If BtnSelect_sp_1.Visible = False And BtnSelect_sp_2.Visible = False Then Look_sp() : Exit Sub
        If BtnSelect_sp_2.Visible Then BtnSelect_sp_2_Click(sender, e) : Exit Sub
        If DGV.CurrentRow Is Nothing OrElse DGV.CurrentRow.Cells("产品编号").Value.ToString = "" Then
            MsgBox("请先选择表格中的产品！", MsgBoxStyle.Information) : Exit Sub
        End If
        Select_SP_2 = New String() {DGV.CurrentRow.Cells("产品编号").Value.ToString}
        ' Setting DialogResult closes the modal window.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnSelect_sp_2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSelect_sp_2.Click
        Select_SP_2 = Selected_Spbh()
        ' With nothing chosen the window stays open.
        If Select_SP_2.Length = 0 Then MsgBox("请先选择表格中的产品！", MsgBoxStyle.Information) : Exit Sub
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAdd.Click
        Dim SP As New Class_SP
        SP.OPEN_window_SP_Add()
        ' The tree is reloaded because a new product can bring a new category.
        OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
        Find_sp(Cur_Find_Type)
    End Sub

    Private Sub BtnLook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLook.Click
        Look_sp()
    End Sub
    Private Sub Look_sp()
        Dim SP As New Class_SP
        Dim Bh As String = ""
        ' With no current row the product window opens with an empty code.
        If DGV.CurrentRow IsNot Nothing Then Bh = DGV.CurrentRow.Cells("产品编号").Value.ToString
        SP.OPEN_window_SP_Look(Bh)
    End Sub

    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDel.Click
        Dim Bh() As String = Selected_Spbh()
        If Bh.Length = 0 Then MsgBox("您还没有选中产品，请点击表格选择产品", MsgBoxStyle.OkOnly) : Exit Sub
        If MsgBox("您确认要删除这 " & Bh.Length & " 个产品吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim SP As New Class_SP
        Cursor = Cursors.WaitCursor
        ' The list is refilled whether or not the delete succeeded.
        If SP.SP_Del(Bh) Then MsgBox("删除操作完成！", MsgBoxStyle.Information)
        Cursor = Cursors.Default
        Find_sp(Cur_Find_Type)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrn.Click
        Dim F As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品信息", "")
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        ' The print window's export button follows the 导出商品 permission, which is also the only way
        ' to export to Excel from this list.
        F.btnoutxls.Enabled = Mdl_相关函数_员工.OC_Check_Ygqx("导出商品", False, "")
        F.ShowDialog() : F.Dispose()
    End Sub

    Private Sub BtnPrnbq_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrnbq.Click
        If DgvSelect.DgvSelect.DgvSelect_row_proc(DGV, "产品", "产品编号", True) = False Then Exit Sub
        Prn_bq(DGV, "产品标签", "", False, LOC_Str_PrnFile_Cpbq)
    End Sub

    Private Sub BtnDgvSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDgvSet.Click
        Dim F As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        F.Left = MousePosition.X
        F.Top = MousePosition.Y
        F.ShowDialog()
        F.Dispose()
    End Sub

    Private Sub Btnclose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnclose.Click
        Close()
    End Sub

    Private Sub btntool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btntool.Click
        ContextMenuStrip_tool.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 表格式录入ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 表格式录入ToolStripMenuItem.Click
        Dim F As New frmdoc_table_input
        If F Is Nothing OrElse F.IsDisposed Then Exit Sub
        F.Show()
    End Sub

    Private Sub 批量更改类别ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 批量更改类别ToolStripMenuItem.Click
        If DgvSelect.DgvSelect.DgvSelect_row_proc(DGV, "产品", "产品编号", True) = False Then Exit Sub
        Dim F As New frmselect_lb
        If Not F.Set_Window_Work_State("产品") Then F.Dispose() : Exit Sub
        ' Only Cancel stops here; any other result goes on to the update.
        If F.ShowDialog() = DialogResult.Cancel Then Exit Sub
        For Each r As DataGridViewRow In DGV.Rows
            ' One update per grid row. & "" turns a Nothing value into "" before the quotes are
            ' doubled. The count reported is the grid's row count.
            CNmain.RunSql("update 产品信息 set 类别='" & Replace(F.cmblb.Text, "'", "''") & "' where 产品编号='" & Replace(r.Cells("产品编号").Value & "", "'", "''") & "'")
        Next
        MsgBox("操作完成！" & vbCrLf & "共有:" & DGV.Rows.Count & " 个产品被更改", MsgBoxStyle.Information)
        Find_sp(Cur_Find_Type)
    End Sub

    Private Sub 从excel文件导入ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 从excel文件导入ToolStripMenuItem.Click
        Dim SP As New Class_SP
        ' The tree is reloaded only when at least one product was imported.
        If SP.从文件导入商品("Excel", False) > 0 Then OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
    End Sub

    Private Sub 从mdb文件导入ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 从mdb文件导入ToolStripMenuItem.Click
        Dim SP As New Class_SP
        If SP.从文件导入商品("mdb", False) > 0 Then OC_Treeview_Load_lb(TVLB, Item_Type, Nothing)
    End Sub

    Private Sub 从excel文件导入组装关系ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 从excel文件导入组装关系ToolStripMenuItem.Click
        Dim SP As New Class_SP
        SP.In_cp_zzgx()
    End Sub

    Private Sub 导出为mdb文件ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 导出为mdb文件ToolStripMenuItem.Click
        If DgvSelect.DgvSelect.DgvSelect_row_proc(DGV, "产品", "产品编号", True) = False Then Exit Sub
        Dim L As New List(Of String)
        For Each r As DataGridViewRow In DGV.Rows
            ' Blank codes are left out, and an empty list is reported instead of being exported.
            If r.Cells("产品编号").Value.ToString <> "" Then L.Add(r.Cells("产品编号").Value.ToString)
        Next
        If L.Count = 0 Then MessageBox.Show("没有符合条件的产品需要导出！") : Exit Sub
        Dim SP As New Class_SP
        SP.导出商品到MDB(L.ToArray, True)
    End Sub

    Private Sub 导出为excel文件ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 导出为excel文件ToolStripMenuItem.Click
        ' The Excel export goes through the print window, whose export button is enabled by
        ' permission in BtnPrn_Click.
        BtnPrn_Click(Me, Nothing)
    End Sub
End Class
