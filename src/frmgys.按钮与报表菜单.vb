' Event handlers for a supplier maintenance form: they add, change or delete the supplier shown in
' the fields, pick one through a search dialog, move focus between fields on key presses, and open
' report or settlement forms preset to the supplier number in Txtbh. Add and change first copy the
' fields through Write_xx_To_gys and then call Gys. On success they set Chg_Add_Del_Flag. Each of
' these handlers sets Disa_Focus_Flag in Finally, so focusmove_up ignores the next KeyUp. Find_sp
' queries purchase receipts for this supplier within the date range and passes the reader to
' Class_SQLRD_DT_DGV, which fills a table, appends a total row and binds it to DGV.
Partial Public Class frmgys
    Inherits System.Windows.Forms.Form

    Private Sub BtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdd.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Write_xx_To_gys()
            ' A False result from Gys_Add ends the handler without clearing the form, so the user
            ' can correct the entries and try again.
            If Gys.Gys_Add("新增") = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The number is saved before Clear_Val runs, so OC_Bh_Add_1 derives the next number
            ' from the record just saved rather than from the form after it has been cleared.
            Dim str_bh As String = Txtbh.Text
            If ChkSave_xx.Checked = False Then Clear_Val()
            If Chkbh_Add_1.Checked Then Txtbh.Text = MyProg.Mdl_公共子程序.OC_Bh_Add_1(str_bh)
            Txtbh.Focus()
            Me.Cursor = Cursors.Default
            ' Set only on the success path; a failed add or an exception leaves the flag as it
            ' was.
            Chg_Add_Del_Flag = True

        Catch ex As Exception
            MsgBox("新增供应商出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = Cursors.Default
            Txtbh.Focus()
            ' focusmove_up clears this flag and returns on the next KeyUp, so the first key
            ' release after the button action is not treated as navigation.
            Disa_Focus_Flag = True
        End Try

    End Sub
    Private Sub BtnChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChg.Click

        Try
            ' LbSou_bh holds the number of the loaded supplier; if it is empty, nothing has been
            ' loaded to change.
            If LbSou_bh.Text = "" Then
                MsgBox("您还没有选择要修改的供应商！", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' When Txtbh differs from the loaded number, the change renumbers the supplier, so the
            ' user must confirm it first.
            If LbSou_bh.Text <> Txtbh.Text Then
                If MessageBox.Show("您确认要更将原编号:" & _
                                    LbSou_bh.Text & _
                                    " 变更为新编号:" & Txtbh.Text & _
                                    " 吗？", "提示", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Txtbh.Focus()
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            Write_xx_To_gys()
            ' The original number and name are passed so Gys_Chg can find the existing record even
            ' if Txtbh now holds a new number.
            If Gys.Gys_Chg(LbSou_bh.Text, LbSou_mc.Text) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
            Clear_Val()
            Chg_Add_Del_Flag = True

        Catch ex As Exception
            MsgBox("修改供应商出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = Cursors.Default
            Txtbh.Focus()
            Disa_Focus_Flag = True
        End Try
    End Sub
    Private Sub BtnSelect_bh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_bh.Click

        Dim frm As New frmgys_Find
        ' If the search form cannot enter single-select mode, it is disposed and no dialog is
        ' shown.
        If frm.Set_Window_Work_State("单选") = False Then frm.Dispose() : Exit Sub

        ' The search is pre-filtered on the number if one is typed, otherwise on the name; single
        ' quotes are doubled so the text stays a valid SQL literal.
        If Txtbh.Text <> "" Then
            frm.Visible = True : frm.Set_Window_Findsql("[供应商编号] like '%" & Txtbh.Text.Replace("'", "''") & "%'", False) : frm.Visible = False
        ElseIf TxtMc.Text <> "" Then
            frm.Visible = True : frm.Set_Window_Findsql("[供应商] like '%" & TxtMc.Text.Replace("'", "''") & "%'", False) : frm.Visible = False
        End If
        frm.WindowState = FormWindowState.Normal

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Only the first selected number is loaded.
            Load_gysxx(frm.Select_gys_2(0), False)
        End If
        frm.Dispose()

    End Sub

    Private Sub focusmove_up(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDh.KeyUp, Txtbh.KeyUp, TxtMc.KeyUp, Txtemail.KeyUp, TxtSj.KeyUp, TxtDz.KeyUp, Txthttp.KeyUp, txtsh.KeyUp, CmbKhh1.KeyUp, Txtzh1.KeyUp, cmbkhh2.KeyUp, txtzh2.KeyUp, cmbkhh4.KeyUp, txtzh4.KeyUp, cmbkhh3.KeyUp, txtzh3.KeyUp, TxtLxr1.KeyUp, Txtcz.KeyUp, Txtyb.KeyUp, txtzje.KeyUp, txtfkqx.KeyUp, cmbxydj.KeyUp, cmbjyfw.KeyUp, cmbfhfs.KeyUp, cmbjsfs.KeyUp, CmbLb.KeyUp, chkstop.KeyUp, txtqq.KeyUp

        ' Swallows exactly one KeyUp after a button handler, then returns to normal navigation.
        If Disa_Focus_Flag Then Disa_Focus_Flag = False : Exit Sub

        ' Proc_Cmb_Key classifies the key as "up", "down" or something else; only those two values
        ' lead to any action here.
        Dim type As String = MyProg.Mdl_公共子程序.Proc_Cmb_Key(Me, sender, e)
        If type = "up" Then
            If sender.Name.ToUpper = Txtbh.Name.ToUpper Then
                Txtbh.Focus()
            End If
        ElseIf type = "down" Then
            If sender.Name.ToUpper = Txtbh.Name.ToUpper Then
                ' The typed number is normalised and then loaded, so entering an existing number
                ' fills the rest of the form before focus moves on.
                Txtbh.Text = MyProg.Mdl_公共子程序.OC_Str_Rules(Txtbh.Text)
                Load_gysxx(Txtbh.Text, False)
                TxtMc.Focus()
            ElseIf sender.Name.ToUpper = TxtMc.Name.ToUpper Then
                CmbLb.Focus()
            ElseIf sender.Name.ToUpper = txtzje.Name.ToUpper Then
                ' If both buttons are visible and enabled, BtnChg ends up focused because its
                ' Focus call comes second.
                If BtnAdd.Visible And BtnAdd.Enabled Then BtnAdd.Focus()
                If BtnChg.Visible And BtnChg.Enabled Then BtnChg.Focus()
            ElseIf sender.Name.ToUpper = txtfkqx.Name.ToUpper Then
                ' With txtzje disabled, focus goes to Panbtn and then forward to the next tab-stop
                ' control, wrapping if needed.
                If txtzje.Enabled Then txtzje.Focus() Else Panbtn.Focus() : SelectNextControl(Panbtn, True, True, True, True)
            ElseIf sender.Name.ToUpper = chkstop.Name.ToUpper Then
                cmbjsfs.Focus()
            End If
        End If
    End Sub

    Private Sub BtnCls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCls.Click
        Clear_Val()
    End Sub

    Private Sub BtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDel.Click

        Try
            ' Only one number is passed to Gys_Del, which takes an array; the form is cleared only
            ' if it returns True.
            If Txtbh.Text = "" Then MsgBox("请先选取一个供应商！") : Exit Sub
            If MsgBox("您确认要删除供应商:" & Txtbh.Text & "吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            If Gys.Gys_Del(New String() {Txtbh.Text}) Then
                MsgBox("供应商已被删除！")
                Clear_Val()
                Chg_Add_Del_Flag = True
            End If
        Catch ex As Exception
            MsgBox("删除供应商出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = Cursors.Default
            Txtbh.Focus()
            Disa_Focus_Flag = True
        End Try
    End Sub



    Private Sub txtzje_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtzje.LostFocus
        ' Read-only totals are left exactly as loaded.
        If txtzje.ReadOnly = True Then Exit Sub

        ' Non-numeric input becomes zero, and numeric input is reformatted with LOA_Str_dj_xsd.
        ' txtzqk then receives the same formatted text.
        If Not IsNumeric(txtzje.Text) Then
            txtzje.Text = 0.ToString(LOA_Str_dj_xsd)
        Else
            txtzje.Text = CDec(txtzje.Text).ToString(LOA_Str_dj_xsd)
        End If
        txtzqk.Text = txtzje.Text

    End Sub

    Private Sub txtzje_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtzje.TextChanged
        ' Keeps txtzqk in step while typing; the reformatting in LostFocus also passes through
        ' here.
        txtzqk.Text = txtzje.Text
    End Sub


    Private Sub btnGet_spbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGet_spbh.Click
        ' The new number depends on the category chosen in CmbLb.
        Txtbh.Text = Gys.Get_gys_New_gysbh(CmbLb.Text)
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        MyProg.Mdl_公共子程序.Show_Help("供应商信息")
    End Sub



    Private Sub BtnReport_gysyfzb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReport_gysyfzb.Click
        ' Each report menu handler follows the same pattern: require a number, show the report
        ' form, set its supplier to Txtbh and run its query.
        If Txtbh.Text = "" Then MessageBox.Show("供应商编号为空，请先录入！") : Exit Sub

        Dim Frm_yfzb As New frmreport_gysyfzb
        If Frm_yfzb Is Nothing OrElse Frm_yfzb.IsDisposed Then Exit Sub
        Frm_yfzb.Show()

        Frm_yfzb.Uc_Gys1.SetBh(Txtbh.Text)
        Frm_yfzb.Find_sp()
    End Sub

    Private Sub MnuReport_Fkd_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReport_Fkd_Find.Click
        If Txtbh.Text = "" Then MessageBox.Show("供应商编号为空，请先录入！") : Exit Sub

        Dim Frm_yfzb As New frmyw_fkd_find
        If Frm_yfzb Is Nothing OrElse Frm_yfzb.IsDisposed Then Exit Sub
        Frm_yfzb.Show()

        Frm_yfzb.Uc_Gys1.SetBh(Txtbh.Text)
        Frm_yfzb.Find_sp()
    End Sub


    Private Sub MnuReport_Gysghhz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReport_Gysghhz.Click
        If Txtbh.Text = "" Then MessageBox.Show("供应商编号为空，请先录入！") : Exit Sub

        Dim Frm_yfzb As New frmreport_gysghhzb
        If Frm_yfzb Is Nothing OrElse Frm_yfzb.IsDisposed Then Exit Sub
        Frm_yfzb.Show()

        Frm_yfzb.Uc_Gys1.SetBh(Txtbh.Text)
        Frm_yfzb.Find_sp()
    End Sub

    Private Sub MnuReport_cpcghzb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReport_cpcghzb.Click
        If Txtbh.Text = "" Then MessageBox.Show("供应商编号为空，请先录入！") : Exit Sub

        Dim Frm_yfzb As New frmreport_spcghzb
        If Frm_yfzb Is Nothing OrElse Frm_yfzb.IsDisposed Then Exit Sub
        Frm_yfzb.Show()

        Frm_yfzb.Uc_Gys1.SetBh(Txtbh.Text)
        Frm_yfzb.Find_sp()
    End Sub

    Private Sub BtnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReport.Click
        ' The report menu opens at the current mouse position.
        MnuReport.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        ' The key Me.Name & "." & DGV.Name matches the T_table_Name used in Find_sp, so printing
        ' and loading share the same grid settings key.
        Dim FRM_PRNDGV As New frmprndgv(DGV, Me.Name & "." & DGV.Name, "产品采购明细表", "")
        If FRM_PRNDGV Is Nothing OrElse FRM_PRNDGV.IsDisposed Then Exit Sub
        FRM_PRNDGV.ShowDialog() : FRM_PRNDGV.Dispose()
    End Sub

    Private Sub BtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        Find_sp()
    End Sub

    Public Sub Find_sp()

        If Txtbh.Text = "" Then MessageBox.Show("请先选择一个供应商！") : Exit Sub

        ' Unbinding first leaves the grid empty if the query below fails.
        DGV.DataSource = Nothing
        Dim Sumcol_text As String = "产品编号"
        ' The quantity and amount columns are totalled in the sum row, and the product number
        ' column is passed as its text column.
        Dim sumcols() As String = New String() {"数量", "金额"}

        Dim SQLReader As OleDb.OleDbDataReader = Nothing '数据集
        Dim T_Dt As New DataTable
        Dim Class_sqlrd_dt_dgv As New Class_SQLRD_DT_DGV
        Dim rd_fldarr_new As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try
            Prompt_Proc_Disp("软件正在处理，请稍等。。。")

            Dim cmdtext As String = "select mx.日期,mx.单位名称 as 供应商名称,mx.单据编号,mx.产品编号,[产品信息].[产品名称],[产品信息].[规格型号],[产品信息].[类别],[产品信息].[单位],mx.数量,mx.单价,mx.金额,mx.仓库 "
            ' The left join keeps every movement row even when the product is missing from the
            ' product table; those product columns are then empty.
            cmdtext += " from  库存动态表" & " as mx" & "  left join 产品信息  on mx.产品编号=产品信息.产品编号"
            ' BETWEEN includes both ends of the range set by DTPrq1 and DTPrq2.
            cmdtext += " where [日期] between ###" & DTPrq1.Value.ToString(OC_format_DateTime) & "### and ###" & DTPrq2.Value.ToString(OC_format_DateTime) & "###"
            cmdtext += " and mx.单位编号 ='" & Txtbh.Text.Replace("'", "''") & "'"
            ' Only movements of the purchase-receipt business type are listed.
            cmdtext += " and mx.业务类型 in ('采购入库单')"
            cmdtext += " order by mx.日期,mx.单据编号 "
            CNmain.RunSql(cmdtext.ToString, SQLReader)

            T_Dt = New DataTable
            Class_sqlrd_dt_dgv.T_Dt = T_Dt
            Class_sqlrd_dt_dgv.T_SQLreader = SQLReader
            Class_sqlrd_dt_dgv.T_Dgv = DGV
            Class_sqlrd_dt_dgv.T_Sumcol_Text = Sumcol_text
            Class_sqlrd_dt_dgv.T_Sumcol_hjcols = sumcols
            Class_sqlrd_dt_dgv.T_Add_NO = True
            Class_sqlrd_dt_dgv.T_RowHeadersVisible = False
            Class_sqlrd_dt_dgv.T_table_Name = Me.Name & "." & DGV.Name
            ' Order matters: the table is filled from the reader, the total row is appended to the
            ' filled rows, and only then is it bound to DGV.
            Class_sqlrd_dt_dgv.OC_SQLreader_fill_DT()
            Class_sqlrd_dt_dgv.OC_DT_Add_SumRow("", "", "", "")
            Class_sqlrd_dt_dgv.OC_Dt_To_Dgv()
            ' Check_Qx runs after each bind, so it applies to the newly created columns.
            Me.Check_Qx()

        Catch ex As Exception
            ' Exit Sub still runs the Finally block, so the reader is closed and the prompt is
            ' closed a second time.
            Prompt_Proc_Close() : MsgBox("报表出错！" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical) : Exit Sub
        Finally
            ' SQLReader stays Nothing if RunSql fails before assigning it, so this check avoids
            ' closing a reader that does not exist.
            If Not IsNothing(SQLReader) Then SQLReader.Close()
            Me.Cursor = Cursors.Default
            Prompt_Proc_Close()
        End Try
    End Sub

    Private Sub Check_Qx()
        MyProg.Mdl_公共子程序.Set_DGV_YgQx(DGV, Nothing, Nothing)
    End Sub

    Private Sub 表格设置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表格设置ToolStripMenuItem.Click

        ' The grid settings dialog opens at the cursor and is disposed when it closes.
        Dim FRM As New frmDgvMenu(Me, DGV, "", Nothing, Nothing)
        FRM.Left = MousePosition.X
        FRM.Top = MousePosition.Y
        FRM.ShowDialog()
        FRM.Dispose()
    End Sub

    Private Sub 供应商结算ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 供应商结算ToolStripMenuItem.Click
        If Txtbh.Text = "" Then MessageBox.Show("供应商编号为空，请先录入！") : Exit Sub

        ' Unlike the report handlers, this only presets the supplier and does not run a query.
        Dim Frm_yfzb As New frmyw_yfkd(True)
        If Frm_yfzb Is Nothing OrElse Frm_yfzb.IsDisposed Then Exit Sub
        Frm_yfzb.Show()

        Frm_yfzb.Uc_Gys1.SetBh(Txtbh.Text)
    End Sub

    Private Sub btnselecthkjsfs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselecthkjsfs.Click
        Dim re As String = MyProg.Mdl_公共子程序.Select_info("结算方式")
        ' An empty selection leaves the current payment method unchanged; the three pickers below
        ' follow the same rule.
        If re = "" Then Exit Sub
        cmbjsfs.Text = re
    End Sub

    Private Sub btnselectfhfs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselectfhfs.Click
        Dim re As String = MyProg.Mdl_公共子程序.Select_info("发货方式")
        If re = "" Then Exit Sub
        cmbfhfs.Text = re
    End Sub


    Private Sub btnselectjyfw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselectjyfw.Click
        Dim re As String = MyProg.Mdl_公共子程序.Select_info("经营范围")
        If re = "" Then Exit Sub
        cmbjyfw.Text = re
    End Sub

    Private Sub btnselectxydj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselectxydj.Click
        Dim re As String = MyProg.Mdl_公共子程序.Select_info("信用等级")
        If re = "" Then Exit Sub
        cmbxydj.Text = re
    End Sub
End Class
