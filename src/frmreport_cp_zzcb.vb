' Lists every product that has rows in 产品组装表, together with its product details, and works out an
' assembly cost and a stock value for each one. Find_sp expands each product's bill of materials
' through repeated Get_cp_zzqd calls. It then prices the resulting components with the price type
' picked in Cmbcbdj_name and binds Dt to DGV through CLass_Dgv. The level picked in cmblever
' decides whether only the direct components or the full tree down to the leaves gets priced.
' btnchgcbdj hands the selected products' computed costs to a frmyw_chtjd window opened in 新增
' state.
Imports lanrinia.MyProg

Public Class frmreport_cp_zzcb

    ''' <summary>
    ''' Find_sp configures this helper, and header clicks also go through it, so the same instance
    ''' must live as long as the form.
    ''' </summary>
    Private CLass_Dgv As New Class_SQLRD_DT_DGV
    ''' <summary>
    ''' Find_sp replaces this table on every search, so the grid only ever shows the latest run.
    ''' </summary>
    Private Dt As New DataTable


    Private Sub my_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Fill_Uc_Find_windows_Sp(UC_find_windows_sp1)
        Cmbcbdj_name.Items.Clear()
        ' The selected text is passed as is to Get_Sp_Dj as the price type for each component.
        Cmbcbdj_name.Items.Add("成本单价")
        Cmbcbdj_name.Items.Add("进货价")
        Cmbcbdj_name.Items.Add("最后进货价")
        Cmbcbdj_name.Items.Add("销售价")
        Cmbcbdj_name.Text = "成本单价"
        cmblever.Items.Clear()
        ' Find_sp compares cmblever.Text to the literal 只计算到第一级, so these item strings must stay
        ' identical to that check.
        cmblever.Items.Add("只计算到第一级")
        cmblever.Items.Add("计算到最后一级")
        cmblever.Text = "只计算到第一级"
    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        Dim Frm = New frmprndgv(DGV, Me.Get_Tab_Dgv_Name(), "产品组装成本", "")
        If Frm Is Nothing OrElse Frm.IsDisposed = True Then Exit Sub
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Call Find_sp()
    End Sub
    ''' <summary>
    ''' One worklist entry: a product code and its quantity needed for one unit of the top-level
    ''' product.
    ''' </summary>
    Structure ZZqdmx
        Dim cpbh As String
        Dim sl As Decimal
    End Structure
    ''' <summary>
    ''' Returns the direct components of cpbh with quantities scaled by sl, or Nothing when it has
    ''' none or the query fails; callers treat Nothing as a leaf.
    ''' </summary>
    Function Get_cp_zzqd(ByVal cpbh As String, ByVal sl As Decimal) As ZZqdmx()
        Dim ret_zz() As ZZqdmx = Nothing
        Dim Dr As System.Data.OleDb.OleDbDataReader = Nothing
        Try
            ' Single quotes in the code are doubled so they stay inside the SQL literal.
            Call CNmain.RunSql("select 组装产品编号,组装数量 from 产品组装表 where 产品编号='" & Replace(cpbh, "'", "''") & "'", Dr)
            If Dr.HasRows = False Then
                Get_cp_zzqd = Nothing
                Exit Function
            End If
            Dim i As Integer = -1
            While (Dr.Read())
                i = i + 1
                ReDim Preserve ret_zz(i)
                ret_zz(i).cpbh = Dr("组装产品编号")
                ' Component quantity is multiplied by the parent quantity, e.g. parent sl 2 and
                ' 组装数量 3 give 6.
                ret_zz(i).sl = sl * Dr("组装数量")
            End While
            Get_cp_zzqd = ret_zz
        Catch ex As Exception
            MessageBox.Show("得到产品组装清单失败！")
            Get_cp_zzqd = Nothing
        Finally
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If
        End Try
    End Function

    Public Sub Find_sp()
        Dim ZL_str As String = "", Dr As System.Data.OleDb.OleDbDataReader = Nothing, Drjmcz As System.Data.OleDb.OleDbDataReader = Nothing
        Dim sql As New Class_SP, CbdjName As String = "成本单价"
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Sqlstr As String = ""
            ZL_str = Me.UC_find_windows_sp1.Get_SQLstr
            Sqlstr = "select distinct 产品编号 from 产品组装表 "
            ' 组装成本, 库存数 and 金额 all start as copies of 数量; the first and last are overwritten per
            ' row below. The left join leaves the code empty for products missing from 产品信息.
            Sqlstr = "select cp.产品编号,产品名称,规格型号,单位,数量 as 组装成本,数量 as 库存数,数量 as 金额,库存下限,库存上限,销售价,其它属性,产品简介  from (" & Sqlstr & ") as zzcp left join 产品信息 as cp on zzcp.产品编号=cp.产品编号"
            ' The finder's condition is applied to 产品信息, then narrows the assembled products by
            ' code.
            If ZL_str <> "" Then Sqlstr = Sqlstr & " where zzcp.产品编号 in (select 产品编号 from 产品信息 where (" & ZL_str & "))"

            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            If Not IsNothing(Dr) Then Dr.Close()
            Call CNmain.RunSql(Sqlstr, Dr)
            Dt = New DataTable
            Dt.Load(Dr)

            Dim B_pd As Boolean, Zzqdmx(0) As ZZqdmx, zzcbak As Decimal, ZZqd() As ZZqdmx
            For i As Integer = 0 To Dt.Rows.Count - 1
                Dt.Rows(i)("产品编号") = OC_DbFiledVal_Ret_StrVal(Dt.Rows(i)("产品编号"))
                ' The worklist restarts as the product itself with quantity 1 before it is
                ' expanded.
                ReDim Zzqdmx(0)
                Zzqdmx(0).cpbh = Dt.Rows(i)("产品编号") : Zzqdmx(0).sl = 1
                If Zzqdmx(0).cpbh = "" Then Continue For
                zzcbak = 0

                Dim startJ As Integer = 0
ReCalc:
                ' A For loop reads its upper bound only once, so after components are appended the
                ' loop is restarted at j+1 to visit them. Example: A needs B×2 and C×3, and B
                ' needs D×4. The worklist [A] becomes [-,B2,C3], then [-,-,C3,D8], so the cost is
                ' price(C)×3+price(D)×8.
                For j = startJ To Zzqdmx.GetUpperBound(0)
                    ZZqd = Nothing
                    ZZqd = Me.Get_cp_zzqd(Zzqdmx(j).cpbh, Zzqdmx(j).sl)
                    If IsNothing(ZZqd) = True Then
                        If Me.cmblever.Text = "只计算到第一级" Then Exit For
                    Else
                        ' The expanded entry is kept but blanked with quantity 0, so it adds
                        ' nothing to the sum.
                        Zzqdmx(j).cpbh = ""
                        Zzqdmx(j).sl = 0
                        For K = 0 To ZZqd.GetUpperBound(0)
                            Dim countlg As Integer = Zzqdmx.GetUpperBound(0) + 1
                            ReDim Preserve Zzqdmx(countlg)
                            Zzqdmx(countlg) = ZZqd(K)
                        Next
                        ' In first-level mode only the product's direct components are priced. In
                        ' the example above that gives price(B)×2+price(C)×3.
                        If Me.cmblever.Text = "只计算到第一级" Then Exit For
                        '如果半路加入的在等于grid的最后一行,要重复走一遍
                        startJ = j + 1
                        GoTo ReCalc
                    End If
                Next j
                If Zzqdmx Is Nothing Then
                    zzcbak = 0
                Else
                    ' Each remaining entry adds its unit price, of the selected type, times its
                    ' accumulated quantity.
                    For j As Integer = 0 To Zzqdmx.GetUpperBound(0)
                        zzcbak = zzcbak + sql.Get_Sp_Dj(Zzqdmx(j).cpbh, Me.Cmbcbdj_name.Text) * Zzqdmx(j).sl
                    Next j
                End If
                Dt.Rows(i)("组装成本") = zzcbak
                ' 金额 is stock quantity times the computed assembly cost.
                Dt.Rows(i)("金额") = Dt.Rows(i)("库存数") * Dt.Rows(i)("组装成本")
            Next
            ' Rows with an empty code are removed from the end backwards, so RemoveAt never shifts
            ' rows not yet visited.
            For I As Integer = Dt.Rows.Count - 1 To 0 Step -1
                If Dt.Rows(I)("产品编号") = "" Then
                    Dt.Rows.RemoveAt(I)
                End If
            Next
            Me.CLass_Dgv.T_Dt = Me.Dt
            Me.CLass_Dgv.T_Dgv = Me.DGV
            Me.CLass_Dgv.T_Sumcol_Text = ""
            Me.CLass_Dgv.T_Sumcol_hjcols = New String() {}
            Me.CLass_Dgv.T_Add_NO = False
            Me.CLass_Dgv.T_RowHeadersVisible = True
            Me.CLass_Dgv.T_table_Name = Me.Get_Tab_Dgv_Name()
            ' The grid is rebuilt from Dt with no total row and no numbering column.
            Call Me.CLass_Dgv.OC_Dt_To_Dgv()

            ' Reapplied after every rebuild and again after the grid settings dialog, with the
            ' cost columns and 库存数 as arguments.
            Call Check_Qx()
        Catch ex As Exception
            MsgBox("统计出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
        Finally
            If IsNothing(Dr) = False Then
                Dr.Close()
            End If
            Me.Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        Call Set_DGV_YgQx(DGV, New String() {"组装成本", "金额"}, New String() {"库存数"})
    End Sub

    Private Sub DGV_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.ColumnHeaderMouseClick
        ' The column index is forwarded to CLass_Dgv, which holds the bound table.
        Call Me.CLass_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)

    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnDgvSet_Click(sender As Object, e As EventArgs) Handles BtnDgvSet.Click
        Dim Frm As frmDgvMenu

        Frm = New frmDgvMenu(Me, DGV, Me.Get_Tab_Dgv_Name(), Nothing, Nothing)
        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y
        Frm.ShowDialog() : Frm.Dispose()
        Call Check_Qx()
    End Sub
    Private Function Get_Tab_Dgv_Name() As String
        ' Form name and grid name joined by a dot; print, settings and binding all use this same
        ' key.
        Get_Tab_Dgv_Name = Me.Name & "." & DGV.Name
    End Function

    Private Sub btnlooksp_Click(sender As Object, e As EventArgs) Handles btnlooksp.Click, DGV.DoubleClick
        Call look_Doc()
    End Sub
    Private Sub look_Doc()

        If Me.DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information, Nothing) : Exit Sub

        Dim SPBH As String = ""
        SPBH = OC_DbFiledVal_Ret_StrVal(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)

        ' The code is normalized first, and nothing opens when it comes back empty.
        If SPBH = "" Then Exit Sub

        Dim cls As New Class_SP

        Call cls.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)


    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call proc_dgv_mouse_right(sender, e, MousePosition, "")
        End If
    End Sub
    Private Sub btnchgcbdj_Click(sender As Object, e As EventArgs) Handles btnchgcbdj.Click
        If MessageBox.Show("您是否要更改表格中选中的产品计算出的【组装成本】 作为产品的 【成本单价】?", "选择", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        Dim spbh_arr() As String = Nothing, k As Integer = 0, zzcb_Arr() As Decimal = Nothing
        ' Product codes and costs are collected into parallel arrays, one slot per selected row.
        For Each Dr As DataGridViewRow In DGV.Rows
            If Dr.Selected = True Then
                If k = 0 Then
                    ReDim spbh_arr(k), zzcb_Arr(k)
                Else
                    ReDim Preserve spbh_arr(k), zzcb_Arr(k)
                End If
                spbh_arr(k) = Dr.Cells("产品编号").Value.ToString
                ' The cost is read from the grid's displayed 组装成本 value, so it reflects the last
                ' Find_sp run.
                zzcb_Arr(k) = OC_DbFiledVal_Ret_DecimalVal(Dr.Cells("组装成本").Value.ToString)
                k = k + 1
            End If
        Next
        If k = 0 Then MsgBox("请先选择表格中的产品！", MsgBoxStyle.Information, Nothing) : Exit Sub

        Dim Fr As frmyw_chtjd = New frmyw_chtjd(True)

        If Fr Is Nothing OrElse Fr.IsDisposed = True Then Exit Sub

        ' If the window cannot enter 新增 state it is disposed and nothing is imported.
        If Fr.Set_Window_Work_State("新增") = False Then
            Fr.Dispose() : Exit Sub
        End If
        Fr.Show()

        Dim Cfg As Class_MyInData = New Class_MyInData
        ReDim Cfg.IN_spbh(spbh_arr.GetUpperBound(0))
        ReDim Cfg.IN_DJ(spbh_arr.GetUpperBound(0))
        ReDim Cfg.IN_Sou_Text(spbh_arr.GetUpperBound(0))
        ' IN_Rec_num receives the upper bound, which is one less than the number of selected rows.
        Cfg.IN_Rec_num = spbh_arr.GetUpperBound(0)
        Cfg.IN_spbh = spbh_arr
        Cfg.IN_DJ = zzcb_Arr
        ' The product codes also serve as the source text for each imported line.
        Cfg.IN_Sou_Text = spbh_arr

        ' The window is already shown before the rows are imported into it starting at row 0.
        Call Fr.导入增加行(0, Cfg, False)
    End Sub
End Class
