' Loads, prints, saves, checks, voids and un-voids a single production task document (业务类型
' '生产任务单') on this form. Load_Dj reads the header row and then the detail rows from 业务单据 and
' 业务单据明细 into the form controls and DGV, and sets the audit and void flags (Sou_Dj_Sh_Flag,
' Dj_Sh_Flag, Dj_ZF_Flag) that later drive locking and printing. Prn_Dj builds a four-table
' DataSet from the controls and DGV and hands it to a FastReport report. BtnSave_Click runs
' Check_Save before Save_dj. Dj_ZF and Dj_CXZF change the void state inside one database
' transaction, undoing or redoing the audit first when the document is audited.
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.Fastreport_Prn
Partial Public Class frmyw_scrwd
    Inherits System.Windows.Forms.Form

#Region "右键菜单相关"
    ''' <summary>
    ''' The And evaluates both operands, so the menu opens only on a right click while BtnEdit is
    ''' enabled.
    ''' </summary>
    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        '右键菜单出现
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            ' When BtnEdit is hidden, only the 查看产品 item stays visible. The else branch makes
            ' every item visible again, because the same menu is reused and may still hold items
            ' hidden by an earlier click.
            If BtnEdit.Visible = False Then
                For Each menuitem As ToolStripItem In ContextMenuStrip_Edit.Items
                    If menuitem.Name <> 查看产品ToolStripMenuItem.Name Then menuitem.Visible = False '新增和编辑状态下右键菜单不可见
                Next
            Else
                For Each menuitem As ToolStripItem In ContextMenuStrip_Edit.Items
                    menuitem.Visible = True
                Next
            End If
            ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
#End Region

