' Edits one 调价单 voucher: a grid of products, each with its stock quantity, old cost price (原成本单价)
' and new cost price (新成本单价), from which row values, the price difference and the footer totals
' are worked out. Save_dj writes the header and lines through Ywdj_Add inside a transaction. For a
' formal voucher it then calls DJ_SH, whose Dj_Do/Chg_Cbdj step sets each product's cost price to
' the line's new price. DJ_CxSH and Dj_ZF call Dj_UnDo to put the old price back, and Dj_CXZF
' applies the new price again. Sou_djbh and Sou_Dj_Sh_Flag record the voucher as it was loaded
' (empty for a new one), and they choose between the insert and replace paths on save. Dgv_init
' builds the grid and reapplies permissions and the stored work state, so it must run before any
' row is touched; Load_Dj calls it when the grid has no data source yet.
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

Partial Public Class frmyw_chtjd
    Inherits System.Windows.Forms.Form

    Dim UClefttree As New UC_LeftTree
    ''' <summary>
    ''' Parallel column arrays: index k of DGVCOL_name, DGVCOL_Type and DGVCOL_DispFlag describe the
    ''' same grid column. Dgv_init refills them and trims them to the columns it actually defines.
    ''' </summary>
    Dim DGVCOL_name(100) As String
    Dim DGVCOL_Type(100) As System.Type
    Dim DGVCOL_DispFlag(100) As Boolean
    Dim DGVCOL_Sort(100) As String
    ''' <summary>
    ''' Helper that turns the DataTable built in Dgv_init into the grid's columns and rows; it is
    ''' configured through its T_ properties before OC_Dt_To_Dgv is called.
    ''' </summary>
    Dim Class_Dgv As New Class_SQLRD_DT_DGV
    Dim SqlStr As String = ""
    Dim Sp As New Class_SP
    ''' <summary>
    ''' Last state passed to Set_Window_Work_State. It is kept so that each Dgv_init can apply the
    ''' same lock again after the grid is rebuilt.
    ''' </summary>
    Dim Work_State_str As String = ""
    ''' <summary>
    ''' Number of the voucher the form was loaded from; empty while entering a new one. Save_dj uses
    ''' it to decide between adding a new voucher and deleting and rewriting the existing one.
    ''' </summary>
    Public Sou_djbh As String = ""
    Public Sou_Dj_Sh_Flag As Boolean = False '用于存放单据审核否
    Public Sou_Dj_ZF_Flag As Boolean = False '用于存放单据作废否
    ''' <summary>
    ''' Backing fields for Dj_Sh_Flag and Dj_ZF_Flag; the property setters also refresh the status
    ''' labels, so assign through the properties.
    ''' </summary>
    Dim _Sh_Flag As Boolean
    Dim _ZF_Flag As Boolean

    ''' <summary>
    ''' Books the repricing: each product's cost price (产品信息.成本单价) becomes the voucher's new cost
    ''' price (单价), so the value of its stock follows.
    ''' </summary>
    Private Function Dj_Do(ByVal djbh As String, Optional ByVal Work_Mode As String = "单据审核", Optional ByVal Check_FKC_Flag As Boolean = True)
        Return Chg_Cbdj(djbh, "单价", Work_Mode)
    End Function

    ''' <summary>
    ''' Takes the repricing back: each product's cost price returns to the price it had before
    ''' (成本单价 of the line).
    ''' </summary>
    Private Function Dj_UnDo(ByVal djbh As String, Optional ByVal Work_Mode As String = "撤消审核")
        Return Chg_Cbdj(djbh, "成本单价", Work_Mode)
    End Function

    ''' <summary>
    ''' Shared worker for Dj_Do and Dj_UnDo. It reads every line of the voucher, taking the product
    ''' number and the column named by Price_Field, then writes that price as each product's cost
    ''' price through Sp.SP_Chg_CBJ. Given a line with 成本单价 10 and 单价 12, passing "单价" sets the
    ''' product's cost to 12 and passing "成本单价" sets it back to 10. It returns False at the first
    ''' failing step. Every caller in this form runs it inside an open transaction and rolls back on
    ''' False.
    ''' </summary>
    Private Function Chg_Cbdj(ByVal djbh As String, ByVal Price_Field As String, ByVal Work_Mode As String) As Boolean
        Dim rs As OleDb.OleDbDataReader = Nothing
        Try
            Dim Cpbh() As String = Nothing
            Dim Price() As Decimal = Nothing
            Dim n As Integer = -1
            ' Price_Field is concatenated into the SQL text, so it must be a column name; the
            ' callers here pass only "单价" or "成本单价". Ordering by id applies the lines in entry
            ' order.
            CNmain.RunSql("select 产品编号," & Price_Field & " from 业务单据明细 where 业务类型='调价单' and 单据编号='" & djbh.Replace("'", "''") & "' order by id", rs)
            While rs.Read
                n += 1
                ' The arrays grow one slot per row, so after the loop n is the last index and
                ' equals the line count minus one; -1 means the voucher has no lines.
                ReDim Preserve Cpbh(n) : Cpbh(n) = OC_DbFiledVal_Ret_StrVal(rs(0))
                ReDim Preserve Price(n) : Price(n) = OC_DbFiledVal_Ret_DecimalVal(rs(1))
            End While
            rs.Close()
            rs = Nothing
            If n = -1 Then
                MessageBox.Show("不能找到单据:" & djbh & "'，【" & Work_Mode & "】操作失败！")
                Return False
            End If
            ' The collected product numbers are checked with no grid attached; if the check fails,
            ' nothing has been written yet.
            If Not Check_Dgv_Cpbh_Exist(Nothing, Cpbh) Then Return False
            ' Prices are written one product at a time. A failure part-way leaves earlier products
            ' changed, and only the caller's rollback undoes them.
            For j As Integer = 0 To n
                If Not Sp.SP_Chg_CBJ(Cpbh(j), Price(j)) Then Return False
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show("【" & djbh & "】 的" & Work_Mode & "操作失败！" & vbNewLine & ex.Message)
            Return False
        Finally
            ' Closes the reader when an exception is thrown before it is closed and set to Nothing
            ' in the normal path.
            If Not IsNothing(rs) Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' A repricing moves no stock, so there is nothing to check before a formal save.
    ''' </summary>
    Private Function Check_DGV_spkc() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Sums quantity, weight and price difference over rows that have a product number. Cells that
    ''' are not numeric add nothing. Each change to rows calls it: edits, imports, deletions, merges
    ''' and loads.
    ''' </summary>
    Private Function Re_Cmp_HjVal() As Boolean
        Try
            Dim HJ_SL As Decimal = 0, HJ_Zl As Decimal = 0, HJ_Ce As Decimal = 0
            For I As Integer = 0 To DGV.Rows.Count - 1
                If DGV.Rows(I).Cells("产品编号").Value.ToString() = "" Then Continue For
                If IsNumeric(DGV.Rows(I).Cells("数量").Value) Then HJ_SL += CDec(DGV.Rows(I).Cells("数量").Value)
                If IsNumeric(DGV.Rows(I).Cells("重量小计").Value) Then HJ_Zl += CDec(DGV.Rows(I).Cells("重量小计").Value)
                If IsNumeric(DGV.Rows(I).Cells("调价差额").Value) Then HJ_Ce += CDec(DGV.Rows(I).Cells("调价差额").Value)
            Next
            LBhjsl.Text = HJ_SL.ToString(OC_format_Num)
            lbhjzl.Text = HJ_Zl.ToString(OC_format_Num)
            ' The footer "cost" label holds the sum of 调价差额, not of any cost amount. Save_dj
            ' stores this label's text as the header's 合计成本金额.
            lbhjcb.Text = HJ_Ce.ToString(LOA_Str_dj_xsd)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算合计数值失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes a row: the old and new stock values from the stock quantity and the two cost
    ''' prices, and the difference the repricing makes.
    ''' </summary>
    Private Function Re_Cmp_RowVal(ByVal R As Integer, ByVal ChgSouColName As String) As Boolean
        Try
            Dim CP_SL As Decimal = 0, CP_Old As Decimal = 0, CP_New As Decimal = 0, CP_DwZl As Decimal = 0
            ' Each input stays 0 unless its cell text is numeric. The string is converted to
            ' Decimal implicitly because Option Strict is Off.
            If IsNumeric(DGV.Rows(R).Cells("数量").Value.ToString()) Then CP_SL = DGV.Rows(R).Cells("数量").Value.ToString()
            If IsNumeric(DGV.Rows(R).Cells("原成本单价").Value.ToString()) Then CP_Old = DGV.Rows(R).Cells("原成本单价").Value.ToString()
            If IsNumeric(DGV.Rows(R).Cells("新成本单价").Value.ToString()) Then CP_New = DGV.Rows(R).Cells("新成本单价").Value.ToString()
            If IsNumeric(DGV.Rows(R).Cells("单品重量").Value.ToString()) Then CP_DwZl = DGV.Rows(R).Cells("单品重量").Value.ToString()
            ' Example: quantity 50, old price 10, new price 12, unit weight 0.5 give 原成本金额 500,
            ' 新成本金额 600, 调价差额 50 × (12 − 10) = 100 and 重量小计 25. A price cut gives a negative
            ' difference.
            DGV.Rows(R).Cells("原成本金额").Value = CP_SL * CP_Old
            DGV.Rows(R).Cells("新成本金额").Value = CP_SL * CP_New
            DGV.Rows(R).Cells("调价差额").Value = CP_SL * (CP_New - CP_Old)
            DGV.Rows(R).Cells("重量小计").Value = CP_SL * CP_DwZl
            ' Reformats the row's cells after the raw products are written.
            Class_Ywdj_Table.cell_val_format(DGV, "", R)
            Return True
        Catch ex As Exception
            MessageBox.Show("计算表格行数值小计失败!" & vbCrLf & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A new line reprices the whole stock of the product, so its quantity is the total stock.
    ''' </summary>
    Private Sub Set_Row_Kcsl(ByVal R As Integer)
        Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(DGV.Rows(R).Cells("产品编号").Value)
        ' A row without a product keeps its quantity, so clearing a product does not reset 数量.
        If Cpbh = "" Then Exit Sub
        ' The warehouse argument is empty here, whereas cmbck_TextChanged passes the selected
        ' warehouse to fill 当前仓库库存.
        DGV.Rows(R).Cells("数量").Value = Sp.Get_SP_KCSL(Cpbh, "", 0)
    End Sub

    ''' <summary>
    ''' With Check_Qx_Flag False the form opens with no permission checks, and the footer cost label
    ''' keeps its designer visibility.
    ''' </summary>
    Sub New(Optional ByVal Check_Qx_Flag As Boolean = True)
        InitializeComponent()
        If Check_Qx_Flag Then
            ' Without the view permission the form is closed right after construction.
            If Mdl_相关函数_员工.OC_Check_Ygqx("调价单_查看单据", True, "") = False Then
                Me.Close()
            Else
                ' The footer cost total is shown only to users who may see purchase prices, and it
                ' is then passed to Proc_Disa_Look_DjJe_Label.
                lbhjcb.Visible = Mdl_相关函数_员工.OC_Check_Ygqx("查看进货价", False, "")
                Proc_Disa_Look_DjJe_Label(New Label() {lbhjcb})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Audit flag of the form as shown. Save_dj sets it from the chosen save type, and Load_Dj sets
    ''' it from the database. The status label stays blank while Sou_djbh is empty, so Sou_djbh must
    ''' be set before this flag for the label to show.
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
    ''' Void flag of the form; setting it only changes the void label. Load_Dj separately locks the
    ''' form when a loaded voucher is void.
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
    ''' Returns False only in the "新增" case when the user has neither save permission; the window is
    ''' then closed. Any other state string only gets the date permission check.
    ''' </summary>
    Public Function Set_Window_Work_State(ByVal _Work_State_str As String) As Boolean
        Work_State_str = _Work_State_str
        ' Applied in every state: users without the permission cannot change the voucher date.
        If Mdl_相关函数_员工.OC_Check_Ygqx("录入单据时制单日期允许更改", False, "") = False Then
            DTPrq.Enabled = False
        End If
        Select Case _Work_State_str
            Case "查看"
                Call Lock_All()
            Case "新增"
                ' Entering a new voucher needs at least one of the two save permissions; either
                ' one is enough.
                If Mdl_相关函数_员工.OC_Check_Ygqx("调价单_存为待审核单", False, "") = False And Mdl_相关函数_员工.OC_Check_Ygqx("调价单_存为正式单", False, "") = False Then
                    MsgBox("权限不够:您没有【保存为待审核单、正式单】的权限！")
                    Me.Close()
                    Return False
                End If
            Case "更改待审核单"
                ' A user who may not edit pending vouchers still opens them, but read-only.
                If Mdl_相关函数_员工.OC_Check_Ygqx("调价单_待审核单_更改", False, "") = False Then
                    Call Lock_All()
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Makes the whole voucher read-only: the grid is locked, header fields are disabled, and the
    ''' save and edit buttons are hidden. BtnSave is hidden, so FormClosing no longer asks for
    ''' confirmation.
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

    Private Sub frmkcdb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The unsaved-rows prompt appears only when the global prompt flag is on, saving is
        ' possible, and the grid has at least one product.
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

    Private Sub frmyw_chtjd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbdjbz.KeyDown, CmbJsr.KeyDown, cmbck.KeyDown, cmbDj_State.KeyDown, DTPrq.KeyDown, TxtDjbh.KeyDown, txtscrwdh.KeyDown
        ' Enter in a header field moves the focus to the next control in tab order, as Tab would.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Function keys: F3 previous voucher, F4 next voucher, F5 the find window, each only while its
    ''' button is visible and enabled.
    ''' </summary>
    Private Sub frmyw_chtjd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If BtnDj_Up.Visible = True And BtnDj_Up.Enabled = True Then BtnDj_Up_Click(Me, Nothing)
            Case Keys.F4
                If BtnDj_Down.Visible = True And BtnDj_Down.Enabled = True Then BtnDj_down_Click(Me, Nothing)
            Case Keys.F5
                If btnfind_dj.Visible = True And btnfind_dj.Enabled = True Then btnfind_dj_Click(Me, Nothing)
        End Select
    End Sub

    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Loads the voucher-state and remark values before Clear_val fills the combo boxes.
        SysVal_read("单据状态")
        SysVal_read("业务单据的备注")

        Call Clear_val()
        Call mdl_MainWindow_Menu.Load_UCleftTree(UClefttree, PanMenu)
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new voucher. The grid is rebuilt, Sou_djbh is cleared, a fresh
    ''' number is proposed, and every status and date label is emptied. BtnSave_Click calls it after
    ''' a successful save.
    ''' </summary>
    Private Sub Clear_val()
        Dgv_init()

        Sou_djbh = ""
        ' Only proposes a number. Save_dj checks it again, because another user may take it before
        ' saving.
        TxtDjbh.Text = GetORSet_New_Djbh("调价单", False, True)
        DTPrq.Value = Now()
        Fill_Ck(cmbck, "调价单", False, True)
        Fill_Ywdjbz(cmbdjbz)
        cmbdjbz.Text = ""
        CmbJsr.Fill_Val(SysVal_Yginfo, False)
        CmbJsr.Text = ""
        Lbgh.Text = OC_Curr_Gh

        ' The grid was just rebuilt with empty rows, so this sets every total to zero.
        Re_Cmp_HjVal()

        Fill_DjState(cmbDj_State, False)
        ' Runs after Sou_djbh is cleared, so the audit status label ends up blank rather than
        ' "待审核".
        Dj_Sh_Flag = False
        Dj_ZF_Flag = False

        txtscrwdh.Text = ""

        Fill_ALL_ywlx(cmbsendywlx, False)
        cmbsendywlx.Text = LOA_Str_sendmessage_Chtjd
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
    ''' Builds the grid from scratch: column definitions, a DataTable with numbered blank rows,
    ''' editable columns, defaults and permissions, and finally the stored work state. Any rows
    ''' already entered are lost. 清空表格 relies on this.
    ''' </summary>
    Private Sub Dgv_init()
        Try
            Dim tmp_i As Integer
            Dim tmp_dt As New DataTable()
            Dim tmp_dgvRow() As DataGridViewRow = Nothing
            Dim tmp_row As DataRow
            Try

                ' Arrays are sized generously and each definition line advances tmp_i. On the last
                ' line tmp_i is not advanced, so it ends at the last used index, 46 for the 47
                ' columns defined here.
                ReDim DGVCOL_name(100)
                ReDim DGVCOL_Type(UBound(DGVCOL_name))
                ReDim DGVCOL_DispFlag(UBound(DGVCOL_name))
                tmp_i = 0

                ' Each line sets one column's name, data type and visibility flag at the same
                ' index. A column added here also needs a name that matches the cell names used
                ' elsewhere in this form.
                DGVCOL_name(tmp_i) = "序号" : DGVCOL_Type(tmp_i) = GetType(Integer) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产品编号" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产品名称" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "规格型号" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "类别" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "单位" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "数量" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "单位2" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "单位2_换算" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "数量2" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "成本单价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "成本金额" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "原成本单价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "新成本单价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "原成本金额" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "新成本金额" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "调价差额" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "备注" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "批次" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "单品重量" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "重量小计" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "当前仓库库存" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "总库存数" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "库存下限" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "需求数" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "报损数" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1

                DGVCOL_name(tmp_i) = "销售价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "进货价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "货架号" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "生产日期" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "保质期" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "到期日期" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺1" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺2" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺3" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺4" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "工艺5" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产地" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "品牌" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "材质" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "其它属性" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = True : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "最后进货价" : DGVCOL_Type(tmp_i) = GetType(Decimal) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "建档时间" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "最后变更时间" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "最后进货时间" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "产品简介" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = "" : tmp_i += 1
                DGVCOL_name(tmp_i) = "图片路径" : DGVCOL_Type(tmp_i) = GetType(String) : DGVCOL_DispFlag(tmp_i) = False : DGVCOL_Sort(tmp_i) = ""

                ' Trims the arrays to the used slots, so UBound gives the last real column and the
                ' loop below adds no unnamed columns.
                ReDim Preserve DGVCOL_name(tmp_i)
                ReDim Preserve DGVCOL_Type(tmp_i)
                ReDim Preserve DGVCOL_DispFlag(tmp_i)


                tmp_dt = New DataTable
                For tmp_i = 0 To UBound(DGVCOL_name)
                    tmp_dt.Columns.Add(DGVCOL_name(tmp_i), DGVCOL_Type(tmp_i))
                Next

                Dim tmp_i1 As Integer
                ' Pre-creates LOC_Int_Dgv_Row_Num blank rows, numbered in 序号 from 1.
                For tmp_i1 = 1 To LOC_Int_Dgv_Row_Num
                    tmp_row = tmp_dt.NewRow
                    tmp_row.Item("序号") = tmp_i1
                    tmp_dt.Rows.Add(tmp_row)
                Next

                ' These settings must be in place before OC_Dt_To_Dgv, which builds the grid from
                ' them.
                Class_Dgv.T_Add_NO = True
                Class_Dgv.T_Dgv = DGV
                Class_Dgv.T_Dt = tmp_dt
                Class_Dgv.T_RowHeadersVisible = True
                Class_Dgv.T_SQLreader = Nothing
                Class_Dgv.T_Sumcol_hjcols = New String() {}
                Class_Dgv.T_Sumcol_Text = ""
                ' The table name is the form name plus the grid name, for example "frmyw_chtjd.DGV".
                Class_Dgv.T_table_Name = Me.Name & "." & DGV.Name
                Class_Dgv.T_DGVCOL_name = Get_DGVCOL_Name
                Class_Dgv.T_DGVCOL_DispFlag = Get_DGVCOL_DispFlag
                Class_Dgv.OC_Dt_To_Dgv()

                ' The grid as a whole is editable, but the loop below makes only five columns
                ' editable. 数量 is among the read-only ones, because it comes from stock and is set
                ' only in code.
                DGV.ReadOnly = False

                ' Sorting is turned off so row order stays the entry order, which is the order
                ' lines are saved in.
                For tmp_i = 0 To DGV.Columns.Count - 1
                    DGV.Columns(tmp_i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                Dim tmp_colname As String
                For tmp_i = 0 To DGV.Columns.Count - 1
                    tmp_colname = DGV.Columns(tmp_i).Name
                    Select Case tmp_colname
                        Case "产品编号", "产品名称", "新成本单价", "备注", "批次"
                            DGV.Columns(tmp_i).ReadOnly = False
                        Case Else
                            DGV.Columns(tmp_i).ReadOnly = True
                    End Select

                Next

                ' Colours the editable columns so they can be told apart from the read-only ones.
                DGV.YwDjTable.Dgv_Set_Allow_Edit_Col_BackColor(DGV)
                Call DGV_Default_Val()
                Call Check_Qx()
                Call Re_Cmp_HjVal()
                ' Reapplies the stored work state, so a rebuilt grid stays locked when the window
                ' was opened for viewing.
                Call Set_Window_Work_State(Work_State_str)
            Catch ex As Exception
                MessageBox.Show("表格初始化失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            ' Runs even when initialization failed, so the totals reflect whatever grid exists.
            Call Re_Cmp_HjVal()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the field array itself, not a copy, so the caller sees the same column list that
    ''' Dgv_init fills.
    ''' </summary>
    Public ReadOnly Property Get_DGVCOL_Name As String()
        Get
            Return DGVCOL_name
        End Get
    End Property

    Public ReadOnly Property Get_DGVCOL_DispFlag As Boolean()
        Get
            Return DGVCOL_DispFlag
        End Get
    End Property

    ''' <summary>
    ''' Applies column restrictions by permission: one list holds the price and cost columns, the
    ''' other the stock columns. It also hides 单位2, serial and batch columns as set for 调价单.
    ''' BtnDgvSet_Click calls it again after the column dialog, so user layout changes cannot bring
    ''' hidden columns back.
    ''' </summary>
    Private Sub Check_Qx()
        Dim tmp_ygqx_strarr() As String
        Dim tmp_qx_strarry() As String

        ReDim tmp_ygqx_strarr(3)
        tmp_ygqx_strarr(0) = "进货价"
        tmp_ygqx_strarr(1) = "最后进货价"
        tmp_ygqx_strarr(2) = "成本单价"
        tmp_ygqx_strarr(3) = "成本金额"

        ReDim tmp_qx_strarry(1)
        tmp_qx_strarry(0) = "总库存数"
        tmp_qx_strarry(1) = "当前仓库库存"

        Set_DGV_YgQx(DGV, tmp_ygqx_strarr, tmp_qx_strarry)

        Call Set_DGV_Hide_Dw2_XLH_PC(DGV, "调价单")
        ' A user barred from all prices and amounts also loses the footer cost total, even if the
        ' constructor showed it.
        If OC_Check_Ygqx("禁看所有单价金额", False, "") Then
            Me.lbhjcb.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Registers the initial value the grid helper uses for six columns; numeric columns start at
    ''' "0" so row sums and totals never meet an empty cell.
    ''' </summary>
    Private Sub DGV_Default_Val()
        Dim tmp_colname_arr() As String
        Dim tmp_val_arr() As String
        Dim tmp_i As Integer


        ReDim tmp_colname_arr(100)
        ReDim tmp_val_arr(UBound(tmp_colname_arr))
        tmp_i = -1

        tmp_i += 1 : tmp_colname_arr(tmp_i) = "数量" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "数量2" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "备注" : tmp_val_arr(tmp_i) = ""
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "成本金额" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "调价差额" : tmp_val_arr(tmp_i) = "0"
        tmp_i += 1 : tmp_colname_arr(tmp_i) = "重量小计" : tmp_val_arr(tmp_i) = "0"

        ' Trims both arrays to the six used entries so no empty column names reach
        ' Set_Default_ColName_Val.
        ReDim Preserve tmp_colname_arr(tmp_i)
        ReDim Preserve tmp_val_arr(tmp_i)

        DGV.YwDjTable.Set_Default_ColName_Val(tmp_colname_arr, tmp_val_arr)
        DGV.YwDjTable.Ywlx = "调价单"
        Call Re_Cmp_HjVal()
    End Sub

    Private Sub DGV_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            Dim tmp_val As String
            Dim tmp_decval As Decimal
            Dim tmp_scsj As String
            Dim tmp_dqsj As String
            Dim tmp_bzq As String
            Dim tmp_bsl As Decimal


            Try
                ' Only three kinds of edits do extra work; edits to other editable columns (such
                ' as 备注) only trigger the totals refresh in Finally.
                Select Case DGV.Columns(e.ColumnIndex).Name
                    Case "产品编号", "产品名称"
                        ' A product just entered brings its whole stock as the quantity.
                        Set_Row_Kcsl(e.RowIndex)
                        Call Re_Cmp_RowVal(e.RowIndex, "数量")
                    Case "新成本单价"
                        tmp_val = ""
                        ' A cleared cell reads as DBNull, which leaves tmp_val empty and makes the
                        ' price 0.
                        If IsDBNull(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = False Then
                            tmp_val = CStr(DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                        End If
                        tmp_decval = 0
                        If tmp_val = "" Then
                            tmp_decval = 0
                        Else
                            ' The text goes through CmpGs before conversion. A value above
                            ' OC_Max_Val is rejected with a message and stored as 0, so a mistyped
                            ' price never reaches the row values.
                            tmp_decval = CDec(CmpGs(tmp_val))
                            If tmp_decval > OC_Max_Val Then
                                MsgBox("您录入的数值过大，请检查！")
                                tmp_decval = 0
                            End If
                        End If
                        ' The cleaned number replaces what was typed, so the cell always holds a
                        ' Decimal before the row is recomputed.
                        DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = tmp_decval

                        Call Re_Cmp_RowVal(e.RowIndex, DGV.Columns(e.ColumnIndex).Name)

                    Case "批次"
                        tmp_scsj = ""
                        tmp_dqsj = ""
                        tmp_bzq = ""
                        tmp_bsl = 0
                        ' Looks up the batch of this product in the selected warehouse and fills
                        ' its production date, shelf life and expiry date; the quantity it returns
                        ' is not used for the row.
                        Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("产品编号").Value), Me.cmbck.Text, OC_DbFiledVal_Ret_StrVal(DGV.Rows(e.RowIndex).Cells("批次").Value), tmp_scsj, tmp_dqsj, tmp_bzq, tmp_bsl)
                        DGV.Rows(e.RowIndex).Cells("保质期").Value = tmp_bzq
                        DGV.Rows(e.RowIndex).Cells("生产日期").Value = tmp_scsj
                        DGV.Rows(e.RowIndex).Cells("到期日期").Value = tmp_dqsj
                End Select
            Catch ex As Exception
                MessageBox.Show("录入产品失败！" & vbCrLf & ex.Message)
            End Try
        Finally
            ' Totals are refreshed after every edit, including a failed one.
            Call Re_Cmp_HjVal()
        End Try
    End Sub

    Private Sub DGV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseUp
        ' The menu opens only while BtnEdit is enabled. A hidden BtnEdit (from Lock_All) leaves
        ' only the view-product item, so a locked voucher can still be inspected but not changed.
        If e.Button = Windows.Forms.MouseButtons.Right And BtnEdit.Enabled = True Then
            '右键菜单
            If BtnEdit.Visible = False Then
                For Each tmp_Menu As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    If tmp_Menu.Name <> 查看产品ToolStripMenuItem.Name Then
                        tmp_Menu.Visible = False
                    End If
                Next
            Else
                For Each tmp_Menu As ToolStripItem In Me.ContextMenuStrip_Edit.Items
                    tmp_Menu.Visible = True
                Next
            End If

            ' Opened at the screen position of the mouse.
            Me.ContextMenuStrip_Edit.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)
        End If
    End Sub

    ''' <summary>
    ''' Fills the form from the stored voucher: header fields, status panels, then one grid row per
    ''' detail line. Returns False for an empty number, a missing voucher, a failed row setup or any
    ''' exception. The totals first come from the header, but the Finally block recomputes them from
    ''' the loaded rows.
    ''' </summary>
    Public Function Load_Dj(ByVal Djbh As String) As Boolean
        '传入  参数:单据编号

        Dim Cur_IDX As Integer
        Dim rs As OleDb.OleDbDataReader = Nothing
        ' Nothing is treated like an empty number and rejected before the grid is touched.
        If IsNothing(Djbh) Then Djbh = ""
        If Djbh = "" Then Return False

        ' The grid must exist before rows are added; a form that has already been cleared keeps
        ' its grid.
        If DGV.DataSource Is Nothing Then Dgv_init()
        Cur_IDX = -1

        Try
            ' The number is quoted by doubling single quotes before it is joined into the SQL
            ' text.
            SqlStr = "select 仓库,单位编号,单据编号,已审核,作废,日期,单据备注,合计数量,合计重量,合计成本金额," &
                "经手人,制单人, 单据状态,生产任务单_单据编号,状态更新日期,推送给业务,推送备注,推送接收日期," &
                "审核日期,审核人,作废日期,作废人 " &
                 "from 业务单据 where 业务类型='调价单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rs) Then rs.Close()
            CNmain.RunSql(SqlStr, rs)
            If rs.HasRows = False Then
                MessageBox.Show("不能读取到单据:" & Djbh & " !")
                Return False
            End If
            rs.Read()
            ' Sou_djbh is set before Dj_Sh_Flag below, so the audit label shows a state instead of
            ' staying blank.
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
            ' Sou_Dj_Sh_Flag keeps the loaded audit state; Save_dj compares it with Dj_Sh_Flag to
            ' see whether a pending voucher is being made formal.
            Sou_Dj_Sh_Flag = rs("已审核")
            Dj_Sh_Flag = Sou_Dj_Sh_Flag
            Sou_Dj_ZF_Flag = rs("作废")
            Dj_ZF_Flag = Sou_Dj_ZF_Flag

            cmbsendywlx.Text = OC_DbFiledVal_Ret_StrVal(rs("推送给业务"))
            cmbsendbz.Text = OC_DbFiledVal_Ret_StrVal(rs("推送备注"))
            '已审核,显示面板.
            If Dj_Sh_Flag Then
                ' The send-state and audit panels, and the void panel inside them, are shown only
                ' for an audited voucher. A pending voucher shows no dates even if they are
                ' stored.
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

                ' Dates that parse are reformatted to OC_format_Date; any other text is left as
                ' read.
                If IsDate(lbDj_Staterq.Text) Then lbDj_Staterq.Text = CDate(lbDj_Staterq.Text).ToString(OC_format_Date)
                If IsDate(lbrecrq.Text) Then lbrecrq.Text = CDate(lbrecrq.Text).ToString(OC_format_Date)

                If IsDate(lbshrq.Text) Then lbshrq.Text = CDate(lbshrq.Text).ToString(OC_format_Date)
                If IsDate(lbzfrq.Text) Then lbzfrq.Text = CDate(lbzfrq.Text).ToString(OC_format_Date)
            End If


            '合计重量,数量,成本,
            LBhjsl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计数量")).ToString(OC_format_Num)
            ' These header totals are shown only briefly, because Re_Cmp_HjVal in Finally replaces
            ' them with sums from the loaded rows.
            lbhjzl.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计重量")).ToString(OC_format_Num)
            lbhjcb.Text = OC_DbFiledVal_Ret_DecimalVal(rs("合计成本金额")).ToString(LOA_Str_dj_xsd)

            ' Prepares the grid rows for this voucher; its result decides whether loading goes on.
            If DGV.YwDjTable.Dgv_Set_Rows_From_Djbh("调价单", Djbh, DGV, True, Not Sou_Dj_Sh_Flag, "") = False Then Return False

            ' Reading 成本单价 and 单价 here mirrors Save_dj, which writes the old price to cbdj and the
            ' new price to Dj.
            SqlStr = "select 单据编号,产品编号,数量,单品重量,成本单价,单价,备注,批次  " &
                " from 业务单据明细 where 业务类型='调价单' and 单据编号='" & Djbh.Replace("'", "''") & "' order by id"

            If Not IsNothing(rs) Then rs.Close()
            CNmain.RunSql(SqlStr, rs)
            While rs.Read
                Cur_IDX += 1
                ' Add_row fills the product's own columns for row Cur_IDX, and the stored line
                ' values then overwrite quantity, weight, prices, remark and batch.
                DGV.YwDjTable.Add_row(DGV, rs("产品编号"), Cur_IDX, "调价单", "")

                ' The quantity is the stored one, not the current stock, so a reopened voucher
                ' shows the stock that was repriced at the time.
                DGV.Rows(Cur_IDX).Cells("数量").Value = rs("数量")
                DGV.Rows(Cur_IDX).Cells("单品重量").Value = rs("单品重量")
                DGV.Rows(Cur_IDX).Cells("原成本单价").Value = rs("成本单价")
                DGV.Rows(Cur_IDX).Cells("新成本单价").Value = rs("单价")
                DGV.Rows(Cur_IDX).Cells("备注").Value = rs("备注")
                DGV.Rows(Cur_IDX).Cells("批次").Value = rs("批次")
                ' Rebuilds the row's values from the stored quantity and prices rather than
                ' reading stored amounts.
                Re_Cmp_RowVal(Cur_IDX, "数量")
            End While

            ' A void voucher is always read-only, whatever state the window was opened in.
            If Dj_ZF_Flag Then Lock_All()

            ' The change menu (remarks, state) is offered only for audited vouchers.
            btnchg.Visible = Dj_Sh_Flag
            ' Puts the cursor on the first row's product cell; this needs the grid to have at
            ' least one row.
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

    Private Sub BtnPrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn.Click
        If BtnSave.Enabled And BtnSave.Visible Then
            Prn_Dj()
        Else
            Prn_Dj()
        End If
    End Sub

    ''' <summary>
    ''' Builds a DataSet with company, header and detail tables and passes it to a FastReport
    ''' report. With no arguments the print dialog chooses template, printer, copies and preview. A
    ''' printer name prints straight to that printer using the default template. _Edit_Flag opens
    ''' the designer on _FrxFilename.
    ''' </summary>
    Sub Prn_Dj(Optional ByVal _PrinterName As String = "", Optional ByVal _Edit_Flag As Boolean = False, Optional ByVal _FrxFilename As String = "")
        '_Edit_Flag为true时,将直接进入编辑状态
        '_PrinterName 不为空时,将直接打印到指定的打印机 
        Dim Frm_prn As frmprndj = Nothing
        Dim frx_new As FastReport.Report = Nothing
        Dim ds_prn As DataSet
        Dim dt1, dt2, dt3 As DataTable

        Try
            Frm_prn = New frmprndj(DGV, LOC_Str_PrnFile_Chtjd, "调价单")
            ' The dialog is shown only for a normal interactive print; cancelling it ends printing
            ' before any data is built.
            If Not _Edit_Flag And _PrinterName = "" Then
                If Not Frm_prn.ShowDialog() = DialogResult.OK Then Exit Sub
                ' Picture paths are filled into the grid only when the user asked for pictures.
                If Frm_prn.chkpic.Checked = True Then cpbh_set_picpath_to_DGV(DGV, True)
            Else
                ' In the designer and direct-print paths the dialog is not needed, so it is
                ' disposed here and set to Nothing; the Finally block then skips it.
                Frm_prn.Dispose()
                Frm_prn = Nothing
            End If

            ' The table names are those the report template reads by name.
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

            ' Copies grid rows into the detail table, keyed on 产品编号; the second argument depends
            ' on LOC_Int_Prn_Emp_Row being non-zero.
            Prn_Fill_Dgv_To_DataTable(dt2, DGV, LOC_Int_Prn_Emp_Row <> 0, "产品编号")

            frx_new = New FastReport.Report
            frx_new.RegisterData(ds_prn)
            ' Suppresses FastReport's own print dialog, because printer and copies come from
            ' frmprndj or from _PrinterName.
            frx_new.PrintSettings.ShowDialog = False

            If _Edit_Flag Then
                frx_new.Load(_FrxFilename)
                frx_new.Design()
            Else
                ' The default template is loaded first. In the interactive case the template
                ' picked in the dialog then replaces it, while a direct print keeps the default.
                frx_new.Load(Application.StartupPath & "\" & LOC_Str_PrnFile_Chtjd)
                frx_new.PrintSettings.ShowDialog = False

                If _PrinterName = "" Then
                    frx_new.Load(Application.StartupPath & "\" & Frm_prn.cmbprnfilename.Text)
                    frx_new.PrintSettings.Printer = Frm_prn.CmbPrinter.Text
                    frx_new.PrintSettings.Copies = Convert.ToInt32(Frm_prn.NUDcopierNum.Value)

                    ' Preview shows the report and returns without printing.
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
            ' Both the report and the dialog are disposed on every path, including preview and
            ' errors.
            If Not IsNothing(frx_new) Then frx_new.Dispose()
            If Not IsNothing(Frm_prn) Then Frm_prn.Dispose()
        End Try
    End Sub

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        '检测完整性

        Dim rds As String
        Try
            ' Disabling the button first stops a second click from starting another save while
            ' this one runs; Finally enables it again.
            If BtnSave.Enabled Then
                BtnSave.Enabled = False
            Else
                Exit Sub
            End If

            If Not Check_Save() Then Exit Sub

            rds = Save_dj()
            ' Save_dj returns the saved number, or an empty string when the save was cancelled or
            ' failed. Only success resets the form for a new voucher.
            If rds <> "" Then Clear_val()

        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            BtnSave.Enabled = True
        End Try
    End Sub

    'BtnSelect_yggh_Click
    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        ' Opens the staff picker with the current handler preselected and writes the chosen number
        ' back.
        CmbJsr.SetGh(Select_gh(CmbJsr.GetGh))
    End Sub

    'Check_Save
    Private Function Check_Save() As Boolean
        'SPXX
        Dim SpMC As String
        Dim loc_dec1 As Decimal
        Dim flag_has_sp As Boolean
        Try
            ' Checks run in order and the first failure shows a message and returns False: the
            ' number must be present, no product repeated, the handler must exist, every product
            ' row needs a positive quantity, at least one product row must exist, and the
            ' warehouse must be filled and listed.
            If TxtDjbh.Text = "" Then
                MessageBox.Show("请先录入单据编号！")
                Return False
            End If

            ' One voucher may reprice a product only once; duplicates must be merged into one row
            ' first.
            If Check_DGV_Re_Record("调价单", DGV, "产品编号") Then
                MessageBox.Show("单据中不能有相同的产品重复录入，请合并为一行！")
                Return False
            End If

            If Not Check_Gh_Exist(CmbJsr.GetGh) Then
                MessageBox.Show("经手人工号不存在，请检查！")
                Return False
            End If

            flag_has_sp = False
            ' Rows without a product are skipped, so blank rows between products do not block
            ' saving.
            For Each Row_SPXX As DataGridViewRow In DGV.Rows
                SpMC = Row_SPXX.Cells("产品编号").Value.ToString
                loc_dec1 = Decimal.Zero
                If SpMC = "" Then Continue For
                If IsNumeric(Row_SPXX.Cells("数量").Value.ToString) Then
                    loc_dec1 = Row_SPXX.Cells("数量").Value.ToString
                End If
                ' A non-numeric quantity counts as 0 and is rejected. Since the quantity comes
                ' from total stock, a product with no stock cannot be saved on this voucher.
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
                ' The warehouse text must match an entry of the combo box, not just be non-empty.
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

    Function Dj_ZF(ByVal Djbh As String) As Boolean

        Dim rs As OleDb.OleDbDataReader = Nothing
        Dim Tran_Beign As Boolean = False
        Dim flag_Sh As Boolean

        Try
            ' Voids a voucher inside one transaction. For an audited voucher the old cost prices
            ' are restored first, then the void state and a history entry are written. Any False
            ' step returns with the transaction still open, and Finally rolls it back.
            If Ywdj_Read_State(Djbh, "调价单", "作废") Then
                MessageBox.Show("单据已被作废，不可以重复作废！")
                Return False
            End If

            ' The audit state is read before the transaction; only an audited voucher has changed
            ' product costs that must be undone.
            flag_Sh = Ywdj_Read_State(Djbh, "调价单", "已审核")

            CNmain.BeginTransaction()
            Tran_Beign = True

            If flag_Sh Then
                If Dj_UnDo(Djbh, "作废单据") = False Then Return False
            End If

            If Not Ywdj_Set_State(Djbh, "调价单", "作废", True) Then Return False
            If Not Dj_Operation_History_Add("调价单", Djbh, "作废单据", "") Then Return False

            ' Tran_Beign is cleared right after the commit, so Finally does not roll back a
            ' committed void.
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

    Public Function Dj_CXZF(ByVal Djbh As String) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim insavetran As Boolean = False

        Try
            'Check 主单
            If Not Ywdj_Read_State(Djbh, "调价单", "作废") Then
                MessageBox.Show("单据状态已经不是作废单据，不可以撤消作废！")
                Return False
            End If

            Dim Already_Sh As Boolean = Ywdj_Read_State(Djbh, "调价单", "已审核")

            CNmain.BeginTransaction()
            insavetran = True

            If Already_Sh Then

                ' The third argument is passed to Dj_Do, which forwards only the number and work
                ' mode to Chg_Cbdj.
                If Dj_Do(Djbh, "撤消作废", True) = False Then Return False
            End If

            If Not Ywdj_Set_State(Djbh, "调价单", "作废", False) Then Return False

            If Not Dj_Operation_History_Add("调价单", _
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

    Public Function DJ_SH(ByVal Djbh As String, _
                          ByVal Prompt_Sh_Select_Window_Flag As Boolean, _
                          ByVal Check_Dj_State_Flag As Boolean, _
                          Optional ByVal Check_FKC_Flag As Boolean = True) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            ' Auditing needs the formal-save permission.
            If Not OC_Check_Ygqx("调价单_存为正式单", True, "") Then Return False

            ' Save_dj passes False here, because it has just stored the voucher with the audited
            ' flag already set; the 已审核 check would otherwise reject its own save.
            If Check_Dj_State_Flag Then

                If Ywdj_Read_State(Djbh, "调价单", "作废") Then
                    MessageBox.Show("单据已被作废，不可以审核！")
                    Return False
                End If

                If Ywdj_Read_State(Djbh, "调价单", "已审核") Then
                    MessageBox.Show("单据已经是审核状态，不可以再次审核！")
                    Return False
                End If
            End If


            ' Price changes, the audit flag and the history entry are committed together; a False
            ' from any of them returns with InsaveTran still True, and Finally rolls back.
            CNmain.BeginTransaction()
            InsaveTran = True

            ' Applying the audit writes the line's new price (单价) as each product's cost price.
            If Dj_Do(Djbh, "单据审核", Check_FKC_Flag) = False Then Return False

            If Ywdj_Set_State(Djbh, "调价单", "已审核", True) = False Then Return False

            If Not Dj_Operation_History_Add("调价单", _
                                          Djbh, "审核单据", "") Then Return False

            ' InsaveTran is cleared right after the commit, so Finally does not roll back a
            ' committed audit.
            CNmain.Commit()
            InsaveTran = False

            Return True

        Catch ex As Exception

            If InsaveTran Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If InsaveTran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()
        End Try
    End Function

    Public Function DJ_CxSH(ByVal Djbh As String, _
                            ByVal Prompt_Flag As Boolean) As Boolean

        Dim MrsTemp As OleDbDataReader = Nothing
        Dim InsaveTran As Boolean = False

        Try


            ' Undoing an audit needs the same formal-save permission as auditing.
            If Not OC_Check_Ygqx("调价单_存为正式单", True, "") Then Return False

            If Ywdj_Read_State(Djbh, "调价单", "作废") Then
                MessageBox.Show("单据已被作废，不可以撤消审核！")
                Return False
            End If

            If Not Ywdj_Read_State(Djbh, "调价单", "已审核") Then
                MessageBox.Show("单据已经是待审核状态，不可以撤消审核！")
                Return False
            End If

            ' When Prompt_Flag is set the user must confirm; answering No returns False before any
            ' transaction starts.
            If Prompt_Flag Then
                If MessageBox.Show("您确认要将单据:" & Djbh & "审核状态撤消吗？", "撤消审核", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            CNmain.BeginTransaction()
            InsaveTran = True

            ' Restores each product's cost price to the line's old price (成本单价).
            If Dj_UnDo(Djbh, "撤消审核") = False Then Return False

            If Ywdj_Set_State(Djbh, "调价单", "已审核", False) = False Then Return False

            If Not Dj_Operation_History_Add("调价单", _
                                          Djbh, "撤消审核", "") Then Return False

            CNmain.Commit()
            InsaveTran = False

            Return True

        Catch ex As Exception

            If InsaveTran Then CNmain.Rollback()
            MessageBox.Show("单据审核操作失败！" & vbCrLf & ex.Message)
            Return False
        Finally
            If InsaveTran Then CNmain.Rollback()

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()
        End Try
    End Function

    Public Function DJ_Del(ByVal Djbh As String) As Boolean

        Dim Djbh_arr(0) As String
        Djbh_arr(0) = Djbh

        ' Deletes a single voucher by passing its number as a one-element array.
        Return Ywdj_Del(Djbh_arr, "调价单", False, True, True)

    End Function

    ''' <summary>
    ''' Saves the form as a new or replaced voucher and returns its number, or "" on cancel or
    ''' failure. Checks and the save-type dialog come first. Then, in one transaction, the old
    ''' version is removed if editing, and the header and lines are written and logged. A formal
    ''' save is audited afterwards in a separate DJ_SH transaction.
    ''' </summary>
    Private Function Save_dj() As String

        Dim InSaveTran As Boolean = False
        Dim Clssp As New Class_SP
        Dim MrsTemp As OleDbDataReader = Nothing

        Try

            Dim i As Integer = -1

            ' These checks run before any dialog or transaction; any failure returns "".
            If Not END_QCJZ(False) Then Return ""

            If Not Check_JZ_Date(Me.DTPrq.Value) Then Return ""

            ' Checks the product numbers in the grid; the same check guards Chg_Cbdj before prices
            ' are written.
            If Not Check_Dgv_Cpbh_Exist(DGV, Nothing) Then Return ""

            Dim Dis As New Frmdjsavetype_select("调价单")

            If Dis Is Nothing OrElse Dis.IsDisposed Then
                Return ""
            End If

            ' When re-saving a voucher that was loaded as audited, one of the dialog's choices is
            ' hidden.
            If Sou_djbh <> "" And Sou_Dj_Sh_Flag Then Dis.btnyd.Visible = False

            ' Only results 6 and 7 continue; each sets Dj_Sh_Flag, and any other result cancels
            ' with nothing written.
            Dim Sel_Ret As Integer = Dis.ShowDialog()

            Dis.Dispose()

            Select Case Sel_Ret

                Case 6 '保存为正式单据
                    Dj_Sh_Flag = True

                Case 7 '保存单据-待审核

                    Dj_Sh_Flag = False

                Case Else
                    Return ""

            End Select

            ' For this voucher type the stock check always passes.
            If Not Check_DGV_spkc() Then
                Return ""
            End If

            Me.Cursor = Cursors.WaitCursor

            CNmain.BeginTransaction()
            InSaveTran = True

            ' Editing an existing voucher: the number must be present and, if changed, unused. The
            ' old version is then voided (when audited) and deleted, so it can be written again.
            If Sou_djbh <> "" Then

                '删除单据(更改单据)
                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If

                ' The comparison ignores case, so changing only the case of the number does not
                ' trigger the duplicate check.
                If Sou_djbh.ToUpper <> TxtDjbh.Text.ToUpper Then
                    If Check_Djbh_Exist_Flag("调价单", TxtDjbh.Text, -1) Then
                        MessageBox.Show("当前单据编号已经有被使用，不可以重复！")
                        Return ""
                    End If
                End If

                ' Only when a pending voucher is being made formal is the number checked against
                ' audited vouchers.
                If Sou_djbh <> "" And _
                    Not Sou_Dj_Sh_Flag And _
                    Dj_Sh_Flag Then

                    If Check_Djbh_Exist_Flag("调价单", TxtDjbh.Text, 1) Then
                        MessageBox.Show("当前单据编号已经被审核,请检查！" & _
                                            vbCrLf & vbCrLf & _
                                            "1.是否重复审核此单据" & _
                                            vbCrLf & "2.可以修改单据编号,再保存审核")
                        Return ""
                    End If
                End If

                ' An audited source voucher is voided first, which restores the old cost prices,
                ' so the following audit starts from the prices the products had before.
                If Sou_Dj_Sh_Flag = True Then
                    If Not Dj_ZF(Sou_djbh) Then Return ""
                End If

                ' The rows stored under the source number are deleted so Ywdj_Add can write them
                ' again.
                If Not Ywdj_Del(New String() {Sou_djbh}, "调价单", True, False, False) Then Return ""
            Else

                ' New voucher: a number already in use is replaced by a newly generated one;
                ' otherwise the typed number is used and the number counter is updated from it.
                If Check_Djbh_Exist_Flag("调价单", TxtDjbh.Text, -1) Then

                    TxtDjbh.Text = GetORSet_New_Djbh("调价单", True, True)

                Else
                    Compute_Djbh_Lsh_And_Update_Currlsh("调价单", TxtDjbh.Text)

                End If

                If TxtDjbh.Text = "" Then
                    MessageBox.Show("请先录入单据编号！")
                    Return ""
                End If
            End If


            ' Header record; it is reset by Ywdj_Zb_Init before the form values are copied in.
            Dim MyDjzb_info As New _DJStruct_Ywdj_ZB

            Ywdj_Zb_Init(MyDjzb_info)

            Dim MyDJMx_info() As _DJStruct_Ywdj_MX = Nothing

            With MyDJMx_info

                MyDjzb_info.Ywlx = "调价单"
                MyDjzb_info.Djbh = TxtDjbh.Text

                MyDjzb_info.Dwbh = ""
                MyDjzb_info.Dwlx = ""

                MyDjzb_info.ZF = Dj_ZF_Flag

                MyDjzb_info.Already_SH_Flag = Dj_Sh_Flag

                MyDjzb_info.rq = Me.DTPrq.Value
                MyDjzb_info.ck = Me.cmbck.Text


                MyDjzb_info.Jsr = CmbJsr.GetGh
                MyDjzb_info.Dj_State = cmbDj_State.Text


                MyDjzb_info.Jqbh = OC_Curr_jqbh
                MyDjzb_info.Zdr = OC_Curr_Gh

                MyDjzb_info.djbz = Me.cmbdjbz.Text

                ' The totals are stored from the footer labels' formatted text, so they are what
                ' Re_Cmp_HjVal last showed. Hjcbje receives the total price difference.
                MyDjzb_info.Hjsl = Me.LBhjsl.Text
                MyDjzb_info.Hjzl = Me.lbhjzl.Text
                MyDjzb_info.Hjcbje = Me.lbhjcb.Text

                MyDjzb_info.Scrw_Djbh = txtscrwdh.Text

                MyDjzb_info.Sendywlx = cmbsendywlx.Text
                MyDjzb_info.SendBz = cmbsendbz.Text

            End With


            i = -1
            ' Only rows with a product number become detail lines. The index i counts saved lines,
            ' so blank rows in between leave no gaps in the array.
            For k As Integer = 0 To DGV.Rows.Count - 1

                Dim Temp_cpbh As String = _
                    OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("产品编号").Value.ToString)
                If Temp_cpbh = "" Then Continue For

                i = i + 1
                ReDim Preserve MyDJMx_info(i)
                Ywdj_Mxb_Init(MyDJMx_info(i))


                With MyDJMx_info(i)

                    .djbh = MyDjzb_info.Djbh
                    .Ywlx = "调价单"

                    .Already_SH_Flag = Dj_Sh_Flag

                    .Cpbh = Temp_cpbh
                    ' The quantity saved is the one shown in the row, the stock taken when the
                    ' product was entered or loaded.
                    .Sl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("数量").Value.ToString)


                    .Bz = OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("备注").Value.ToString)
                    .Pc = OC_DbFiledVal_Ret_StrVal(DGV.Rows(k).Cells("批次").Value.ToString)


                    ' The old cost goes to 成本单价/成本金额 and the new one to 单价/金额; the difference is
                    ' kept in 盈亏金额, which the find window shows as 调价差额.
                    .cbdj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("原成本单价").Value.ToString)
                    .cbje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("原成本金额").Value.ToString)
                    .PD_ykje = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("调价差额").Value.ToString)

                    .Dpzl = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("单品重量").Value.ToString)
                    .Zlxj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("重量小计").Value.ToString)


                    ' The new price and value go to Dj and je. Load_Dj and Chg_Cbdj read 单价 back
                    ' as the new cost price.
                    .Dj = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("新成本单价").Value.ToString)
                    .je = OC_DbFiledVal_Ret_DecimalVal(DGV.Rows(k).Cells("新成本金额").Value.ToString)

                End With

            Next


            ' Writes the header and every line; a False leaves InSaveTran set, so Finally rolls
            ' back.
            If Not Ywdj_Add(MyDjzb_info, MyDJMx_info, Nothing) Then Return ""


            ' The history entry records whether this was a new or changed voucher and whether it
            ' was saved as formal or pending.
            If Not Dj_Operation_History_Add("调价单", _
                                            MyDjzb_info.Djbh, _
                                            IIf(Sou_djbh = "", "新增单据", "更改单据"), _
                                            IIf(Dj_Sh_Flag, "正式单", "待审核")) Then Return ""

            ' The voucher rows are committed here, before the audit. If DJ_SH then fails, the
            ' voucher stays stored, "" is returned and the form keeps its contents.
            CNmain.Commit()
            InSaveTran = False

            ' The audit runs in its own transaction, with the permission check still in force and
            ' the state checks skipped.
            If MyDjzb_info.Already_SH_Flag Then
                If Not DJ_SH(MyDjzb_info.Djbh, False, False, False) Then
                    Return ""
                End If
            End If


            Me.Cursor = Cursors.Default

            ' From here on the form refers to the saved number, so a further save is handled as a
            ' change.
            Sou_djbh = TxtDjbh.Text
            MsgBox("保存操作完成！" & vbCrLf & vbCrLf & _
                                "单据编号:" & TxtDjbh.Text)

            Dim Dret As MsgBoxResult = MsgBox("您现在要打印当前单据吗？", _
                                            MsgBoxStyle.YesNo)

            If Dret = vbYes Then
                '打印单据

                If MyDjzb_info.Already_SH_Flag Then
                    ' For a formal voucher the stock columns are read again before printing.
                    DGV.YwDjTable.Re_Fill_Kcsl(cmbck.Text, DGV)
                End If


                Prn_Dj("", False, "")

            End If

            ' The saved number is returned, and BtnSave_Click then clears the form.
            Return TxtDjbh.Text

        Catch ex As Exception


            Me.Cursor = Cursors.Default

            If InSaveTran Then CNmain.Rollback()
            MsgBox("单据保存失败！" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)

            Return ""

        Finally

            If Not IsNothing(MrsTemp) Then MrsTemp.Close()

            Me.Cursor = Cursors.Default

            ' Rolls back only when a return or error left the transaction open; after the commit
            ' InSaveTran is False.
            If InSaveTran Then CNmain.Rollback()

        End Try

    End Function

    Private Sub BtnDgvSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDgvSet.Click

        Dim DIS As New frmDgvMenu(Me, Me.DGV, "", Nothing, Nothing)

        If DIS Is Nothing OrElse DIS.IsDisposed Then
            Exit Sub
        End If

        DIS.Left = MousePosition.X
        DIS.Top = MousePosition.Y

        DIS.ShowDialog()

        DIS.Dispose()

        ' Reapplies the permission restrictions after the column settings dialog closes.
        Me.Check_Qx()


    End Sub

    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        Me.ContextMenuStrip_Edit.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub 查看产品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看产品ToolStripMenuItem.Click

        Look_Doc()

    End Sub

    Private Sub Look_Doc()
        ' Needs a current row; the product number is read from it, so a blank row opens the view
        ' with an empty number.
        If Me.DGV.CurrentRow Is Nothing Then
            MsgBox("请先在表格中选中商品！", MsgBoxStyle.Information)
            Exit Sub
        End If

        Sp.OPEN_window_SP_Look(Me.DGV.Rows(Me.DGV.CurrentRow.Index).Cells("产品编号").Value.ToString)
    End Sub

    Private Sub 插入空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入空行ToolStripMenuItem.Click
        Me.DGV.Insert_Empty_Row()
    End Sub

    Private Sub 删除选中行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Select_Row(DGV)
        ' Totals are recomputed after any rows are removed.
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除产品间的空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除产品间的空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_Cp_Bettwen_Empty_Row(DGV, "产品编号")
        Re_Cmp_HjVal()
    End Sub

    Private Sub 删除所有空行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有空行ToolStripMenuItem.Click
        Me.DGV.YwDjTable.Dgv_Del_ALL_Empty_Row(DGV, "产品编号", True)
        Re_Cmp_HjVal()
    End Sub

    Private Sub 导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入ToolStripMenuItem.Click
        ' Import inserts from the current row down, so a row must be selected first.
        If DGV.CurrentRow Is Nothing Then MsgBox("请先在表格中选中一行！", MsgBoxStyle.Information) : Exit Sub


        Dim MyIndata As New Class_MyInData

        Dim Dis As New frmIn_Data("调价单", MyIndata)

        '不停靠
        Dis.Left = MousePosition.X
        ' The dialog opens just above the mouse and is moved up when it would run past the screen
        ' bottom. Example: screen 1080, dialog 400 high, mouse at 900 gives top 870; 870 + 400 >
        ' 1080, so top becomes 1080 − 400 − 50 = 630.
        Dis.Top = MousePosition.Y - 30


        If (Dis.Top + Dis.Height > Screen.PrimaryScreen.Bounds.Height) Then Dis.Top = Screen.PrimaryScreen.Bounds.Height - Dis.Height - 50

        Dim Dlg_Result As DialogResult = Dis.ShowDialog()
        Dis.Dispose()
        ' Anything but OK cancels with no rows changed.
        If Dlg_Result <> DialogResult.OK Then Exit Sub

        导入增加行(Me.DGV.CurrentRow.Index, MyIndata, True)

    End Sub

    ''' <summary>
    ''' Puts imported records into the grid starting at Start_Row, with a progress window the user
    ''' can stop. A filled row makes room by inserting an empty row above it, and a row is appended
    ''' past the end when needed. Products that Add_row rejects are logged for the error report, and
    ''' their row is reused for the next record. Returns False only when there is nothing to import
    ''' or an exception occurs.
    ''' </summary>
    Public Function 导入增加行(ByVal Start_Row As Integer, ByRef MyInData As Class_MyInData, ByVal Prompt_Flag As Boolean) As Boolean
        Dim frm As frmproc_in = Nothing
        Try
            ' IN_Rec_num is the last record index, so -1 means the import produced no records.
            If MyInData.IN_Rec_num = -1 Then Return False
            ' Moving the current cell and ending the edit commits any pending cell edit before
            ' rows are rewritten.
            DGV.CurrentCell = DGV.Rows(DGV.CurrentRow.Index).Cells("规格型号")
            DGV.EndEdit()
            frm = New frmproc_in(1, MyInData.IN_Rec_num + 1)
            frm.Show(Me)
            MyInData.InData_Err_Init()
            Dim I As Integer = Start_Row
            Dim J As Integer
            For J = 0 To MyInData.IN_Rec_num
                ' The user can stop the import from the progress window; records read so far stay
                ' in the grid.
                If frm.Get_End_Flag = True Then Exit For
                frm.Add_1()
                Application.DoEvents()
                If I > DGV.Rows.Count - 1 Then DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, -1, 1)
                '检查当前行是否append记录
                If DGV.Rows(I).Cells("产品编号").Value.ToString() <> "" Then
                    '如果不是空行则添加一行.."
                    DGV.YwDjTable.Dgv_Insert_Empty_Row(DGV, I, 1)
                End If
                '开始导入数据....
                Dim Ret As Boolean
                Ret = DGV.YwDjTable.Add_row(DGV, MyInData.IN_spbh(J), I, "调价单", "")
                If Ret = False Then
                    MyInData.InData_Err_AddRec(MyInData.IN_Sou_Text(J), J + 1)
                    GoTo Next_Loop
                End If
                ' An imported product gets its whole stock as its quantity, as a typed one does.
                Set_Row_Kcsl(I)
                ' The imported price is the new cost price.
                If MyInData.IN_DJ IsNot Nothing Then DGV.Rows(I).Cells("新成本单价").Value = MyInData.IN_DJ(J)
                Re_Cmp_RowVal(I, "数量")
                I = I + 1
