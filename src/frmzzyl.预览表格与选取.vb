' Builds the material-preview grid from the per-product entries in Temp_Table_YyZZS, and handles
' that grid's tick-box selection and right-click menu. Disp_DGVkcyl reads each product's record
' from the product table and fills a row of the shared Dt table with stock, demand, availability,
' shortage and below-minimum figures, each also converted to the second unit. It then drops the
' rows that the option checkboxes filter out, writes totals into lbhj and binds Dt to DGVkcyl. The
' other handlers change the 选取 column of the bound rows or pass menu actions to shared grid
' helpers, so they act on whatever Disp_DGVkcyl last bound.
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports System.Windows.Forms
Imports lanrinia.MyProg
Imports lanrinia.MyYgxx
Partial Public Class frmzzyl
    Inherits System.Windows.Forms.Form

    Private Sub Disp_DGVkcyl()
        DGVkcyl_init()

        ' arr_cp collects every non-blank product code from DGVCP. arr_cpn holds the last index
        ' and starts at -1, so the first ReDim makes a one-element array; if DGVCP has no coded
        ' rows, arr_cp stays Nothing.
        Dim arr_cp() As String = Nothing
        Dim arr_cpn As Integer = -1
        Dim YWDJ As Class_Ywdj_Table
        For Each rowtmp As DataGridViewRow In Me.DGVCP.Rows
            If rowtmp.Cells("产品编号").Value.ToString = "" Then Continue For
            arr_cpn = arr_cpn + 1
            ReDim Preserve arr_cp(arr_cpn)
            arr_cp(arr_cpn) = rowtmp.Cells("产品编号").Value.ToString
        Next
        YWDJ = New Class_Ywdj_Table
        Dim rd As OleDbDataReader = Nothing
        Dim zzyxs_flag As Boolean
        Dim drow As DataRow
        Dim row_to_delete As Integer
        Dim cprow As Integer

        For cprow = 0 To UBound(Temp_Table_YyZZS)
            zzyxs_flag = False

            SqlStr = YWDJ.Get_Select_fields
            ' Single quotes in the code are doubled so the value stays inside the SQL string
            ' literal.
            SqlStr = SqlStr & " from 产品信息 where 产品编号='" & Replace(Temp_Table_YyZZS(cprow).cpbh, "'", "''") & "'"
            ' The previous product's reader is closed before RunSql opens a new one.
            If Not IsNothing(rd) Then rd.Close()
            CNmain.RunSql(SqlStr, rd)
            ' A missing product stops the loop. Rows already added stay in Dt, later products are
            ' skipped, and the filtering and totals below still run on what was built.
            If Not rd.HasRows Then
                MessageBox.Show("不能找到产品信息:" & Temp_Table_YyZZS(cprow).cpbh & "'")
                Exit For

            End If
            rd.Read()

            drow = Dt.NewRow
            YWDJ.filed_SP_Datarow_ADD(Dt, drow, rd)
            ' 成品 comes from checking this code against the DGVCP codes in arr_cp; it drives the
            ' display exception and the exclusion from totals below.
            drow("成品") = Check_arr_samp_strval(arr_cp, Temp_Table_YyZZS(cprow).cpbh)
            drow("组装") = rd("组装")
            drow("供应商") = rd("供应商")
            drow("仓库库存数") = SP.Get_SP_KCSL_MultCkNmae(Temp_Table_YyZZS(cprow).cpbh, Me.txtck.Text, 0)
            ' With chknoxql ticked, the previous demand counts as 0 here and again in low_val.
            drow("上期需求") = IIf(Me.chknoxql.Checked, 0, OC_DbFiledVal_Ret_DecimalVal(rd("需求数")))
            drow("本次需求") = Temp_Table_YyZZS(cprow).yyzzsl
            drow("组装可用") = Temp_Table_YyZZS(cprow).hjzzsl
            ' chkyl_level clears zz_flag in the shared array itself, so the entry stays cleared
            ' for any later use of Temp_Table_YyZZS.
            If Me.chkyl_level.Checked Then Temp_Table_YyZZS(cprow).zz_flag = False
            ' Shortage is set only when this run needs the item: flagged entries get 0, others
            ' take qqs when it is not negative, and otherwise 欠缺量 is left unassigned. zzyxs_flag
            ' records that qqs was used.
            If Temp_Table_YyZZS(cprow).zz_flag Then
                If drow("本次需求") <> 0 Then
                    drow("欠缺量") = 0
                    zzyxs_flag = False
                End If
            ElseIf Temp_Table_YyZZS(cprow).qqs >= 0 And drow("本次需求") <> 0 Then
                drow("欠缺量") = Temp_Table_YyZZS(cprow).qqs
                zzyxs_flag = True
            End If
            ' low_val is the stock left after demand: stock, minus previous demand unless chknoxql
            ' is ticked, minus 组装可用 normally or 本次需求 when the shortage came from qqs.
            Dim low_val As Decimal = Decimal.Zero
            If Me.chknoxql.Checked Then
                If Not zzyxs_flag Then
                    low_val = drow("仓库库存数") - drow("组装可用")
                Else
                    low_val = drow("仓库库存数") - drow("本次需求")
                End If
            Else
                If Not zzyxs_flag Then
                    low_val = drow("仓库库存数") - OC_DbFiledVal_Ret_DecimalVal(rd("需求数")) - drow("组装可用")
                Else
                    low_val = drow("仓库库存数") - OC_DbFiledVal_Ret_DecimalVal(rd("需求数")) - drow("本次需求")
                End If
            End If
            ' Example: stock 100, 需求数 20, 组装可用 30 and no shortage give low_val 50; with 库存下限 80
            ' the row shows 30 below the minimum, and with 库存下限 40 it shows 0.
            drow("低于下限") = IIf(low_val >= OC_DbFiledVal_Ret_DecimalVal(rd("库存下限")), 0, OC_DbFiledVal_Ret_DecimalVal(rd("库存下限")) - low_val)
            ' Each quantity is also converted to the second unit using the row's 单位2 and 单位2_换算.
            drow("仓库库存数2") = Cmp_DwSL_To_Dw2SL(drow("产品编号"), drow("仓库库存数"), drow("单位2"), drow("单位2_换算"))
            drow("上期需求2") = Cmp_DwSL_To_Dw2SL(drow("产品编号"), drow("上期需求"), drow("单位2"), drow("单位2_换算"))
            drow("本次需求2") = Cmp_DwSL_To_Dw2SL(drow("产品编号"), drow("本次需求"), drow("单位2"), drow("单位2_换算"))
            drow("组装可用2") = Cmp_DwSL_To_Dw2SL(drow("产品编号"), drow("组装可用"), drow("单位2"), drow("单位2_换算"))
            drow("欠缺量2") = Cmp_DwSL_To_Dw2SL(drow("产品编号"), OC_DbFiledVal_Ret_DecimalVal(drow("欠缺量")), drow("单位2"), drow("单位2_换算"))
            drow("低于下限2") = Cmp_DwSL_To_Dw2SL(drow("产品编号"), drow("低于下限"), drow("单位2"), drow("单位2_换算"))
            drow("进出仓库名称") = ""
            Dt.Rows.Add(drow)
        Next
        If Not IsNothing(rd) Then rd.Close()
        Dim cpbh As String
        Dim zzzl_flag As Boolean
        Dim sqxq As Decimal
        Dim kcsl As Decimal
        Dim zzhy As Decimal
        Dim bcxq As Decimal
        Dim repche As Decimal
        Dim cpzzhy As Boolean
        ' Rows to hide get a blank 产品编号 here and are removed in the next loop, so the collection
        ' is not changed while it is being enumerated.
        For Each drow In Dt.Rows
            cpbh = drow("产品编号").ToString
            zzzl_flag = drow("组装")
            sqxq = OC_DbFiledVal_Ret_DecimalVal(drow("上期需求"))
            kcsl = OC_DbFiledVal_Ret_DecimalVal(drow("仓库库存数"))
            zzhy = OC_DbFiledVal_Ret_DecimalVal(drow("组装可用"))
            bcxq = OC_DbFiledVal_Ret_DecimalVal(drow("本次需求"))
            repche = OC_DbFiledVal_Ret_DecimalVal(drow("欠缺量"))
            cpzzhy = drow("成品")
            ' An assembled item with nothing available and no shortage is hidden, unless
            ' chkDispCPQD is ticked and the row is one of the DGVCP products.
            If zzzl_flag And zzhy = 0 And repche = 0 Then
                If Me.chkDispCPQD.Checked Then
                    If Not cpzzhy Then drow("产品编号") = ""
                Else
                    drow("产品编号") = ""
                End If
            End If
            ' A non-assembled item with no demand, availability or shortage is hidden in every
            ' case.
            If Not zzzl_flag And bcxq = 0 And zzhy = 0 And repche = 0 Then
                drow("产品编号") = ""
            End If
            ' chkOnlyDispQQCP also hides assembled items without a positive shortage, with the
            ' same chkDispCPQD exception.
            If Me.chkOnlyDispQQCP.Checked Then
                If zzzl_flag And repche <= 0 Then
                    If Me.chkDispCPQD.Checked Then
                        If Not cpzzhy Then drow("产品编号") = ""
                    Else
                        drow("产品编号") = ""
                    End If

                End If

            End If

        Next

        ' Deletion runs from the end, so RemoveAt does not shift rows that have not been checked
        ' yet.
        For row_to_delete = Dt.Rows.Count - 1 To 0 Step -1
            If Dt.Rows(row_to_delete)("产品编号").ToString = "" Then Dt.Rows.RemoveAt(row_to_delete)

        Next


        ' These VB locals start at zero. The loop sums only rows whose 成品 is False, so products
        ' listed in DGVCP are shown but not totalled.
        Dim templbhj2, baizzkyh, kctmpbegin, yyzzs, zzzl_qq, qq, bczzyysl As Decimal

        For cprow = Dt.Rows.Count - 1 To 0 Step -1
            If Dt.Rows(cprow)("成品") = False Then
                templbhj2 = templbhj2 + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("上期需求"))
                kctmpbegin = kctmpbegin + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("仓库库存数"))
                baizzkyh = baizzkyh + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("组装可用"))
                yyzzs = yyzzs + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("本次需求"))
                ' Amounts are quantity times 成本单价 per row; for example, 本次需求 5 at 成本单价 2.5 adds
                ' 12.5.
                bczzyysl = bczzyysl + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("本次需求")) * OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("成本单价"))
                zzzl_qq = zzzl_qq + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("欠缺量"))
                qq = qq + OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("欠缺量")) * OC_DbFiledVal_Ret_DecimalVal(Dt.Rows(cprow)("成本单价"))
            End If
        Next
        Me.lbhj.Text = "合计："
        Me.lbhj.Text = Me.lbhj.Text & vbCrLf & vbCrLf & "仓库库存数：" & kctmpbegin.ToString(OC_format_Num)
        Me.lbhj.Text = Me.lbhj.Text & vbCrLf & vbCrLf & "上期需求：" & templbhj2.ToString(OC_format_Num)
        Me.lbhj.Text = Me.lbhj.Text & vbCrLf & vbCrLf & "本次需求：" & yyzzs.ToString(OC_format_Num)
        ' The amount is shown only when OC_Check_Ygqx grants 查看进货价; otherwise five asterisks take
        ' its place.
        Me.lbhj.Text += vbCrLf & vbCrLf & "本次需求金额：" & IIf(OC_Check_Ygqx("查看进货价", False, ""), bczzyysl.ToString(LOA_Str_dj_xsd), "*****")

        Me.lbhj.Text = Me.lbhj.Text & vbCrLf & vbCrLf & "组装可用：" & baizzkyh.ToString(OC_format_Num)
        Me.lbhj.Text = Me.lbhj.Text & vbCrLf & vbCrLf & "欠缺量：" & zzzl_qq.ToString(OC_format_Num)
        Me.lbhj.Text += vbCrLf & vbCrLf & "欠缺量金额：" & IIf(OC_Check_Ygqx("查看进货价", False, ""), qq.ToString(LOA_Str_dj_xsd), "*****")

        ' Every remaining row starts unticked before it is bound.
        For Each drowtmp As DataRow In Dt.Rows
            drowtmp("选取") = False
        Next
        Me.DGVkcyl.DataSource = Dt
        Call Class_Dgv.OC_Dgv_XH_rewrite() '重新修改序号

    End Sub

    Private Sub DGVkcyl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGVkcyl.MouseUp
        ' A right-click opens ContextMenuStrip_sp at the cursor's screen position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip_sp.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
    Private Sub DGVkcyl_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGVkcyl.ColumnHeaderMouseClick
        ' Header clicks on 选取 are ignored; clicks on all other headers go to Class_Dgv.
        If Me.DGVkcyl.Columns(e.ColumnIndex).Name = "选取" Then
            Exit Sub
        End If
        Call Class_Dgv.DGVColumnHeaderMouseClick(e.ColumnIndex)
    End Sub

    Private Sub DGVkcyl_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGVkcyl.CellMouseClick
        ' Clicks on row or column headers (index -1) are ignored, and only 选取 cells toggle.
        If e.ColumnIndex = -1 Then
            Exit Sub

        End If
        If e.RowIndex = -1 Then
            Exit Sub

        End If
        If Not Me.DGVkcyl.Columns(e.ColumnIndex).Name = "选取" Then
            Exit Sub

        End If
        ' A DBNull tick cell is set to True rather than negated.
        If IsDBNull(Me.DGVkcyl.Rows(e.RowIndex).Cells("选取").Value) Then
            Me.DGVkcyl.Rows(e.RowIndex).Cells("选取").Value = True

        Else
            Me.DGVkcyl.Rows(e.RowIndex).Cells("选取").Value = Not Me.DGVkcyl.Rows(e.RowIndex).Cells("选取").Value

        End If
    End Sub

    Private Sub 选取所有行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选取所有行ToolStripMenuItem1.Click
        Dim row As Integer
        For row = 0 To Me.DGVkcyl.Rows.Count - 1
            Me.DGVkcyl.Rows(row).Cells("选取").Value = True
        Next
    End Sub

    Private Sub 反向选取ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反向选取所有行ToolStripMenuItem.Click
        Dim row As Integer
        For row = 0 To Me.DGVkcyl.Rows.Count - 1
            ' Empty or DBNull cells count as unticked and become True; all other cells are
            ' negated.
            If Me.DGVkcyl.Rows(row).Cells("选取").Value Is Nothing Or Me.DGVkcyl.Rows(row).Cells("选取").Value Is DBNull.Value Then
                Me.DGVkcyl.Rows(row).Cells("选取").Value = True
            Else
                Me.DGVkcyl.Rows(row).Cells("选取").Value = Not Me.DGVkcyl.Rows(row).Cells("选取").Value

            End If

        Next
    End Sub

    Private Sub 取消所有选取ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消所有行的选取ToolStripMenuItem.Click
        Dim row As Integer
        For row = 0 To Me.DGVkcyl.Rows.Count - 1
            Me.DGVkcyl.Rows(row).Cells("选取").Value = False

        Next

    End Sub

    Private Sub 复制产品编号ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看商品ToolStripMenuItem.Click, 复制产品编号ToolStripMenuItem.Click, 复制产品名称ToolStripMenuItem.Click
        ' The clicked item's Name picks the action passed to DGV_Mouse_Right; selecttype stays
        ' empty if the sender matches none of them.
        Dim selecttype As String = ""
        Select Case CType(sender, ToolStripMenuItem).Name

            Case 查看商品ToolStripMenuItem.Name
                selecttype = "查看商品"

            Case 复制产品编号ToolStripMenuItem.Name
                selecttype = "复制产品编号"

            Case 复制产品名称ToolStripMenuItem.Name
                selecttype = "复制产品名称"

        End Select
        Call DGV_Mouse_Right(Me.DGVkcyl, selecttype)
    End Sub

    Private Sub 选中当前选中行置为选取状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选中当前选中行置为选取状态ToolStripMenuItem.Click
        If Me.DGVkcyl.SelectedRows Is Nothing Then Exit Sub

        ' Only the highlighted rows are ticked; the ticks on other rows are kept.
        For Each tmprw As DataGridViewRow In Me.DGVkcyl.SelectedRows
            tmprw.Cells("选取").Value = True

        Next

    End Sub

    Private Sub 取消当前选中行的选取状态ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消当前选中行的选取状态ToolStripMenuItem.Click
        If Me.DGVkcyl.SelectedRows Is Nothing Then Exit Sub

        ' Only the highlighted rows are unticked; other rows keep their state.
        For Each tmprw As DataGridViewRow In Me.DGVkcyl.SelectedRows
            tmprw.Cells("选取").Value = False

        Next

    End Sub

End Class
