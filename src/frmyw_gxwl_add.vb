''' <summary>
''' Form that records an increase of the passed quantity of a product at a production process.
''' Opening the form checks the user's permission. Choosing a product or process looks up the
''' product's name, unit and model and the process's current passed and failed quantities. Saving
''' validates the input in Check_Save, fills the shared Gxwl.gxwldtb record and passes it to
''' Gxwl.dtb_add. After a successful save, clear_val resets the inputs for the next entry.
''' </summary>
Public Class frmyw_gxwl_add
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工序物料数量增加", True, "") = False Then Me.Close() : Exit Sub
    End Sub
    Dim SP As New Class_SP
    ''' <summary>
    ''' The gxwldtb record is reused for every save, and Save_dj overwrites each of its fields every
    ''' time.
    ''' </summary>
    Dim Gxwl As New class_gxwl
    ''' <summary>
    ''' Runs on Load and after each successful save. It refills the lists so new entries appear.
    ''' Lbgh gets the current user's number, which Save_dj stores as zdr.
    ''' </summary>
    Private Sub clear_val()
        Mdl_填充.Fill_scgx(Me.cmbgx, False)
        lbhgsl.Text = ""
        lbbhgsl.Text = ""

        TxtCpbh.Text = ""
        lbcpinfo.Text = ""

        txthgsl.Text = ""
        CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        CmbJsr.Text = ""

        Mdl_填充.Fill_Ywdjbz(Me.cmbdjbz)
        cmbdjbz.Text = ""
        Lbgh.Text = OC_Curr_Gh
        Me.txtscrwdh.Text = ""
    End Sub

    Private Sub BtnSelect_djbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_djbh.Click
        Me.txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(sender As Object, e As EventArgs) Handles BtnLook_scrwd.Click
        If Me.txtscrwdh.Text <> "" Then MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Me.txtscrwdh.Text, "生产任务单", False, "查看", False)
    End Sub

    Private Sub frmyw_gxwl_add_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call clear_val()
    End Sub

    Private Sub BtnSelect_cpbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_cpbh.Click
        Try
            Dim Defstr() As String = MyProg.Mdl_公共子程序.Select_cpbh("单选", Me.TxtCpbh.Text)
            If Not IsNothing(Defstr) Then Me.TxtCpbh.Text = Defstr(0)
        Catch ex As Exception
        Finally
            ' The Finally block refreshes the product info even if the picker throws, and the
            ' exception itself is dropped.
            Call Disp_Cpinfo()
        End Try

    End Sub
    Private Sub Disp_Cpinfo()
        ' The labels are cleared first so stale values never remain. An empty lbcpinfo is how
        ' Check_Save knows the product was not found.
        lbcpinfo.Text = ""
        lbhgsl.Text = ""
        lbbhgsl.Text = ""

        If Me.TxtCpbh.Text = "" Then Exit Sub

        Dim mh, xh, dw As String
        mh = "" : dw = "" : xh = ""
        If SP.Get_Sp_mc_ggxh_dw(Me.TxtCpbh.Text, mh, dw, xh) = False Then Exit Sub
        lbcpinfo.Text = mh & "," & dw & "," & xh

        ' Stock quantities can only be shown once a process is chosen, because they are looked up
        ' per product and process.
        If cmbgx.Text <> "" Then
            '获取此时,工序中对应物料的库存数量
            Dim gxhgsl As Decimal = 0
            Dim gxbhgsl As Decimal = 0
            Gxwl.Get_Gx_SL(TxtCpbh.Text, cmbgx.Text, gxhgsl, gxbhgsl)
            lbhgsl.Text = gxhgsl.ToString(OC_format_Num)
            lbbhgsl.Text = gxbhgsl.ToString(OC_format_Num)
        End If
    End Sub

    Private Sub TxtCpbh_LostFocus(sender As Object, e As EventArgs) Handles TxtCpbh.LostFocus
        Call Disp_Cpinfo()
    End Sub

    Private Sub cmbgx_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbgx.SelectedValueChanged
        Call Disp_Cpinfo()
    End Sub

    Private Sub BtnSelect_yggh_Click(sender As Object, e As EventArgs) Handles BtnSelect_yggh.Click
        Me.CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(CmbJsr.GetGh()))
    End Sub
    Private Function Check_Save() As Boolean

        ' The checks run in order and stop at the first failure. Text like "abc" is turned into 0
        ' and written back, so it fails the empty-quantity check. "-5" gets past that check and
        ' fails the next one. A missing task number only needs confirmation.
        If MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(CmbJsr.GetGh) = False Then MessageBox.Show("经手人工号不存在，请检查！") : Return False

        '检查数据的有效性
        Dim hgsl As Decimal = 0
        Dim bhgsl As Decimal = 0

        If IsNumeric(txthgsl.Text) = True Then hgsl = CDec(txthgsl.Text)
        txthgsl.Text = hgsl.ToString
        If hgsl = 0 Then MessageBox.Show("合格数量,不可以为空!") : Return False
        If hgsl < 0 Then MessageBox.Show("数量不能小于0!") : Return False
        If cmbgx.Text = "" Then MessageBox.Show("工序不能为空!") : Return False
        If lbcpinfo.Text = "" Then MessageBox.Show("产品不存在,或是没有录入!") : Return False
        If txtscrwdh.Text = "" Then
            If MessageBox.Show("生产任务单号没有填写,您确认吗?", "提醒", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False
        End If
        Return True
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If Save_dj() = True Then Call clear_val()
    End Sub
    Private Function Save_dj() As Boolean
        Try
            If Check_Save() = False Then Return False
            If MessageBox.Show("确认保存吗?", "保存", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return False


            Dim hgsl As Decimal
            ' The text here was already normalized to a number by Check_Save, so this implicit
            ' conversion gets a valid value.
            hgsl = txthgsl.Text
            ' ChgSL and hgsl both get the entered quantity and bhgsl is 0, because this form only
            ' adds passed quantity.
            Gxwl.gxwldtb.ChgSL = hgsl
            Gxwl.gxwldtb.bhgsl = 0
            Gxwl.gxwldtb.hgsl = hgsl
            Gxwl.gxwldtb.bz = cmbdjbz.Text
            Gxwl.gxwldtb.cpbh = TxtCpbh.Text
            Gxwl.gxwldtb.djbh = ""
            Gxwl.gxwldtb.gx = cmbgx.Text
            Gxwl.gxwldtb.jqbh = OC_Curr_jqbh
            Gxwl.gxwldtb.jsr = CmbJsr.GetGh()
            Gxwl.gxwldtb.rq = DTPrq.Value
            Gxwl.gxwldtb.ywlx = "工序物料数量增加"
            Gxwl.gxwldtb.zdr = Lbgh.Text
            Gxwl.gxwldtb.Scrw_Djbh = txtscrwdh.Text
            ' The result of dtb_add decides whether BtnSave_Click clears the form.
            Return Gxwl.dtb_add(Gxwl.gxwldtb)
        Catch ex As Exception
            MessageBox.Show("工序物料数量增加失败!" & vbCrLf & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    Private Sub Btnclose_Click(sender As Object, e As EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves the key presses of all the input controls, so they share the same key
    ''' handling.
    ''' </summary>
    Private Sub DTPrq_KeyDown(sender As Object, e As KeyEventArgs) Handles DTPrq.KeyDown, TxtCpbh.KeyDown, txthgsl.KeyDown, CmbJsr.KeyDown, cmbdjbz.KeyDown, cmbgx.KeyDown, txtscrwdh.KeyDown
        MyProg.Mdl_公共子程序.Proc_Cmb_Key(Me, sender, e)
    End Sub

    Private Sub BtnSelect_gxcpbh_Click(sender As Object, e As EventArgs) Handles BtnSelect_gxcpbh.Click
        If cmbgx.Text = "" Then MessageBox.Show("请先选择工序!") : Exit Sub
        ' If the process gives back an empty product number, the textbox and labels are left
        ' unchanged.
        Dim gxwlbh As String = Gxwl.Get_gx_cpbh(cmbgx.Text)
        If gxwlbh <> "" Then TxtCpbh.Text = gxwlbh : Call Disp_Cpinfo()
    End Sub

End Class
