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
Imports lanrinia.MainWindow_Menu

Partial Public Class frmyw_scrwd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing False skips the view-permission check, as the print settings window does.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        ' The fields declared in frmyw_scrwd.vb are created here.
        UClefttree = New UC_LeftTree
        ' These placeholder sizes of 101 elements keep the four column arrays usable from
        ' construction on. Dgv_init re-dimensions all of them to the length of its own column
        ' list.
        ReDim DGVCOL_name(100)
        ReDim DGVCOL_Type(100)
        ReDim DGVCOL_DispFlag(100)
        ReDim DGVCOL_Sort(100)
        Class_Dgv = New Class_SQLRD_DT_DGV
        Sp = New Class_SP
        KH = New Class_Kh
        ' These start as empty strings, not Nothing. Dj_Sh_Flag tests Sou_djbh = "" to spot an
        ' unsaved task. Dgv_init passes Work_State_str back into Set_Window_Work_State, where ""
        ' matches no Case.
        SqlStr = ""
        Work_State_str = ""
        Sou_djbh = ""
        wxxcx_in_djbh = ""
        ' When the view permission is missing, the window closes inside its own constructor and
        ' the rest of setup is skipped.
        If Check_Qx_Flag Then
            If Not OC_Check_Ygqx("生产任务单_查看单据", True, "") Then
                Me.Close()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The setter also refreshes LbSh_State, so the order of assignment matters. While Sou_djbh is
    ''' empty the label is blanked whatever the value. Once a number is set, True shows 已审核 and
    ''' False shows 待审核.
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' A new task has no number yet, so no approval state is shown for it.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is blank unless the task is voided, so a cleared flag leaves no text behind.
    ''' </summary>
    Public Property Dj_ZF_Flag() As Boolean
        Get
            Return _ZF_Flag
        End Get
        Set(ByVal value As Boolean)
            _ZF_Flag = value
            LBZF_state.Text = IIf(_ZF_Flag, "已作废", "")
        End Set
    End Property

    ''' <summary>
    ''' Stores the state so Dgv_init can reapply it after each grid rebuild. The date picker is
    ''' disabled in every state for users lacking the date-change permission. 查看 locks everything.
    ''' 新增 requires at least one of the two save permissions, otherwise the window closes and False
    ''' is returned. 更改待审核单 locks only when the edit permission is missing. Any other state,
    ''' including "", changes nothing further and returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If Not OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then DTPrq.Enabled = False
        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' Both checks must fail for the window to close. A user holding only 存为待审核单 still
                ' passes.
                If Not OC_Check_Ygqx("生产任务单_存为待审核单", False, "") And Not OC_Check_Ygqx("生产任务单_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                If Not OC_Check_Ygqx("生产任务单_待审核单_更改", False, "") Then Lock_All()
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Hiding BtnSave here also disables the unsaved-rows prompt in FormClosing, which needs
    ''' BtnSave to be both enabled and visible.
    ''' </summary>
    Private Sub Lock_All()
        Uc_kh1.LockAll()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPJhrq.Enabled = False
        CmbJsr.Enabled = False
        cmbdjbz.Enabled = False
        TxtDjbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        cmbSc_State.Enabled = False
        BtnSelect_yggh.Visible = False
        BtnSelect_djbh.Visible = False
        txtxsdddh.Enabled = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' Even when locked, a user with the 存为正式单 permission keeps the picture list working with
        ' Work_db_flag set. Without that permission the list is disabled and its toggle link is
        ' hidden.
        If Not OC_Check_Ygqx("生产任务单_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only when prompting is on and the form is editable. It asks only if
        ' at least one row has a product code; answering No cancels the close.
        If Close_Window_Prompt_Flag And BtnSave.Enabled And BtnSave.Visible Then
            If DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "产品编号") Then
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmyw_scrwd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The keyboard shortcuts reuse the button handlers and fire only while the matching button
        ' is visible and enabled, so a locked or hidden button also blocks its key.
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible And BtnDj_Up.Enabled Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible And BtnDj_Down.Enabled Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible And btnfind_dj.Enabled Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Three named system value sets are read before Clear_val fills the combo boxes and blanks
        ' the window. After that, the left menu tree is loaded into panmenu.
        SysVal_read("单据状态")
        SysVal_read("业务单据的备注")
        SysVal_read("客户类别")
        Clear_val()
        Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub

    ''' <summary>
    ''' Resets the window to a blank new task.
    ''' </summary>
    Private Sub Clear_val()
        ' The order matters here. Sou_djbh is cleared before Dj_Sh_Flag is set at the end, so the
        ' approval label comes out blank. The grid is rebuilt first, so the total computed last
        ' reflects the empty rows.
        Uc_kh1.Fill_Val()
        Uc_kh1.cmbkh.Text = ""
        Dgv_init()
        Sou_djbh = ""
        ' A fresh task number is fetched for display. Sou_djbh stays empty, which still marks the
        ' task as not yet saved.
        TxtDjbh.Text = GetORSet_New_Djbh("生产任务单", False, True)
        DTPrq.Value = Now
        DTPJhrq.Value = Now
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh
        Fill_DjState(cmbSc_State, False)
        ' The initial state text comes from Ywdj_State_get_and_update with the "newadd" action for
        ' this document type.
        cmbSc_State.Text = Ywdj_State_get_and_update("生产任务单", "", "newadd", Nothing, Nothing, Nothing, Nothing, Nothing, "", Nothing)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        txtxsdddh.Text = ""
        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_Scrwd
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        lbalready_llck.Visible = False
        lbalready_scrk.Visible = False
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
        ' Both follow-up grids are reloaded with an empty task number and the current product
        ' filters.
        Load_dgvcg("")
        Load_dgvwjg("")
        Re_Cmp_HjVal()
    End Sub

