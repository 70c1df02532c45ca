' Backs the 委托外加工单 form: it sets up and permission-gates the window, resets it for a new document,
' loads a saved one, prints through FastReport, validates before save, and voids or un-voids a
' document. Load_Dj fills header controls first and then the grid, then applies locks, so that
' Lock_All acts on data already shown. Work_State_str, Sou_djbh and the Sou_/Dj_ audit and void
' flags are shared state that Clear_val resets and Load_Dj sets. Dj_ZF and Dj_CXZF share one
' pattern: a state check first, then state change and history row inside a CNmain transaction.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports lanrinia.MyProg
Imports lanrinia.MyProg.Mdl_公共子程序
Imports lanrinia.MyDJ
Imports lanrinia.MyDJ.Mdl_金额_收款单_付款单
Imports lanrinia.MyYgxx
Imports lanrinia.MyDJBH
Imports lanrinia.MyDJBH.Mdl_单据编号

Partial Public Class frmyw_wtwjgd
    Inherits System.Windows.Forms.Form

    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' The fields declared in frmyw_wtwjgd.vb are created here.
        UCLeftTree = New UC_LeftTree
        ReDim DGVCOL_Sort(100)
        Class_Dgv = New Class_SQLRD_DT_DGV
        Sp = New Class_SP
        Sou_djbh = ""
        Work_State_str = ""
        ' Passing False skips the 委托外加工单_查看单据 permission check and the Proc_Disa_Look_DjJe_Label
        ' call on the total-amount label lbhjje.
        If Check_Qx_Flag Then
            If Not MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("委托外加工单_查看单据", True, "") Then
                ' On a failed view check the form is closed and the rest of the constructor is
                ' skipped.
                Me.Close()
                Exit Sub
            End If
            MyProg.Mdl_公共子程序.Proc_Disa_Look_DjJe_Label(New Label() {Me.lbhjje})
        End If
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    ''' <summary>
    ''' * 根据窗体工况设置相应的显示
    ''' </summary>
    ''' <param name="_Work_State_str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        ' The state string is stored before any check, so it is set even when this returns False.
        Work_State_str = _Work_State_str
        ' The date picker is disabled for users without the 录入单据时制单日期允许更改 right, whatever the work
        ' state; Lock_All may later disable it again.
        If MyYgxx.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            '如果没有修改制单日期的，设置为false
            Me.DTPrq.Enabled = False
        End If
        ' States other than the three listed change nothing here and return True.
        Select Case _Work_State_str
            Case "查看" '查看单据
                Lock_All()
            Case "新增"
                '工作状态为新增
                If MyYgxx.OC_Check_Ygqx("委托外加工单_存为待审核单", False, "") = False And MyYgxx.OC_Check_Ygqx("委托外加工单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！", MsgBoxStyle.OkOnly)
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' A user without the right to edit a pending document still opens it, but
                ' read-only.
                If MyYgxx.OC_Check_Ygqx("委托外加工单_待审核单_更改", False, "") = False Then Lock_All()
        End Select
        Return True
    End Function

    ''' <summary>
    ''' * 锁定窗体所有
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Lock_All()
        ' Every entry control is disabled, and the save/edit buttons are hidden rather than
        ' disabled; FormClosing checks that visibility before it prompts.
        Me.Uc_Gys1.LockAll()
        Me.DGV.ReadOnly = True
        Me.DTPrq.Enabled = False
        Me.DTPyxrq.Enabled = False
        Me.CmbJsr.Enabled = False
        Me.BtnSelect_yggh.Visible = False
        Me.cmbdjbz.Enabled = False

        Me.TxtDjbh.Enabled = False
        Me.BtnSave.Visible = False
        Me.BtnEdit.Visible = False
        Me.cmbDj_State.Enabled = False
        Me.TxtOther_ydsx.Enabled = False
        Me.BtnRead_htfb.Visible = False
        Me.cmbsendywlx.Enabled = False
        Me.cmbsendbz.Enabled = False
        '图片
        If MyYgxx.OC_Check_Ygqx("委托外加工单_存为正式单", False, "") = False Then
            Me.lbdispic.Visible = False
            Me.UC_ywdj_pic_list1.disable()
        Else
            Me.UC_ywdj_pic_list1.Work_db_flag = True
        End If

    End Sub

    ''' <summary>
    ''' * 关闭窗体时，弹出提醒
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmkcdb_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only when the global flag is on, saving is still possible (button
        ' enabled and visible), and the grid has any 产品编号 entered; answering No sets e.Cancel and
        ' keeps the form open.
        If Mdl_全局变量.Close_Window_Prompt_Flag Then
            If Me.BtnSave.Enabled And Me.BtnSave.Visible Then
                If Me.DGV.YwDjTable.Dgv_Have_Input_Flag(Me.DGV, "产品编号") Then
                    If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        e.Cancel = True
                    Else

                    End If
                Else

                End If
            Else

            End If
        Else

        End If
    End Sub

    Private Sub me_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The 供应商类别 system value is read before Clear_val fills the supplier control and the grid.
        Mdl_填充.SysVal_read("供应商类别")
        Me.Clear_val()

        MainWindow_Menu.Mdl_MainWindow_Menu.Load_UCleftTree(Me.UCLeftTree, Me.panmenu)
    End Sub

    ''' <summary>
    ''' * 清除窗体值，重新初始化窗体
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Clear_val()
        ' Resets the form to a blank new document: supplier, grid, a freshly generated number,
        ' both dates set to Now, empty audit and void labels, and the default 推送给业务 value.
        Me.Uc_Gys1.Fill_Val()
        Me.Uc_Gys1.cmbgys.Text = ""
        Me.Dgv_init()
        ' Clearing Sou_djbh marks the form as no longer bound to a saved document.
        Sou_djbh = ""
        Me.TxtDjbh.Text = MyDJBH.GetORSet_New_Djbh("委托外加工单", False, True)
        Me.DTPrq.Value = Now
        Me.DTPyxrq.Value = Now
        Fill_DjState(Me.cmbDj_State, False)
        Fill_Ywdjbz(Me.cmbdjbz) '业务单据备注

        Me.cmbdjbz.Text = ""

        Me.CmbJsr.Fill_Val(SysVal_Yginfo, False)
        Me.CmbJsr.Text = ""
        Me.Lbgh.Text = OC_Curr_Gh
        ' Totals are recomputed from the freshly initialised grid so the total labels match the
        ' empty grid.
        Re_Cmp_HjVal()

        Me.Dj_Sh_Flag = False
        Me.Dj_ZF_Flag = False
        Me.TxtOther_ydsx.Text = ""
        Fill_ALL_ywlx(Me.cmbsendywlx, False)
        Me.cmbsendywlx.Text = LOA_Str_sendmessage_Wtwjgd

        Me.lbzfr.Text = ""
        Me.lbzfrq.Text = ""
        Me.lbshr.Text = ""
        Me.lbshrq.Text = ""
        Me.lbrecrq.Text = ""
        Me.lbDj_Staterq.Text = ""

        Fill_Ywdjbz(Me.cmbsendbz)
        Me.cmbsendbz.Text = ""

        Me.UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    ''' <summary>
    ''' Loads one saved document by number; returns False with no change of state for a null or
    ''' empty number, and False after a message if the header is missing or any step throws.
    ''' </summary>
    Function Load_Dj(ByVal Djbh As String) As Boolean

        If Djbh Is Nothing Then Djbh = ""
        If Djbh = "" Then
            Return False
        End If
        ' The grid is initialised only when it has no data source, so a grid already set up is
        ' reused.
        If Me.DGV.DataSource Is Nothing Then
            Call Dgv_init()
        End If
        Dim ir As OleDb.OleDbDataReader = Nothing
        Dim ni As Integer = -1
        Try
            '-------------------------------------------
            '读取单据主表
            '-------------------------------------------
            SqlStr = "select 单位编号,单据编号,已审核,作废,日期,有效日期,交货日期,单据备注,转入仓库,合计数量,合计重量,合计金额,生产状态,经手人,制单人,有效日期,签订地点,单据状态,其它约定事项,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='委托外加工单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(ir) Then ir.Close()
            CNmain.RunSql(SqlStr, ir)
            If Not ir.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            ir.Read()
            ' Sou_djbh takes the number as stored in the table, not the argument, and the text box
            ' shows that value.
            Sou_djbh = ir("单据编号") ' Djbh
            Me.TxtDjbh.Text = Sou_djbh 'Djbh
            Me.Uc_Gys1.SetBh(ir("单位编号").ToString)
            Me.DTPrq.Value = ir("日期")
            Me.DTPyxrq.Value = ir("有效日期")
            Me.CmbJsr.SetGh(OC_DbFiledVal_Ret_StrVal(ir("经手人")))
            Me.cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(ir("单据备注"))
            Me.Lbgh.Text = OC_DbFiledVal_Ret_StrVal(ir("制单人"))
            Me.cmbDj_State.Text = OC_DbFiledVal_Ret_StrVal(ir("单据状态"))
            Me.LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(ir("合计数量")).ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(ir("合计重量")).ToString(Mdl_全局变量.OC_format_Num)
            Me.lbhjje.Text = OC_DbFiledVal_Ret_DecimalVal(ir("合计金额")).ToString(Mdl_全局变量.LOA_Str_dj_xsd)
            Me.TxtOther_ydsx.Text = OC_DbFiledVal_Ret_StrVal(ir("其它约定事项"))
            ' The stored audit and void flags are kept in Sou_ copies, and the working Dj_ flags
            ' start equal to them.
            Sou_Dj_Sh_Flag = ir("已审核")
            Sou_Dj_ZF_Flag = ir("作废")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            Me.cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(ir("推送给业务"))
            Me.cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(ir("推送备注"))
            ' Send-state, audit and void details are shown only for an audited document; void
            ' details need both flags set.
            If Dj_Sh_Flag Then
                Me.Pansendstate.Visible = True
                Me.lbDj_Staterq.Text = OC_DbFiledVal_Ret_StrVal(ir("状态更新日期"))
                Me.lbrecrq.Text = OC_DbFiledVal_Ret_StrVal(ir("推送接收日期"))

                Me.Pansh.Visible = True
                Me.lbshrq.Text = OC_DbFiledVal_Ret_StrVal(ir("审核日期"))
                Me.lbshr.Text = OC_DbFiledVal_Ret_StrVal(ir("审核人"))
                If Dj_ZF_Flag Then
                    Me.Panzf.Visible = True
                    Me.lbzfr.Text = OC_DbFiledVal_Ret_StrVal(ir("作废人"))
                    Me.lbzfrq.Text = OC_DbFiledVal_Ret_StrVal(ir("作废日期"))

                End If

                ' Each date label is reformatted with OC_format_Date only when its text parses as
                ' a date; other text is left as stored.
                If IsDate(Me.lbDj_Staterq.Text) Then Me.lbDj_Staterq.Text = CDate(Me.lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbrecrq.Text) Then Me.lbrecrq.Text = CDate(Me.lbrecrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbshrq.Text) Then Me.lbshrq.Text = CDate(Me.lbshrq.Text).ToString(OC_format_Date)
                If IsDate(Me.lbzfrq.Text) Then Me.lbzfrq.Text = CDate(Me.lbzfrq.Text).ToString(OC_format_Date)

            End If
            '----------------------------
            '把明细数据整合到DGV
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("委托外加工单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False
            SqlStr = "select 单据编号,产品编号,数量,单价,折扣,税率,金额,单品重量,备注  from 业务单据明细 where 业务类型='委托外加工单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"
            If Not IsNothing(ir) Then ir.Close()
            CNmain.RunSql(SqlStr, ir)
            Do While ir.Read
                ' ni starts at -1, so the first detail row is added and filled at index 0, the
                ' second at 1, and so on, in id order.
                ni += 1
                DGV.YwDjTable.Add_row(DGV, ir("产品编号"), ni, "委托外加工单", Me.Uc_Gys1.GetBh)
                DGV.Rows(ni).Cells("数量").Value = ir("数量")
                DGV.Rows(ni).Cells("单价").Value = ir("单价")
                DGV.Rows(ni).Cells("折扣").Value = ir("折扣")
                DGV.Rows(ni).Cells("税率").Value = ir("税率")
                DGV.Rows(ni).Cells("备注").Value = ir("备注")
                DGV.Rows(ni).Cells("单品重量").Value = ir("单品重量")
                ' After the stored cells are written, the row's derived values are recomputed as
                ' if 数量 had just been edited.
                Call Re_Cmp_RowVal(ni, "数量")
            Loop
            ywdj_pic.load_ywdj_pic("委托外加工单", Djbh, Me.UC_ywdj_pic_list1)
            ywdj_pic.set_djbh(Me.TxtDjbh.Text, Me.UC_ywdj_pic_list1)
            Me.lbdispic_text()
            '-------------------------------------------------
            If Dj_ZF_Flag = True Then
                Call Lock_All()
            End If
            Me.DGV.CurrentCell = Me.DGV.Rows(0).Cells("产品编号")
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(ir) Then ir.Close()
            ' The reader is closed and totals recomputed on every path, success or failure.
            Call Re_Cmp_HjVal()
        End Try


    End Function

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If Me.BtnSave.Enabled = True And Me.BtnSave.Visible = True Then
            Call Prn_Dj("", False, "")
        Else
            Call Prn_Dj("", False, "")
        End If
    End Sub

    ''' <summary>
    ''' Three modes: no arguments shows the print dialog; a printer name prints straight to that
    ''' printer; _Edit_Flag opens the given template in the report designer.
    ''' </summary>
    Public Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        Dim prnform As frmprndj = Nothing
        Dim Rpt As FastReport.Report = Nothing
        Try
            prnform = New frmprndj(DGV, LOC_Str_PrnFile_Wtwjgd, "委托外加工单")
            Dim ds As New DataSet, dt_dj As New DataTable, dt_group As New DataTable, dt_cpmx As New DataTable, dt_gys As New DataTable

            If _Edit_Flag = False And _PrinterName = "" Then
                ' Cancelling the dialog leaves the method; Finally still disposes the dialog.
                If prnform.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                If prnform.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                ' In printer-name or edit mode the dialog is never shown, so it is disposed at
                ' once and set to Nothing.
                prnform.Dispose()
                prnform = Nothing
            End If

            ' These four table names are the names under which RegisterData hands the tables to
            ' the report.
            dt_group.TableName = "公司信息" : ds.Tables.Add(dt_group)
            dt_gys.TableName = "供应商信息" : ds.Tables.Add(dt_gys)
            dt_dj.TableName = "单据汇总" : ds.Tables.Add(dt_dj)
            dt_cpmx.TableName = "明细记录" : ds.Tables.Add(dt_cpmx)

            Prn_Fill_Gsxx(dt_group)
            Prn_Fill_Gysxx(dt_gys, Uc_Gys1.GetBh)


            Dt_Add_ColAndVal_Str(dt_dj, "单据编号", TxtDjbh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单工号", Lbgh.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "制单姓名", Mdl_相关函数_员工.OC_Get_Ygname_From_Gh(Lbgh.Text))
            Dt_Add_ColAndVal_Str(dt_dj, "经手人", CmbJsr.GetGh)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人姓名", CmbJsr.GetXm)
            Dt_Add_ColAndVal_Str(dt_dj, "经手人部门", CmbJsr.GetBm)
            Dt_Add_ColAndVal_Str(dt_dj, "单据状态", cmbDj_State.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "是否作废", IIf(Dj_ZF_Flag = False, "", "作废"))
            Dt_Add_ColAndVal_Str(dt_dj, "制单日期", DTPrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "有效日期", DTPyxrq.Value.ToString(OC_format_Date))
            Dt_Add_ColAndVal_Str(dt_dj, "单据备注", cmbdjbz.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "合同条款", TxtOther_ydsx.Text)

            Dt_Add_ColAndVal_Str(dt_dj, "数量合计", LBhjsl.Text)
            Dt_Add_ColAndVal_Str(dt_dj, "数量合计2", DGV_SL2_hj(DGV).ToString(OC_format_Num))
            ' The amount label is parsed back to a number and formatted with the print setting
            ' LOC_Str_Prn_JE_Xsd; the same value fills both amount totals.
            Dt_Add_ColAndVal_Str(dt_dj, "金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "含税金额合计", OC_DbFiledVal_Ret_DecimalVal(lbhjje.Text).ToString(LOC_Str_Prn_JE_Xsd))
            Dt_Add_ColAndVal_Str(dt_dj, "重量合计", lbhjzl.Text)

            Prn_Fill_Dgv_To_DataTable(dt_cpmx, DGV, LOC_Int_Prn_Emp_Row, "产品编号")

            Rpt = New FastReport.Report
            Rpt.RegisterData(ds)
            Rpt.PrintSettings.ShowDialog = False
            If _Edit_Flag = True Then
                Rpt.Load(_FrxFilename)
                Rpt.Design()
            Else
                Rpt.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Wtwjgd)
                Rpt.PrintSettings.ShowDialog = False
                ' With no printer name the file, printer and copy count come from the dialog; if
                ' preview was chosen the report is shown and nothing is printed.
                If _PrinterName = "" Then
                    Rpt.Load(Application.StartupPath & "\" & prnform.cmbprnfilename.Text)
                    Rpt.PrintSettings.Printer = prnform.CmbPrinter.Text
                    Rpt.PrintSettings.Copies = prnform.NUDcopierNum.Value
                    If prnform.Pre_Flag = True Then
                        Rpt.Show(True)
                        Exit Sub
                    End If
                Else
                    Rpt.PrintSettings.Printer = _PrinterName
                End If
                Rpt.Print()
            End If

        Catch ex As Exception
            MessageBox.Show("打印失败！" + vbCrLf + ex.Message)
        Finally
            If Not IsNothing(Rpt) Then Rpt.Dispose()
            If Not IsNothing(prnform) Then prnform.Dispose()
        End Try


    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()

    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button is disabled for the whole save so a second click cannot start another
            ' save; Finally enables it again on every path.
            If BtnSave.Enabled = False Then Exit Sub
            BtnSave.Enabled = False


            If Check_Save() = False Then Exit Sub
            ' A non-empty result from Save_dj counts as saved, and the form is reset for the next
            ' document; an empty result keeps the entered data.
            If Save_dj() <> "" Then
                Clear_val()
            End If

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure with a message: supplier exists, supplier
    ''' not stopped, number present, handler exists, no repeated product, valid row quantities, at
    ''' least one product row, dates.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Try
            '检测供应商号能否找到
            If Uc_Gys1.Check_gys_Exist() = False Then
                MessageBox.Show("供应商编号不存在，请重新选择！")
                Return False
            End If

            If New Class_GYS().Check_Stop_gysbh_FLag(Uc_Gys1.GetBh()) = True Then
                MessageBox.Show("供应商已被停用,不可以操作!")
                Uc_Gys1.cmbgys.Focus()
                Return False
            End If

            '单号为空则提示录入单号
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            If Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) = False Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            If Check_DGV_Re_Record("委托外加工单", DGV, "产品编号") = True Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            Dim hasrecord As Boolean = False
            For Each row As DataGridViewRow In DGV.Rows
                Dim CPBH As String = row.Cells("产品编号").Value.ToString
                Dim SL As Decimal = 0
                ' Rows with a blank product are skipped and do not count towards hasrecord.
                If CPBH = "" Then Continue For
                ' A quantity that is not numeric stays 0 and is rejected as zero.
                If IsNumeric(row.Cells("数量").Value.ToString) Then SL = row.Cells("数量").Value.ToString
                If SL = 0 Then
                    MessageBox.Show("第 " & row.Index + 1.ToString & " 行的产品的数量不能为0！")
                    Return False
                End If

                ' Negative quantities pass only when LOA_Int_ywdj_xs_cg_allow_sl_xy0 is nonzero;
                ' with it at 0, a quantity of -2 is refused.
                If SL < 0 And LOA_Int_ywdj_xs_cg_allow_sl_xy0 = 0 Then
                    MessageBox.Show("第 " & row.Index + 1.ToString & " 行的产品的数量要求大于0！")
                    Return False
                End If
                hasrecord = True
            Next

            If hasrecord = False Then
                MessageBox.Show("没有产品清单录入，不能保存！")
                Return False
            End If

            ' The two dates are compared as text formatted with OC_format_Date.
            If DTPyxrq.Value.ToString(OC_format_Date) < DTPrq.Value.ToString(OC_format_Date) Then
                MessageBox.Show("有效日期不能早于制单日期！")
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show("检测保存条件时出错！" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    Public Function Dj_ZF(ByVal Djbh As String) As Boolean
        Dim program_run_sucess As Boolean = False
        Dim returndr As OleDbDataReader = Nothing
        Try
            ' Voiding an already voided document is refused before any transaction starts.
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "委托外加工单", "作废") = True Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            ' program_run_sucess means a transaction is open; it becomes False only after Commit.
            program_run_sucess = True
            '设置订单状态为已作废


            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "委托外加工单", "作废", True) = False Then
                ' Returning False here leaves the flag True, so Finally rolls back the open
                ' transaction.
                Return False
            End If

            ' The history row is written in the same transaction, so a failure here also undoes
            ' the state change.
            If Mdl_公共子程序.Dj_Operation_History_Add("委托外加工单", Djbh, "作废单据", "") = False Then
                Return False
            End If
            CNmain.Commit()
            program_run_sucess = False
            Return True
        Catch ex As Exception
            If program_run_sucess = True Then CNmain.Rollback()
            MessageBox.Show("单据作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If program_run_sucess = True Then CNmain.Rollback()
            If IsNothing(returndr) = False Then returndr.Close()
        End Try
    End Function

    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean
        Dim program_run_sucess As Boolean = False
        Dim returndr As OleDbDataReader = Nothing
        Try
            '检查单据状态
            If Mdl_金额_收款单_付款单.Ywdj_Read_State(Djbh, "委托外加工单", "作废") = False Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            CNmain.BeginTransaction()
            program_run_sucess = True


            If Mdl_金额_收款单_付款单.Ywdj_Set_State(Djbh, "委托外加工单", "作废", False) = False Then
                ' A False return leaves the transaction open and the flag True, so Finally rolls
                ' it back.
                Return False
            End If

            If Mdl_公共子程序.Dj_Operation_History_Add("委托外加工单", Djbh, "撤消作废", "") = False Then
                Return False
            End If
            If program_run_sucess = True Then CNmain.Commit()
            program_run_sucess = False
            Return True
        Catch ex As Exception
            If program_run_sucess = True Then CNmain.Rollback()
            MessageBox.Show("单据撤消作废操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If program_run_sucess = True Then CNmain.Rollback()
            If IsNothing(returndr) = False Then returndr.Close()
        End Try
    End Function

    '按员工工号查询对应员工编号
    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        ' The picker starts from the current handler's 工号, and the 工号 it returns is written back
        ' to CmbJsr.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub


End Class
