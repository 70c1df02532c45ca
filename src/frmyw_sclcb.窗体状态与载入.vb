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

Partial Public Class frmyw_sclcb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the helper objects (UClefttree, Class_Dgv, Sp) and clears the working strings before
    ''' any other member can use them. When Check_Qx_Flag is True and the user lacks the view
    ''' permission, Close is called from inside the constructor. Callers such as frmyw_sclcb_find
    ''' test IsDisposed on the new instance before using it.
    ''' </summary>
    Public Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        ' The fields declared in frmyw_sclcb.vb are created here.
        UClefttree = New UC_LeftTree
        Class_Dgv = New Class_SQLRD_DT_DGV
        Sp = New Class_SP
        SqlStr = ""
        Work_State_str = ""
        Sou_djbh = ""
        If Check_Qx_Flag Then
            If Not OC_Check_Ygqx("生产流程表_查看单据", True, "") Then
                Me.Close()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The getter returns the cached flag. The setter also rewrites the approval label, so every
    ''' assignment keeps the label in step with the flag.
    ''' </summary>
    Public Property Dj_Sh_Flag() As Boolean
        Get
            Return _Sh_Flag
        End Get
        Set(ByVal value As Boolean)
            _Sh_Flag = value
            ' An empty Sou_djbh marks an unsaved new sheet, which gets no approval text. Clear_val
            ' clears Sou_djbh before setting this flag, and Load_Dj sets Sou_djbh first, so the
            ' label shows 已审核 or 待审核 only for a loaded sheet.
            If Sou_djbh = "" Then
                LbSh_State.Text = ""
            Else
                LbSh_State.Text = IIf(_Sh_Flag, "已审核", "待审核")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter shows 已作废 only when the flag is True. Otherwise it blanks the void label; it does
    ''' not show a "not void" text.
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
    ''' Stores the mode so that dgv_init can apply it again after each grid rebuild. The date
    ''' permission check runs in every mode. The function returns False only in 新增 mode when the
    ''' user has neither save permission, after closing the form. Any other mode, including "",
    ''' returns True.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        If Not OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") Then DTPrq.Enabled = False
        Select Case _Work_State_str
            Case "查看"
                Lock_All()
            Case "新增"
                ' Either save permission is enough to open a new sheet; only lacking both blocks
                ' it.
                If Not OC_Check_Ygqx("生产流程表_存为待审核单", False, "") And Not OC_Check_Ygqx("生产流程表_存为正式单", False, "") Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' A user without the edit permission can still open a pending sheet, but it falls
                ' back to read-only.
                If Not OC_Check_Ygqx("生产流程表_待审核单_更改", False, "") Then Lock_All()
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Makes the sheet read-only by disabling every input and hiding every edit, save and import
    ''' button. It is called for 查看 mode, for pending sheets the user may not edit, and by Load_Dj
    ''' for voided sheets.
    ''' </summary>
    Private Sub Lock_All()
        DGV.ReadOnly = True
        DTPrq.Enabled = False
        DTPJhrq.Enabled = False
        Cmbjsr.Enabled = False
        cmbdjbz.Enabled = False
        cmbdjzt.Enabled = False
        TxtDjbh.Enabled = False
        txtcpbh.Enabled = False
        txtscsl.Enabled = False
        txtscrwd_djbh.Enabled = False
        txtxsdd_djbh.Enabled = False
        BtnSave.Visible = False
        BtnEdit.Visible = False
        BtnSelect_cpbh.Visible = False
        BtnSelect_scrwd_djbh.Visible = False
        BtnSelect_yggh.Visible = False
        btnreadcp.Visible = False
        btnin_scrwd.Visible = False
        btnin_xsdd.Visible = False
        cmbsendywlx.Enabled = False
        cmbsendbz.Enabled = False
        ' The picture list stays writable (Work_db_flag) only for users who may save final sheets.
        ' For everyone else the list is disabled and its label hidden.
        If Not OC_Check_Ygqx("生产流程表_存为正式单", False, "") Then
            lbdispic.Visible = False
            UC_ywdj_pic_list1.disable()
        Else
            UC_ywdj_pic_list1.Work_db_flag = True
        End If
    End Sub

    Private Sub frmyw_sclcb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt applies only to an editable form. That means prompting is turned on and the
        ' save button is both visible and enabled, which Lock_All prevents by hiding it.
        If Close_Window_Prompt_Flag And BtnSave.Enabled And BtnSave.Visible Then
            If DGV.DataSource IsNot Nothing AndAlso DGV.YwDjTable.Dgv_Have_Input_Flag(DGV, "生产工序") Then
                ' Answering No sets e.Cancel, which keeps the form open with its unsaved grid.
                If MsgBox("表格里已录入了记录，您确认要关闭吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' F3, F4 and F5 act like clicks on the previous, next and find buttons. Each key works only
    ''' while its button is visible and enabled, and Nothing is passed as the EventArgs.
    ''' </summary>
    Private Sub frmyw_sclcb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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
        ' Reads the 单据状态 and 业务单据的备注 system values before Clear_val fills the combo boxes. The
        ' form then starts as a blank new sheet.
        SysVal_read("单据状态")
        SysVal_read("业务单据的备注")
        Clear_val()
        Mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, panmenu)
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new sheet. It is used on load and after a successful save. It
    ''' rebuilds the grid, reserves a new number through GetORSet_New_Djbh, sets both dates to now,
    ''' sets the quantity to "0" and clears all status labels and pictures.
    ''' </summary>
    Private Sub Clear_val()
        dgv_init()
        ' This must come before the Dj_Sh_Flag assignment below, so that the setter blanks the
        ' approval label.
        Sou_djbh = ""
        TxtDjbh.Text = GetORSet_New_Djbh("生产流程表", False, True)
        DTPrq.Value = Now
        DTPJhrq.Value = Now
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        Cmbjsr.Fill_Val(SysVal_Yginfo, False)
        Cmbjsr.Text = ""
        Lbgh.Text = OC_Curr_Gh
        Fill_DjState(cmbdjzt, False)
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False
        txtcpbh.Text = ""
        txtscsl.Text = "0"
        txtscrwd_djbh.Text = ""
        txtxsdd_djbh.Text = ""
        lbdisp_spxx.Text = ""
        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = ""
        Fill_Ywdjbz(cmbsendbz)
        cmbsendbz.Text = ""
        lbzfr.Text = ""
        lbzfrq.Text = ""
        lbshr.Text = ""
        lbshrq.Text = ""
        lbrecrq.Text = ""
        lbDj_Staterq.Text = ""
        UC_ywdj_pic_list1.cls()
        lbdispic_text()
    End Sub

    ''' <summary>
    ''' Builds the grid of process steps: the step, how many arrived at it and were completed there
    ''' (good and rejected), when, and its state.
    ''' </summary>
    Private Sub dgv_init()
        ' Each column name gets a type: 序号 is Integer, the four quantity columns are Decimal and
        ' the rest are String. The parallel DGVCOL_ arrays keep the same order.
        Try
            Dim Cols() As String = {"序号", "生产工序", "生产状态", "到达合格数量", "到达不合格数量", "到达时间", "完成合格数量", "完成不合格数量", "完成时间", "备注"}
            ' The arrays are sized from the column list. With 10 names, GetUpperBound gives 9, so
            ' indexes 0 to 9 match the columns one to one.
            ReDim DGVCOL_name(Cols.GetUpperBound(0))
            ReDim DGVCOL_Type(Cols.GetUpperBound(0))
            ReDim DGVCOL_DispFlag(Cols.GetUpperBound(0))
            ReDim DGVCOL_Sort(Cols.GetUpperBound(0))
            Dim tmp_dt As New DataTable
            For i As Integer = 0 To Cols.GetUpperBound(0)
                DGVCOL_name(i) = Cols(i)
                Select Case Cols(i)
                    Case "序号"
                        DGVCOL_Type(i) = GetType(Integer)
                    Case "到达合格数量", "到达不合格数量", "完成合格数量", "完成不合格数量"
                        DGVCOL_Type(i) = GetType(Decimal)
                    Case Else
                        DGVCOL_Type(i) = GetType(String)
                End Select
                DGVCOL_DispFlag(i) = True
                DGVCOL_Sort(i) = ""
                tmp_dt.Columns.Add(Cols(i), DGVCOL_Type(i))
            Next
            ' Pre-fills LOC_Int_Dgv_Row_Num empty rows numbered from 1. Only 生产工序 and 备注 get "";
            ' the other columns start as DBNull.
            For n As Integer = 1 To LOC_Int_Dgv_Row_Num
                Dim r As DataRow = tmp_dt.NewRow
                r("序号") = n
                r("生产工序") = ""
                r("备注") = ""
                tmp_dt.Rows.Add(r)
            Next
            ' Hands the table to Class_Dgv for display. The sum columns are set empty, so this
            ' grid has no total row.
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
            DGV.ReadOnly = False
            ' Sorting is turned off so the row order stays the step order. Only 生产工序 and 备注 can be
            ' typed into; the state, quantities and times are read-only.
            For i As Integer = 0 To DGV.Columns.Count - 1
                DGV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                DGV.Columns(i).ReadOnly = Not (DGV.Columns(i).Name = "生产工序" Or DGV.Columns(i).Name = "备注")
            Next
            DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
            DGV.YwDjTable.Ywlx = "生产流程表"
            ' The grid was just made writable, so the current mode is applied again here. Without
            ' this, a locked form would get an editable grid after every reload.
            Set_Window_Work_State(Work_State_str)
        Catch ex As Exception
            MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The product's name, model and unit as one line of text, or "" when the number is unknown.
    ''' </summary>
    Private Function Disp_cpxx(ByVal cpbh As String) As String
        Dim Mc As String = "", Ggxh As String = "", Dw As String = ""
        ' An empty number or a failed lookup returns "" without touching lbdisp_spxx. The label
        ' then keeps its previous text, and only a successful lookup rewrites it.
        If cpbh = "" Then Return ""
        If Not Sp.Get_Sp_mc_ggxh_dw(cpbh, Mc, Ggxh, Dw) Then Return ""
        Dim s As String = "产品名称:" & Mc & "  规格型号:" & Ggxh & "  单位:" & Dw
        lbdisp_spxx.Text = s
        Return s
    End Function

    ''' <summary>
    ''' Fills the step grid with the product's standard process route (产品生产工序流程表).
    ''' </summary>
    Private Sub Read_Cp_Scgxlc(ByVal cpbh As String)
        Dim rs As OleDbDataReader = Nothing
        Try
            ' The grid is reset even for an empty number, so clearing the product also clears the
            ' steps.
            dgv_init()
            If cpbh = "" Then Exit Sub
            ' Single quotes in the number are doubled for the SQL literal. Sorting by id keeps the
            ' steps in the order they were defined.
            CNmain.RunSql("select 生产工序,备注 from [产品生产工序流程表] where 产品编号='" & cpbh.Replace("'", "''") & "' order by id", rs)
            Dim r As Integer = -1
            While rs.Read
                r += 1
                ' Grows the grid when the route has more steps than preset rows. For example, with
                ' 20 preset rows the 21st step appends one empty row before it is filled.
                If r > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                DGV.Rows(r).Cells("生产工序").Value = OC_DbFiledVal_Ret_StrVal(rs("生产工序"))
                DGV.Rows(r).Cells("备注").Value = OC_DbFiledVal_Ret_StrVal(rs("备注"))
                DGV.Rows(r).Cells("生产状态").Value = ""
            End While
            ' r is still -1 only if the reader returned no rows, meaning the product has no route
            ' defined.
            If r = -1 Then MessageBox.Show("产品:" & cpbh & " 还没有设置生产工序流程!")
        Catch ex As Exception
            MessageBox.Show("读取产品生产工序流程失败!" & vbCrLf & ex.Message)
        Finally
            ' A reader left open after an error or the early exit is closed here. When the exit
            ' happens before the query, rs is still Nothing and nothing is closed.
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads one sheet in three steps: the header from 业务单据 (type 生产流程表), the steps from
    ''' 业务单据生产工序流程, then the pictures. The product number is stored in the 单位编号 column and the
    ''' planned quantity in 合计数量. It returns False for a Nothing or empty number, a missing sheet or
    ''' any error.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        Dim rs As OleDbDataReader = Nothing
        If Djbh Is Nothing OrElse Djbh = "" Then Return False
        Try
            dgv_init()
            CNmain.RunSql("select 单据编号,单位编号,生产任务单_单据编号,订单单据编号,已审核,作废,日期,交货日期,单据备注,合计数量,经手人,制单人,单据状态,状态更新日期,推送给业务,推送备注,推送接收日期,审核日期,审核人,作废日期,作废人 from 业务单据 where 业务类型='生产流程表' and 单据编号='" & Djbh.Replace("'", "''") & "'", rs)
            If Not rs.HasRows Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            rs.Read()
            ' Sou_djbh is set before the flag properties below, so their setters treat the sheet
            ' as loaded.
            Sou_djbh = rs("单据编号")
            TxtDjbh.Text = Sou_djbh
            txtcpbh.Text = OC_DbFiledVal_Ret_StrVal(rs("单位编号"))
            Disp_cpxx(txtcpbh.Text)
            txtscrwd_djbh.Text = OC_DbFiledVal_Ret_StrVal(rs("生产任务单_单据编号"))
            txtxsdd_djbh.Text = OC_DbFiledVal_Ret_StrVal(rs("订单单据编号"))
            DTPrq.Value = rs("日期")
            ' The delivery date is applied only when it holds a valid date. Otherwise DTPJhrq
            ' keeps the value it already had.
            If IsDate(rs("交货日期")) Then DTPJhrq.Value = CDate(rs("交货日期"))
            cmbdjbz.Text = OC_DbFiledVal_Ret_StrVal(rs("单据备注"))
            txtscsl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计数量")).ToString(OC_format_Num)
            Cmbjsr.SetGh(OC_DbFiledVal_Ret_StrVal(rs("经手人")))
            Lbgh.Text = OC_DbFiledVal_Ret_StrVal(rs("制单人"))
            cmbdjzt.Text = OC_DbFiledVal_Ret_StrVal(rs("单据状态"))
            ' The Sou_ flags keep the values as loaded from the database, apart from the
            ' properties the form displays.
            Sou_Dj_Sh_Flag = rs("已审核")
            Sou_Dj_ZF_Flag = rs("作废")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Dj_ZF_Flag = Sou_Dj_ZF_Flag
            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(rs("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(rs("推送备注"))
            ' The approval and send-state panels are shown only for approved sheets, and the void
            ' panel only when the sheet is both approved and voided. A voided but unapproved sheet
            ' shows no void panel, though its label still reads 已作废.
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
            End If
            rs.Close()
            ' Clearing rs means that if the next query fails before assigning a reader, the
            ' Finally block does not close the first reader again.
            rs = Nothing

            CNmain.RunSql("select 生产工序,备注,生产状态,到达合格数量,到达不合格数量,到达时间,完成合格数量,完成不合格数量,完成时间 from [业务单据生产工序流程] where 单据编号='" & Djbh.Replace("'", "''") & "' order by id", rs)
            Dim r As Integer = -1
            While rs.Read
                r += 1
                If r > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                ' Text columns go through the string converter and quantity columns through the
                ' decimal converter, matching the column types set up in dgv_init.
                For Each c As String In New String() {"生产工序", "备注", "生产状态", "到达时间", "完成时间"}
                    DGV.Rows(r).Cells(c).Value = OC_DbFiledVal_Ret_StrVal(rs(c))
                Next
                For Each c As String In New String() {"到达合格数量", "到达不合格数量", "完成合格数量", "完成不合格数量"}
                    DGV.Rows(r).Cells(c).Value = OC_DbFiledVal_Ret_DecimalVal(rs(c))
                Next
            End While
            ywdj_pic.ywdj_pic.load_ywdj_pic("生产流程表", Djbh, UC_ywdj_pic_list1)
            ywdj_pic.ywdj_pic.set_djbh(TxtDjbh.Text, UC_ywdj_pic_list1)
            lbdispic_text()
            ' A voided sheet is locked whatever mode the form was opened in.
            If Dj_ZF_Flag Then Lock_All()
            Return True
        Catch ex As Exception
            MessageBox.Show("装入单据失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' Disabling the button blocks a second click while Save_dj runs. The Finally block
            ' enables it again even if saving throws.
            If Not BtnSave.Enabled Then Exit Sub
            BtnSave.Enabled = False
            ' The form is cleared for a new sheet only when Save_dj returns a non-empty string;
            ' otherwise the entered data stays for correction.
            If Save_dj() <> "" Then Clear_val()
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        Prn_Dj("", False, "")
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' The current handler's number is passed in as the starting selection, and the result is
        ' written back through SetGh.
        Cmbjsr.SetGh(Select_gh(Cmbjsr.GetGh))
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHelp.Click
        Show_Help("生产管理")
    End Sub

    Private Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The step context menu opens only while BtnEdit is visible and enabled. Lock_All hides
        ' that button, so the menu is unavailable on locked sheets.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Visible And BtnEdit.Enabled Then
            ContextMenuStrip_scgxlc.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub

End Class