#Region "表格"
    ''' <summary>
    ''' Rebuilds the item grid from scratch. It fills the four column arrays from Cols, builds a
    ''' DataTable with LOC_Int_Dgv_Row_Num blank rows numbered from 1 (for example 3 gives 序号 1, 2,
    ''' 3) and hands it to Class_Dgv for binding. It then sets which columns are editable, then
    ''' defaults, permissions and the work state.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim Cols() As String = {"序号", "产品编号", "产品名称", "规格型号", "类别", "单位", "数量", "单位2", "单位2_换算", "数量2", "已生产入库数", "备注", "单品重量", "重量小计", "总库存数", "库存下限", "需求数", "报损数", "销售价", "进货价", "最后进货价", "成本单价", "货架号", "生产日期", "保质期", "到期日期", "工艺1", "工艺2", "工艺3", "工艺4", "工艺5", "产地", "品牌", "材质", "其它属性", "建档时间", "最后变更时间", "最后进货时间", "产品简介", "图片路径"}
            ReDim DGVCOL_name(Cols.GetUpperBound(0))
            ReDim DGVCOL_Type(Cols.GetUpperBound(0))
            ReDim DGVCOL_DispFlag(Cols.GetUpperBound(0))
            ReDim DGVCOL_Sort(Cols.GetUpperBound(0))
            Dim tmp_dt As New DataTable
            For i As Integer = 0 To Cols.GetUpperBound(0)
                DGVCOL_name(i) = Cols(i)
                ' 序号 is Integer, the twelve listed numeric columns are Decimal, and everything
                ' else, including 数量 and 数量2, is String.
                Select Case Cols(i)
                    Case "序号"
                        DGVCOL_Type(i) = GetType(Integer)
                    Case "单位2_换算", "已生产入库数", "单品重量", "重量小计", "总库存数", "库存下限", "需求数", "报损数", "销售价", "进货价", "最后进货价", "成本单价"
                        DGVCOL_Type(i) = GetType(Decimal)
                    Case Else
                        DGVCOL_Type(i) = GetType(String)
                End Select
                ' 产品简介, 图片路径 and every column starting with 工艺 (工艺1 to 工艺5) get False, so they
                ' stay hidden. For example 工艺3 gives False and 单品重量 gives True.
                DGVCOL_DispFlag(i) = Not (Cols(i) = "产品简介" Or Cols(i) = "图片路径" Or Cols(i).StartsWith("工艺"))
                DGVCOL_Sort(i) = ""
                tmp_dt.Columns.Add(DGVCOL_name(i), DGVCOL_Type(i))
            Next
            For n As Integer = 1 To LOC_Int_Dgv_Row_Num
                Dim r As DataRow = tmp_dt.NewRow
                r("序号") = n
                tmp_dt.Rows.Add(r)
            Next

            ' No sum columns or sum text are given, so the grid footer shows no totals. The form
            ' keeps its own total in LBhjsl through Re_Cmp_HjVal.
            Class_Dgv.T_Add_NO = True
            Class_Dgv.T_Dgv = DGV
            Class_Dgv.T_Dt = tmp_dt
            Class_Dgv.T_RowHeadersVisible = True
            Class_Dgv.T_SQLreader = Nothing
            Class_Dgv.T_Sumcol_hjcols = New String() {}
            Class_Dgv.T_Sumcol_Text = ""
            Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
            Class_Dgv.T_DGVCOL_name = DGVCOL_name
            Class_Dgv.T_DGVCOL_DispFlag = DGVCOL_DispFlag
            Class_Dgv.OC_Dt_To_Dgv()

            ' Only 产品编号, 产品名称, 数量, 数量2 and 备注 can be typed into. Sorting is switched off on every
            ' column, so a header click cannot reorder the rows.
            DGV.ReadOnly = False
            For i As Integer = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Select Case DGV.Columns(i).Name
                    Case "产品编号", "产品名称", "数量", "数量2", "备注"
                        DGV.Columns(i).ReadOnly = False
                    Case Else
                        DGV.Columns(i).ReadOnly = True
                End Select
            Next
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            DGV_Default_Val()
            Check_Qx()
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        Finally
            ' The total is refreshed even when initialisation fails.
            Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub Check_Qx()
        Set_DGV_YgQx(DGV, New String() {"进货价", "最后进货价", "成本单价"}, New String() {"总库存数"})
        Set_DGV_Hide_Dw2_XLH_PC(DGV, "生产任务单")
    End Sub

    Private Sub DGV_Default_Val()
        ' Defaults pair up by position: 数量, 数量2, 已生产入库数 and 重量小计 get "0", and 备注 gets "".
        DGV.YwDjTable.Set_Default_ColName_Val(New String() {"数量", "数量2", "备注", "已生产入库数", "重量小计"}, New String() {"0", "0", "", "0", "0"})
        DGV.YwDjTable.Ywlx = "生产任务单"
    End Sub

    Private Sub DGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        ' Only the two quantity columns are handled. The typed text goes through CmpGs and CDec,
        ' and an empty cell becomes 0. A value above OC_Max_Val is reported and replaced by 0. A
        ' result CDec cannot convert ends in the catch message. The cleaned value is written back
        ' before the row is recomputed from the edited column.
        Try
            Select Case DGV.Columns(e.ColumnIndex).Name
                Case "数量", "数量2"
                    Dim Val As Decimal = 0
                    Dim Txt As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    If Txt <> "" Then
                        Val = CDec(CmpGs(Txt))
                        If Val > OC_Max_Val Then
                            MsgBox("您录入的数值过大，请检查！")
                            Val = 0
                        End If
                    End If
                    DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Val
                    Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)
            End Select
        Catch ex As Exception
            MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
        Finally
            Re_Cmp_HjVal()
        End Try
    End Sub

    ''' <summary>
    ''' Sums 数量 over rows that have a product code, skipping non-numeric quantities. For example
    ''' rows (A, 2), (B, 3.5) and (blank code, 9) give 5.5, formatted with OC_format_Num.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HJ_SL As Decimal = 0
            For I As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString() = "" Then Continue For
                If IsNumeric(DGV.Rows(I).Cells("数量").Value) Then HJ_SL += CDec(DGV.Rows(I).Cells("数量").Value)
            Next
            LBhjsl.Text = HJ_SL.ToString(OC_format_Num)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps the two units in step from whichever column changed. Editing 数量 recomputes 数量2 and
    ''' editing 数量2 recomputes 数量; any other name skips conversion. 重量小计 is then 数量 times 单品重量,
    ''' re-read after conversion: 数量 4 and 单品重量 2.5 give 10.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            Dim Cpbh As String = DGV.Rows(R).Cells("产品编号").Value.ToString()
            Dim Sl As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("数量").Value)
            Dim Sl2 As Decimal = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("数量2").Value)
            Select Case ChgSouColName
                Case "数量"
                    DGV.Rows(R).Cells("数量2").Value = Cmp_DwSL_To_Dw2SL(Cpbh, Sl, "-987654321", "-987654321")
                Case "数量2"
                    DGV.Rows(R).Cells("数量").Value = Cmp_Dw2SL_To_DwSL(Cpbh, Sl2)
            End Select
            Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("数量").Value)
            DGV.Rows(R).Cells("重量小计").Value = Sl * OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(R).Cells("单品重量").Value)
            ' The row is formatted last, after all its computed cells have been written.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the records of MyInData from grid row Start_Row on; an occupied row is pushed down.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frm As frmproc_in = Nothing
        Try
            ' IN_Rec_num holds the last record index, so -1 means there is nothing to import.
            If MyInData.IN_Rec_num = -1 Then Return False
            If DGV.DataSource Is Nothing Then Dgv_init()
            ' Moving the current cell to the read-only 规格型号 column and ending the edit commits any
            ' pending typing before rows are inserted or shifted.
            If DGV.CurrentRow IsNot Nothing Then
                DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
                DGV.EndEdit()
            End If
            ' The progress window counts from 1 to the number of records. Its end flag, checked at
            ' the top of each pass, lets the user stop the import early.
            frm = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            frm.Show(Me)
            MyInData.InData_Err_Init()
            Dim I As Integer = Start_Row
            Dim J As Integer
            For J = 0 To MyInData.IN_Rec_num
                If frm.Get_End_Flag Then Exit For
                frm.Add_1()
                Application.DoEvents()
                ' Past the last row, the grid grows by one empty row at the end. An occupied row
                ' instead gets an empty row inserted at I, pushing existing items down.
                If I > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                If DGV.Rows(I).Cells("产品编号").Value.ToString() <> "" Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I, 1)
                If Not DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(J), I, "生产任务单", Uc_kh1.GetBh) Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(J), J + 1)
                    Continue For
                End If
                DGV.Rows(I).Cells("数量").Value = MyInData.IN_SL(J)
                Re_Cmp_RowVal(I, "数量")
                I += 1
            Next
            If frm.Visible Then frm.Close()
            ' After a full loop J is IN_Rec_num + 1 and is clamped back to IN_Rec_num. After an
            ' early stop J is the record never processed, so one is subtracted. With IN_Rec_num 4,
            ' a full run gives 4 and a stop at J = 2 gives 1.
            If J > MyInData.IN_Rec_num Then J = MyInData.IN_Rec_num Else J = J - 1
            If Prompt_Flag Then MyInData.InData_Err_Disp_Report(J, "")
            Return True
        Catch ex As Exception
            If frm IsNot Nothing AndAlso frm.Visible Then frm.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Re_Cmp_HjVal()
        End Try
    End Function
