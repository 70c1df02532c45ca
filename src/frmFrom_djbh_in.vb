Imports System.Data.OleDb
Imports lanrinia.MyProg.Mdl_公共子程序

''' <summary>
''' Reads one business document (业务单据 header and 业务单据明细 lines) into parallel arrays with
''' Read_Dj, and, shown as a dialog, lets the user pick the document to read by type and number.
''' Rec_num is the last line index; -1 means no document or no lines were read.
''' </summary>
Public Class frmFrom_djbh_in
    ''' <summary>
    ''' Used only for the dialog caption that Set_Select builds. Read_Dj takes its type as a
    ''' parameter and does not look at this field.
    ''' </summary>
    Dim Rec_Ywlx As String = ""  '要导入到的业务类型

    ''' <summary>
    ''' Filled only by BtnOk_Click, after both boxes pass their checks. A Cancel leaves these at
    ''' their earlier values, so a caller should read them only after ShowDialog returns OK.
    ''' </summary>
    Public Sel_Ywlx As String = ""
    Public Sel_Djbh As String = ""

    Public Rec_num As Integer = -1
    ''' <summary>
    ''' The twenty line arrays below are parallel: index N in each holds the Nth 业务单据明细 row in id
    ''' order. Before any read they are Nothing, so callers index by Rec_num rather than by array
    ''' length.
    ''' </summary>
    Public Spbh() As String
    Public SL() As Decimal
    Public Dj() As Decimal
    Public ZK() As Decimal
    Public SuiLi() As Decimal
    Public JE() As Decimal
    Public CbDj() As Decimal
    Public Cbje() As Decimal
    Public PC() As String
    Public DDbh() As String
    Public Bz() As String
    Public Pdqsl() As Decimal
    Public Pdqje() As Decimal
    Public YkSL() As Decimal
    Public Ykje() As Decimal
    Public Already_Rksl() As Decimal
    Public Already_Cksl() As Decimal
    Public Cur_scgx() As String
    Public Scrq() As String
    Public Dqrq() As String

    ''' <summary>
    ''' The Ret_ header fields are overwritten by Read_Dj but never reset first. When the header row
    ''' is not found they keep the values of an earlier read, or these defaults.
    ''' </summary>
    Public Ret_Djbh As String = ""
    Public Ret_Dwlx As String = ""
    Public Ret_Dwbh As String = ""
    Public Ret_ck As String = ""
    Public Ret_Zrck As String = ""
    ''' <summary>
    ''' Defaults to the moment the form is created. Ret_Jhrq defaults to that day's date.
    ''' </summary>
    Public Ret_Rq As Date = Now
    Public Ret_Djbz As String = ""
    Public Ret_TH_Flag As Boolean = False
    Public Ret_ZDR As String = ""
    Public Ret_Jsr As String = ""
    Public Ret_Jqbh As String = ""
    Public Ret_Jhrq As Date = Today
    Public Ret_Scrwd_Djbh As String = ""
    Public Ret_Ddbh As String = ""
    Public Ret_Hjje As Decimal = 0
    Public Ret_lycj As String = ""
    Public Ret_Dk_Flag As Boolean = False
    Public Ret_Dk_yjrq As String = ""
    Public Ret_kdfh_flag As Boolean = False
    Public Ret_skzq As String = ""
    Public Ret_kp_Flag As Boolean = False
    Public Ret_fplx As String = ""

    ''' <summary>
    ''' The type given here only shapes the caption in Set_Select. An empty string leaves the
    ''' designer's caption.
    ''' </summary>
    Public Sub New(ByVal _Rec_Ywlx As String)
        InitializeComponent()
        Rec_Ywlx = _Rec_Ywlx
    End Sub

    ''' <summary>Presets the dialog; a given type can't be changed by the user.</summary>
    Public Sub Set_Select(ByVal Ywlx As String, ByVal Djbh As String)
        ' The list is refilled on every call before the preset is applied. A non-empty Ywlx locks
        ' the box so the pick keeps that type; an empty one lets the user choose.
        Fill_ALL_ywlx(cmbywlx, False)
        cmbywlx.Text = Ywlx
        cmbywlx.Enabled = (Ywlx = "")
        txtdjbh.Text = Djbh
        If Rec_Ywlx <> "" Then Me.Text = "选择要导入到【" & Rec_Ywlx & "】的单据"
    End Sub

    Private Sub btnselect_Click(sender As Object, e As EventArgs) Handles btnselect.Click
        If cmbywlx.Text = "" Then
            MessageBox.Show("请先选择业务类型！")
            Exit Sub
        End If
        ' The picker is limited to the chosen type. An empty result, when nothing was picked,
        ' leaves the typed number as it was.
        Dim R As String = Select_Djbh(cmbywlx.Text)
        If R <> "" Then txtdjbh.Text = R
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' The number is trimmed before the check but the type is not.
        If cmbywlx.Text = "" Or txtdjbh.Text.Trim = "" Then
            MessageBox.Show("请先选择业务类型和单据编号！")
            Exit Sub
        End If
        Sel_Ywlx = cmbywlx.Text
        Sel_Djbh = txtdjbh.Text.Trim
        ' Setting DialogResult closes the modal dialog and makes ShowDialog return OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Reads document Djbh of type Ywlx. False when it can't be read; Rec_num stays -1 when the
    ''' document or its lines are not found.
    ''' </summary>
    Public Function Read_Dj(ByVal Djbh As String, ByVal Ywlx As String) As Boolean
        Dim Dr As OleDbDataReader = Nothing
        ' Reset before querying so that every early exit, whether a missing header or an
        ' exception, reports -1.
        Rec_num = -1
        Try
            ' One filter serves both the header and the line query. Single quotes are doubled so
            ' they stay inside the literal: number A'1 becomes 'A''1'.
            Dim Where As String = " where 单据编号='" & Replace(Djbh, "'", "''") & "' and 业务类型='" & Replace(Ywlx, "'", "''") & "'"
            CNmain.RunSql("select * from 业务单据" & Where, Dr)
            ' The Finally block closes the reader on this early return.
            If Dr.Read = False Then Return False
            Ret_Djbh = OC_DbFiledVal_Ret_StrVal(Dr("单据编号"))
            Ret_Dwlx = OC_DbFiledVal_Ret_StrVal(Dr("单位类型"))
            Ret_Dwbh = OC_DbFiledVal_Ret_StrVal(Dr("单位编号"))
            Ret_ck = OC_DbFiledVal_Ret_StrVal(Dr("仓库"))
            Ret_Zrck = OC_DbFiledVal_Ret_StrVal(Dr("转入仓库"))
            Ret_Rq = OC_DbFiledVal_Ret_DateVal(Dr("日期"))
            Ret_Djbz = OC_DbFiledVal_Ret_StrVal(Dr("单据备注"))
            Ret_TH_Flag = OC_DbFiledVal_Ret_BooleanVal(Dr("退货"))
            Ret_ZDR = OC_DbFiledVal_Ret_StrVal(Dr("制单人"))
            Ret_Jsr = OC_DbFiledVal_Ret_StrVal(Dr("经手人"))
            Ret_Jqbh = OC_DbFiledVal_Ret_StrVal(Dr("机器编号"))
            ' 交货日期 is read as text and tested with IsDate. An empty or non-date value then falls
            ' back to the document date instead of raising an error.
            Dim Jhrq As String = OC_DbFiledVal_Ret_StrVal(Dr("交货日期"))
            Ret_Jhrq = If(IsDate(Jhrq), CDate(Jhrq), Ret_Rq)
            Ret_Scrwd_Djbh = OC_DbFiledVal_Ret_StrVal(Dr("生产任务单_单据编号"))
            Ret_Ddbh = OC_DbFiledVal_Ret_StrVal(Dr("订单单据编号"))
            Ret_Hjje = OC_DbFiledVal_Ret_DecimalVal(Dr("合计金额"))
            Ret_lycj = OC_DbFiledVal_Ret_StrVal(Dr("领用车间"))
            Ret_Dk_Flag = OC_DbFiledVal_Ret_BooleanVal(Dr("到款"))
            Ret_Dk_yjrq = OC_DbFiledVal_Ret_StrVal(Dr("预计到款日期"))
            Ret_kdfh_flag = OC_DbFiledVal_Ret_BooleanVal(Dr("是否款到发货"))
            Ret_skzq = OC_DbFiledVal_Ret_StrVal(Dr("收款账期"))
            Ret_kp_Flag = OC_DbFiledVal_Ret_BooleanVal(Dr("是否开票"))
            Ret_fplx = OC_DbFiledVal_Ret_StrVal(Dr("发票类型"))
            ' Closed here because the same Dr variable is handed to RunSql again for the detail
            ' query.
            Dr.Close()

            CNmain.RunSql("select * from 业务单据明细" & Where & " order by id", Dr)
            ' N starts at -1, so a header with no lines returns True while Rec_num stays -1.
            Dim N As Integer = -1
            While Dr.Read
                N += 1
                ' All arrays grow together by one element per row. The first row resizes them to
                ' one element, which also drops any extra elements left from a longer earlier
                ' read.
                ReDim Preserve Spbh(N), SL(N), Dj(N), ZK(N), SuiLi(N), JE(N), CbDj(N), Cbje(N), PC(N), DDbh(N), Bz(N)
                ReDim Preserve Pdqsl(N), Pdqje(N), YkSL(N), Ykje(N), Already_Rksl(N), Already_Cksl(N), Cur_scgx(N), Scrq(N), Dqrq(N)
                Spbh(N) = OC_DbFiledVal_Ret_StrVal(Dr("产品编号"))
                SL(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("数量"))
                Dj(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("单价"))
                ZK(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("折扣"))
                SuiLi(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("税率"))
                JE(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("金额"))
                CbDj(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("成本单价"))
                Cbje(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("成本金额"))
                PC(N) = OC_DbFiledVal_Ret_StrVal(Dr("批次"))
                DDbh(N) = OC_DbFiledVal_Ret_StrVal(Dr("订单单据编号"))
                Bz(N) = OC_DbFiledVal_Ret_StrVal(Dr("备注"))
                Pdqsl(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("盘点前数量"))
                Pdqje(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("盘点前金额"))
                YkSL(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("盈亏数量"))
                Ykje(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("盈亏金额"))
                Already_Rksl(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("已入库数量"))
                Already_Cksl(N) = OC_DbFiledVal_Ret_DecimalVal(Dr("已出库数量"))
                Cur_scgx(N) = OC_DbFiledVal_Ret_StrVal(Dr("当前工序"))
                Scrq(N) = OC_DbFiledVal_Ret_StrVal(Dr("生产日期"))
                Dqrq(N) = OC_DbFiledVal_Ret_StrVal(Dr("到期日期"))
            End While
            ' For example, three lines leave N = 2, so Rec_num is 2 and each array has 3 elements.
            Rec_num = N
            Return True
        Catch ex As Exception
            MessageBox.Show("读取单据【" & Djbh & "】失败！" & vbCrLf & ex.Message)
            Rec_num = -1
            Return False
        Finally
            ' Runs on every exit path. The IsClosed test skips a reader that is already closed.
            If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
        End Try
    End Function
End Class
