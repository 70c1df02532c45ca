' Runs the loss voucher (报损单) window. The constructor checks the viewing right, and
' Set_Window_Work_State locks controls for the chosen mode. Load_Dj fills the header controls and
' the DGV rows from 业务单据 and 业务单据明细, and Clear_val resets everything to a blank new voucher.
' Prn_Dj copies the header and grid into a three-table DataSet for a FastReport template. BtnSave
' runs Check_Save, then Save_dj, then Clear_val. Dj_ZF and Dj_CXZF each run inside one CNmain
' transaction: they change the void flag and take back or re-book the losses through Dj_UnDo or
' Dj_Do, which read the voucher with frmFrom_djbh_in and call Sp.Kcbs_add for each line.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyDJ
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_bsd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing False skips every permission check. When the check runs and the 报损单_查看单据 right is
    ''' missing, Close is called from inside the constructor. Otherwise the cost total label is
    ''' shown only to users holding 查看进货价, and Proc_Disa_Look_DjJe_Label then acts on that label.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        ' The fields declared in frmyw_bsd.vb are created here, as the sibling windows create
        ' theirs where they declare them.
        ReDim DGVCOL_Sort(100)
        Class_Dgv = New Class_SQLRD_DT_DGV
        Sp = New Class_SP
        UCLeftTree = New UC_LeftTree
        Work_State_str = ""
        Sou_djbh = ""
        ' Both permission calls pass "" as their last argument and differ only in the second
        ' argument, True for the viewing right and False for the price right.
        If Check_Qx_Flag Then
            If Mdl_相关函数_员工.OC_Check_Ygqx("报损单_查看单据", True, "") = False Then
                Me.Close()
            Else
                lbhjcb.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
                Proc_Disa_Look_DjJe_Label(New Label() {lbhjcb})
            End If
        End If
    End Sub

    ''' <summary>
    ''' The setter shows 已审核 or 待审核 only when Sou_djbh names a loaded voucher, so Sou_djbh has to be
    ''' set before this flag. Load_Dj sets Sou_djbh before the flag, and Clear_val empties Sou_djbh
    ''' before clearing the flag, so both leave the label consistent.
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag = True, "已审核", "待审核")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the void label in step with the flag: 已作废 when set, blank when cleared.
    ''' </summary>
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            If _ZF_Flag = True Then
                LBZF_state.Text = "已作废"
            Else
                LBZF_state.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns False only in 新增 mode when the user may save neither a pending voucher nor a final
    ''' one; every other path returns True. A mode string that matches no case leaves the controls
    ''' as they are. The date picker is disabled in every mode for users without the right to change
    ''' the entry date.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                ' Both rights are always queried because And does not short-circuit. Holding
                ' either one of them is enough to stay open.
                If Mdl_相关函数_员工.OC_Check_Ygqx("报损单_存为待审核单", False, "") = False And Mdl_相关函数_员工.OC_Check_Ygqx("报损单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If Mdl_相关函数_员工.OC_Check_Ygqx("报损单_待审核单_更改", False, "") = False Then
                    Call Lock_All()
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Makes the window view-only: header inputs are disabled, the grid becomes read-only, and the
    ''' save, edit, number-picker and handler-picker buttons are hidden.
    ''' </summary>
    Private Sub Lock_All()
        txtscrwdh.Enabled = False
        BtnSelect_djbh.Visible = False
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        cmbck.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbDj_State.Enabled = False
        BtnSelect_yggh.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when Close_Window_Prompt_Flag is set, saving is currently
    ''' possible, and the grid holds at least one entered product number. Answering No cancels the
    ''' close.
    ''' </summary>
    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Close_Window_Prompt_Flag = True Then
            If BtnSave.Enabled = True And BtnSave.Visible = True Then
                If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") = True Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", vbYesNo) = vbNo Then e.Cancel = True
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab stop, wrapping from the last control back to the first, so
    ''' the header can be filled in without the mouse.
    ''' </summary>
    Private Sub frmyw_bsd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbdjbz.KeyDown, CmbJsr.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, DTPrq.KeyDown, TxtDjbh.KeyDown, txtscrwdh.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' F3, F4 and F5 act only when the matching previous, next or find button is both visible and
    ''' enabled, so a hidden or disabled button also disables its shortcut.
    ''' </summary>
    Private Sub frmyw_bsd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Reads the two system values before Clear_val, because Clear_val fills the state and remark
    ''' lists.
    ''' </summary>
    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        SysVal_read("单据状态")
        SysVal_read("业务单据的备注")

        Call Clear_val()
        Call mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, PanMenu)
    End Sub

    ''' <summary>
    ''' Dgv_init runs first so the grid is rebuilt empty before the totals are recomputed below.
    ''' Emptying Sou_djbh before the flags are cleared makes the audit label blank.
    ''' </summary>
    Private Sub Clear_val()
        Dgv_init()

        Sou_djbh = ""
        TxtDjbh.Text = GetORSet_New_Djbh("报损单", False, True)
        DTPrq.Value = Now()
        Fill_Ck(cmbck, "报损单", False, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh

        ' Recomputes the totals for the now empty grid, so the labels do not keep the previous
        ' voucher's sums.
        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State, False)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        txtscrwdh.Text = ""

        Fill_ALL_ywlx(cmbsendywlx, False)
        ' The push-to-business choice starts from the configured default LOA_Str_sendmessage_Bsd,
        ' not from a blank.
        cmbsendywlx.Text = LOA_Str_sendmessage_Bsd
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""

        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""

    End Sub

    ''' <summary>
    ''' Returns False for a Nothing or empty number, a missing header, a failed row setup in
    ''' Dgv_Set_Rows_From_Djbh, or any exception. The Finally block closes the reader and recomputes
    ''' totals on every path, including failures.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        '传入  参数:单据编号

        Dim Cur_IDX As Integer
        Dim rs As OleDb.OleDbDataReader = Nothing
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then Return False

        If DGV.DataSource Is Nothing Then Dgv_init()
        Cur_IDX = -1

        Try
            ' Single quotes in the number are doubled before it is placed in the SQL. Only the
            ' first header row, in id order, is read.
            SqlStr = "select 仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额," &
                "经手人,制单人, 单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期," &
                "审核日期,审核人,作废日期,作废人 " &
                 "from 业务单据 where 业务类型='报损单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rs) Then rs.Close()
            CNmain.RunSql(SqlStr, rs)
            If rs.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            rs.Read()
            Sou_djbh = rs("单据编号")

            '装载单头信息
            TxtDjbh.Text = Sou_djbh
            DTPrq.Value = CDate(rs("日期"))
            cmbck.Text = rs("仓库")
            CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(rs("经手人")))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(rs("单据备注"))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(rs("制单人"))

            cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(rs("单据状态"))
            txtscrwdh.Text = OC_DbFiledVal_Ret_StrVal(rs("生产任务单_单据编号"))
            ' The Sou_ flags keep the state as stored in the database, separately from the
            ' displayed Dj_ flags that the setters drive.
            Sou_Dj_Sh_Flag = rs("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = rs("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag

            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(rs("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(rs("推送备注"))
            '已审核,显示面板.
            If Dj_Sh_Flag Then
                Pansendstate.Visible = True
                lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(rs("状态更新日期"))
                lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(rs("推送接收日期"))

                Pansh.Visible = True
                lbshrq.Text = OC_DbFiledVal_Ret_StrVal(rs("审核日期"))
                lbshr.Text = OC_DbFiledVal_Ret_StrVal(rs("审核人"))

                If Dj_ZF_Flag Then
                    Panzf.Visible = True
                    lbzfr.Text = OC_DbFiledVal_Ret_StrVal(rs("作废人"))
                    lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(rs("作废日期"))
                End If

                ' Each date label is reformatted with OC_format_Date only when its text parses as
                ' a date; otherwise the raw text stays.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)

                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
            End If


            '合计重量,数量,成本,
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计数量")).ToString(OC_format_Num)
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计重量")).ToString(OC_format_Num)
            ' The cost total uses the LOA_Str_dj_xsd format, while quantity and weight use
            ' OC_format_Num.
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计成本金额")).ToString(LOA_Str_dj_xsd)

            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("报损单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,备注,批次  " &
                " from 业务单据明细 where 业务类型='报损单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rs) Then rs.Close()
            CNmain.RunSql(SqlStr, rs)
            ' Cur_IDX starts at -1, so the first detail row gets index 0. Add_row creates that row
            ' before its cells are written, and Re_Cmp_RowVal then recomputes the row from its
            ' quantity.
            While rs.Read
                Cur_IDX += 1
                DGV.YwDjTable.Add_row(DGV, rs("产品编号"), Cur_IDX, "报损单", "")

                DGV.Rows(Cur_IDX).Cells("数量").Value = rs("数量")
                DGV.Rows(Cur_IDX).Cells("单品重量").Value = rs("单品重量")
                DGV.Rows(Cur_IDX).Cells("成本单价").Value = rs("成本单价")
                DGV.Rows(Cur_IDX).Cells("备注").Value = rs("备注")
                DGV.Rows(Cur_IDX).Cells("批次").Value = rs("批次")
                Re_Cmp_RowVal(Cur_IDX, "数量")
            End While

            ' A void voucher is locked here whatever mode Set_Window_Work_State chose.
            If Dj_ZF_Flag Then Lock_All()

            btnchg.Visible = Dj_Sh_Flag
            DGV.CurrentCell = DGV.Rows(0).Cells("产品编号")
            Return True

        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Not IsNothing(rs) Then rs.Close()
            Re_Cmp_HjVal()
        End Try
    End Function

    ''' <summary>
    ''' Both branches make the same call, so printing never depends on whether saving is possible.
    ''' </summary>
    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' Runs in one of three ways. With no printer and no edit flag, the print dialog chooses
    ''' template, printer, copies and preview. With a printer name, the default template is printed
    ''' straight to that printer. With the edit flag, _FrxFilename is opened in the designer.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        '_Edit_Flag为true时,将直接进入编辑状态
        '_PrinterName 不为空时,将直接打印到指定的打印机 
        Dim Frm_prn As frmprndj = Nothing
        Dim frx_new As FastReport.Report = Nothing
        Dim ds_prn As DataSet
        Dim dt1, dt2, dt3 As DataTable

        Try
            Frm_prn = New frmprndj(DGV, LOC_Str_PrnFile_Bsd, "报损单")
            ' In dialog mode, cancelling exits at once; the Finally block still disposes the
            ' dialog.
            If Not _Edit_Flag And _PrinterName = "" Then
                If Not Frm_prn.ShowDialog() = DialogResult.OK Then Exit Sub
                If Frm_prn.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                Frm_prn.Dispose()
                Frm_prn = Nothing
            End If

            ' The report sees three tables: 公司信息, 单据汇总 (one header row built column by column),
            ' and 明细记录 copied from the grid.
            ds_prn = New DataSet
            dt3 = New DataTable
            dt3.TableName = "公司信息"
            ds_prn.Tables.Add(dt3)

            dt1 = New DataTable
            dt1.TableName = "单据汇总"
            ds_prn.Tables.Add(dt1)

            dt2 = New DataTable
            dt2.TableName = "明细记录"
            ds_prn.Tables.Add(dt2)

            Prn_Fill_Gsxx(dt3)
            Dt_Add_ColAndVal_Str(dt1, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt1, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt1, "制单姓名", OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt1, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt1, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt1, "经手人部门", CmbJsr.GetBm)

            Dt_Add_ColAndVal_Str(dt1, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt1, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt1, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt1, "仓库", cmbck.Text)
            Dt_Add_ColAndVal_Str(dt1, "单据备注", cmbdjbz.Text)

            Dt_Add_ColAndVal_Str(dt1, "生产任务单号", txtscrwdh.Text)
            Dt_Add_ColAndVal_Str(dt1, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt1, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))

            Dt_Add_ColAndVal_Str(dt1, "成本合计", lbhjcb.Text)
            Dt_Add_ColAndVal_Str(dt1, "重量合计", lbhjzl.Text)

            Prn_Fill_Dgv_To_DataTable(dt2, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            frx_new = New FastReport.Report
            frx_new.RegisterData(ds_prn)
            frx_new.PrintSettings.ShowDialog = False

            If _Edit_Flag Then
                frx_new.Load(_FrxFilename)
                frx_new.Design()
            Else
                ' The default template is loaded first. In dialog mode it is replaced below by the
                ' template the user picked, so the default stands only when a printer name is
                ' passed in.
                frx_new.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Bsd)
                frx_new.PrintSettings.ShowDialog = False

                If _PrinterName = "" Then
                    frx_new.Load(Application.StartupPath & "\" & Frm_prn.cmbprnfilename.Text)
                    frx_new.PrintSettings.Printer = Frm_prn.CmbPrinter.Text
                    frx_new.PrintSettings.Copies = Convert.ToInt32(Frm_prn.NUDcopierNum.Value)

                    ' Preview shows the report modally and returns without printing; the Finally
                    ' block still disposes both objects.
                    If Frm_prn.Pre_Flag Then
                        frx_new.Show(True)
                        Exit Sub
                    End If
                Else
                    frx_new.PrintSettings.Printer = _PrinterName

                End If
                frx_new.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" & vbNewLine & ex.Message)
        Finally
            If Not IsNothing(frx_new) Then frx_new.Dispose()
            If Not IsNothing(Frm_prn) Then Frm_prn.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Disabling the button on entry makes a second click during a save exit at once. The Finally
    ''' block re-enables it on every path. The window is cleared only when Save_dj returns a
    ''' non-empty string.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        '检测完整性

        Dim rds As String
        Try
            If BtnSave.Enabled Then
                BtnSave.Enabled = False
            Else
                Exit Sub
            End If

            If Not Check_Save() Then Exit Sub

            rds = Save_dj()
            If rds <> "" Then Clear_val()

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbNewLine & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    'BtnSelect_yggh_Click
    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The picker opens on the current handler's number, and its result replaces that number.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    'Check_Save
    Private Function Check_Save() As Boolean
        'SPXX
        Dim SpMC As String
        Dim loc_dec1 As Decimal
        Dim flag_has_sp As Boolean
        ' Checks run in this order, and the first failure shows its message and returns False:
        ' number present, no repeated product, handler number exists, every product row has a
        ' quantity above 0, at least one product row, and a warehouse that is non-empty and in the
        ' list.
        Try
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            If Check_DGV_Re_Record("报损单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            If Not Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            flag_has_sp = False
            For Each Row_SPXX As DataGridViewRow In DGV.Rows
                SpMC = Row_SPXX.Cells("产品编号").Value.ToString
                loc_dec1 = Decimal.Zero
                If SpMC = "" Then Continue For
                ' A non-numeric quantity stays at zero and so fails the check. In the message,
                ' Index + "1" adds numerically under Option Strict Off, so row index 2 is reported
                ' as 第 3 行.
                If IsNumeric(Row_SPXX.Cells("数量").Value.ToString) Then
                    loc_dec1 = Row_SPXX.Cells("数量").Value.ToString
                End If
                If loc_dec1 <= Decimal.Zero Then
                    MessageBox.Show("第 " & (Row_SPXX.Index + 1.ToString) & " 行的产品的数量要求大于0！")
                    Return False
                End If
                flag_has_sp = True
            Next

            If flag_has_sp = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If


            If cmbck.Text = "" Then
                MessageBox.Show("仓库不能为空！")
                Return False
            Else
                If Not Check_CMB_samp_strval(cmbck, cmbck.Text) Then
                    MessageBox.Show("仓库不存在!")
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refuses a voucher already void. Inside a transaction it takes back an audited voucher's
    ''' losses, sets the void flag, and logs the action. Any step returning False leaves Tran_Beign
    ''' set, so the Finally block rolls everything back; Tran_Beign is cleared only after Commit.
    ''' </summary>
    Function Dj_ZF(ByVal Djbh As String) As Boolean

        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim Tran_Beign As Boolean = False
        Dim flag_Sh As Boolean

        Try
            If Ywdj_Read_State(Djbh, "报损单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            flag_Sh = Ywdj_Read_State(Djbh, "报损单", "已审核")

            CNmain.BeginTransaction()
            Tran_Beign = True

            If flag_Sh Then
                ' Dj_UnDo is declared As Object but returns only True or False, so comparing it
                ' with False works.
                If Dj_UnDo(Djbh, "作废单据") = False Then Return False
            End If

            If Not Ywdj_Set_State(Djbh, "报损单", "作废", True) Then Return False
            If Not Dj_Operation_History_Add("报损单", Djbh, "作废单据", "") Then Return False

            CNmain.Commit()
            Tran_Beign = False
            Dj_ZF = True
            Return True

        Catch ex As Exception
            If Tran_Beign Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            If Tran_Beign Then CNmain.Rollback()
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Books the voucher's losses: each line moves its quantity from the warehouse stock into the
    ''' loss count (报损数) of that warehouse, through Class_SP.Kcbs_add. Work_Mode only names the
    ''' action in messages.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, Optional ByVal Work_Mode As String = "单据审核", Optional ByVal Check_FKC_Flag As Boolean = True)
        Dim Dd_child_Ck As frmFrom_djbh_in
        Try
            Dd_child_Ck = New frmFrom_djbh_in("")
            Dd_child_Ck.Read_Dj(djbh, "报损单")
            ' Rec_num is the last line index and -1 means no lines were found. The loop below runs
            ' from 0 to Rec_num inclusive.
            If Dd_child_Ck.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            ' The stock check covers all lines against the voucher's warehouse before any line is
            ' booked, so a shortage stops the booking before Kcbs_add is called.
            If Check_FKC_Flag Then
                If Not Sp.SPKC_Check_FKC(Dd_child_Ck.Spbh, Dd_child_Ck.SL, Dd_child_Ck.Ret_ck, True) Then
                    MessageBox.Show("单据:" & djbh & ",【" & Work_Mode & "】，操作失败！")
                    Return False
                End If
            End If

            If Not Check_Dgv_Cpbh_Exist(Nothing, Dd_child_Ck.Spbh) Then Return False
            ' A Kcbs_add failure partway through leaves earlier lines booked; only the caller's
            ' transaction rollback removes them.
            For j As Integer = 0 To Dd_child_Ck.Rec_num
                If Not Sp.Kcbs_add(Dd_child_Ck.Spbh(j), Dd_child_Ck.SL(j), Dd_child_Ck.Ret_ck, Dd_child_Ck.PC(j)) Then Return False
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的DO操作失败！" & vbNewLine & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes the voucher's losses back: each line's quantity leaves the loss count and returns to
    ''' the warehouse stock.
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, _
                            Optional ByVal Work_Mode As String = "审核") _
                            As Object

        Try

            ' Undoing needs no stock check, because each line's quantity is passed negated. For
            ' example, a line of 5 calls Kcbs_add with -5 for the same warehouse and batch.
            Dim MyTable As New frmFrom_djbh_in("")
            MyTable.Read_Dj(djbh, "报损单")

            If MyTable.Rec_num = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，审核失败！")
                Return False
            End If

            If Not Check_Dgv_Cpbh_Exist(Nothing, MyTable.Spbh) Then Return False

            For j As Integer = 0 To MyTable.Rec_num
                If Not Sp.Kcbs_add(MyTable.Spbh(j), -MyTable.SL(j), MyTable.Ret_ck, MyTable.PC(j)) Then Return False
            Next

            Return True

        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的UnDO操作失败！" _
                             & vbCrLf & ex.Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Mirrors Dj_ZF. For an audited voucher it re-books the losses through Dj_Do with the stock
    ''' check on, so restoring fails if stock has since fallen below the voucher's quantities. It
    ''' clears the void flag and logs 撤消作废. Any False return before Commit is rolled back by the
    ''' Finally block.
    ''' </summary>
    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim insavetran As Boolean = False

        Try
            'Check 主单
            If Not Ywdj_Read_State(Djbh, "报损单", "作废") Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            Dim Already_Sh As Boolean = Ywdj_Read_State(Djbh, "报损单", "已审核")

            CNmain.BeginTransaction()
            insavetran = True

            If Already_Sh Then

                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If

            If Not Ywdj_Set_State(Djbh, "报损单", "作废", False) Then Return False

            If Not Dj_Operation_History_Add("报损单", _
                                          Djbh, "撤消作废", "") Then Return False

            If insavetran Then CNmain.Commit()
            insavetran = False
            Return True

        Catch ex As Exception

            If insavetran Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False

        Finally
            If insavetran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()

        End Try
    End Function

    ''' <summary>
    ''' Runs only while the displayed audit flag is set. It gathers rows with a product number and a
    ''' non-zero quantity into parallel arrays and checks them against cmbck's warehouse.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean

        Try
            If Dj_Sh_Flag = False Then Return True

            Dim spbh_arr() As String
            Dim sl_arr() As Decimal


            Dim num As Long
            Dim i As Integer

            spbh_arr = Nothing
            sl_arr = Nothing

            num = -1

            For i = 0 To _
                DGV.Rows.Count - 1

                Dim Temp_cpbh As String = _
                    OC_DbFiledVal_Ret_StrVal(DGV.Rows(i).Cells("产品编号").Value.ToString)
                Dim Temp_sl As Decimal = _
                    OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(i).Cells("数量").Value.ToString)

                ' For example, rows (A,3), (blank,4), (B,0) and (C,2) give spbh_arr [A,C] and
                ' sl_arr [3,2] with num 1. When num stays -1, nothing is checked and the function
                ' returns True.
                If Temp_cpbh = "" Then Continue For
                If Temp_sl = 0 Then Continue For

                num = num + 1
                ReDim Preserve spbh_arr(num)
                spbh_arr(num) = Temp_cpbh

                ReDim Preserve sl_arr(num)
                sl_arr(num) = Temp_sl

            Next

            If num = -1 Then Return True

            If Sp.SPKC_Check_FKC(spbh_arr, sl_arr, cmbck.Text, True) = False Then
                MessageBox.Show("库存不足,不能通过审核!")
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("检查库存失败!" _
                            & vbCrLf & ex.Message)
            Return False
        End Try


    End Function


End Class