#End Region

#Region "采购和外加工进度"
    ''' <summary>
    ''' Lists the lines of the documents of type Ywlx that were made for task Djbh, optionally only
    ''' those of product Cpbh.
    ''' </summary>
    Private Sub Load_Follow_Dgv(ByVal G As DataGridView, ByVal Ywlx As String, ByVal Djbh As String, ByVal Cpbh As String)
        Dim ds As New DataSet
        Try
            ' Detail and header are joined on both document number and business type. The left
            ' join to 产品信息 keeps lines whose product has no entry, with blank names. Voided
            ' documents are excluded, quotes are doubled, and results are ordered by document,
            ' then detail id.
            Dim Sql As String = "select dj.单据编号,dj.日期,dj.单位编号,mx.产品编号,cp.产品名称,cp.规格型号,cp.单位,mx.数量,mx.已入库数量,dj.单据状态,dj.已审核 " &
                " from (业务单据明细 mx inner join 业务单据 dj on mx.单据编号=dj.单据编号 and mx.业务类型=dj.业务类型) left join 产品信息 cp on mx.产品编号=cp.产品编号" &
                " where dj.业务类型='" & Ywlx.Replace("'", "''") & "' and dj.作废=false and dj.生产任务单_单据编号='" & Djbh.Replace("'", "''") & "'"
            If Cpbh <> "" Then Sql &= " and mx.产品编号='" & Cpbh.Replace("'", "''") & "'"
            Sql &= " order by dj.单据编号,mx.id"
            CNmain.RunSql(Sql, ds)
            ' The query results replace the grid's source and are read-only. On failure the grid
            ' keeps whatever it showed before.
            G.DataSource = ds.Tables(0)
            G.ReadOnly = True
        Catch ex As Exception
            MessageBox.Show("读取单据进度失败!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Load_dgvcg(ByVal Djbh As String)
        ' The product filter comes from the textbox, and an empty box lists every product.
        Load_Follow_Dgv(dgvcg, "采购订单", Djbh, TxtCpbh_cg.Text)
    End Sub

    Private Sub Load_dgvwjg(ByVal Djbh As String)
        Load_Follow_Dgv(dgvwjg, "外加工出库单", Djbh, TxtCpbh_wjg.Text)
    End Sub

    Private Sub btnfinddgv_cg_Click(sender As Object, e As EventArgs) Handles btnfinddgv_cg.Click
        ' Reloads for the task that is open, using the current product filter text.
        Load_dgvcg(Sou_djbh)
    End Sub

    Private Sub btnfinddgv_wjg_Click(sender As Object, e As EventArgs) Handles btnfinddgv_wjg.Click
        Load_dgvwjg(Sou_djbh)
    End Sub

    Private Sub BtnSelect_cpbh_cg_Click(sender As Object, e As EventArgs) Handles BtnSelect_cpbh_cg.Click
        ' Narrows the list to the product of the item grid's current row. With no current row the
        ' filter becomes "" and every product is listed again.
        TxtCpbh_cg.Text = Select_Cpbh_From_Dgv()
        Load_dgvcg(Sou_djbh)
    End Sub

    Private Sub BtnSelect_cpbh_wjg_Click(sender As Object, e As EventArgs) Handles BtnSelect_cpbh_wjg.Click
        TxtCpbh_wjg.Text = Select_Cpbh_From_Dgv()
        Load_dgvwjg(Sou_djbh)
    End Sub

    ''' <summary>
    ''' The product of the task's current row, used to narrow the follow-up lists.
    ''' </summary>
    Private Function Select_Cpbh_From_Dgv() As String
        If DGV.CurrentRow Is Nothing Then Return ""
        Return OC_DbFiledVal_Ret_StrVal(DGV.CurrentRow.Cells("产品编号").Value)
    End Function

    Private Sub Look_Follow_Dj(ByVal G As DataGridView, ByVal Ywlx As String)
        ' Opens the selected follow-up document in 查看 mode. A double click on the grid does the
        ' same.
        If G.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中单据！", MsgBoxStyle.Information)
            Exit Sub
        End If
        Ywdj_Look_DJ(OC_DbFiledVal_Ret_StrVal(G.CurrentRow.Cells("单据编号").Value), Ywlx, False, "查看", False)
    End Sub

    Private Sub btnlookdj_cg_Click(sender As Object, e As EventArgs) Handles btnlookdj_cg.Click, dgvcg.DoubleClick
        Look_Follow_Dj(dgvcg, "采购订单")
    End Sub

    Private Sub btnlookdj_wjg_Click(sender As Object, e As EventArgs) Handles btnlookdj_wjg.Click, dgvwjg.DoubleClick
        Look_Follow_Dj(dgvwjg, "外加工出库单")
    End Sub
#End Region

#Region "按钮和菜单"
    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' After confirmation the whole grid is rebuilt by Dgv_init, which also reapplies defaults,
        ' permissions and the work state.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        ' The neighbouring number is found relative to the number shown in TxtDjbh and opened.
        ' This window then closes unless LOC_Int_LookNextDj_New_Window_Open is nonzero, in which
        ' case both stay open.
        Dim Djbh As String = Get_Up_Djbh(TxtDjbh.Text, "生产任务单")
        If Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Djbh, "生产任务单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        Dim Djbh As String = Get_Down_Djbh(TxtDjbh.Text, "生产任务单")
        If Djbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        Ywdj_Look_DJ(Djbh, "生产任务单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("生产任务单", TxtDjbh.Text)
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' After the modal dialog closes, every row's 数量2 and weight are recomputed from 数量 and the
        ' total refreshed, covering whatever rows the dialog filled.
        Dim frm As New frmInput_txm("生产任务单", Uc_kh1.GetBh, DGV, "数量", "")
        frm.ShowDialog()
        For I As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' Merging changes quantities across rows, so every row is recomputed from 数量 afterwards.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        For I As Integer = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("生产管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        Mdl_MainWindow_Menu.Menu_生产任务单查询()
    End Sub

    ''' <summary>
    ''' Opens the assembly preview with the task's products, to see how many the stock allows.
    ''' </summary>
    Private Sub btnzzyl_Click(sender As Object, e As EventArgs) Handles btnzzyl.Click
        ' Copies each row that has a product code into a new Class_MyInData and appends it to the
        ' preview window from row 0, without an error report. Rows A, blank and B give n = 1 with
        ' two entries. If no row has a product, n stays -1 and nothing is passed. The window
        ' returned as Nothing also stops here.
        Dim f As frmzzyl = Mdl_MainWindow_Menu.Menu_组装预览()
        If f Is Nothing Then Exit Sub
        Dim InD As New Class_MyInData
        Dim n As Integer = -1
        For Each Row As DataGridViewRow In DGV.Rows
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value)
            If Cpbh = "" Then Continue For
            n += 1
            ' Each array grows by one per product row. The product code doubles as the source text
            ' for any import error.
            ReDim Preserve InD.IN_spbh(n) : InD.IN_spbh(n) = Cpbh
            ReDim Preserve InD.IN_SL(n) : InD.IN_SL(n) = OC_DbFiledVal_Ret_DecimalVal(Row.Cells("数量").Value)
            ReDim Preserve InD.IN_Sou_Text(n) : InD.IN_Sou_Text(n) = Cpbh
        Next
        InD.IN_Rec_num = n
        If n >= 0 Then f.导入增加行(0, InD, False)
    End Sub

    Private Sub lbalready_llck_Click(sender As Object, e As EventArgs) Handles lbalready_llck.Click
        ' Both already-processed labels open the same analysis report for the task number shown.
        Menu_生产任务单分析(TxtDjbh.Text)
    End Sub

    Private Sub lbalready_scrk_Click(sender As Object, e As EventArgs) Handles lbalready_scrk.Click
        Menu_生产任务单分析(TxtDjbh.Text)
    End Sub

    ''' <summary>
    ''' Shows the documents that moved stock for the task (生产任务单分析明细表).
    ''' </summary>
    Private Sub Menu_生产任务单分析(ByVal Djbh As String)
        ' The report window is opened modeless with the task number already filled in.
        Dim f As New frmreport_scrwd_mx
        f.txtscrwdh.Text = Djbh
        f.Show()
    End Sub

    Private Sub BtnLook_xsdd_Click(sender As Object, e As EventArgs) Handles BtnLook_xsdd.Click
        ' Does nothing while no sales order number is linked.
        If txtxsdddh.Text <> "" Then Ywdj_Look_DJ(txtxsdddh.Text, "销售订单", False, "查看", False)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        txtxsdddh.Text = Select_Djbh("销售订单")
    End Sub

    Private Sub 按销售订单生产导入订单ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 按销售订单生产导入订单ToolStripMenuItem.Click
        Dim InD As New Class_MyInData
        ' Stops if InData_From_Djbh returns False. The customer is set only when the source party
        ' type is 客户. The sales order number is recorded, and its lines are inserted from the
        ' current row (or row 0) with an error report at the end.
        If InD.InData_From_Djbh("生产任务单", "销售订单", "") = False Then Exit Sub
        If InD.IN_Ret_Dwlx = "客户" Then Uc_kh1.SetBh(InD.IN_Ret_Dwbh)
        txtxsdddh.Text = InD.IN_Ret_Djbh
        Dim rowindex As Integer = 0
        If DGV.CurrentRow IsNot Nothing Then rowindex = DGV.CurrentRow.Index
        导入增加行(rowindex, InD, True)
    End Sub

    Private Sub 计算材料库存最多可组装的成品数量ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 计算材料库存最多可组装的成品数量ToolStripMenuItem.Click
        Dim Spbh As String = ""
        ' With no current row, an empty product code is passed to CMP_CP_KCSL_Allow_ZZSL.
        If DGV.CurrentRow IsNot Nothing Then Spbh = DGV.Rows(DGV.CurrentRow.Index).Cells("产品编号").Value.ToString
        Sp.CMP_CP_KCSL_Allow_ZZSL(Spbh)
    End Sub

    Private Sub lbdispic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbdispic.LinkClicked
        ' Toggles the picture list and updates the link text to match its new visibility.
        UC_ywdj_pic_list1.Visible = Not UC_ywdj_pic_list1.Visible
        lbdispic_text()
    End Sub

    Private Sub lbdispic_text()
        If UC_ywdj_pic_list1.Visible Then
            lbdispic.Text = "点击隐藏单据图片 ▲"
        Else
            lbdispic.Text = "点击添加单据图片 ▼"
        End If
    End Sub
#End Region

End Class