#Region "打开单据"
    '装入单据
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        ' A Nothing number is turned into "" so that both cases return False before any database
        ' work.
        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then Return False
        ' The grid is initialised only the first time, when it has no DataSource yet.
        If IsNothing(DGV.DataSource) Then Dgv_init()
        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim RowIdx As Integer = -1
        Try
            ' Single quotes in the number are doubled so the value stays inside the SQL string
            ' literal.
            SqlStr = "select 单据编号,单位编号,已审核,作废,日期,交货日期,单据备注,合计数量,生产状态,经手人,制单人,单据状态,状态更新日期,推送给业务,推送接收日期,推送备注,审核日期,审核人,作废日期,作废人,订单单据编号 from 业务单据 where 业务类型='生产任务单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(rs) Then rs.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlStr, rs)
            If Not rs.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !") : Return False
            End If
            ' Only the first matching header row is read. The reader used here comes from the
            ' RunSql call above.
            rs.Read()
            Sou_djbh = rs("单据编号")
            TxtDjbh.Text = Sou_djbh
            Uc_kh1.SetBh(rs("单位编号").ToString)
            ' Dates are assigned straight from the fields. A value the DateTimePicker cannot take
            ' raises an error and ends in the Catch below.
            DTPrq.Value = rs("日期")
            DTPJhrq.Value = rs("交货日期")
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(rs("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(rs("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(rs("制单人"))
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计数量")).ToString(OC_format_Num)
            cmbSc_State.Text = OC_DbFiledVal_Ret_StrVal(rs("单据状态"))
            Sou_Dj_Sh_Flag = rs("已审核")
            Sou_Dj_ZF_Flag = rs("作废")
            ' The Sou_ copies keep the state as loaded, while Dj_Sh_Flag and Dj_ZF_Flag are the
            ' working flags used later, for example by Prn_Dj.
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            txtxsdddh.Text = OC_DbFiledVal_Ret_StrVal(rs("订单单据编号"))
            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(rs("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(rs("推送备注"))
            ' Audit and push details are shown only for audited documents. The void panel sits
            ' inside this block, so it is shown only when the document is both audited and voided.
            If Dj_Sh_Flag = True Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(rs("状态更新日期"))
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(rs("推送接收日期"))
                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(rs("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(rs("审核人"))
                If Dj_ZF_Flag = True Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(rs("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(rs("作废日期"))
                End If
                ' Each date label is reformatted with OC_format_Date only when its text parses as
                ' a date, so empty text is left unchanged.
                If IsDate(lbDj_Staterq.Text) Then
                    lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                End If
                If IsDate(lbrecrq.Text) Then
                    lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)
                End If
                If IsDate(lbshrq.Text) Then
                    lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                End If
                If IsDate(lbzfrq.Text) Then
                    lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
                End If
            End If


            ' The last-but-one argument is True only when the document is not audited. A False
            ' result aborts the load, although the Finally block still runs.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("生产任务单", Djbh, DGV, True, Sou_Dj_Sh_Flag = False, "") = False Then Return False

            SqlStr = "select 单据编号,产品编号,数量,备注,已入库数量  from 业务单据明细 where 业务类型='生产任务单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(rs) Then rs.Close()
            Mdl_数据库相关.CNmain.RunSql(SqlStr, rs)
            ' RowIdx starts at -1, so the first detail row goes to grid row 0, the second to row
            ' 1, and so on. The order follows the detail id because of the order by id.
            While rs.Read

                RowIdx += 1
                ' The customer number comes from Uc_kh1, which was set from the header before this
                ' point.
                DGV.YwDjTable.Add_row(DGV, rs("产品编号"), RowIdx, "生产任务单", Uc_kh1.GetBh)
                DGV.Rows(RowIdx).Cells("数量").Value = rs("数量")
                DGV.Rows(RowIdx).Cells("备注").Value = rs("备注")
                DGV.Rows(RowIdx).Cells("已生产入库数").Value = rs("已入库数量")
                '设置数量与库存的比较差
                Re_Cmp_RowVal(RowIdx, "数量")

            End While
            ' Pictures are loaded for this document number, and then the picture list is bound to
            ' the number shown in TxtDjbh.
            ywdj_pic.load_ywdj_pic("生产任务单", Djbh, Me.UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            lbdispic_text()

            ' A voided document is locked in full, after the grid has been filled.
            If Dj_ZF_Flag = True Then Lock_All() '锁定全部
            lbalready_llck.Visible = MyDJ.Mdl_金额_收款单_付款单.Get_scrwd_already_llck_Flag(TxtDjbh.Text)
            lbalready_scrk.Visible = MyDJ.Mdl_金额_收款单_付款单.Get_scrwd_already_scrk_Flag(TxtDjbh.Text)
            Load_dgvcg(TxtDjbh.Text)
            Load_dgvwjg(TxtDjbh.Text)
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            ' This runs on every exit from the Try block, including the early Return False calls,
            ' so the reader is closed and the totals are recalculated even when the load fails
            ' partway.
            If Not IsNothing(rs) Then rs.Close()
            Re_Cmp_HjVal()
        End Try
    End Function

#End Region
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled = True And BtnSave.Visible = True Then
            ' Called with no arguments, Prn_Dj takes the interactive path and shows its print
            ' dialog.
            Prn_Dj()
        Else
            Prn_Dj()
        End If

    End Sub

#Region "单据打印"
    ''' <summary>
    ''' There are three modes. With no printer and no edit flag, a dialog lets the user pick the
    ''' template, printer, copies and preview. With _Edit_Flag, _FrxFilename opens in the designer.
    ''' With a printer name, the default template prints to that printer without any dialog.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim frm As frmprndj = Nothing
        Dim rpt As FastReport.Report = Nothing
        Try
            frm = New frmprndj(DGV, LOC_Str_PrnFile_Scrwd, "生产任务单") '传入打印文件名
            ' Outside the interactive mode the dialog form is disposed and set to Nothing. The
            ' code that reads frm later runs only in the interactive mode.
            If _Edit_Flag = False And _PrinterName = "" Then
                ' Cancelling leaves through Exit Sub, and the Finally block still disposes frm.
                If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                If frm.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                frm.Dispose()
                frm = Nothing
            End If
            ' RegisterData exposes these four tables to the report under the names 公司信息, 客户信息,
            ' 单据汇总 and 明细记录.
            Dim ds As New DataSet
            Dim dtgs As New DataTable
            dtgs.TableName = "公司信息"
            ds.Tables.Add(dtgs)
            Dim dtkh As New DataTable
            dtkh.TableName = "客户信息"
            ds.Tables.Add(dtkh)
            Dim dtdjhz As New DataTable
            dtdjhz.TableName = "单据汇总"
            ds.Tables.Add(dtdjhz)
            Dim dtdjmx As New DataTable
            dtdjmx.TableName = "明细记录"
            ds.Tables.Add(dtdjmx)

            Prn_Fill_Gsxx(dtgs)
            Prn_Fill_khxx(dtkh, Uc_kh1.GetBh)                                                      '获取客户资料

            Dt_Add_ColAndVal_Str(dtdjhz, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "制单姓名", MyYgxx.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dtdjhz, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dtdjhz, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dtdjhz, "经手人部门", CmbJsr.GetBm)
            ' This field holds "作废" for a voided document and is empty otherwise.
            Dt_Add_ColAndVal_Str(dtdjhz, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dtdjhz, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dtdjhz, "交货日期", DTPJhrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dtdjhz, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dtdjhz, "数量合计", LBhjsl.Text)                                            '合计数量
            Dt_Add_ColAndVal_Str(dtdjhz, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' The empty-row argument is True whenever the LOC_Int_Prn_Emp_Row setting is nonzero.
            Prn_Fill_Dgv_To_DataTable(dtdjmx, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号") '明细记录
            rpt = New FastReport.Report()
            rpt.RegisterData(ds)
            rpt.PrintSettings.ShowDialog = False
            If _Edit_Flag Then    '允许编辑时加载传入文件名 
                rpt.Load(_FrxFilename)
                rpt.Design()
            Else
                ' The default template is loaded first. In the interactive branch it is replaced
                ' by the file chosen in the dialog, and the direct-printer branch keeps the
                ' default.
                rpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Scrwd)
                rpt.PrintSettings.ShowDialog = False
                If _PrinterName = "" Then
                    rpt.Load(Application.StartupPath & "\" & frm.cmbprnfilename.Text)
                    rpt.PrintSettings.Printer = frm.CmbPrinter.Text '设置打印机名称
                    rpt.PrintSettings.Copies = frm.NUDcopierNum.Value
                    If frm.Pre_Flag = True Then
                        rpt.Show(True)
                    Else
                        rpt.Print()
                    End If
                Else
                    rpt.PrintSettings.Printer = _PrinterName
                    rpt.Print()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbCrLf & ex.Message)
        Finally
            ' The report and any dialog form are disposed on success, on failure and on cancel
            ' alike.
            If Not IsNothing(rpt) Then rpt.Dispose()
            If Not IsNothing(frm) Then frm.Dispose()
        End Try
    End Sub
#End Region

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

#Region "保存单据"
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled while saving so a second click cannot start another save. The
            ' Finally block always enables it again, even after a failed check.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False
            If Check_Save() = False Then Exit Sub
            ' A non-empty result from Save_dj counts as a successful save. With the grid visible
            ' the form is cleared for the next document, and otherwise the form closes with OK.
            If Save_dj() <> "" Then
                If DGV.Visible = True Then
                    Clear_val()
                    ''如果修改单，保存完后自动关闭
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub
#End Region

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        CmbJsr.SetGh(MyYgxx.Select_gh(CmbJsr.GetGh()))
    End Sub

#Region "保存前检测"
    Private Function Check_Save() As Boolean
        Try
            ' The checks run in this order and stop at the first failure, which shows its own
            ' message and returns False.
            If Uc_kh1.Check_kh_Exist = False Then MessageBox.Show("客户编号不存在，请重新选择！") : Return False
            If KH.Check_Stop_Khbh_FLag(Uc_kh1.GetBh) Then MessageBox.Show("客户已被停用,不可以操作!") : Uc_kh1.cmbkh.Focus() : Return False
            If TxtDjbh.Text = "" Then MessageBox.Show("请先录入单据编号！") : Return False
            If MyYgxx.Check_Gh_Exist(CmbJsr.GetGh) = False Then MessageBox.Show("经手人工号不存在，请检查！") : Return False
            If Check_DGV_Re_Record("生产任务单", DGV, "产品编号") Then MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！") : Return False

            Dim HaveCpFlag As Boolean = False
            ' Rows with an empty product number are skipped. A quantity that is not numeric stays
            ' 0 and is rejected. For example, grid index 2 with quantity "abc" gives the message
            ' "第 3 行…".
            For Each r As DataGridViewRow In DGV.Rows
                Dim Cpbh As String = r.Cells("产品编号").Value.ToString()
                Dim Cpsl As Decimal = 0
                If Cpbh = "" Then
                    Continue For
                Else
                    If IsNumeric(r.Cells("数量").Value.ToString()) Then
                        Cpsl = CDec(r.Cells("数量").Value.ToString())
                    End If
                    If Cpsl <= 0 Then
                        MessageBox.Show("第 " & r.Index + 1 & " 行的产品的数量要求大于0！") : Return False
                    End If
                    HaveCpFlag = True
                End If
            Next
            ' At least one row must carry a product number.
            If HaveCpFlag = False Then MessageBox.Show("没有产品清单录入，不能保存！") : Return False
            ' Both dates are compared as strings formatted with OC_format_Date, not as DateTime
            ' values, and equal strings pass.
            If DTPJhrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then MessageBox.Show("交货日期不能早于制单日期！") : Return False
            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "单据作废"

    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim transformOK As Boolean = False
        Try
            ' The void and audit states are read from the database before the transaction starts.
            If Ywdj_Read_State(Djbh, "生产任务单", "作废") Then MessageBox.Show("单据已被作废，不可以重复作废！") : Return False

            Dim Djysh_flag As Boolean = Ywdj_Read_State(Djbh, "生产任务单", "已审核")

            Mdl_数据库相关.CNmain.BeginTransaction()
            ' transformOK marks an open transaction. Every Return False inside the Try block
            ' leaves it True, so the Finally block rolls back the audit undo and any partial state
            ' change.
            transformOK = True
            If Djysh_flag Then
                ' An audited document has its audit undone before it is marked void, all within
                ' the same transaction.
                If Dj_UnDo(Djbh, "作废") = False Then Return False '第一步先撤消审核
            End If
            If Ywdj_Set_State(Djbh, "生产任务单", "作废", True) = False Then Return False
            If Dj_Operation_History_Add("生产任务单", Djbh, "作废单据", "") = False Then Return False '第三步,增加历史记录,不可以错误退出

            Mdl_数据库相关.CNmain.Commit()
            ' Clearing the flag after Commit keeps the Finally block from rolling back the
            ' committed work.
            transformOK = False
            Return True

        Catch ex As Exception
            If transformOK = True Then Mdl_数据库相关.CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If transformOK = True Then Mdl_数据库相关.CNmain.Rollback()
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Function

#End Region

#Region "撤消作废"

    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim transformOK As Boolean = False
        Try
            ' Only a document that is currently void can be restored.
            If Ywdj_Read_State(Djbh, "生产任务单", "作废") = False Then MessageBox.Show("单据已经不是作废单据，不可以撤消作废！") : Return False '本单是否已经作废
            Dim Djysh_flag As Boolean = Ywdj_Read_State(Djbh, "生产任务单", "已审核")

            Mdl_数据库相关.CNmain.BeginTransaction()
            transformOK = True
            If Djysh_flag Then
                ' This mirrors Dj_ZF: an audited document has its audit applied again with Dj_Do
                ' before the void flag is cleared, in the same transaction, and any failure leaves
                ' transformOK True so the Finally block rolls back.
                If Dj_Do(Djbh, "撤消作废") = False Then Return False '第一步先重新审核
            End If
            If Ywdj_Set_State(Djbh, "生产任务单", "作废", False) = False Then Return False
            If Dj_Operation_History_Add("生产任务单", Djbh, "撤消作废", "") = False Then Return False '第三步,增加历史记录,不可以错误退出
            If transformOK = True Then Mdl_数据库相关.CNmain.Commit()
            transformOK = False
            Return True

        Catch ex As Exception
            If transformOK = True Then Mdl_数据库相关.CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If transformOK = True Then Mdl_数据库相关.CNmain.Rollback()
            If Not IsNothing(rs) Then rs.Close()
        End Try

    End Function

#End Region

End Class