Next_Loop:
            Next
            If frm.Visible = True Then frm.Close()
            ' When the import ran past the last row, the cursor moves to the last row and keeps
            ' its column.
            If I > DGV.Rows.Count - 1 Then
                I = DGV.Rows.Count - 1
                DGV.CurrentCell = DGV.Rows(I).Cells(DGV.Columns(DGV.CurrentCell.ColumnIndex).Name)
            End If
            ' After a complete loop J is IN_Rec_num + 1. It is clamped back to the last index for
            ' the report. After a stop, J is the first record not read, so it steps back one.
            If J > MyInData.IN_Rec_num Then J = MyInData.IN_Rec_num Else J = J - 1
            If Prompt_Flag = True Then MyInData.InData_Err_Disp_Report(J, "")
            Return True
        Catch ex As Exception
            If frm IsNot Nothing AndAlso frm.Visible Then frm.Close()
            MessageBox.Show("导入记录数据失败!" & vbCrLf & ex.Message)
            Return False
        Finally
            Re_Cmp_HjVal()
        End Try
    End Function

    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Up(DGV)
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click
        DGV.YwDjTable.Dgv_Row_Move_Down(DGV)
    End Sub

    Private Sub 清空表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清空表格ToolStripMenuItem.Click
        ' Clearing rebuilds the whole grid through Dgv_init, which drops all rows and reapplies
        ' defaults, permissions and the lock state.
        If MessageBox.Show("您确认现在要清空表格吗？", "清空", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
        Dgv_init()
    End Sub

    Private Sub BtnDj_Up_Click(sender As Object, e As EventArgs) Handles BtnDj_Up.Click
        ' Opens the previous voucher of this type in a viewer; this window closes too when
        ' LOC_Int_LookNextDj_New_Window_Open is 0.
        Dim Up_Djbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Up_Djbh(TxtDjbh.Text, "调价单")
        If Up_Djbh = "" Then
            MessageBox.Show("没有找到上一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Up_Djbh, "调价单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnDj_down_Click(sender As Object, e As EventArgs) Handles BtnDj_Down.Click
        Dim NextDjbh As String = MyDJ.Mdl_金额_收款单_付款单.Get_Down_Djbh(TxtDjbh.Text, "调价单")
        If NextDjbh = "" Then
            MessageBox.Show("没有找到下一张单据!")
            Exit Sub
        End If
        MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(NextDjbh, "调价单", False, "", False)
        If LOC_Int_LookNextDj_New_Window_Open = 0 Then Close()
    End Sub

    Private Sub BtnLook_History_Click(sender As Object, e As EventArgs) Handles BtnLook_History.Click
        Dj_Operation_History_Look("调价单", TxtDjbh.Text)
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        txtscrwdh.Text = Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        If txtscrwdh.Text <> "" Then MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub cmbck_TextChanged(sender As Object, e As EventArgs) Handles cmbck.TextChanged
        ' Also runs when Clear_val or Load_Dj set the warehouse text. Each product row then gets
        ' its stock in the newly selected warehouse and the dates of its batch there; the repriced
        ' quantity (数量) is not changed.
        DGV.YwDjTable.Cur_CK = cmbck.Text
        For Each Row As DataGridViewRow In DGV.Rows
            Dim Cpbh As String = OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value)
            If Cpbh = "" Then Continue For
            Row.Cells("当前仓库库存").Value = Sp.Get_SP_KCSL(Cpbh, cmbck.Text, 0)
            Dim Scrq As String = ""
            Dim Dqrq As String = ""
            Dim Bzq As String = ""
            Dim Kcsl As Decimal = 0
            Sp.PC_Read_scrq_dqrq(OC_DbFiledVal_Ret_StrVal(Row.Cells("产品编号").Value), cmbck.Text, OC_DbFiledVal_Ret_StrVal(Row.Cells("批次").Value), Scrq, Dqrq, Bzq, Kcsl)
            Row.Cells("保质期").Value = Bzq
            Row.Cells("生产日期").Value = Scrq
            Row.Cells("到期日期").Value = Dqrq
        Next
    End Sub

    Private Sub 以对话框方式录入便于条形码扫描操作ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 以对话框方式录入便于条形码扫描操作ToolStripMenuItem.Click
        ' After the scanning dialog has added products, every row is recomputed and then the
        ' totals.
        Dim frm As New frmInput_txm("调价单", "", DGV, "数量", "")
        frm.ShowDialog()
        Dim I As Integer
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub 相同产品的数量合并为一行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 相同产品的数量合并为一行ToolStripMenuItem.Click
        ' After rows of the same product are merged into one with the quantities added, every row
        ' is recomputed, because merged quantities change values and differences.
        DGV.YwDjTable.Dgv_SampCpbh_Megre(DGV, "数量")
        Dim I As Integer
        For I = 0 To DGV.Rows.Count - 1
            Re_Cmp_RowVal(I, "数量")
        Next
        Re_Cmp_HjVal()
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles BtnHelp.Click
        Show_Help("仓库管理")
    End Sub

    Private Sub btnfind_dj_Click(sender As Object, e As EventArgs) Handles btnfind_dj.Click
        lanrinia.MainWindow_Menu.Mdl_MainWindow_Menu.Menu_存货调价单查询()
    End Sub

    Private Sub 更改单据备注ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据备注ToolStripMenuItem.Click
        ' Vouchers dated in a closed period cannot be changed. After a successful change the
        ' voucher is reloaded to show the stored values.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim djbh(0) As String
        djbh(0) = TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_Djbz_Window(djbh, "调价单") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub 更改单据状态ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 更改单据状态ToolStripMenuItem.Click
        ' Same period check and reload as the remark change, here for the voucher state.
        If Check_JZ_Date(DTPrq.Value) = False Then Exit Sub
        Dim djbh(0) As String
        djbh(0) = TxtDjbh.Text
        If MyDJ.Mdl_金额_收款单_付款单.Chg_DjZT_Window(djbh, "调价单") = True Then Load_Dj(TxtDjbh.Text)
    End Sub

    Private Sub btnchg_Click(sender As Object, e As EventArgs) Handles btnchg.Click
        ' Opens the change menu at the mouse; the button is visible only for audited vouchers.
        ContextMenuStrip_chg.Show(MousePosition)
    End Sub

    Private Sub 查看产品图片ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看产品图片ToolStripMenuItem.Click
        Sp.lookdocpic(DGV, True)
    End Sub


End Class
