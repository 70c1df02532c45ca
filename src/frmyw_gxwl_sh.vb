''' <summary>
''' Records a material loss against one production step (工序) of a product, after checking on
''' construction that the current staff member holds the "工序物料损耗" permission and closing the form if
''' not. The user picks a step and a product code, and Disp_Cpinfo looks up the product's name, spec
''' and unit through SP and the step's two current quantities through Gxwl. Saving runs Check_Save,
''' then Save_dj, which fills the shared Gxwl.gxwldtb record and passes it to dtb_add. After a
''' successful save, clear_val resets the inputs for the next entry.
''' </summary>
Public Class frmyw_gxwl_sh
    Dim SP As New Class_SP
    Dim Gxwl As New class_gxwl
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Dim li_return As Boolean
        li_return = MyYgxx.Mdl_相关函数_员工.OC_Check_Ygqx("工序物料损耗", True, "")
        If li_return = False Then
            Me.Close()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Runs on load and after each successful save; it refills the step, staff and remark lists and
    ''' resets every input. Lbgh receives the current staff number, which Save_dj later stores as
    ''' the record's creator (zdr).
    ''' </summary>
    Private Sub clear_val()
        Mdl_填充.Fill_scgx(Me.cmbgx, False)
        Me.lbhgsl.Text = ""
        Me.lbbhgsl.Text = ""
        Me.TxtCpbh.Text = ""
        Me.lbcpinfo.Text = ""
        Me.txtbhgsl.Text = ""
        Me.CmbJsr.Fill_Val(Mdl_填充.SysVal_Yginfo, False)
        Me.CmbJsr.Text = ""
        Mdl_填充.Fill_Ywdjbz(Me.cmbdjbz)
        Me.cmbdjbz.Text = ""

        Me.Lbgh.Text = OC_Curr_Gh


        Me.txtscrwdh.Text = ""


    End Sub


    Private Sub BtnSelect_djbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_djbh.Click
        Me.txtscrwdh.Text = MyProg.Mdl_公共子程序.Select_Djbh("生产任务单")
    End Sub

    Private Sub BtnLook_scrwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLook_scrwd.Click
        If Me.txtscrwdh.Text <> "" Then
            MyDJ.Mdl_金额_收款单_付款单.Ywdj_Look_DJ(Me.txtscrwdh.Text, "生产任务单", False, "查看", False)
        End If
    End Sub

    Private Sub frmyw_gxwl_add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.clear_val()
    End Sub

    Private Sub BtnSelect_cpbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_cpbh.Click

        ' The Finally block refreshes the product info even when the picker throws or returns
        ' Nothing; any exception is swallowed, so a failed pick leaves the typed code in place.
        Try

            Dim li_cpbh() As String

            li_cpbh = MyProg.Mdl_公共子程序.Select_cpbh("单选", Me.TxtCpbh.Text)
            If IsNothing(li_cpbh) = False Then
                Me.TxtCpbh.Text = li_cpbh(0)
            End If


        Catch Myex As Exception

        Finally
            Disp_Cpinfo()
        End Try

    End Sub

    Private Sub Disp_Cpinfo()
        ' The labels are cleared before any lookup so stale data never remains; an empty lbcpinfo
        ' is what Check_Save treats as "product not found".
        Me.lbcpinfo.Text = ""
        Me.lbhgsl.Text = ""
        Me.lbbhgsl.Text = ""


        If Me.TxtCpbh.Text = "" Then
            Exit Sub
        End If

        Dim li_spmc As String
        Dim li_ggxh As String
        Dim li_dw As String
        Dim li_return As Boolean
        li_spmc = ""
        li_ggxh = ""
        li_dw = ""
        li_return = SP.Get_Sp_mc_ggxh_dw(Me.TxtCpbh.Text, li_spmc, li_ggxh, li_dw)
        If li_return = False Then
            Exit Sub
        End If


        Me.lbcpinfo.Text = li_spmc & "," & li_ggxh & "," & li_dw
        ' The quantities are fetched only once a step is chosen, because Get_Gx_SL is keyed by
        ' both product and step; num1 and num2 start at 0 and are shown as whatever the call
        ' leaves in them.
        If Me.cmbgx.Text <> "" Then
            Dim num1 As Decimal
            Dim num2 As Decimal
            num1 = 0
            num2 = 0
            Gxwl.Get_Gx_SL(Me.TxtCpbh.Text, Me.cmbgx.Text, num1, num2)
            Me.lbhgsl.Text = num1.ToString(Mdl_全局变量.OC_format_Num)
            Me.lbbhgsl.Text = num2.ToString(Mdl_全局变量.OC_format_Num)

        End If


    End Sub

    Private Sub TxtCpbh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpbh.LostFocus
        Disp_Cpinfo()
    End Sub

    Private Sub cmbgx_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbgx.SelectedValueChanged
        Disp_Cpinfo()
    End Sub

    Private Sub BtnSelect_yggh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_yggh.Click
        Me.CmbJsr.SetGh(MyYgxx.Mdl_相关函数_员工.Select_gh(Me.CmbJsr.GetGh))
    End Sub

    ''' <summary>
    ''' Checks run in this order: handler staff number exists, quantity, step, product, then an
    ''' optional confirmation when no production task number is given. The first failure shows a
    ''' message and returns False.
    ''' </summary>
    Private Function Check_Save() As Boolean
        Dim li_return As Boolean
        li_return = MyYgxx.Mdl_相关函数_员工.Check_Gh_Exist(Me.CmbJsr.GetGh)
        If li_return = False Then
            MessageBox.Show("经手人工号不存在，请检查！")
            Return False
        End If
        Dim get_bhgsl As Decimal = 0
        Dim get_hgsl As Decimal = 0
        ' Non-numeric input becomes 0 and the textbox is rewritten with that value, so the later
        ' CDec in Save_dj always gets a parsable number.
        If IsNumeric(txtbhgsl.Text) = True Then
            get_hgsl = CDec(Me.txtbhgsl.Text)
        End If
        txtbhgsl.Text = get_hgsl.ToString

        If get_bhgsl = 0 And get_hgsl = 0 Then
            MessageBox.Show("合格\不合格,两个数量必须要录入其中一个,不可以两个都为空!")
            Return False
        End If

        If get_hgsl < 0 Then
            MessageBox.Show("数量不能为负数!")
            Return False
        End If

        If cmbgx.Text = "" Then
            MessageBox.Show("工序不能为空!")
            Return False
        End If
        If Me.lbcpinfo.Text = "" Then
            MessageBox.Show("产品不存在,或是没有录入!")
            Return False
        End If

        If Me.txtscrwdh.Text = "" Then


            If MessageBox.Show("生产任务单号没有填写,您确认吗?", "提醒", MessageBoxButtons.YesNo) = DialogResult.No Then
                Return False
            End If

        End If

        Return True
    End Function

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        Try
            ' The button stays disabled for the whole save, so repeated clicks cannot submit the
            ' same record twice; Finally re-enables it even on error.
            Me.BtnSave.Enabled = False
            If Save_dj() Then
                Me.clear_val()
            End If
        Catch ex As Exception
            MessageBox.Show("保存单据失败！" & vbCrLf & ex.Message)
        Finally
            Me.BtnSave.Enabled = True
        End Try
    End Sub

    Private Function Save_dj() As Boolean
        Try
            If Check_Save() = False Then
                Return False
            End If


            ' Check_Save has already normalised this text to a number, so CDec does not fail here.
            Dim get_bhgsl As Decimal = CDec(Me.txtbhgsl.Text)
            Dim get_hgsl As Decimal = 0
            Dim get_bhgsl_old As Decimal = 0
            '获取数量
            Gxwl.Get_Gx_SL(Me.TxtCpbh.Text, Me.cmbgx.Text, get_hgsl, get_bhgsl_old)
            ' The entered loss is compared with the first quantity Get_Gx_SL returns. For example,
            ' a current quantity of 10 and an entered loss of 12 triggers the confirmation, while
            ' 8 does not.
            If get_bhgsl > get_hgsl Then
                If MessageBox.Show("损耗的数量超出了当前工序里的合格数量,您确认吗?", "提示", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return False
                End If
            End If

            If MessageBox.Show("确认保存吗?", "保存", MessageBoxButtons.YesNo) = DialogResult.No Then
                Return False
            End If

            ' The loss is stored as a positive bhgsl and as a negative hgsl and ChgSL. For
            ' example, entering 5 gives bhgsl 5, hgsl -5 and ChgSL -5. djbh is left empty, and the
            ' result of dtb_add decides whether the form is cleared.
            Gxwl.gxwldtb.bhgsl = get_bhgsl
            Gxwl.gxwldtb.hgsl = get_bhgsl * -1
            Gxwl.gxwldtb.ChgSL = Gxwl.gxwldtb.hgsl
            Gxwl.gxwldtb.bz = Me.cmbdjbz.Text
            Gxwl.gxwldtb.cpbh = Me.TxtCpbh.Text
            Gxwl.gxwldtb.djbh = ""
            Gxwl.gxwldtb.gx = Me.cmbgx.Text
            Gxwl.gxwldtb.jqbh = OC_Curr_jqbh
            Gxwl.gxwldtb.jsr = Me.CmbJsr.GetGh
            Gxwl.gxwldtb.rq = Me.DTPrq.Value
            Gxwl.gxwldtb.ywlx = "工序物料损耗"
            Gxwl.gxwldtb.zdr = Me.Lbgh.Text
            Gxwl.gxwldtb.Scrw_Djbh = Me.txtscrwdh.Text
            Return Gxwl.dtb_add(Gxwl.gxwldtb)
        Catch Myex As Exception
            MessageBox.Show("工序物料数量增加失败!" & vbCrLf & vbCrLf & Myex.Message)
            Return False
        End Try
    End Function

    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves all the listed input controls and passes every key press to Proc_Cmb_Key
    ''' with the form and the sending control.
    ''' </summary>
    Private Sub DTPrq_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPrq.KeyDown, txtbhgsl.KeyDown, cmbdjbz.KeyDown, cmbgx.KeyDown, TxtCpbh.KeyDown, txtscrwdh.KeyDown, CmbJsr.KeyDown
        MyProg.Mdl_公共子程序.Proc_Cmb_Key(Me, sender, e)
    End Sub


    Private Sub BtnSelect_gxcpbh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelect_gxcpbh.Click
        ' The product lookup depends on the step, so it is blocked until a step is chosen. An
        ' empty result leaves the current product code and its info unchanged.
        If Me.cmbgx.Text = "" Then
            MessageBox.Show("请先选择工序!")
            Exit Sub
        End If
        Dim li_cpbh As String
        li_cpbh = ""
        li_cpbh = Me.Gxwl.Get_gx_cpbh(Me.cmbgx.Text)
        If li_cpbh <> "" Then
            Me.TxtCpbh.Text = li_cpbh
            Me.Disp_Cpinfo()
        End If

    End Sub


End Class
