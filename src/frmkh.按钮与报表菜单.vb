' Handles the customer form's buttons, Enter/arrow navigation and report menu. Add and change
' first copy every input into Kh.Khxx through Write_xx_To_kh, then call Kh.KH_Add or Kh.KH_Chg;
' delete passes the code to Kh.KH_Del. Each of the three sets Chg_Add_Del_Flag only on success,
' and in its Finally refocuses Txtbh and raises Disa_Focus_Flag, which focusmove_up consumes to
' skip one key release. Report items open other forms filtered to the code in Txtbh. Find_sp fills
' DGV with this customer's sales-out lines for the chosen dates, adds profit columns and a totals
' row, then hides restricted columns through Check_Qx.
Imports lanrinia.MyProg
Imports System.Data.OleDb
Partial Public Class frmkh
    Inherits Form

    ''' <summary>
    ''' Copies the whole form into Kh.Khxx; it must run before KH_Add or KH_Chg, since those are
    ''' called with no field values of their own.
    ''' </summary>
    Private Sub Write_xx_To_kh()
        Kh.Khxx.Khbh = Mdl_公共子程序.OC_Str_Rules(Txtbh.Text)
        Kh.Khxx.Khmc = Mdl_公共子程序.OC_Str_Rules(TxtMc.Text)
        Kh.Khxx.Lb = Mdl_公共子程序.OC_Str_Rules(CmbLb.Text)
        Kh.Khxx.Dh = Mdl_公共子程序.OC_Str_Rules(TxtDh.Text)
        Kh.Khxx.Sj = Mdl_公共子程序.OC_Str_Rules(TxtSj.Text)
        Kh.Khxx.Cz = Mdl_公共子程序.OC_Str_Rules(Txtcz.Text)


        Kh.Khxx.Email = Mdl_公共子程序.OC_Str_Rules(Txtemail.Text)
        Kh.Khxx.Http = Mdl_公共子程序.OC_Str_Rules(Txthttp.Text)
        Kh.Khxx.qq = Mdl_公共子程序.OC_Str_Rules(txtqq.Text)
        Kh.Khxx.Yb = Mdl_公共子程序.OC_Str_Rules(Txtyb.Text)
        Kh.Khxx.Dz = Mdl_公共子程序.OC_Str_Rules(TxtDz.Text)
        Kh.Khxx.pq_gb = txtpq_gb.Text
        Kh.Khxx.pq_sf = txtpq_sf.Text
        Kh.Khxx.pq_dq = txtpq_dq.Text

        ' Controls numbered 1 to 4 map to Khh0 to Khh3, and the Zh boxes below follow the same
        ' offset.
        Kh.Khxx.Khh0 = Mdl_公共子程序.OC_Str_Rules(CmbKhh1.Text)
        Kh.Khxx.Khh1 = Mdl_公共子程序.OC_Str_Rules(cmbkhh2.Text)
        Kh.Khxx.Khh2 = Mdl_公共子程序.OC_Str_Rules(cmbkhh3.Text)
        Kh.Khxx.Khh3 = Mdl_公共子程序.OC_Str_Rules(cmbkhh4.Text)

        Kh.Khxx.Zh0 = Mdl_公共子程序.OC_Str_Rules(Txtzh1.Text)
        Kh.Khxx.Zh1 = Mdl_公共子程序.OC_Str_Rules(txtzh2.Text)
        Kh.Khxx.Zh2 = Mdl_公共子程序.OC_Str_Rules(txtzh3.Text)
        Kh.Khxx.Zh3 = Mdl_公共子程序.OC_Str_Rules(txtzh4.Text)

        Kh.Khxx.Sh = Mdl_公共子程序.OC_Str_Rules(txtsh.Text)
        Kh.Khxx.Bz = txtbz.Text
        Kh.Khxx.Jsfs = Mdl_公共子程序.OC_Str_Rules(cmbjsfs.Text)
        Kh.Khxx.Fhfs = Mdl_公共子程序.OC_Str_Rules(cmbfhfs.Text)
        Kh.Khxx.Jyfw = Mdl_公共子程序.OC_Str_Rules(cmbjyfw.Text)
        Kh.Khxx.Xydj = Mdl_公共子程序.OC_Str_Rules(cmbxydj.Text)

        ' Non-numeric totals are stored as 0 rather than raising, so a blank box saves as zero.
        If IsNumeric(txtzje.Text) Then
            Kh.Khxx.Zje = CDec(txtzje.Text)
        Else
            Kh.Khxx.Zje = 0
        End If
        If IsNumeric(txtzsk.Text) Then
            Kh.Khxx.Zsk = CDec(txtzsk.Text)
        Else
            Kh.Khxx.Zsk = 0
        End If
        If IsNumeric(txtzqk.Text) Then
            Kh.Khxx.Zqk = CDec(txtzqk.Text)
        Else
            Kh.Khxx.Zqk = 0
        End If

        ' CInt accepts a fraction and rounds it to even, so "12.5" stores 12 and "13.5" stores 14;
        ' text that cannot convert falls to 0 in the Catch.
        Try
            Kh.Khxx.Qkqx = CInt(txtqkqx.Text)
        Catch ex As Exception
            Kh.Khxx.Qkqx = 0
        End Try
        Try
            Kh.Khxx.Qksx = CDec(txtqksx.Text)
        Catch ex As Exception
            Kh.Khxx.Qksx = 0
        End Try
        Kh.Khxx.Stop_Flag = chkstop.Checked

        ' Contact boxes 1 to 3 fill Lxr(0) to Lxr(2).
        Kh.Khxx.Lxr(0).Xm = Mdl_公共子程序.OC_Str_Rules(TxtLxr1.Text)
        Kh.Khxx.Lxr(0).Zw = Mdl_公共子程序.OC_Str_Rules(txtzw1.Text)
        Kh.Khxx.Lxr(0).Dh = Mdl_公共子程序.OC_Str_Rules(txtdh1.Text)
        Kh.Khxx.Lxr(0).Sj = Mdl_公共子程序.OC_Str_Rules(txtsj1.Text)

        Kh.Khxx.Lxr(0).Qq = Mdl_公共子程序.OC_Str_Rules(txtqq1.Text)
        Kh.Khxx.Lxr(0).Email = Mdl_公共子程序.OC_Str_Rules(txtemail1.Text)

        Kh.Khxx.Lxr(1).Xm = Mdl_公共子程序.OC_Str_Rules(TxtLxr2.Text)
        Kh.Khxx.Lxr(1).Zw = Mdl_公共子程序.OC_Str_Rules(txtzw2.Text)
        Kh.Khxx.Lxr(1).Dh = Mdl_公共子程序.OC_Str_Rules(txtdh2.Text)
        Kh.Khxx.Lxr(1).Sj = Mdl_公共子程序.OC_Str_Rules(txtsj2.Text)

        Kh.Khxx.Lxr(1).Qq = Mdl_公共子程序.OC_Str_Rules(txtqq2.Text)
        Kh.Khxx.Lxr(1).Email = Mdl_公共子程序.OC_Str_Rules(txtemail2.Text)

        Kh.Khxx.Lxr(2).Xm = Mdl_公共子程序.OC_Str_Rules(TxtLxr3.Text)
        Kh.Khxx.Lxr(2).Zw = Mdl_公共子程序.OC_Str_Rules(txtzw3.Text)
        Kh.Khxx.Lxr(2).Dh = Mdl_公共子程序.OC_Str_Rules(txtdh3.Text)
        Kh.Khxx.Lxr(2).Sj = Mdl_公共子程序.OC_Str_Rules(txtsj3.Text)

        Kh.Khxx.Lxr(2).Qq = Mdl_公共子程序.OC_Str_Rules(txtqq3.Text)
        Kh.Khxx.Lxr(2).Email = Mdl_公共子程序.OC_Str_Rules(txtemail3.Text)

    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        Try
            Cursor = Cursors.WaitCursor
            Write_xx_To_kh()
            ' A False result aborts the add; Exit Sub inside Try still runs the Finally, so focus
            ' and Disa_Focus_Flag are set either way.
            If Kh.KH_Add("新增") = False Then Cursor = Cursors.Default : Exit Sub
            ' The saved code is captured before Clear_Val can reset Txtbh, so the optional
            ' increment works from the code that was just added.
            Dim s_bh As String = Txtbh.Text
            If ChkSave_xx.Checked = False Then Clear_Val()
            If Chkbh_Add_1.Checked = True Then Txtbh.Text = Mdl_公共子程序.OC_Bh_Add_1(s_bh)
            Txtbh.Focus()
            Cursor = Cursors.Default
            Chg_Add_Del_Flag = True
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
            Txtbh.Focus()
            Disa_Focus_Flag = True
        End Try

    End Sub

    Private Sub BtnChg_Click(sender As Object, e As EventArgs) Handles BtnChg.Click
        Try
            ' LbSou_bh holds the code of the loaded customer; with none loaded there is nothing to
            ' change.
            If LbSou_bh.Text = "" Then MsgBox("您还没有选择要修改的客户！", MsgBoxStyle.Information) : Exit Sub
            ' A differing Txtbh means the edit renames the customer code, so the user must confirm
            ' before anything is written.
            If LbSou_bh.Text <> Txtbh.Text Then
                If MessageBox.Show("您确认要更将原编号:" & LbSou_bh.Text & " 变更为新编号:" & Txtbh.Text & " 吗？", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Txtbh.Focus() : Exit Sub
                End If
            End If
            Cursor = Cursors.WaitCursor

            Write_xx_To_kh()
            ' The original code and name from the labels identify the record, while Kh.Khxx
            ' carries the new values, including any new code.
            If Kh.KH_Chg(LbSou_bh.Text, LbSou_mc.Text) = False Then Cursor = Cursors.Default : Exit Sub
            Cursor = Cursors.Default
            Clear_Val()
            Chg_Add_Del_Flag = True
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
            Txtbh.Focus()
            Disa_Focus_Flag = True
        End Try
    End Sub

    Private Sub BtnSelect_bh_Click(sender As Object, e As EventArgs) Handles BtnSelect_bh.Click
        Dim frm As New frmkh_Find
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        If frm.Set_Window_Work_State("单选") = False Then frm.Dispose() : Exit Sub

        frm.WindowState = FormWindowState.Normal

        ' The picker is prefiltered by code if one is typed, otherwise by name, with a
        ' contains-match and single quotes doubled for the SQL literal.
        If Txtbh.Text <> "" Then
            frm.Visible = True
            frm.Set_Window_Findsql("[客户编号] like '%" & Replace(Txtbh.Text, "'", "''") & "%'", False)
            ' The form is hidden again because ShowDialog throws on a form that is already
            ' visible.
            frm.Visible = False
        ElseIf TxtMc.Text <> "" Then
            frm.Visible = True
            frm.Set_Window_Findsql("[客户] like '%" & Replace(TxtMc.Text, "'", "''") & "%'", False)
            frm.Visible = False
        End If

        If frm.ShowDialog() = DialogResult.OK Then
            ' The chosen customer's code is read from the current row's 客户编号 cell and loaded into
            ' this form.
            Load_Khxx(frm.DGV.Rows(frm.DGV.CurrentRow.Index).Cells("客户编号").Value.ToString, False)
        End If
        frm.Dispose()
    End Sub

    Private Sub focusmove_up(sender As Object, e As KeyEventArgs) Handles TxtDh.KeyUp, Txtbh.KeyUp, TxtMc.KeyUp, Txtemail.KeyUp, TxtSj.KeyUp, TxtDz.KeyUp, Txthttp.KeyUp, txtsh.KeyUp, CmbKhh1.KeyUp, Txtzh1.KeyUp, cmbkhh2.KeyUp, txtzh2.KeyUp, cmbkhh4.KeyUp, txtzh4.KeyUp, cmbkhh3.KeyUp, txtzh3.KeyUp, TxtLxr1.KeyUp, Txtcz.KeyUp, Txtyb.KeyUp, txtqksx.KeyUp, txtzje.KeyUp, txtqkqx.KeyUp, cmbxydj.KeyUp, cmbjyfw.KeyUp, cmbfhfs.KeyUp, cmbjsfs.KeyUp, CmbLb.KeyUp, chkstop.KeyUp, txtqq.KeyUp
        ' Swallows exactly one key release after a button action, so the key that finished that
        ' action is not also taken as navigation.
        If Disa_Focus_Flag = True Then Disa_Focus_Flag = False : Exit Sub
        Dim str As String
        ' Only "up" and "down" results are acted on; any other value leaves focus handling to
        ' Proc_Cmb_Key.
        str = Mdl_公共子程序.Proc_Cmb_Key(Me, sender, e)
        If str = "up" Then
            Dim OBjStr = sender.Name.ToUpper
            If OBjStr = Txtbh.Name.ToUpper Then
                Txtbh.Focus()
            End If

        End If
        If str = "down" Then
            Dim OBjStr = sender.Name.ToUpper
            If OBjStr = Txtbh.Name.ToUpper Then
                ' Leaving the code box downward normalizes the code and loads that customer before
                ' moving to the name box.
                Txtbh.Text = Mdl_公共子程序.OC_Str_Rules(Txtbh.Text)
                Load_Khxx(Txtbh.Text, False)
                TxtMc.Focus() : Exit Sub
            End If
            If OBjStr = TxtMc.Name.ToUpper Then
                CmbLb.Focus() : Exit Sub
            End If

            ' txtzje is the last field, so focus jumps to the button panel and SelectNextControl
            ' moves forward from it, tab stops only, into nested controls, wrapping around.
            If OBjStr = txtzje.Name.ToUpper Then
                PanBtn.Focus()
                Me.SelectNextControl(PanBtn, True, True, True, True)
                Exit Sub
            End If
            ' txtqksx goes to txtzje only when that box is enabled; otherwise it skips straight to
            ' the button panel.
            If OBjStr = txtqksx.Name.ToUpper Then
                If txtzje.Enabled = True Then
                    txtzje.Focus()
                Else
                    PanBtn.Focus()
                    Me.SelectNextControl(PanBtn, True, True, True, True)
                End If
                Exit Sub
            End If
            If OBjStr = chkstop.Name.ToUpper Then
                cmbjsfs.Focus() : Exit Sub
            End If

        End If
    End Sub

    Private Sub BtnCls_Click(sender As Object, e As EventArgs) Handles BtnCls.Click
        Clear_Val()
    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        Try
            If Txtbh.Text = "" Then MsgBox("请先选取一个客户！") : Exit Sub
            If MsgBox("您确认要删除客户:" & Txtbh.Text & "吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' KH_Del takes an array of codes, so the single code is wrapped in a one-element
            ' array.
            Dim arr_BH(0) As String
            arr_BH(0) = Txtbh.Text
            ' The form is cleared and the flag raised only when KH_Del reports success.
            If Kh.KH_Del(arr_BH) Then : MsgBox("客户已被删除！"): Clear_Val() : Chg_Add_Del_Flag = True : End If
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
            Txtbh.Focus()
            Disa_Focus_Flag = True
        End Try
    End Sub

    Private Sub txtzje_LostFocus(sender As Object, e As EventArgs) Handles txtzje.LostFocus
        ' A read-only box is left as is, so a disabled total is not rewritten on focus loss.
        If txtzje.ReadOnly = True Then Exit Sub
        If IsNumeric(txtzje.Text) = False Then
            ' Invalid input becomes 0 in the LOA_Str_dj_xsd format; valid input is reformatted the
            ' same way, and the result is copied to txtzqk.
            txtzje.Text = 0.ToString(LOA_Str_dj_xsd)
        Else
            txtzje.Text = CDec(txtzje.Text).ToString(LOA_Str_dj_xsd)
        End If
        txtzqk.Text = txtzje.Text

    End Sub

    Private Sub txtzje_TextChanged(sender As Object, e As EventArgs) Handles txtzje.TextChanged
        ' Keeps txtzqk mirroring txtzje on every edit, including the reformat made on focus loss.
        txtzqk.Text = txtzje.Text
    End Sub

    Private Sub btnGet_spbh_Click(sender As Object, e As EventArgs) Handles btnGet_spbh.Click
        ' Overwrites any typed code with the one Get_KH_New_khbh returns for the selected
        ' category.
        Txtbh.Text = Kh.Get_KH_New_khbh(CmbLb.Text)

    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("客户信息")
    End Sub


    ''' <summary>
    ''' Each report item requires a code, then shows the report form before setting its customer and
    ''' running its query, so the form is loaded when SetBh and Find_sp run.
    ''' </summary>
    Private Sub MnuReport_khyszb_Click(sender As Object, e As EventArgs) Handles MnuReport_khyszb.Click
        If Txtbh.Text = "" Then MessageBox.Show("客户编号为空，请先录入！") : Exit Sub
        Dim frm As New frmreport_khyszb
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.Show()
        frm.Uc_kh1.SetBh(Txtbh.Text)
        frm.Find_sp()
    End Sub

    Private Sub MnuReport_skd_Find_Click(sender As Object, e As EventArgs) Handles MnuReport_Skd_Find.Click
        If Txtbh.Text = "" Then MessageBox.Show("客户编号为空，请先录入！") : Exit Sub
        Dim frm As New frmyw_skd_find
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.Show()
        frm.Uc_kh1.SetBh(Txtbh.Text)
        frm.Find_sp()

    End Sub

    Private Sub MnuReport_SpSaleHz_Click(sender As Object, e As EventArgs) Handles MnuReport_SpSaleHz.Click
        If Txtbh.Text = "" Then MessageBox.Show("客户编号为空，请先录入！") : Exit Sub
        Dim frm As New frmreport_spxshzb
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.Show()
        frm.Uc_kh1.SetBh(Txtbh.Text)
        frm.Find_sp()
    End Sub

    Private Sub MnuReport_khjehz_Click(sender As Object, e As EventArgs) Handles MnuReport_Khjehz.Click
        If Txtbh.Text = "" Then MessageBox.Show("客户编号为空，请先录入！") : Exit Sub
        Dim frm As New frmreport_khxshzb
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.Show()
        frm.Uc_kh1.SetBh(Txtbh.Text)
        frm.Find_sp()
    End Sub

    Private Sub BtnReport_Click(sender As Object, e As EventArgs) Handles BtnReport.Click
        ' Opens the report menu at the cursor's screen position.
        MnuReport.Show(MousePosition.X, MousePosition.Y)

    End Sub

    Private Sub BtnPrn_Click(sender As Object, e As EventArgs) Handles BtnPrn.Click
        ' The key Me.Name & "." & DGV.Name matches the table name Find_sp gives the grid helper.
        Dim frm As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品销售明细表", "")
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    ''' <summary>
    ''' Public so it can be triggered from outside as well as by BtnFind.
    ''' </summary>
    Public Sub Find_sp()
        If Txtbh.Text = "" Then MessageBox.Show("请先选择一个客户！") : Exit Sub
        DGV.DataSource = Nothing
        Dim sumcol_text As String = "产品编号"
        Dim Sumcol_hjcols() As String = {"数量", "销售金额", "销售成本", "销售毛利"}
        Dim rd As OleDbDataReader = Nothing
        Dim dt As New DataTable
        Dim rdto_Dt As New Class_SQLRD_DT_DGV
        Dim wherestr As String = ""
        Cursor = Cursors.WaitCursor
        Try
            Call Prompt_Proc_Disp("软件正在处理，请稍等。。。")
            Dim sql As String
            ' Amount, quantity and cost are negated so sales-out rows show as positive: a stored
            ' quantity of -3 displays as 3.
            sql = "select  mx.日期,mx.单位名称 as 客户名称,mx.单据编号,mx.产品编号,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],mx.数量*-1 as 数量,mx.单价,mx.金额*-1 as 销售金额,mx.仓库,mx.成本金额*-1 as 销售成本"
            sql &= " from  库存动态表 as mx  left join 产品信息  on mx.产品编号=产品信息.产品编号"
            sql &= " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            sql &= " and mx.单位编号 ='" & Replace(Txtbh.Text, "'", "''") & "'"
            ' Only movement rows of type 销售出库单 for this customer code within the two pickers'
            ' dates are read.
            sql &= " and 业务类型 in ('销售出库单')"

            Dim Oc_Read As String = sql
            Oc_Read &= " order by mx.日期,mx.单据编号 "

            Call CNmain.RunSql(Oc_Read, rd)
            dt = New DataTable
            dt.Load(rd)
            ' 序号 is inserted as the first column; profit and rate are appended and filled in the
            ' loop below.
            dt.Columns.Add("序号", GetType(Integer)).SetOrdinal(0)
            dt.Columns.Add("销售毛利", GetType(Decimal))
            dt.Columns.Add("毛利率", GetType(Decimal))
            Dim day_num As Integer = CInt(DateAndTime.DateDiff(DateInterval.Day, DTPrq1.Value, DTPrq2.Value) + 1)
            For frv As Integer = 0 To dt.Rows.Count - 1
                dt.Rows(frv)("序号") = frv + 1
                ' Profit is sales amount minus cost, e.g. 100 − 70 = 30; a DBNull in either field
                ' throws, and the Catch reports it.
                dt.Rows(frv)("销售毛利") = dt.Rows(frv)("销售金额") - dt.Rows(frv)("销售成本")
                dt.Rows(frv)("毛利率") = Mdl_公共子程序.Cmp_Mll(CDec(dt.Rows(frv)("销售金额")), CDec(dt.Rows(frv)("销售毛利")))

            Next
            ' Hands the table, target grid, label column and the four summed columns to the
            ' helper, which appends the totals row and binds the grid.
            rdto_Dt.T_Dt = dt : rdto_Dt.T_Dgv = DGV : rdto_Dt.T_Sumcol_Text = sumcol_text : rdto_Dt.T_Sumcol_hjcols = Sumcol_hjcols
            rdto_Dt.T_Add_NO = True : rdto_Dt.T_RowHeadersVisible = False
            rdto_Dt.T_table_Name = Me.Name & "." & DGV.Name
            rdto_Dt.OC_DT_Add_SumRow("", "", "", "")

            rdto_Dt.OC_Dt_To_Dgv()
            ' The last grid row's margin rate is recomputed from its summed amount and profit,
            ' because per-row rates cannot be added like the columns in Sumcol_hjcols.
            DGV.Rows(DGV.Rows.Count - 1).Cells("毛利率").Value = Mdl_公共子程序.Cmp_Mll(DGV.Rows(DGV.Rows.Count - 1).Cells("销售金额").Value, DGV.Rows(DGV.Rows.Count - 1).Cells("销售毛利").Value)
            ' The general setting runs first with no lists; Check_Qx then applies the
            ' hidden-column list.
            Mdl_公共子程序.Set_DGV_YgQx(DGV, Nothing, Nothing)
            Check_Qx()

        Catch ex As Exception
            ' The progress prompt is closed before the error box so it does not stay over it; the
            ' Finally closes it again.
            Call Prompt_Proc_Close()
            MsgBox("报表出错！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' rd stays Nothing if RunSql failed before assigning it, so it is closed only when
            ' set.
            If IsNothing(rd) = False Then rd.Close()
            Cursor = Cursors.Default
            Call Prompt_Proc_Close()
        End Try

    End Sub


    Private Sub Check_Qx()
        ' Cost, profit and margin rate are the columns passed as the hidden list.
        Dim col_NO_hidden() As String = {"销售成本", "销售毛利", "毛利率"}
        Dim yl As String() = {}

        Mdl_公共子程序.Set_DGV_YgQx(DGV, col_NO_hidden, yl)
    End Sub

    Private Sub 表格设置ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 表格设置ToolStripMenuItem.Click
        ' The grid settings dialog opens at the mouse position.
        Dim setmenu As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        setmenu.Left = MousePosition.X
        setmenu.Top = MousePosition.Y
        setmenu.ShowDialog()
        setmenu.Dispose()
    End Sub


    Private Sub 收款单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 收款单ToolStripMenuItem.Click
        If Txtbh.Text = "" Then MessageBox.Show("客户编号为空，请先录入！") : Exit Sub
        ' Unlike the report items, this form gets the customer code but no query is run.
        Dim frm As New frmyw_yskd(True)
        If frm Is Nothing OrElse frm.IsDisposed = True Then Exit Sub
        frm.Show()
        frm.Uc_kh1.SetBh(Txtbh.Text)

    End Sub

    Private Sub btnselecthkjsfs_Click(sender As Object, e As EventArgs) Handles btnselecthkjsfs.Click
        Dim sel_str As String = Mdl_公共子程序.Select_info("结算方式")
        ' An empty selection leaves the current settlement method unchanged.
        If sel_str <> "" Then
            cmbjsfs.Text = sel_str
        End If

    End Sub
End Class
